' A WPF dialog that creates or edits one certificate for a macro order, reading and saving it
' through CertificatoBusiness. The Loaded handler builds _sysCertificato, either from an existing
' certificate ID or as a new dataset. It reads the latest certificate of the same macro order to
' seed the previous penalty and total, and in Svincolo mode it also copies that certificate's
' measured rows. Penalty and deduction edits go into the first Certificato row when their boxes
' lose focus, and the totals are then recalculated. Measured rows are edited in SalMisuraWindow on
' a copy of the dataset, and OK validates the fields and calls Update. Every handler assumes
' Loaded has already run and that Certificato has a row at index 0.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media

Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters

Partial Public Class CertificatoWindow
  ''' <summary>
  ''' Defaults to -1. When an existing certificate is opened, Loaded replaces it with the macro
  ''' order ID stored on that certificate.
  ''' </summary>
  Private _IDMacroOrdine As Integer

  ''' <summary>
  ''' -1 means a new certificate. The value decides which branch Loaded takes, whether Print is
  ''' enabled and whether the window is read-only.
  ''' </summary>
  Private _IDCertificato As Integer

  ''' <summary>
  ''' When True, the activity toolbar is hidden and a new certificate starts from copies of the
  ''' latest certificate's measured rows.
  ''' </summary>
  Private _Svincolo As Boolean = False
  ''' <summary>
  ''' Written into the Data column of a new certificate only. An existing certificate keeps its
  ''' stored value.
  ''' </summary>
  Private _Data As Date = Nothing
  Private _Codice As Integer = 0
  ''' <summary>
  ''' Created in Loaded. The Nuovo and Modifica handlers replace its Data with the dataset returned
  ''' by SalMisuraWindow.
  ''' </summary>
  Private _sysCertificato As CertificatoBusiness

  ''' <summary>
  ''' True only when an existing certificate that is not the latest of its macro order is opened. It
  ''' disables every editing control.
  ''' </summary>
  Private _IsReadOnly As Boolean = False

  ''' <summary>
  ''' Only stores the arguments. No data is loaded until the Loaded event, so the fields can be read
  ''' before anything hits the database.
  ''' </summary>
  Public Sub New(Optional ByVal IDMacroOrdine As Integer = -1, Optional ByVal Svincolo As Boolean = False, _
                 Optional ByVal Data As Date = Nothing, Optional ByVal Codice As Integer = 0, _
                 Optional ByVal IDCertificato As Integer = -1)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    _IDMacroOrdine = IDMacroOrdine

    _IDCertificato = IDCertificato

    _Svincolo = Svincolo

    If Not IsNothing(Data) Then
      _Data = Data
    End If

    _Codice = Codice
  End Sub

  ''' <summary>
  ''' Binding to DefaultView means rows marked deleted drop out of the list, and the header sort
  ''' works on this same view.
  ''' </summary>
  Private Sub CaricaAttivitaMisurate()
    ' Carica le attività misurate del certificato corrente
    lstAttivitaMisurate.ItemsSource = _sysCertificato.Data.TypedTables.Misurato.DefaultView
  End Sub

  ''' <summary>
  ''' Sums the measured rows and combines them with the certificate row. Example: SAL 10000,
  ''' RitGaranzia 500, rtAcc 200, PenaleAttuale 50 gives a current total of 9250.00.
  ''' </summary>
  Private Sub CalcolaTotali()
    Dim SAL As Double = 0
    Dim RitGaranzia As Double = 0
    Dim rtAcc As Double = 0
    Dim Deprezzamento As Double = 0

    For Each rowMisurato As MisuratoTypedRow In _sysCertificato.Data.TypedTables.Misurato.Rows
      ' Deleted rows stay in Rows until Update, and reading their values would throw, so they are
      ' skipped.
      If rowMisurato.RowState <> DataRowState.Deleted Then
        If Not rowMisurato.IsNull.SALAttuale() Then
          SAL += rowMisurato.TypedItems.SALAttuale
        End If
        If Not rowMisurato.IsNull.RitGaranzia() Then
          RitGaranzia += rowMisurato.TypedItems.RitGaranzia
        End If
        If Not rowMisurato.IsNull.RitAccAttuale() Then
          rtAcc += rowMisurato.TypedItems.RitAccAttuale
        End If
        If Not rowMisurato.IsNull.Deprezzamento() Then
          Deprezzamento += rowMisurato.TypedItems.Deprezzamento
        End If

      End If
    Next

    ' "#,##0.00" gives thousands grouping and two decimals in the current culture's separators,
    ' e.g. 1234.5 shows as 1,234.50 with English settings.
    txtSALAttuale.Text = SAL.ToString("#,##0.00")
    txtRitGaranzia.Text = RitGaranzia.ToString("#,##0.00")
    txtRitAcconto.Text = rtAcc.ToString("#,##0.00")
    txtPenalePrecedente.Text = _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenalePrecedente.ToString("#,##0.00")
    txtPenale.Text = _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenaleAttuale.ToString("#,##0.00")

    ' The current total subtracts only the retentions and the current penalty. Deprezzamento and
    ' Detrazioni are left out here but subtracted in txtCertificato.
    txtTotaleAttuale.Text = (SAL - RitGaranzia - rtAcc - _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenaleAttuale).ToString("#,##0.00")
    txtTotalePrecedente.Text = _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.TotalePrecedente.ToString("#,##0.00")
    txtDeprezzamento.Text = Deprezzamento.ToString("#,##0.00")
    txtDetrazioniAggiunte.Text = _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Detrazioni.ToString("#,##0.00")
    ' The deduction notes appear only when Detrazioni is nonzero. Hidden keeps their layout space,
    ' and btnOK_Click checks this visibility to decide whether to keep the notes.
    lblNoteDetrazioniAggiunte.Visibility = IIf(_sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Detrazioni <> 0.0, Visibility.Visible, Visibility.Hidden)
    txtNoteDetrazioniAggiunte.Visibility = IIf(_sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Detrazioni <> 0.0, Visibility.Visible, Visibility.Hidden)
    If Not _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).IsNull.NoteDetrazioni() Then
      txtNoteDetrazioniAggiunte.Text = _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.NoteDetrazioni
    End If
    ' The certificate amount is the current SAL less everything already certified and every
    ' deduction. Example: 10000 - 500 - 200 - 6000 (TotalePrecedente) - 100 - 50 - 150 = 3000.00.
    txtCertificato.Text = (SAL - RitGaranzia - rtAcc - _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.TotalePrecedente - Deprezzamento - _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenaleAttuale - _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Detrazioni).ToString("#,##0.00")
  End Sub

  ''' <summary>
  ''' A closed certificate (Chiuso) locks data entry, but Completa and Sblocca depend only on
  ''' _IsReadOnly, so a closed certificate can still be reopened.
  ''' </summary>
  Private Sub GestioneReadOnly()
    btnOK.IsEnabled = (Not (_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso))

    btnCompletaCertificato.IsEnabled = (Not (_IsReadOnly))

    btnSbloccaCertificato.IsEnabled = (Not (_IsReadOnly))

    btnNuovo.IsEnabled = (Not (_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso))

    btnModifica.IsEnabled = (Not (_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso))

    btnElimina.IsEnabled = (Not (_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso))

    txtPenale.IsReadOnly = (_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso)
    ' The silver background marks the locked fields.
    txtPenale.Background = IIf((_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso), Brushes.Silver, Brushes.White)

    txtDetrazioniAggiunte.IsReadOnly = (_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso)
    txtDetrazioniAggiunte.Background = IIf((_IsReadOnly Or _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso), Brushes.Silver, Brushes.White)
  End Sub

  ''' <summary>
  ''' Checks run in order, and the first failure warns, focuses the offending control and returns
  ''' False. IsNumeric accepts the current culture's number format, the same one CDbl uses later.
  ''' </summary>
  Private Function ValidaDati() As Boolean
    ' Items counts the view, so a list whose rows were all deleted fails this check.
    If lstAttivitaMisurate.Items.Count = 0 Then
      MessageBox.Show("Nessuna attività misurata:" & ControlChars.NewLine & _
                      "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, _
                      MessageBoxImage.Warning, MessageBoxResult.OK)

      lstAttivitaMisurate.Focus()

      Return False
    End If

    If Not IsNumeric(txtPenale.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'Penale' non è un numero valido:" & ControlChars.NewLine & _
                      "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, _
                      MessageBoxImage.Warning, MessageBoxResult.OK)

      txtPenale.Focus()

      Return False
    End If

    If Not IsNumeric(txtDetrazioniAggiunte.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'Detraz./Agg.' non è un numero valido:" & ControlChars.NewLine & _
                      "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, _
                      MessageBoxImage.Warning, MessageBoxResult.OK)

      txtDetrazioniAggiunte.Focus()

      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' The order matters: the certificate is loaded or built first, then the read-only state is set,
  ''' and binding and totals come last, because each step reads _sysCertificato.
  ''' </summary>
  Private Sub CertificatoWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
    tlbAttivita.Visibility = IIf(_Svincolo, Visibility.Collapsed, Visibility.Visible)

    ' Gestione pulsante Stampa
    btnStampa.IsEnabled = (_IDCertificato <> -1)

    If _IDCertificato <> -1 Then
      ' Opening an existing certificate: the macro order ID comes from the loaded data, so any
      ' constructor value is overwritten.
      _sysCertificato = New CertificatoBusiness(New CertificatoLoadByIDCertificatoDatasetParameter(_IDCertificato))
      _sysCertificato.Fill()

      _IDMacroOrdine = _sysCertificato.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
    End If

    ' Carica il Certificato Precedente associato al macroordine
    Dim sysCertPrec As New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(_IDMacroOrdine))
    sysCertPrec.Fill()

    ' If the macro order has no certificates, IDCertPrec stays 0 and the previous penalty and
    ' total stay 0.
    Dim IDCertPrec As Integer
    Dim PenalePrec As Double = 0
    Dim TotPrec As Double = 0

    If sysCertPrec.Data.TypedTables.Certificato.Rows.Count > 0 Then

      ' Carica l'ultimo Certificato fatto per l'ordine
      Dim rowCertPrec As CertificatoTypedRow = CType(sysCertPrec.Data.TypedTables.Certificato.Select("", _
                                          sysCertPrec.Data.TypedTables.Certificato.TypedColumns.IDCertificato.ColumnName & " DESC")(0), CertificatoTypedRow)

      ' Example: a macro order with certificates 4, 7 and 9. Opening 7 is read-only, opening 9 is
      ' editable, and a new certificate (-1) is never read-only.
      _IsReadOnly = (Not (_IDCertificato = -1) And Not (_IDCertificato = rowCertPrec.TypedItems.IDCertificato))

      ' Carica i dati del Certificato Precedente
      IDCertPrec = rowCertPrec.TypedItems.IDCertificato

      ' Penale Precedente
      If Not rowCertPrec.IsNull.PenaleAttuale() Then
        PenalePrec = rowCertPrec.TypedItems.PenaleAttuale
      End If

      ' Totale Precedente
      If Not rowCertPrec.IsNull.TotaleAttuale() Then
        TotPrec = rowCertPrec.TypedItems.TotaleAttuale
      End If

      rowCertPrec = Nothing
    End If

    ' New certificate: the dataset comes from CertificatoLoadNuovo, and the row is filled in here
    ' and added only after EndEdit.
    If _IDCertificato = -1 Then
      ' Nuovo Certificato....
      _sysCertificato = New CertificatoBusiness(New CertificatoLoadNuovoDatasetParameter(_IDMacroOrdine))
      _sysCertificato.Fill()

      ' Aggiunge il nuovo CERTIFICATO
      Dim NewCert As CertificatoTypedRow = CType(_sysCertificato.Data.TypedTables.Certificato.NewRow(), CertificatoTypedRow)
      NewCert.BeginEdit()

      NewCert.TypedItems.IDMacroOrdine = _IDMacroOrdine
      NewCert.TypedItems.Codice = _Codice
      NewCert.TypedItems.Data = _Data
      NewCert.TypedItems.Chiuso = False
      NewCert.TypedItems.SvincoloGaranzia = _Svincolo
      ' The new row carries over the latest certificate's PenaleAttuale and TotaleAttuale as its
      ' previous values, and CalcolaTotali subtracts that total.
      NewCert.TypedItems.PenalePrecedente = PenalePrec
      NewCert.TypedItems.PenaleAttuale = 0.0
      NewCert.TypedItems.Detrazioni = 0.0
      NewCert.TypedItems.NoteDetrazioni = ""
      NewCert.TypedItems.TotalePrecedente = TotPrec

      NewCert.EndEdit()

      _sysCertificato.Data.TypedTables.Certificato.Rows.Add(NewCert)

      ' In Svincolo mode each measured row of the latest certificate is copied with previous and
      ' current SAL both set to its SALAttuale. RitAcc is copied the same way, and RitGaranzia is
      ' zeroed.
      If _Svincolo Then
        ' The filter is built by concatenating the integer ID. With no earlier certificate it
        ' filters on 0.
        Dim rowsSALPrecedente As DataRow() = sysCertPrec.Data.TypedTables.Misurato.Select(sysCertPrec.Data.TypedTables.Misurato.TypedColumns.IDCertificato.ColumnName & " = " & IDCertPrec)

        For Each rowSALPrecedente As MisuratoTypedRow In rowsSALPrecedente
          Dim NewMis As MisuratoTypedRow = CType(_sysCertificato.Data.TypedTables.Misurato.NewRow(), MisuratoTypedRow)
          NewMis.BeginEdit()

          ' Links each copy through whatever IDCertificato the new certificate row received when
          ' it was created.
          NewMis.TypedItems.IDCertificato = NewCert.TypedItems.IDCertificato
          NewMis.TypedItems.IDOrdine = rowSALPrecedente.TypedItems.IDOrdine
          NewMis.TypedItems.SALPrecedente = rowSALPrecedente.TypedItems.SALAttuale
          NewMis.TypedItems.SALAttuale = rowSALPrecedente.TypedItems.SALAttuale
          NewMis.TypedItems.RitAccAttuale = rowSALPrecedente.TypedItems.RitAccAttuale
          NewMis.TypedItems.RitAccPrecedente = rowSALPrecedente.TypedItems.RitAccAttuale
          NewMis.TypedItems.Deprezzamento = rowSALPrecedente.TypedItems.Deprezzamento
          NewMis.TypedItems.DescrizioneItem = rowSALPrecedente.TypedItems.DescrizioneItem
          NewMis.TypedItems.DescrizioneSubitem1 = rowSALPrecedente.TypedItems.DescrizioneSubitem1

          ' Only DescrizioneSubitem2 is null-checked. The other copied fields are assigned as they
          ' are.
          If Not rowSALPrecedente.IsNull.DescrizioneSubitem2() Then
            NewMis.TypedItems.DescrizioneSubitem2 = rowSALPrecedente.TypedItems.DescrizioneSubitem2
          End If

          NewMis.TypedItems.ValoreOrdine = rowSALPrecedente.TypedItems.ValoreOrdine
          NewMis.TypedItems.ValoreVariante = rowSALPrecedente.TypedItems.ValoreVariante
          NewMis.TypedItems.ValoreScorporo = rowSALPrecedente.TypedItems.ValoreScorporo

          NewMis.TypedItems.RitGaranzia = 0

          NewMis.EndEdit()

          ' Aggiunge la nuova attività misurata
          _sysCertificato.Data.TypedTables.Misurato.Rows.Add(NewMis)
        Next
      End If
    End If

    ' GestioneReadOnly must run after _IsReadOnly is computed and _sysCertificato exists, since it
    ' reads both.
    sysCertPrec = Nothing

    GestioneReadOnly()

    ' Carica il MacroOrdine e il Certificato correnti
    cnvsMacroOrdine.DataContext = _sysCertificato.Data.TypedTables.MacroOrdine
    cnvsCertificato.DataContext = _sysCertificato.Data.TypedTables.Certificato

    CaricaAttivitaMisurate()

    CalcolaTotali()
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    If ValidaDati() Then
      ' Forzo il Focus per il Data Binder
      txtDataOrdine.Focus()
      txtNumeroOrdine.Focus()

      _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).BeginEdit()
      ' ValidaDati has already confirmed both texts are numeric, so CDbl will not fail on them.
      _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenaleAttuale = CDbl(txtPenale.Text)
      _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Detrazioni = CDbl(txtDetrazioniAggiunte.Text)
      ' Notes are kept only while visible, meaning Detrazioni was nonzero at the last
      ' recalculation. Otherwise they are cleared.
      If txtNoteDetrazioniAggiunte.Visibility = System.Windows.Visibility.Visible Then
        _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.NoteDetrazioni = txtNoteDetrazioniAggiunte.Text
      Else
        _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.NoteDetrazioni = ""
      End If

      _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).EndEdit()

      ' Update returns False on a database error. The window then stays open with the error
      ' details, so the user can retry or cancel.
      If _sysCertificato.Update() Then
        DialogResult = True

        Me.Close()
      Else
        MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & Chr(13) & _sysCertificato.DBException.Message & Chr(13) & _sysCertificato.DBException.Source & Chr(13), _
                        "Errore", MessageBoxButton.OK, _
                        MessageBoxImage.Error)
      End If
    End If
  End Sub

  Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    DialogResult = False

    Me.Close()
  End Sub

  ''' <summary>
  ''' Completing sets Chiuso in memory and then reuses the OK path, so the flag is saved together
  ''' with the rest of the certificate.
  ''' </summary>
  Private Sub btnCompletaCertificato_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    If Not _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso Then
      If ValidaDati() Then
        _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso = True

        btnOK_Click(Nothing, Nothing)
      End If
    Else
      MessageBox.Show("Il certificato risulta già completato:" & ControlChars.NewLine & _
                      "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, _
                                         MessageBoxImage.Warning, MessageBoxResult.OK)
    End If
  End Sub

  ''' <summary>
  ''' Unlocking changes only the in-memory row and re-enables the controls. It reaches the database
  ''' only when OK is pressed.
  ''' </summary>
  Private Sub btnSbloccaCertificato_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    If _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso Then
      _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Chiuso = False

      GestioneReadOnly()
    Else
      MessageBox.Show("Il certificato non risulta bloccato:" & ControlChars.NewLine & _
                      "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, _
                                         MessageBoxImage.Warning, MessageBoxResult.OK)
    End If
  End Sub

  ''' <summary>
  ''' Print is enabled only for a certificate opened by ID. The report receives the macro order and
  ''' certificate IDs from the current row.
  ''' </summary>
  Private Sub btnStampa_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    Dim frmRep As New ReportForm(ReportForm.enumReports.Certificato, _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.IDMacroOrdine, _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.IDCertificato)
    frmRep.ShowDialog()
    frmRep.Dispose()
    frmRep = Nothing
  End Sub

  ''' <summary>
  ''' Blank counts as 0. A numeric value is stored and the totals refresh. Anything else beeps and
  ''' takes focus back, so the user cannot leave the box until it is valid or blank.
  ''' </summary>
  Private Sub txtPenale_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    If txtPenale.Text.Trim <> "" Then
      If IsNumeric(txtPenale.Text.Trim) Then
        _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenaleAttuale = CDbl(txtPenale.Text.Trim)

        CalcolaTotali()
      Else
        Beep()

        txtPenale.Focus()
      End If
    Else
      _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenaleAttuale = 0.0

      CalcolaTotali()
    End If
  End Sub

  Private Sub txtDetrazioniAggiunte_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    If txtDetrazioniAggiunte.Text.Trim <> "" Then
      If IsNumeric(txtDetrazioniAggiunte.Text.Trim) Then
        _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Detrazioni = CDbl(txtDetrazioniAggiunte.Text.Trim)

        CalcolaTotali()
      Else
        Beep()

        txtDetrazioniAggiunte.Focus()
      End If
    Else
      _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.Detrazioni = 0.0

      CalcolaTotali()
    End If
  End Sub

  ''' <summary>
  ''' The trimmed notes go straight into the row. CalcolaTotali then writes them back into the box.
  ''' </summary>
  Private Sub txtNoteDetrazioniAggiunte_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    _sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.NoteDetrazioni = txtNoteDetrazioniAggiunte.Text.Trim

    CalcolaTotali()
  End Sub

  ''' <summary>
  ''' SalMisuraWindow works on a copy, so cancelling leaves the current data untouched. On
  ''' acceptance its dataset replaces Data, and the bindings and list are re-pointed to the new
  ''' tables.
  ''' </summary>
  Private Sub btnNuovo_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    Dim dsClone As CertificatoDataSet = CType(_sysCertificato.Data.Copy, CertificatoDataSet)

    ' -1 is passed where Modifica passes the selected row's ID.
    Dim frmMis As New SalMisuraWindow(dsClone, -1)
    If frmMis.ShowDialog Then
      _sysCertificato.Data = frmMis.dsCertificato
      cnvsMacroOrdine.DataContext = _sysCertificato.Data.TypedTables.MacroOrdine
      cnvsCertificato.DataContext = _sysCertificato.Data.TypedTables.Certificato

      CaricaAttivitaMisurate()

      CalcolaTotali()
    End If
    frmMis = Nothing
  End Sub

  Private Sub btnModifica_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    ' Returns early when the button is disabled, so reaching this handler by another route does
    ' not bypass the lock.
    If btnModifica.IsEnabled = False Then
      Exit Sub
    End If

    If lstAttivitaMisurate.SelectedItems.Count > 0 Then
      Dim dsClone As CertificatoDataSet = CType(_sysCertificato.Data.Copy, CertificatoDataSet)

      ' SelectedValue is used as the ID of the measured row to edit.
      Dim frmMis As New SalMisuraWindow(dsClone, CInt(lstAttivitaMisurate.SelectedValue))
      If frmMis.ShowDialog Then
        _sysCertificato.Data = frmMis.dsCertificato
        cnvsMacroOrdine.DataContext = _sysCertificato.Data.TypedTables.MacroOrdine
        cnvsCertificato.DataContext = _sysCertificato.Data.TypedTables.Certificato

        CaricaAttivitaMisurate()

        CalcolaTotali()
      End If
      frmMis = Nothing
    Else
      Beep()
    End If
  End Sub

  Private Sub btnElimina_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    If lstAttivitaMisurate.SelectedItems.Count > 0 Then
      If MessageBox.Show("Eliminare l'elemento selezionato?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
        ' Finds the measured row whose IDMisurato matches the selection. Delete removes a row
        ' added in this session outright and only marks a loaded row, which Update then deletes.
        Dim rowMis As MisuratoTypedRow = CType(_sysCertificato.Data.TypedTables.Misurato.Select(_sysCertificato.Data.TypedTables.Misurato.TypedColumns.IDMisurato.ColumnName & " = " & lstAttivitaMisurate.SelectedValue)(0), MisuratoTypedRow)

        rowMis.Delete()

        CaricaAttivitaMisurate()

        CalcolaTotali()
      End If
    Else
      Beep()
    End If
  End Sub

  ''' <summary>
  ''' Sorts the list by the clicked column. Example: the first click on a column sorts ascending, a
  ''' second click on it flips to descending, and clicking another column restarts ascending on that
  ''' column.
  ''' </summary>
  Private Sub GridViewColumnHeader_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
    ' Each sortable column must use a Binding in DisplayMemberBinding, because its path is the
    ' property to sort on.
    Dim column As String = CType(CType(e.Source, GridViewColumnHeader).Column.DisplayMemberBinding, Binding).Path.Path
    Dim newSortDirection As System.ComponentModel.ListSortDirection
    Dim newSortDescription As SortDescription

    ' At most one sort description is kept, so only the first one needs to be examined.
    If lstAttivitaMisurate.Items.SortDescriptions.Count = 0 Then
      newSortDirection = ListSortDirection.Ascending

      newSortDescription = New SortDescription(column, newSortDirection)
      lstAttivitaMisurate.Items.SortDescriptions.Add(newSortDescription)
    Else
      newSortDescription = lstAttivitaMisurate.Items.SortDescriptions.Item(0)

      ' Same column: reverse its direction. SortDescription cannot be changed in place, so the
      ' list is cleared and a new description is added.
      If newSortDescription.PropertyName = column Then
        newSortDescription = lstAttivitaMisurate.Items.SortDescriptions.Item(0)
        If newSortDescription.Direction = ListSortDirection.Ascending Then
          newSortDirection = ListSortDirection.Descending
        Else
          newSortDirection = ListSortDirection.Ascending
        End If

        lstAttivitaMisurate.Items.SortDescriptions.Clear()

        newSortDescription = New SortDescription(column, newSortDirection)
        lstAttivitaMisurate.Items.SortDescriptions.Add(newSortDescription)
      Else
        lstAttivitaMisurate.Items.SortDescriptions.Clear()

        newSortDirection = ListSortDirection.Ascending
        newSortDescription = New SortDescription(column, newSortDirection)
        lstAttivitaMisurate.Items.SortDescriptions.Add(newSortDescription)
      End If
    End If
  End Sub

End Class
