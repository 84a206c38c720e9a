''' <summary>
''' Base of every typed table. The constructor builds the table through three hooks, in order:
''' CreaColonne, CreaChiaviPrimarie (which needs the columns) and CreaOggetti (which builds the typed
''' row collection over Rows). DataSet.Copy and Clone create tables through this constructor too.
''' </summary>
Public MustInherit Class BaseDataTable
    Inherits DataTable

    Protected F_Records As clsDataRowCollection

    Public Sub New()
        MyBase.New()
        CreaColonne()
        CreaChiaviPrimarie()
        CreaOggetti()
    End Sub

    Protected Overridable Sub CreaColonne()
    End Sub

    Protected Overridable Sub CreaChiaviPrimarie()
    End Sub

    Protected Overridable Sub CreaOggetti()
    End Sub

    '''<summary>
    '''Crea una colonna e la aggiunge alla tabella. MaxLength vale solo per le stringhe.
    '''</summary>
    Protected Function dtclmnCreaColonna(ByVal strNomeColonna As String, ByVal tpTipo As Type, _
        Optional ByVal blnAllowDBNull As Boolean = True, Optional ByVal blnAutoIncrement As Boolean = False, _
        Optional ByVal lngAutoIncrementSeed As Long = 0, Optional ByVal lngAutoIncrementStep As Long = 1, _
        Optional ByVal objDefaultValue As Object = Nothing, Optional ByVal intMaxLength As Integer = -1, _
        Optional ByVal blnReadOnly As Boolean = False, Optional ByVal blnUnique As Boolean = False) As DataColumn

        Dim dtclmnColonna As New DataColumn(strNomeColonna, tpTipo)
        dtclmnColonna.AllowDBNull = blnAllowDBNull
        If blnAutoIncrement Then
            dtclmnColonna.AutoIncrement = True
            dtclmnColonna.AutoIncrementSeed = lngAutoIncrementSeed
            dtclmnColonna.AutoIncrementStep = lngAutoIncrementStep
        ElseIf objDefaultValue IsNot Nothing AndAlso Not IsDBNull(objDefaultValue) Then
            dtclmnColonna.DefaultValue = objDefaultValue
        End If
        If tpTipo Is GetType(String) AndAlso intMaxLength > 0 Then dtclmnColonna.MaxLength = intMaxLength
        Columns.Add(dtclmnColonna)
        dtclmnColonna.Unique = blnUnique
        dtclmnColonna.ReadOnly = blnReadOnly
        Return dtclmnColonna
    End Function

    '''<summary>
    '''Aggiunge la colonna alla chiave primaria (in coda, così le chiavi composte funzionano).
    '''</summary>
    Protected Sub AggiungiColonnaAChiavePrimaria(ByVal strNomeColonna As String)
        Dim chiave As New List(Of DataColumn)(PrimaryKey)
        chiave.Add(Columns(strNomeColonna))
        PrimaryKey = chiave.ToArray()
    End Sub

    '''<summary>
    '''Cerca la prima riga non cancellata con quel valore nella colonna; Nothing se non c'è.
    '''Non richiede una chiave primaria.
    '''</summary>
    Protected Function FindById(ByVal strNomeColonna As String, ByVal objValore As Object) As DataRow
        Dim dtclmnColonna As DataColumn = Columns(strNomeColonna)
        Dim objCercato As Object = Convert.ChangeType(objValore, dtclmnColonna.DataType)
        For Each dtrwRiga As DataRow In Rows
            If dtrwRiga.RowState <> DataRowState.Deleted AndAlso Object.Equals(dtrwRiga(dtclmnColonna), objCercato) Then Return dtrwRiga
        Next
        Return Nothing
    End Function

End Class
