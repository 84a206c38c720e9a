' Builds a dataset of six tables joined by five parent-child relations and exposes the tables
' through the nested CertificatoTypedTables class. InizializzaTabelle registers each table under a
' TLB_ constant. InizializzaRelazioni then finds the tables by those same names, and
' InizializzaOggetti creates the typed accessor that TypedTables casts back. The name constants
' are the only link between these steps, so a renamed constant must stay identical everywhere it
' is used.
Imports Framework.Data
Public Class CertificatoDataSet
    Inherits BaseDataSet

    ''' <summary>
    ''' Registration keys for the tables. Progetto is registered but no relation in this dataset
    ''' touches it.
    ''' </summary>
    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_MACROORDINE As String = "MacroOrdine"
    Public Const TLB_ORDINE As String = "Ordine"
    Public Const TLB_CERTIFICATO As String = "Certificato"
    Public Const TLB_MISURATO As String = "Misurato"
    Public Const TLB_SIL As String = "SIL"

    ''' <summary>
    ''' The relations make MacroOrdine the parent of Ordine and Certificato, and Ordine the parent
    ''' of Misurato and SIL.
    ''' </summary>
    Public Const REL_MACROORDINE_ORDINE_1 As String = "MacroOrdineOrdine_1"
    Public Const REL_MACROORDINE_CERTIFICATO_1 As String = "MacroOrdineCertificato_1"
    Public Const REL_ORDINE_MISURATO As String = "OrdineMisurato"
    Public Const REL_CERTIFICATO_MISURATO As String = "CertificatoMisurato"
    Public Const REL_ORDINE_SIL As String = "OrdineSIL"

    ''' <summary>
    ''' Casts the inherited F_TypedTables field, which InizializzaOggetti fills. If the field is
    ''' still Nothing, this property returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property TypedTables() As CertificatoTypedTables
        Get
            Return CType(F_TypedTables, CertificatoTypedTables)
        End Get
    End Property

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ProgettoTable(), TLB_PROGETTO, False, True)
        AggiungiTabella(New MacroOrdineTable(), TLB_MACROORDINE, False, True)
        AggiungiTabella(New OrdineTable(), TLB_ORDINE, False, True)
        AggiungiTabella(New CertificatoTable(), TLB_CERTIFICATO, False, True)
        AggiungiTabella(New MisuratoTable(), TLB_MISURATO, False, True)
        AggiungiTabella(New SILTable(), TLB_SIL, False, True)
    End Sub

    ''' <summary>
    ''' Keeps the Relations collection out of serialization, because InizializzaRelazioni builds the
    ''' relations in code.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Each relation pairs a parent column with the child column of the same name. For example, a
    ''' MacroOrdine row with IDMacroOrdine 5 pairs with the Ordine and Certificato rows whose
    ''' IDMacroOrdine is 5. Misurato has two parents, one through IDOrdine and one through
    ''' IDCertificato. The tables must already be registered: Tables(name) returns Nothing for an
    ''' unknown name, and the Columns access would then throw.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
        CreaEAggiungiRelazione(REL_MACROORDINE_ORDINE_1, Tables(TLB_MACROORDINE).Columns("IDMacroOrdine"), Tables(TLB_ORDINE).Columns("IDMacroOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_MACROORDINE_CERTIFICATO_1, Tables(TLB_MACROORDINE).Columns("IDMacroOrdine"), Tables(TLB_CERTIFICATO).Columns("IDMacroOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_ORDINE_MISURATO, Tables(TLB_ORDINE).Columns("IDOrdine"), Tables(TLB_MISURATO).Columns("IDOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_CERTIFICATO_MISURATO, Tables(TLB_CERTIFICATO).Columns("IDCertificato"), Tables(TLB_MISURATO).Columns("IDCertificato"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_ORDINE_SIL, Tables(TLB_ORDINE).Columns("IDOrdine"), Tables(TLB_SIL).Columns("IDOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "CertificatoDataSet"
        F_TypedTables = New CertificatoTypedTables(Me)
    End Sub


    ''' <summary>
    ''' Each property finds its table by its constant and casts it to the table class. A missing
    ''' table yields Nothing, and a table of another class raises InvalidCastException.
    ''' </summary>
    Public Class CertificatoTypedTables
        Inherits clsDataTables

        Public Overridable ReadOnly Property MacroOrdine() As MacroOrdineTable
            Get
                Return CType(F_DataSet.Tables(TLB_MACROORDINE), MacroOrdineTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Ordine() As OrdineTable
            Get
                Return CType(F_DataSet.Tables(TLB_ORDINE), OrdineTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Certificato() As CertificatoTable
            Get
                Return CType(F_DataSet.Tables(TLB_CERTIFICATO), CertificatoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Misurato() As MisuratoTable
            Get
                Return CType(F_DataSet.Tables(TLB_MISURATO), MisuratoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Progetto() As ProgettoTable
            Get
                Return CType(F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property SIL() As SILTable
            Get
                Return CType(F_DataSet.Tables(TLB_SIL), SILTable)
            End Get
        End Property


        Public Sub New(ByVal dtstDataSet As CertificatoDataSet)
            MyBase.New(dtstDataSet)
        End Sub

    End Class
End Class
