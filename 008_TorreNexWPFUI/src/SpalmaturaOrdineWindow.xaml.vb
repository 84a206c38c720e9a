' Shows an order's value and, on confirmation, replaces all of that order's progress rows in the
' shared OrdineDataSet with one row per month. The constructor stores the dataset and order ID,
' the Loaded handler reads the order row to display its value, and btnOK_Click validates the
' inputs before rebuilding the AvanzamentoOrdine rows. Each new row takes either a fixed amount or
' a percentage of the displayed order value. Changes are made in place on the passed dataset,
' which the caller can read back through dsOrdine after a True DialogResult.
Imports System.Windows
Imports TorreNex.Data

''' <summary>
''' Logica di interazione per SpalmaturaOrdineWindow.xaml
''' </summary>
Partial Public Class SpalmaturaOrdineWindow

  Private _dsOrdine As OrdineDataSet
  Private _IDOrdine As Integer

  Public Sub New(dsOrdine As OrdineDataSet, IDOrdine As Integer)

    ' Chiamata richiesta dalla finestra di progettazione
    InitializeComponent()

    ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
    _dsOrdine = dsOrdine
    _IDOrdine = IDOrdine

  End Sub

  ''' <summary>
  ''' Select filters on the order ID and takes element 0, so an order missing from Ordine throws
  ''' here, outside any Try.
  ''' </summary>
  Private Sub SpalmaturaOrdineWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

    ' The "#,##0.00" text is parsed back to Double for percentage phases, so that calculation
    ' works from the value rounded to two decimals.
    txtValoreOrdine.Text = _
        CType(_dsOrdine.TypedTables.Ordine.Select( _
        _dsOrdine.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & _IDOrdine)(0), OrdineTypedRow).TypedItems.ValoreOrdine.ToString("#,##0.00")

  End Sub

  Public ReadOnly Property dsOrdine As OrdineDataSet
    Get
      Return _dsOrdine
    End Get
  End Property

  ''' <summary>
  ''' The null check is needed because Checked can fire while InitializeComponent is still building
  ''' the window, before the text boxes exist; each box is enabled to match its option and both are
  ''' cleared.
  ''' </summary>
  Private Sub optValoreAssoluto_Checked(sender As Object, e As RoutedEventArgs)

    If Not IsNothing(txtValoreAssoluto) AndAlso Not IsNothing(txtValorePercentuale) Then

      txtValoreAssoluto.IsEnabled = optValoreAssoluto.IsChecked
      txtValorePercentuale.IsEnabled = optValorePercentuale.IsChecked

      txtValoreAssoluto.Text = ""
      txtValorePercentuale.Text = ""

    End If

  End Sub

  ' OK
  Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)

    Dim destRows As DataRow()
    Dim riga As Integer
    Dim iRiga As Integer
    Dim AvanzamentoOrdineR As AvanzamentoOrdineTypedRow
    Dim DataInizio As Date

    ' Checks run in this order: period, then only the value box of the selected option, then
    ' months, stopping at the first failure and focusing its box.
    If Not IsDate(txtPeriodo.Text.Trim) Then

      MessageBox.Show("Il 'Periodo' specificato non è valido:" & vbCrLf & _
                      "impossibile completare l'operazione", _
                      "Attenzione", _
                      MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtPeriodo.Focus()

      Exit Sub

    End If

    If optValoreAssoluto.IsChecked AndAlso Not (txtValoreAssoluto.Text.Trim <> "" AndAlso IsNumeric(txtValoreAssoluto.Text.Trim)) Then

      MessageBox.Show("Il 'Valore assoluto' specificato non è valido:" & vbCrLf & _
                      "impossibile completare l'operazione", _
                      "Attenzione", _
                      MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtValoreAssoluto.Focus()

      Exit Sub

    End If

    If optValorePercentuale.IsChecked AndAlso Not (txtValorePercentuale.Text.Trim <> "" AndAlso IsNumeric(txtValorePercentuale.Text.Trim)) Then

      MessageBox.Show("Il 'Valore percentuale' specificato non è valido:" & vbCrLf & _
                      "impossibile completare l'operazione", _
                      "Attenzione", _
                      MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtValorePercentuale.Focus()

      Exit Sub

    End If

    If txtMesi.Text.Trim = "" OrElse Not IsNumeric(txtMesi.Text.Trim) Then

      MessageBox.Show("Il numero di 'mesi' di ripetizione specificato non è valido:" & vbCrLf & _
                      "impossibile completare l'operazione", _
                      "Attenzione", _
                      MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtMesi.Focus()

      Exit Sub

    End If

    ' Procede all'aggiunta delle fasi della spalmatura richiesta
    Try

      ' IsNumeric accepts decimals, which CType rounds, so an entry of 3.7 creates 4 phases; zero
      ' or a negative number deletes the old rows and adds none.
      Dim mesi As Integer = CType(txtMesi.Text.Trim, Integer)

      ' Elimina tutte le righe di avanzamento dell'ordine
      destRows = _dsOrdine.TypedTables.AvanzamentoOrdine.Select( _
                       _dsOrdine.TypedTables.AvanzamentoOrdine.TypedColumns.IDOrdine.ColumnName & " = " & _IDOrdine)
      ' Rows are deleted from the end of the array so indices still to be visited are unaffected.
      For riga = destRows.Length - 1 To 0 Step (-1)

        destRows(riga).Delete()

      Next riga

      ' Procede ad aggiungere tutti gli stati di avanzamento relativi
      ' a questa spalmatura
      For iRiga = 0 To mesi - 1

        AvanzamentoOrdineR = CType(_dsOrdine.TypedTables.AvanzamentoOrdine.NewRow, AvanzamentoOrdineTypedRow)
        AvanzamentoOrdineR.BeginEdit()

        AvanzamentoOrdineR.TypedItems.IDOrdine = _
          CType(_dsOrdine.TypedTables.Ordine.Select( _
                _dsOrdine.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & _IDOrdine)(0), OrdineTypedRow).TypedItems.IDOrdine

        AvanzamentoOrdineR.TypedItems.Descrizione = "Fase " & (iRiga + 1)

        DataInizio = CDate(Me.txtPeriodo.Text.Trim)
        ' AddMonths clamps to month end, so a period of 31 January gives 28 or 29 February for
        ' phase 2.
        AvanzamentoOrdineR.TypedItems.Data = DataInizio.AddMonths(iRiga)

        If optValoreAssoluto.IsChecked Then
          AvanzamentoOrdineR.TypedItems.Valore = CType(txtValoreAssoluto.Text.Trim, Double)
        Else
          ' For example an order shown as 1,000.00 with 10 gives 1000 / 100 * 10 = 100 on every
          ' phase.
          AvanzamentoOrdineR.TypedItems.Valore = _
          CType(txtValoreOrdine.Text.Trim, Double) / 100 * CType(txtValorePercentuale.Text.Trim, Double)
        End If

        AvanzamentoOrdineR.EndEdit()
        _dsOrdine.TypedTables.AvanzamentoOrdine.Rows.Add(AvanzamentoOrdineR)

      Next iRiga

      Me.DialogResult = True
      Me.Close()

    Catch ex As Exception

      ' A failure here can leave the old rows already deleted and only some new rows added.
      MessageBox.Show("Errore durante l'operazione:" & vbCr & _
                      ex.Message & vbCr & _
                      ex.Source & vbCr, _
                      "Errore", MessageBoxButton.OK, MessageBoxImage.Stop)

    End Try

  End Sub

  ' Annulla
  Private Sub btnAnnulla_Click(sender As Object, e As RoutedEventArgs)

    Me.DialogResult = False
    Me.Close()

  End Sub

End Class
