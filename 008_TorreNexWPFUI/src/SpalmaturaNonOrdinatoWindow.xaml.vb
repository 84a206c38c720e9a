' A WPF dialog that spreads a not-yet-ordered amount over consecutive months. It works for one
' Subitem1, or for one Subitem2 when a non-zero Subitem2 ID is passed. The constructor only stores
' its arguments. The Loaded handler then builds and fills the business object and shows the
' header, the starting month, the total and the residual still to spread. The OK handler validates
' the input, replaces one NonOrdinato row per month, saves through that same business object and,
' on success, reloads the caller's NonOrdinato table.
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters

Imports Framework.Business
Imports Framework.Data

Partial Public Class SpalmaturaNonOrdinatoWindow

#Region "Variables declaration"
    ''' <summary>
    ''' First month of the spread; shown as month and year, and re-read from the text box on OK
    ''' rather than from this field.
    ''' </summary>
    Private _Data As Date
    Private _IDSubitem1 As Integer
    ''' <summary>
    ''' Zero selects the Subitem1 level everywhere below: loader choice, header depth, which
    ''' NonOrdinato total is used and how new rows are keyed.
    ''' </summary>
    Private _IDSubitem2 As Integer
    ''' <summary>
    ''' Created in the Loaded handler, so OK relies on the window having loaded first; it holds the
    ''' data that OK edits and saves.
    ''' </summary>
    Private _sysSpalmaturaNonOrdinato As SpalmaturaNonOrdinatoBusiness
#End Region

#Region "Properties"
    Private _dsLavoriFinanzioario As LavoriFinanziarioDataSet
    ''' <summary>
    ''' The caller's dataset; its NonOrdinato table is cleared and refilled here after a successful
    ''' save, so the caller sees the new rows.
    ''' </summary>
    Public ReadOnly Property dsLavoriFinanzioario() As LavoriFinanziarioDataSet
        Get
            Return _dsLavoriFinanzioario
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByVal dsLavoriFinanzioario As LavoriFinanziarioDataSet, ByVal Data As Date, ByVal IDSubitem1 As Integer, Optional ByVal IDSubitem2 As Integer = 0)
        InitializeComponent()
        _dsLavoriFinanzioario = dsLavoriFinanzioario
        _Data = Data
        _IDSubitem1 = IDSubitem1
        _IDSubitem2 = IDSubitem2
    End Sub
#End Region

#Region "Form appearence"
    Private Sub SpalmaturaOrdineWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The loader parameter decides which rows come back. Every TypedRows(0) access below
        ' expects the Item and Subitem1 tables, plus Subitem2 at that level, to hold at least one
        ' row.
        If _IDSubitem2 = 0 Then
            _sysSpalmaturaNonOrdinato = New SpalmaturaNonOrdinatoBusiness(New SpalmaturaNonOrdinatoLoadByIDSubitem1DatasetParameter(_IDSubitem1))
        Else
            _sysSpalmaturaNonOrdinato = New SpalmaturaNonOrdinatoBusiness(New SpalmaturaNonOrdinatoLoadByIDSubitem2DatasetParameter(_IDSubitem2))
        End If
        _sysSpalmaturaNonOrdinato.Fill(BusinessLoadEnum.Standard, "", True, 0)

        ' Builds up to three indented lines, "[Codice - CodiceCliente] Descrizione". The " -
        ' CodiceCliente" part is omitted when that column is null.
        txtAttivita.Text = "[" & _sysSpalmaturaNonOrdinato.Data.TypedTables.Item.TypedRows(0).TypedItems.Codice _
                                & If(_sysSpalmaturaNonOrdinato.Data.TypedTables.Item.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSpalmaturaNonOrdinato.Data.TypedTables.Item.TypedRows(0).TypedItems.CodiceCliente) _
                                & "] " & _sysSpalmaturaNonOrdinato.Data.TypedTables.Item.TypedRows(0).TypedItems.Descrizione _
                         & vbCrLf & "   [" & _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Codice _
                                & If(_sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem1.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CodiceCliente) _
                                & "] " & _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Descrizione
        If _IDSubitem2 <> 0 Then
            txtAttivita.Text &= vbCrLf & "      [" & _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Codice _
                             & If(_sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem2.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CodiceCliente) _
                             & "] " & _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Descrizione
        End If
        txtPeriodo.Text = _Data.ToString("MMMM yyyy")

        Dim tmpNonOrdinato As Double = 0
        ' The residual is the chosen level's NonOrdinato minus the sum of Valore over the loaded
        ' NonOrdinato rows. For example, 5,000.00 with existing rows totalling 1,200.00 shows
        ' 3,800.00.
        If _IDSubitem2 = 0 Then
            txtNonOrdinato.Text = _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.NonOrdinato.ToString("#,##0.00")
            ' SUM over an empty table returns DBNull, so the subtotal stays 0 and the residual
            ' equals the full total.
            If Not IsDBNull(_sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.Compute("SUM(" & _sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.TypedColumns.Valore.ColumnName & ")", "")) Then
                tmpNonOrdinato = CType(_sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.Compute("SUM(" & _sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.TypedColumns.Valore.ColumnName & ")", ""), Double)
            End If
            txtResto.Text = (_sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.NonOrdinato - tmpNonOrdinato).ToString("#,##0.00")
        Else
            txtNonOrdinato.Text = _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.NonOrdinato.ToString("#,##0.00")
            If Not IsDBNull(_sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.Compute("SUM(" & _sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.TypedColumns.Valore.ColumnName & ")", "")) Then
                tmpNonOrdinato = CType(_sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.Compute("SUM(" & _sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.TypedColumns.Valore.ColumnName & ")", ""), Double)
            End If
            txtResto.Text = (_sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.NonOrdinato - tmpNonOrdinato).ToString("#,##0.00")
        End If
    End Sub

    Private Sub optValoreAssoluto_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Checked can fire while the XAML is still being loaded, before both text boxes exist,
        ' hence the null guard. Only the selected option's box is enabled, and both are cleared so
        ' a value typed for the other mode is not reused.
        If Not IsNothing(txtValoreAssoluto) AndAlso Not IsNothing(txtValorePercentuale) Then
            txtValoreAssoluto.IsEnabled = optValoreAssoluto.IsChecked
            txtValorePercentuale.IsEnabled = optValorePercentuale.IsChecked
            txtValoreAssoluto.Text = ""
            txtValorePercentuale.Text = ""
        End If
    End Sub

#End Region

#Region "Form actions"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If Not IsDate(txtPeriodo.Text.Trim) Then
            System.Windows.MessageBox.Show("Il 'Periodo' specificato non è valido:" & vbCrLf _
                            & "impossibile completare l'operazione", "Attenzione", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Exclamation)
            txtPeriodo.Focus()
            Exit Sub
        End If
        If optValoreAssoluto.IsChecked AndAlso _
                (txtValoreAssoluto.Text.Trim = "" OrElse Not IsNumeric(txtValoreAssoluto.Text.Trim)) Then
            System.Windows.MessageBox.Show("Il 'Valore assoluto' specificato non è valido:" & vbCrLf _
                            & "impossibile completare l'operazione", "Attenzione", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Exclamation)
            txtValoreAssoluto.Focus()
            Exit Sub
        End If
        If optValorePercentuale.IsChecked AndAlso _
                (txtValorePercentuale.Text.Trim = "" OrElse Not IsNumeric(txtValorePercentuale.Text.Trim)) Then
            System.Windows.MessageBox.Show("Il 'Valore percentuale' specificato non è valido:" & vbCrLf _
                            & "impossibile completare l'operazione", "Attenzione", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Exclamation)
            txtValorePercentuale.Focus()
            Exit Sub
        End If
        If txtMesi.Text.Trim = "" OrElse Not IsNumeric(txtMesi.Text.Trim) Then
            System.Windows.MessageBox.Show("Il numero di 'mesi' di ripetizione specificato non è valido:" & vbCrLf _
                            & "impossibile completare l'operazione", "Attenzione", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Exclamation)
            txtMesi.Focus()
            Exit Sub
        End If

        ' One pass per month, starting at the period and stepping with AddMonths(i). Each pass
        ' gets the same value: a percentage is taken of the residual shown at load, not of what
        ' earlier passes assigned. For example, residual 1,000, 10% and 3 months give 100 in each
        ' of three months.
        For i As Integer = 0 To CInt(txtMesi.Text.Trim) - 1
            Dim Valore As Double = 0
            If optValoreAssoluto.IsChecked Then
                Valore = CDbl(txtValoreAssoluto.Text.Trim)
            Else
                Valore = CDbl(txtResto.Text.Trim) / 100.0 * CDbl(txtValorePercentuale.Text.Trim)
            End If

            ' Removes at most one existing row for that month, so the new row replaces it instead
            ' of adding to it. Rows already deleted are skipped.
            For Each row As NonOrdinatoTypedRow In _sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.Rows
                If row.RowState <> DataRowState.Deleted AndAlso row.TypedItems.Giorno = CDate(txtPeriodo.Text).AddMonths(i) Then
                    row.Delete()
                    Exit For
                End If
            Next

            ' A zero or negative value still deletes that month's row but adds none, which clears
            ' the month.
            If Valore > 0.0 Then
                Dim NonOrdinato As NonOrdinatoTypedRow = CType(_sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.NewRow, NonOrdinatoTypedRow)
                With NonOrdinato
                    .BeginEdit()
                    .TypedItems.Giorno = CDate(txtPeriodo.Text).AddMonths(i)
                    If _IDSubitem2 = 0 Then
                        .TypedItems.IDSubitem1 = _IDSubitem1
                        .SetNull.IDSubitem2()
                    Else
                        ' Only the Subitem2 ID was passed in, so the parent Subitem1 ID is taken
                        ' from the loaded Subitem2 row.
                        .TypedItems.IDSubitem1 = _sysSpalmaturaNonOrdinato.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.IDSubitem1
                        .TypedItems.IDSubitem2 = _IDSubitem2
                    End If
                    .TypedItems.Valore = Valore
                    .EndEdit()
                End With
                _sysSpalmaturaNonOrdinato.Data.TypedTables.NonOrdinato.Rows.Add(NonOrdinato)
            End If

        Next

        ' On failure the window stays open and shows the database error; the edited rows remain in
        ' the business object's data.
        If _sysSpalmaturaNonOrdinato.Update(BusinessLoadEnum.Standard, "") Then
            _dsLavoriFinanzioario.TypedTables.NonOrdinato.Clear()
            ' Reloads NonOrdinato by the project of the caller's first Progetto row into the
            ' caller's own dataset, which was cleared just before so rows are not duplicated.
            Dim _sysLavori As New LavoriFinanziarioBusiness(New LavoriFinanziarioReloadNonOrdinatoByIDProgettoDatasetParameter(_dsLavoriFinanzioario.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto))
            _sysLavori.Data = _dsLavoriFinanzioario
            _sysLavori.Fill(BusinessLoadEnum.Standard, "", True, 0)
            DialogResult = True
            Close()
        Else
            System.Windows.MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr _
                            & _sysSpalmaturaNonOrdinato.DBException.Message & vbCr _
                            & _sysSpalmaturaNonOrdinato.DBException.Source & vbCr, "Errore", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Closes without saving; the caller's dataset is left untouched.
        DialogResult = False
        Close()
    End Sub
#End Region

End Class
