''' <summary>
''' Lists thirty-four item codes as integers 0 to 33 in declaration order, so inserting or
''' reordering a member shifts every later value.
''' </summary>
Public Enum SubItemEnum
    NOR
    ORD
    BCWS
    ACWP
    ACWPPR
    CPI
    SPI
    TOTCPI
    TOTSPI
    OSB
    OSM
    SIL
    STDPER
    STDPERPR
    TOTBCWS
    TOTACWP
    TOTBCWP
    ECO
    ECOPR
    FIN
    FINPR
    RICP
    RICPPR
    RICE
    RICEPR
    CASHFLOWP
    CASHFLOWPPR
    CASHFLOWE
    CASHFLOWEPR
    BCWSPR
    OSBPR
    OSMPR
    BCWP
    SILACREDITO
End Enum
