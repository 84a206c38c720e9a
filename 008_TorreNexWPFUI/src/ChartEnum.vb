''' <summary>
''' Names six chart kinds as integers zero through five, in declaration order.
''' </summary>
Public Enum ChartEnum
    AnalisiCosti
    ProduzioneMensile
    PerfomanceIndex
    EcoFin
    CashFlowP
    CashFlowE
End Enum
