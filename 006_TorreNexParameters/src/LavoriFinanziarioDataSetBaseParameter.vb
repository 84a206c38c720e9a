''' <summary>
''' Base for the fourteen table parameters of the LavoriFinanziario dataset. An override that
''' returns Nothing gives no parameter for that table.
''' </summary>
Public MustInherit Class LavoriFinanziarioDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter


#Region "Properties"


    ''' <summary>
    ''' Every one of these members is ReadOnly and MustOverride, so a concrete subclass must
    ''' implement all of them. Callers can only read a table's parameter through this base type and
    ''' can never assign one.
    ''' </summary>
    MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter

    MustOverride ReadOnly Property Item() As ItemTableBaseParameter

    MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter

    MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter

    MustOverride ReadOnly Property Budget() As BudgetTableBaseParameter

    ''' <summary>
    ''' Each property declares its own table's base parameter class as its type, and an override
    ''' must declare exactly that type.
    ''' </summary>
    MustOverride ReadOnly Property ViewSpalmaturaOrdinato() As ViewSpalmaturaOrdinatoTableBaseParameter

    MustOverride ReadOnly Property Ordine() As OrdineTableBaseParameter

    MustOverride ReadOnly Property ViewListTotali() As ViewListTotaliTableBaseParameter

    MustOverride ReadOnly Property Incasso() As IncassoTableBaseParameter

    MustOverride ReadOnly Property OSM() As OSMTableBaseParameter

    MustOverride ReadOnly Property ViewSAL() As ViewSALTableBaseParameter

    MustOverride ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter

    ''' <summary>
    ''' These two similarly named views still have separate parameter types, each checked on its
    ''' own.
    ''' </summary>
    MustOverride ReadOnly Property ViewSpalmaturaSILInterno() As ViewSpalmaturaSILInternoTableBaseParameter

    MustOverride ReadOnly Property ViewSpalmaturaSILSoloEsterno() As ViewSpalmaturaSILSoloEsternoTableBaseParameter


#End Region

End Class
