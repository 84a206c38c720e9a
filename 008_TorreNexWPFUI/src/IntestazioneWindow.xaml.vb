' A WPF dialog that edits the header of one project. The constructor only stores the project ID.
' Loaded fills a ProgettoBusiness, snapshots four dates and the K value, binds the project table
' to the header canvas and loads the logo. The user edits dates, standard-hours values, the logo
' and the macro-activity flag. On OK, btnOK_Click validates, copies the pickers and logo into the
' first project row, may ask to recalculate, and calls Update. The caller reads DateModificate
' afterwards.
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports Framework.Business
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Win32
Imports System.IO
Imports System.Windows.Media.Imaging


Partial Public Class IntestazioneWindow
#Region "Private variables"
  Private _IDProgetto As Integer
  Private _sysProgetto As ProgettoBusiness
  ''' <summary>
  ''' True while Loaded sets the radio buttons, so the Checked handler skips its confirmation
  ''' prompt.
  ''' </summary>
  Private _loading As Boolean = False
  ''' <summary>
  ''' Logo bytes held in memory until OK; Nothing means no logo, and OK then stores DBNull in the
  ''' Logo column.
  ''' </summary>
  Private _LogoByteArray As Byte() = Nothing
  ''' <summary>
  ''' Load-time snapshots of four date columns, Nothing when the column is null. PrevistaConsegna
  ''' mirrors Agibilita and ChiusuraConti mirrors Consegna. btnOK_Click compares them with the saved
  ''' values.
  ''' </summary>
  Private InizioLavori As DateTime? = Nothing
  Private PrevistaConsegna As DateTime? = Nothing
  Private ApprovazioneBudget As DateTime? = Nothing
  Private ChiusuraConti As DateTime? = Nothing
  ''' <summary>
  ''' K value read at load, compared on OK to decide whether to offer the 'Non ordinato'
  ''' recalculation.
  ''' </summary>
  Private KCalcoloOreStandardIniziale As Double? = Nothing
  ''' <summary>
  ''' Only btnOK_Click sets this, and only to True.
  ''' </summary>
  Private _DateModificate As Boolean = False
#End Region
#Region "Constructors"
  ''' <summary>
  ''' Loading is deferred to the Loaded handler.
  ''' </summary>
  Public Sub New(ByVal IDProgetto As Integer)
    InitializeComponent()
    _IDProgetto = IDProgetto
  End Sub
#End Region
#Region "Private methods"

  ''' <summary>
  ''' Builds a BitmapImage over a MemoryStream of the stored bytes; with no bytes the image is
  ''' cleared.
  ''' </summary>
  Private Sub CaricaLogo()
    If Not IsNothing(_LogoByteArray) Then
      Dim bmpImage As New BitmapImage
      Dim ms As New MemoryStream(_LogoByteArray)
      bmpImage.BeginInit()
      bmpImage.StreamSource = ms
      bmpImage.EndInit()
      Me.imgLogo.Source = bmpImage
    Else
      Me.imgLogo.Source = Nothing
    End If

  End Sub
  ''' <summary>
  ''' Checks the five fields in a fixed order and stops at the first failure, which gets a message
  ''' and the focus. Blank text is not numeric, so an empty field also blocks saving.
  ''' </summary>
  Private Function ValidaDati() As Boolean
    If Not IsNumeric(txtKOreStandard.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'VALORE 'K' PREDEFINITO CALCOLO ORE STANDARD' non è un numero valido:" & vbCrLf & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtKOreStandard.Focus()
      ValidaDati = False
    ElseIf Not IsNumeric(txtModOreStandard.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'VALORE 'MOD%' PREDEFINITO CALCOLO ORE STANDARD' non è un numero valido:" & vbCrLf & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtModOreStandard.Focus()
      ValidaDati = False
    ElseIf Not IsNumeric(txtCUModOreStandard.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'VALORE 'C. U. MOD' PREDEFINITO CALCOLO ORE STANDARD' non è un numero valido:" & vbCrLf & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtCUModOreStandard.Focus()
      ValidaDati = False
    ElseIf Not IsNumeric(txtUtileLordoPercentuale.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'UTILE LORDO %' non è un numero valido:" & vbCrLf & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtUtileLordoPercentuale.Focus()
      ValidaDati = False
    ElseIf Not IsNumeric(txtCostoIndirettoPercentuale.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'COSTO INDIRETTO %' non è un numero valido:" & vbCrLf & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtCostoIndirettoPercentuale.Focus()
      ValidaDati = False
    Else 'tutti i controlli sono stati superati
      ValidaDati = True
    End If
  End Function

  Private Sub IntestazioneWindow_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
    ' Any exception while loading is reported and the window closes.
    Try
      _loading = True
      _sysProgetto = New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))
      _sysProgetto.Fill(BusinessLoadEnum.Standard, "", True, 0)

      Dim ProgettoRow As ProgettoTypedRow = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0)
      If Not ProgettoRow.IsNull.InizioLavori Then
        InizioLavori = ProgettoRow.TypedItems.InizioLavori
      End If
      If Not ProgettoRow.IsNull.Agibilita Then
        PrevistaConsegna = ProgettoRow.TypedItems.Agibilita
      End If
      If Not ProgettoRow.IsNull.ApprovazioneBudget Then
        ApprovazioneBudget = ProgettoRow.TypedItems.ApprovazioneBudget
      End If
      If Not ProgettoRow.IsNull.Consegna Then
        ChiusuraConti = ProgettoRow.TypedItems.Consegna
      End If
      If Not ProgettoRow.IsNull.KCalcoloOreStandard Then
        KCalcoloOreStandardIniziale = ProgettoRow.TypedItems.KCalcoloOreStandard
      End If

      ' Null percentages become 0 before the DataContext is set.
      If _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeUtileLordo Then
        _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeUtileLordo = 0
      End If
      If _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeCostiIndiretti Then
        _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeCostiIndiretti = 0
      End If

      Me.cnvsHeader.DataContext = _sysProgetto.Data.TypedTables.Progetto
      ' The logo is read by column name through the untyped row; DBNull leaves _LogoByteArray as
      ' Nothing.
      If Not IsDBNull(_sysProgetto.Data.TypedTables.Progetto.Rows(0)("Logo")) Then
        _LogoByteArray = _sysProgetto.Data.TypedTables.Progetto.Rows(0)("Logo")
        CaricaLogo()
      End If

      ' Calls the TextChanged handler directly to rebuild the K text from the loaded percentages,
      ' replacing whatever K the bound field showed.
      txtUtileLordoPercentuale_txtCostoIndirettoPercentuale_TextChanged(Nothing, Nothing)

      optAbilitaModificaMacroAttivitaSi.IsChecked = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.ModificaMacroAttivita
      optAbilitaModificaMacroAttivitaNo.IsChecked = Not _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.ModificaMacroAttivita
      ' Both options get the same enabled state. Once the flag is True, both are disabled, so the
      ' choice cannot be reverted; when it is False, both stay enabled.
      optAbilitaModificaMacroAttivitaSi.IsEnabled = Not optAbilitaModificaMacroAttivitaSi.IsChecked
      optAbilitaModificaMacroAttivitaNo.IsEnabled = Not optAbilitaModificaMacroAttivitaSi.IsChecked

      ' Reached only on success; on failure the window is closed instead.
      _loading = False
    Catch ex As Exception
      MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr &
              ex.Message & vbCr &
              ex.Source & vbCr,
              "Errore", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
      Me.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Selecting Si asks for confirmation, with No as the default; declining puts the selection back
  ''' on No.
  ''' </summary>
  Private Sub optAbilitaModificaMacroAttivitaSi_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles optAbilitaModificaMacroAttivitaSi.Checked
    If Me._loading Then Exit Sub
    If MessageBox.Show("Attenzione: abilitando le modifiche delle macro-attività, non sarà possibile utilizzare funzionalità avanzate trasversali ai vari progetti presenti nella versione avanzata del software, e non sarà possibile annullare la scelta:" & vbCrLf & "proseguire ugualmente?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then
      optAbilitaModificaMacroAttivitaSi.IsChecked = False
      optAbilitaModificaMacroAttivitaNo.IsChecked = True
    End If

  End Sub

  Private Sub btnOK_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    If ValidaDati() Then

      'forza il focus dell' ultimo controllo per far innescare il binding nel caso in cui non sia stata fatta alcuna modifica:
      txtProgetto.Focus()
      txtIntestazione.Focus()

      ' Date pickers are copied explicitly; an empty picker writes a null to the column.
      With _sysProgetto.Data.TypedTables.Progetto.TypedRows(0)
        If txtAggiornatoIl.SelectedDate IsNot Nothing Then
          .TypedItems.AggiornatoIl = txtAggiornatoIl.SelectedDate
        Else
          .SetNull.AggiornatoIl()
        End If
        If txtApprovazioneBudget.SelectedDate IsNot Nothing Then
          .TypedItems.ApprovazioneBudget = txtApprovazioneBudget.SelectedDate
        Else
          .SetNull.ApprovazioneBudget()
        End If
        If txtInizioLavori.SelectedDate IsNot Nothing Then
          .TypedItems.InizioLavori = txtInizioLavori.SelectedDate
        Else
          .SetNull.InizioLavori()
        End If
        If txtConsegna.SelectedDate IsNot Nothing Then
          ' txtConsegna feeds the Agibilita column, while txtChiusuraConti feeds Consegna.
          .TypedItems.Agibilita = txtConsegna.SelectedDate
        Else
          .SetNull.Agibilita()
        End If
        If txtChiusuraConti.SelectedDate IsNot Nothing Then
          .TypedItems.Consegna = txtChiusuraConti.SelectedDate
        Else
          .SetNull.Consegna()
        End If
        If txtDataControllo.SelectedDate IsNot Nothing Then
          .TypedItems.DataControllo = txtDataControllo.SelectedDate
        Else
          .SetNull.DataControllo()
        End If
        .TypedItems.ModificaMacroAttivita = optAbilitaModificaMacroAttivitaSi.IsChecked
        ' ValidaDati has already accepted these texts, so the Double conversion uses the current
        ' culture on a numeric string.
        If txtKOreStandard.Text.Trim <> "" Then .TypedItems.KCalcoloOreStandard = CType(txtKOreStandard.Text.Trim, Double) Else .TypedItems.KCalcoloOreStandard = 0
        If txtModOreStandard.Text.Trim <> "" Then .TypedItems.ModCalcoloOreStandard = CType(txtModOreStandard.Text.Trim, Double) Else .TypedItems.ModCalcoloOreStandard = 0
        If txtCUModOreStandard.Text.Trim <> "" Then .TypedItems.CUModCalcoloOreStandard = CType(txtCUModOreStandard.Text.Trim, Double) Else .TypedItems.CUModCalcoloOreStandard = 0

        Dim _NewInizioLavori As DateTime? = Nothing
        Dim _NewPrevistaConsegna As DateTime? = Nothing
        Dim _NewApprovazioneBudget As DateTime? = Nothing
        Dim _NewChiusuraConti As DateTime? = Nothing

        ' Rereads the just-written columns into nullables so they compare like the load-time
        ' snapshots.
        If Not .IsNull.InizioLavori Then
          _NewInizioLavori = .TypedItems.InizioLavori
        End If
        If Not .IsNull.Agibilita Then
          _NewPrevistaConsegna = .TypedItems.Agibilita
        End If
        If Not .IsNull.ApprovazioneBudget Then
          _NewApprovazioneBudget = .TypedItems.ApprovazioneBudget
        End If
        If Not .IsNull.Consegna Then
          _NewChiusuraConti = .TypedItems.Consegna
        End If

        ' Nullable Equals treats two Nothing values as equal. For example, if InizioLavori loaded
        ' as Nothing and a date is now picked, the pair differs and the flag is set. And evaluates
        ' all four comparisons.
        If Not (InizioLavori.Equals(_NewInizioLavori) And _
                PrevistaConsegna.Equals(_NewPrevistaConsegna) And _
                ApprovazioneBudget.Equals(_NewApprovazioneBudget) And _
                ChiusuraConti.Equals(_NewChiusuraConti)) Then
          _DateModificate = True
        End If
      End With


      ' The logo column is always rewritten, either with the current bytes or with DBNull after
      ' removal.
      If Not IsNothing(_LogoByteArray) Then
        _sysProgetto.Data.TypedTables.Progetto.Rows(0)("Logo") = _LogoByteArray
      Else
        _sysProgetto.Data.TypedTables.Progetto.Rows(0)("Logo") = DBNull.Value
      End If

      ' Example: K loaded as 1.20, and with 10% and 5% the handler shows 1.15. The saved 1.15
      ' differs from 1.20, so the user is asked before saving.
      Dim KCalcoloOreStandardFinale As Double? = Nothing
      If Not _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).IsNull.KCalcoloOreStandard Then
        KCalcoloOreStandardFinale = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
      End If
      If Not KCalcoloOreStandardIniziale.Equals(KCalcoloOreStandardFinale) Then
        ' Yes recalculates before Update. No leaves the window open with the row already changed
        ' in memory, and nothing is saved.
        If MessageBox.Show("Salvando il cambiamento del 'VALORE 'K' PREDEFINITO CALCOLO ORE STANDARD' verrà ricalcolato il 'Non ordinato' per il progetto. Proseguire ugualmente?", "Attenzione", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
          _sysProgetto.RicalcolaNonOrdinato()
        Else
          Exit Sub
        End If
      End If

      ' Update returns True on success, which closes the dialog with DialogResult True; otherwise
      ' DBException is shown and the window stays open.
      If _sysProgetto.Update(BusinessLoadEnum.Standard, "") = True Then
        Me.DialogResult = True
        Me.Close()
      Else
        MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr &
              _sysProgetto.DBException.Message & vbCr &
              _sysProgetto.DBException.Source & vbCr,
              "Errore", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
      End If
    End If
  End Sub

  Private Sub btnAnnulla_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    ' Nothing is written back; the loaded row is discarded with the dialog.
    Me.DialogResult = False
    Me.Close()
  End Sub

  Private Sub btnLogo_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    ' The picked file is only read into memory and previewed; it reaches the database only when OK
    ' succeeds.
    Dim dlg As New OpenFileDialog()

    ' Set filter for file extension and default file extension 
    dlg.Title = "Inserisci logo"
    dlg.DefaultExt = ".jpg"
    dlg.Filter = "Bitmap Image File (.bmp)|*.bmp|Graphical Interchange Format File (.gif)|*.gif|JPEG Image File (.jpg)|*.jpg|Portable Network Graphic (.png)|*.png"

    ' Display OpenFileDialog by calling ShowDialog method 
    Dim result? As Boolean = dlg.ShowDialog()

    ' Get the selected file name
    If result = True Then
      ' Open document 
      Dim filename As String = dlg.FileName
      'memorizza il logo nel campo dell'oggetto ProgettoBusiness; sarà caricato nell'Update cliccando su OK
      Dim BRFileReader As BinaryReader
      ' The file is opened read-only with read sharing, so other readers are not blocked.
      Dim FSFileStreamFile As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read)
      BRFileReader = New BinaryReader(FSFileStreamFile)

      ' Reads the whole file in one call, sized by the stream length converted to Integer.
      _LogoByteArray = BRFileReader.ReadBytes(CInt(FSFileStreamFile.Length))
      FSFileStreamFile.Close()
      CaricaLogo()
    End If

  End Sub

  Private Sub btnRimuoviLogo_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    ' Clears the preview; on OK the Logo column becomes DBNull.
    _LogoByteArray = Nothing
    CaricaLogo()
  End Sub

#End Region
  ''' <summary>
  ''' Lets the caller check, after the dialog closes, whether any of the four compared dates
  ''' changed.
  ''' </summary>
  Public ReadOnly Property DateModificate() As Boolean
    Get
      Return _DateModificate
    End Get
  End Property

  ''' <summary>
  ''' Handles both percentage boxes. Non-numeric text counts as 0. K = 1 + (utile + costo) / 100, so
  ''' 10 and 5 give 1.15, shown as "1.15" with the "#,##0.00" format. The result overwrites
  ''' txtKOreStandard on every keystroke.
  ''' </summary>
  Private Sub txtUtileLordoPercentuale_txtCostoIndirettoPercentuale_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtUtileLordoPercentuale.TextChanged, txtCostoIndirettoPercentuale.TextChanged
    Dim SommaPercentuali As Double = 0
    If IsNumeric(txtUtileLordoPercentuale.Text.Trim) Then SommaPercentuali += CType(txtUtileLordoPercentuale.Text.Trim, Double)
    If IsNumeric(txtCostoIndirettoPercentuale.Text.Trim) Then SommaPercentuali += CType(txtCostoIndirettoPercentuale.Text.Trim, Double)
    SommaPercentuali = 1 + SommaPercentuali / 100
    txtKOreStandard.Text = SommaPercentuali.ToString("#,##0.00")
  End Sub
End Class
