' Holds the three tables behind a certificate report, ViewReportCertificato, Certificato and
' Progetto, with no relations between them. Table-name constants tie the registration in
' InizializzaTabelle to the typed lookups, and InizializzaOggetti installs the wrapper that
' TypedTables returns.
Imports Framework.Data

Public Class ReportCertificatoDataSet
    Inherits BaseDataSet

#Region " Definizioni delle costanti per le tabelle "

    Public Const TLB_VIEWREPORTCERTIFICATO As String = "ViewReportCertificato"
    Public Const TLB_CERTIFICATO As String = "Certificato"
    Public Const TLB_PROGETTO As String = "Progetto"

#End Region

#Region " Accesso fortemente tipizzato alle tabelle "

    ''' <summary>
    ''' Casts the wrapper stored by InizializzaOggetti and throws InvalidCastException if
    ''' F_TypedTables holds another type.
    ''' </summary>
    Public Overloads Overridable ReadOnly Property TypedTables() As ReportCertificatoTypedTables
        Get
            Return DirectCast(MyBase.F_TypedTables, ReportCertificatoTypedTables)
        End Get
    End Property

    Public Class ReportCertificatoTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As ReportCertificatoDataSet)
            MyBase.New(dtstDataSet)
        End Sub

        ''' <summary>
        ''' Looked up by name on each call. It returns Nothing if the table is absent and throws
        ''' InvalidCastException if the table has another type; the other two properties behave the
        ''' same way.
        ''' </summary>
        Public Overridable ReadOnly Property ViewReportCertificato() As ViewReportCertificatoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_VIEWREPORTCERTIFICATO), ViewReportCertificatoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Certificato() As CertificatoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_CERTIFICATO), CertificatoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Progetto() As ProgettoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property

    End Class

#End Region

#Region " Metodi override di BaseDataSet "

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ViewReportCertificatoTable, TLB_VIEWREPORTCERTIFICATO, False, True)
        AggiungiTabella(New CertificatoTable, TLB_CERTIFICATO, False, True)
        AggiungiTabella(New ProgettoTable, TLB_PROGETTO, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Left empty, so the three tables stay independent. Linking a report row to its certificate or
    ''' project is up to the calling code, since GetChildRows has no relation to follow.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()

    End Sub

    ''' <summary>
    ''' DataSetName becomes the root element name when the data set is written as XML.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        MyBase.DataSetName = "ReportCertificatoDataSet"
        F_TypedTables = New ReportCertificatoTypedTables(Me)
    End Sub

#End Region

End Class
