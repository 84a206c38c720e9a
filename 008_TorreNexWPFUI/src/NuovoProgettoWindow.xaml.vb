' Creates a new project as a dialog, by copying the item structure of a template project into a
' freshly loaded dataset and saving it. The template and the target are loaded through two
' ProgettoBusiness instances. The template's Item, Subitem1 and Subitem2 rows are then recreated
' under a new Progetto row. On a successful update, the new project's ID is exposed through
' IDProgetto and DialogResult becomes True. Cancelling leaves it at -1.
Imports System.Windows
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports TorreNex.Business

Partial Public Class NuovoProgettoWindow

    ''' <summary>
    ''' Stays -1 unless the save succeeds, so callers can test it after ShowDialog.
    ''' </summary>
    Private _IDProgetto As Integer = -1
    ReadOnly Property IDProgetto() As Integer
        Get
            Return _IDProgetto
        End Get
    End Property

    Private Sub NuovoProgettoWindow_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Me.txtNomeProgetto.Focus()
        ' Putting the default name into the box raises TextChanged, which enables OK from the
        ' start.
        Me.txtNomeProgetto.SelectedText = "Nuovo progetto"
    End Sub

    Private Sub txtNomeProgetto_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNomeProgetto.TextChanged
        ' A name of only spaces keeps OK disabled, matching the trimmed value saved later.
        Me.btnOK.IsEnabled = Me.txtNomeProgetto.Text.Trim() <> ""
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' Mi prendo il progetto modello
        Dim baseBS As ProgettoBusiness = New ProgettoBusiness(New ProgettoLoadModelloBaseDatasetParameter())
        baseBS.Fill()
        '' Mi prendo il db su cui dovrò creare il nuovo progetto
        Dim nuovoBS As ProgettoBusiness = New ProgettoBusiness(New ProgettoLoadNuovoDatasetParameter())
        nuovoBS.Fill()
        ' Creo il record di progetto
        Dim nuovoRow As ProgettoTypedRow = nuovoBS.Data.TypedTables.Progetto.NewRow
        nuovoRow.BeginEdit()
        nuovoRow.TypedItems.Progetto = Me.txtNomeProgetto.Text.Trim()
        nuovoRow.TypedItems.ModelloBase = False
        nuovoRow.TypedItems.ModificaMacroAttivita = False
        nuovoRow.TypedItems.KCalcoloOreStandard = 0.0
        nuovoRow.TypedItems.ModCalcoloOreStandard = 0.0
        nuovoRow.TypedItems.CUModCalcoloOreStandard = 0.0
        nuovoRow.EndEdit()
        nuovoBS.Data.TypedTables.Progetto.Rows.Add(nuovoRow)
        ' Each parent row is added to its table before its key is copied into its children. This
        ' way the children point at the key the parent has in the new dataset, not the template's
        ' key.
        For Each macroRow As ItemTypedRow In baseBS.Data.TypedTables.Item.Rows
            Dim macroNuovoRow As ItemTypedRow = nuovoBS.Data.TypedTables.Item.NewRow
            macroNuovoRow.BeginEdit()
            macroNuovoRow.TypedItems.IDProgetto = nuovoRow.TypedItems.IDProgetto
            macroNuovoRow.TypedItems.Codice = macroRow.TypedItems.Codice
            macroNuovoRow.TypedItems.Descrizione = macroRow.TypedItems.Descrizione
            macroNuovoRow.TypedItems.Ordine = macroRow.TypedItems.Ordine
            macroNuovoRow.EndEdit()
            nuovoBS.Data.TypedTables.Item.Rows.Add(macroNuovoRow)
            ' cerco gli attività appartenenti a questo progetto
            For Each attRow As Subitem1TypedRow In baseBS.Data.TypedTables.Subitem1.Select(baseBS.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & macroRow.TypedItems.IDItem)
                Dim attNuovoRow As Subitem1TypedRow = nuovoBS.Data.TypedTables.Subitem1.NewRow
                attNuovoRow.BeginEdit()
                attNuovoRow.TypedItems.IDItem = macroNuovoRow.TypedItems.IDItem
                attNuovoRow.TypedItems.Codice = attRow.TypedItems.Codice
                attNuovoRow.TypedItems.Descrizione = attRow.TypedItems.Descrizione
                attNuovoRow.TypedItems.Ordine = attRow.TypedItems.Ordine

                ' Only code, description and order come from the template. Cost figures, notes and
                ' the exhausted-orders flag are reset so the new project starts empty.
                attNuovoRow.TypedItems.CostoImprevisto = 0.0
                attNuovoRow.TypedItems.CostoPrevisto = 0.0
                attNuovoRow.TypedItems.NonOrdinato = 0.0
                attNuovoRow.TypedItems.NoteImprevisto = ""
                attNuovoRow.TypedItems.OrdiniEsauriti = False

                attNuovoRow.EndEdit()
                nuovoBS.Data.TypedTables.Subitem1.Rows.Add(attNuovoRow)
                ' cerco le fasi appartenenti a questa attività
                For Each faseRow As Subitem2TypedRow In baseBS.Data.TypedTables.Subitem2.Select(baseBS.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & attRow.TypedItems.IDSubitem1)
                    Dim faseNuovoRow As Subitem2TypedRow = nuovoBS.Data.TypedTables.Subitem2.NewRow
                    faseNuovoRow.BeginEdit()
                    faseNuovoRow.TypedItems.IDSubitem1 = attNuovoRow.TypedItems.IDSubitem1
                    faseNuovoRow.TypedItems.Codice = faseRow.TypedItems.Codice
                    faseNuovoRow.TypedItems.Descrizione = faseRow.TypedItems.Descrizione
                    faseNuovoRow.TypedItems.Ordine = faseRow.TypedItems.Ordine

                    faseNuovoRow.TypedItems.CostoImprevisto = 0.0
                    faseNuovoRow.TypedItems.CostoPrevisto = 0.0
                    faseNuovoRow.TypedItems.NonOrdinato = 0.0
                    faseNuovoRow.TypedItems.NoteImprevisto = ""
                    faseNuovoRow.TypedItems.OrdiniEsauriti = False

                    faseNuovoRow.EndEdit()
                    nuovoBS.Data.TypedTables.Subitem2.Rows.Add(faseNuovoRow)
                    faseNuovoRow = Nothing
                Next
                attNuovoRow = Nothing
            Next
            macroNuovoRow = Nothing
        Next
        nuovoRow = Nothing

        If nuovoBS.Update() Then
            ' Reads the first Progetto row of the target dataset as the new project, relying on it
            ' being the row added above.
            Me._IDProgetto = nuovoBS.Data.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto
            Me.DialogResult = True
            Me.Close()
        Else
            ' On failure, the dialog stays open with the database error's message and source, so
            ' the user can retry or cancel.
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & nuovoBS.DBException.Message & vbCr & nuovoBS.DBException.Source & vbCr,
                            "Errore", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
        End If
        baseBS = Nothing
        nuovoBS = Nothing

    End Sub

    Private Sub btnAnnulla_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' Resets the ID so a cancelled dialog never reports a project.
        Me._IDProgetto = -1
        Me.DialogResult = False
        Me.Close()
    End Sub

End Class
