''' <summary>
''' Base of every typed data set. The constructor adds the tables, then the relations between them
''' (which look tables up by name), then the typed accessors, through three hooks in that order.
''' </summary>
Public MustInherit Class BaseDataSet
    Inherits DataSet

    Protected F_TypedTables As clsDataTables

    Public Sub New()
        MyBase.New()
        InizializzaTabelle()
        InizializzaRelazioni()
        InizializzaOggetti()
    End Sub

    Protected Overridable Sub InizializzaTabelle()
    End Sub

    Protected Overridable Sub InizializzaRelazioni()
    End Sub

    Protected Overridable Sub InizializzaOggetti()
    End Sub

    '''<summary>
    '''Dà il nome alla tabella e la aggiunge al data set nell'ordine di chiamata: l'aggiornamento
    '''inserisce dalla prima all'ultima e cancella dall'ultima alla prima.
    '''</summary>
    Protected Sub AggiungiTabella(ByVal dttbTabella As DataTable, ByVal strNomeTabella As String, ByVal blnCaseSensitive As Boolean, ByVal blnAggiungi As Boolean)
        dttbTabella.TableName = strNomeTabella
        dttbTabella.CaseSensitive = blnCaseSensitive
        If blnAggiungi Then Tables.Add(dttbTabella)
    End Sub

    '''<summary>
    '''Crea la relazione con i vincoli: il quarto argomento è la regola di AcceptReject, il quinto vale
    '''sia per la cancellazione sia per l'aggiornamento della chiave padre.
    '''</summary>
    Protected Sub CreaEAggiungiRelazione(ByVal strNomeRelazione As String, ByVal dtclmnPadre As DataColumn, ByVal dtclmnFiglio As DataColumn, ByVal rlAcceptReject As Rule, ByVal rlDeleteUpdate As Rule)
        Dim dtrlRelazione As New DataRelation(strNomeRelazione, dtclmnPadre, dtclmnFiglio, True)
        Relations.Add(dtrlRelazione)
        With dtrlRelazione.ChildKeyConstraint
            .AcceptRejectRule = CType(rlAcceptReject, AcceptRejectRule)
            .DeleteRule = rlDeleteUpdate
            .UpdateRule = rlDeleteUpdate
        End With
    End Sub

End Class
