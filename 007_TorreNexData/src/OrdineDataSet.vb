' Defines a typed dataset for orders in which MacroOrdine is the parent of both Ordine and
' Certificato, Ordine is the parent of AvanzamentoOrdine, and Progetto sits alongside with no
' relation. Tables are registered by name in InizializzaTabelle and wired together by matching ID
' columns in InizializzaRelazioni. They are exposed with their typed classes through
' OrdineTypedTables, which InizializzaOggetti creates.
Imports Framework.Data

Public Class OrdineDataSet : Inherits BaseDataSet

#Region " Nomi tabelle "

    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_MACROORDINE As String = "MacroOrdine"
    Public Const TLB_ORDINE As String = "Ordine"
    Public Const TLB_AVANZAMENTOORDINE As String = "AvanzamentoOrdine"
    Public Const TLB_CERTIFICATO As String = "Certificato"

#End Region


#Region " Nomi relazioni "

    ''' <summary>
    ''' Names handed to CreaEAggiungiRelazione; each one identifies one of the parent-child links
    ''' built in InizializzaRelazioni.
    ''' </summary>
    Public Const REL_MACROORDINE_ORDINE As String = "MacroOrdineOrdine"
    Public Const REL_MACROORDINE_CERTIFICATO As String = "MacroOrdineCertificato"
    Public Const REL_ORDINE_AVANZAMENTOORDINE As String = "OrdineAvanzamentoOrdine"

#End Region


#Region " Costruttore "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region


#Region " Proprietà "

    ''' <summary>
    ''' Returns the OrdineTypedTables built in InizializzaOggetti, which gives typed access to the
    ''' five tables by property.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedTables() As OrdineTypedTables
        Get
            Return Me.F_TypedTables
        End Get
    End Property


    Public Class OrdineTypedTables : Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As OrdineDataSet)
            MyBase.New(dtstDataSet)
        End Sub


        Public Overridable ReadOnly Property MacroOrdine() As MacroOrdineTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_MACROORDINE), MacroOrdineTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Progetto() As ProgettoTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Ordine() As OrdineTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_ORDINE), OrdineTable)
            End Get
        End Property


        Public Overridable ReadOnly Property Certificato() As CertificatoTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_CERTIFICATO), CertificatoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_AVANZAMENTOORDINE), AvanzamentoOrdineTable)
            End Get
        End Property

    End Class

#End Region


#Region " Inizializzazioni "

    Protected Overrides Sub InizializzaTabelle()
        Me.AggiungiTabella(New ProgettoTable(), TLB_PROGETTO, False, True)
        Me.AggiungiTabella(New MacroOrdineTable(), TLB_MACROORDINE, False, True)
        Me.AggiungiTabella(New OrdineTable(), TLB_ORDINE, False, True)
        Me.AggiungiTabella(New AvanzamentoOrdineTable(), TLB_AVANZAMENTOORDINE, False, True)
        Me.AggiungiTabella(New CertificatoTable(), TLB_CERTIFICATO, False, True)
    End Sub

    ''' <summary>
    ''' Keeps the relations out of serialization; InizializzaRelazioni declares them in code
    ''' instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Each call pairs a parent key column with the same-named column in the child table, and the
    ''' Cascade rule carries the parent action down two levels. For example, MacroOrdine 7 reaches
    ''' the Ordine and Certificato rows with IDMacroOrdine 7, and each of those Ordine rows reaches
    ''' its AvanzamentoOrdine rows by IDOrdine. Every table named here must already be registered,
    ''' or Me.Tables returns Nothing and the Columns access throws.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
        'Macroordini
        Me.CreaEAggiungiRelazione(REL_MACROORDINE_ORDINE, _
            Me.Tables(TLB_MACROORDINE).Columns("IDMacroOrdine"), _
            Me.Tables(TLB_ORDINE).Columns("IDMacroOrdine"), _
            Rule.None, Rule.Cascade)
        Me.CreaEAggiungiRelazione(REL_MACROORDINE_CERTIFICATO, _
            Me.Tables(TLB_MACROORDINE).Columns("IDMacroOrdine"), _
            Me.Tables(TLB_CERTIFICATO).Columns("IDMacroOrdine"), _
            Rule.None, Rule.Cascade)
        'Ordini
        Me.CreaEAggiungiRelazione(REL_ORDINE_AVANZAMENTOORDINE, _
            Me.Tables(TLB_ORDINE).Columns("IDOrdine"), _
            Me.Tables(TLB_AVANZAMENTOORDINE).Columns("IDOrdine"), _
            Rule.None, Rule.Cascade)
    End Sub

    Protected Overrides Sub InizializzaOggetti()
        Me.DataSetName = "OrdineDataSet"
        Me.F_TypedTables = New OrdineTypedTables(Me)
    End Sub

#End Region


End Class
