' Lets the user pick a project from two linked combo boxes and then open one of three panel
' controls for it, import or export it as XML, delete it, or edit its structure in a dialog. On
' load it runs a registration check against registry values, then a database version update, and
' only then fills the combos. The fields Summary1, ProgrammaLavori1 and GanttLavoriControl1 hold
' the panel currently docked in dhkpnlControllo, and every handler that opens a panel first calls
' ChiudiControlliAttivi, so at most one of them is set at a time. Changing the selection in either
' combo closes the open panel and enables or disables the project commands.
Imports System.ComponentModel
Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports System.IO

Partial Public Class MainWindow
    Inherits Window

#Region "Controlli"
    ''' <summary>
    ''' Panels currently docked in dhkpnlControllo, where Nothing means that panel is not shown;
    ''' ChiudiControlliAttivi removes and resets them, and dhkpnlControllo_SizeChanged resizes
    ''' whichever of Summary1 and GanttLavoriControl1 is set.
    ''' </summary>
    Private Summary1 As SummaryControl
    Private ProgrammaLavori1 As PianoLavoriControl
    Private GanttLavoriControl1 As GanttLavoriControl
#End Region

    ''' <summary>
    ''' Loads the Versione table and passes the version number of its first row to AggiornaVersione,
    ''' returning whatever string that gives back, or the database exception message when the load
    ''' fails; Window_Loaded treats any non-empty result as an error. The first row is read without
    ''' a count check, so the table must hold at least one row.
    ''' </summary>
    Private Function CheckVersione() As String
        Dim aBusVer As New VersioneBusiness(New VersioneLoadDatasetParameter())
        Dim errore As String = ""

        If aBusVer.Fill() Then
            errore = aBusVer.AggiornaVersione(aBusVer.Data.TypedTables.Versione.TypedRows(0).TypedItems.NumeroVersione)
        Else
            errore = aBusVer.DBException.Message
        End If

        Return errore
    End Function

    ''' <summary>
    ''' Both combos are bound to the same DefaultView of a freshly loaded Progetto table, showing
    ''' the Progetto column and using IDProgetto as value, so an index in one combo means the same
    ''' project in the other. When the load fails the message is shown and the binding still goes
    ''' ahead with whatever Data holds.
    ''' </summary>
    Private Sub CaricaComboProgetti(Optional ByVal IDProgetto As Integer = 0)
        Dim aProgettoBusiness As New ProgettoBusiness(New ProgettoLoadDatasetParameter())

        If Not aProgettoBusiness.Fill() Then
            MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & aProgettoBusiness.DBException.Message, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

        cmbProgetto.ItemsSource = aProgettoBusiness.Data.TypedTables.Progetto.DefaultView
        cmbProgetto.DisplayMemberPath = aProgettoBusiness.Data.TypedTables.Progetto.TypedColumns.Progetto.ColumnName
        cmbProgetto.SelectedValuePath = aProgettoBusiness.Data.TypedTables.Progetto.TypedColumns.IDProgetto.ColumnName

        cmbProgettoMenu.ItemsSource = aProgettoBusiness.Data.TypedTables.Progetto.DefaultView
        cmbProgettoMenu.DisplayMemberPath = aProgettoBusiness.Data.TypedTables.Progetto.TypedColumns.Progetto.ColumnName
        cmbProgettoMenu.SelectedValuePath = aProgettoBusiness.Data.TypedTables.Progetto.TypedColumns.IDProgetto.ColumnName

        ' IDProgetto 0 leaves both combos with no selection (index -1), which disables the project
        ' commands; any other value selects that project in both.
        If IDProgetto = 0 Then
            cmbProgetto.SelectedIndex = -1
            cmbProgettoMenu.SelectedIndex = -1
        Else
            cmbProgetto.SelectedValue = IDProgetto
            cmbProgettoMenu.SelectedValue = IDProgetto
        End If

        'forzare per abilitare/disabilitare i controlli
        cmbProgetto_SelectionChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Encodes the text as UTF-16 with UnicodeEncoding, hashes the bytes with MD5 and returns the
    ''' 16-byte digest as Base64, which is always 24 characters ending in "==". Window_Loaded
    ''' compares this string with the stored checksum.
    ''' </summary>
    Private Function GenerateHash(ByVal SourceText As String) As String
        ' Create a UnicodeEncoder to convert between byte array and string.
        Dim ByteSourceText() As Byte
        Dim ByteHash() As Byte
        Dim Base64Hash As String
        Dim ObjUnicode As New System.Text.UnicodeEncoding()
        ' Create a new instance of the MD5CryptoServiceProvider object.
        Dim ObjMd5 As New System.Security.Cryptography.MD5CryptoServiceProvider()

        ' Translate the input string into a byte array.
        ByteSourceText = ObjUnicode.GetBytes(SourceText)
        ' Compute the hash value from the source.
        ByteHash = ObjMd5.ComputeHash(ByteSourceText)
        ' And convert the result to a string 
        Base64Hash = Convert.ToBase64String(ByteHash)

        Return Base64Hash
    End Function

    ''' <summary>
    ''' Calling it with no panel open only makes the intro image visible again; each check skips a
    ''' field that is already Nothing.
    ''' </summary>
    Public Sub ChiudiControlliAttivi()
        If Not IsNothing(Summary1) Then
            dhkpnlControllo.Children.Remove(Summary1)
            Summary1 = Nothing
        End If

        If Not IsNothing(ProgrammaLavori1) Then
            dhkpnlControllo.Children.Remove(ProgrammaLavori1)
            ProgrammaLavori1 = Nothing
        End If

        If Not IsNothing(GanttLavoriControl1) Then
            dhkpnlControllo.Children.Remove(GanttLavoriControl1)
            GanttLavoriControl1 = Nothing
        End If

        imgIntro.Visibility = System.Windows.Visibility.Visible
    End Sub

#Region "Eventi window"
    ''' <summary>
    ''' The order matters: the registration check can end the process before the database is
    ''' touched, then the structure update runs, and the combos are loaded only after both have
    ''' passed.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' CreateSubKey opens the key or creates it when absent, and under LocalMachine it needs
        ' write access to the registry.
        Dim aRegKeyReg As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\SystemCheck")
        Dim aBase64Hash, aCodice As String

        ' On first run the current DateTime ticks are stored as a QWord; that value serves both as
        ' the start of the 30-day count and as part of the hashed input below.
        If aRegKeyReg.GetValue("Components") Is Nothing Then
            aRegKeyReg.SetValue("Components", Now.Ticks, Microsoft.Win32.RegistryValueKind.QWord)
        End If

        ' Example: 12 whole days after the stored ticks, aDaysDiff is 12 and aDaysRemaining 18;
        ' after 40 days it would be -10 and is clamped to 0. Days truncates, so 29.9 days counts
        ' as 29.
        Dim aVal As Long = aRegKeyReg.GetValue("Components", Now.Ticks)
        Dim aFirstRunDate As New Date(aVal)
        Dim aDaysDiff As Integer = Now.Subtract(aFirstRunDate).Days
        Dim aDaysRemaining As Integer = 30 - aDaysDiff
        If aDaysRemaining < 0 Then aDaysRemaining = 0

        Dim aRegKeyReg2 As Microsoft.Win32.RegistryKey
        aRegKeyReg2 = My.Computer.Registry.LocalMachine.CreateSubKey("SOFTWARE\Moebius")
        ' Code and checksum both default to an empty string when the values are absent, which
        ' sends the check below to the registration window.
        aCodice = aRegKeyReg2.GetValue("Codice", "")

        aBase64Hash = aRegKeyReg2.GetValue("Checksum", "")

        ' Registration holds when the MD5/Base64 hash of the code joined to the decimal text of
        ' the tick count equals the stored checksum. Otherwise RegistrazioneWindow gets the days
        ' left and the ticks; a False result from ShowDialog runs End, which stops the process at
        ' once, while True lets loading continue.
        If GenerateHash(aCodice & aVal.ToString) <> aBase64Hash Then
            Dim aRegistrazioneWindow As New RegistrazioneWindow

            aRegistrazioneWindow.GiorniRimasti = aDaysRemaining
            aRegistrazioneWindow.Ticks = aVal
            If aRegistrazioneWindow.ShowDialog = False Then End
        End If

        'controllo/aggiornamento sulla base dati
        Dim errore As String = Me.CheckVersione()

        ' The question defaults to No; answering No ends the process, answering Yes continues with
        ' the archive structure as it is.
        If errore <> "" Then
            If MessageBox.Show("Errore durante l'aggiornamento della struttura dell'archivio:" & vbCrLf & _
                errore & vbCrLf & vbCrLf & _
                "L'applicazione potrebbe non funzionare correttamente: proseguire ugualmente?", "Errore", MessageBoxButton.YesNo, MessageBoxImage.Error, MessageBoxResult.No) = MessageBoxResult.No Then
                'termina l'applicazione
                End
            End If
        End If

        'carica i dati in tutti i controlli
        Me.CaricaComboProgetti()
    End Sub

    ''' <summary>
    ''' Every close request, including menuEsci, passes through this confirmation; the default
    ''' answer No sets Cancel and keeps the window open.
    ''' </summary>
    Private Sub Window_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        '  # Window - Closing 
        '  ### Evento di chiusura della window 

        If MessageBox.Show("Chiudere l'applicazione?", "Fine della sessione di lavoro...", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "Eventi menu"
#Region "Menu file"
    ''' <summary>
    ''' Only when the dialog reports success are the panels closed and the combos reloaded with the
    ''' new project's ID selected.
    ''' </summary>
    Private Sub menuNuovoProgetto_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim aNuovoProgettoWindow As New NuovoProgettoWindow
        Dim aIDProgetto As Integer

        If aNuovoProgettoWindow.ShowDialog Then
            'chiudere eventuali form aperti
            Me.ChiudiControlliAttivi()
            'ricaricare tutto
            aIDProgetto = aNuovoProgettoWindow.IDProgetto
            Me.CaricaComboProgetti(aIDProgetto)
        End If
    End Sub

    ''' <summary>
    ''' Reads the XML file into a new, empty import dataset, then deletes any stored project with
    ''' the same name and inserts the file's rows within one transaction. Any exception, such as
    ''' malformed XML or a file with no Progetto row, ends in the catch block below.
    ''' </summary>
    Private Sub menuImportaProgetto_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim aOFD As New Microsoft.Win32.OpenFileDialog
        Dim aPercorsoFileXml As String = ""

        aOFD.Title = "Importa progetto"
        aOFD.FileName = ""
        aOFD.DefaultExt = ".xml" 'Default file extension
        aOFD.Filter = "XML (.xml)|*.xml" 'Filter files by extension
        aOFD.CheckFileExists = True
        aOFD.CheckPathExists = True
        aOFD.Multiselect = False

        If aOFD.ShowDialog Then
            aPercorsoFileXml = aOFD.FileName

            'leggere dati dal file
            Try
                Dim aProgettoImportExportBusiness As New ProgettoImportExportBusiness(New ProgettoImportExportLoadNuovoDatasetParameter)

                aProgettoImportExportBusiness.Fill()
                Dim aXmlSettings As New System.Xml.XmlReaderSettings()
                ' Prohibiting DTDs and clearing the resolver stops the reader from processing
                ' document type definitions or fetching external resources while parsing.
                aXmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                aXmlSettings.XmlResolver = Nothing
                ' Using disposes the reader once the read is done; IgnoreSchema reads the data
                ' into the dataset's existing tables and skips any inline schema.
                Using aXmlReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(aPercorsoFileXml, aXmlSettings)
                    aProgettoImportExportBusiness.Data.ReadXml(aXmlReader, XmlReadMode.IgnoreSchema)
                End Using

                'in aIDProgettoImportato c'è l'IDProgetto da importare: devo cercare se esiste già un progetto con un nome equivalente e cancellarlo
                'per fare ciò carico tutti i dati del progetto e cancello con l'AutoDelete
                Dim aIDProgettoEsistente As Integer = 0
                Dim aProgettoBusiness As New ProgettoBusiness(New ProgettoLoadDatasetParameter())
                If Not aProgettoBusiness.Fill() Then
                    MessageBox.Show("Importazione del progetto non riuscita:" & vbCr & aProgettoBusiness.DBException.Message, "Importazione progetto", MessageBoxButton.OK, MessageBoxImage.Error)
                    Exit Sub
                End If

                'se esiste cerco l'IDProgetto con cui è presente nella tabella progetto
                If aProgettoBusiness.Data.TypedTables.Progetto.Select(aProgettoBusiness.Data.TypedTables.Progetto.TypedColumns.Progetto.ColumnName & " = '" & aProgettoImportExportBusiness.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto.Replace("'", "''") & "'").Length > 0 Then
                    If MessageBox.Show("Esiste già un progetto '" & aProgettoImportExportBusiness.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto & "' in archivio: importando il progetto selezionato " & _
                        "tutti i dati del progetto esistente verranno sovrascritti." & vbCrLf & _
                        "Procedere all'importazione del progetto?", "Importa progetto", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = System.Windows.MessageBoxResult.No Then

                        MessageBox.Show("Importazione del progetto annullata dall'utente", "Importazione progetto", MessageBoxButton.OK, MessageBoxImage.Information)

                        Exit Sub
                    End If
                    ' The same filter is run again and the ID of its first match is kept; with no
                    ' match aIDProgettoEsistente stays 0, which later skips the deletion.
                    aIDProgettoEsistente = CType(aProgettoBusiness.Data.TypedTables.Progetto.Select(aProgettoBusiness.Data.TypedTables.Progetto.TypedColumns.Progetto.ColumnName & " = '" & aProgettoImportExportBusiness.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto.Replace("'", "''") & "'")(0), ProgettoTypedRow).TypedItems.IDProgetto
                End If

                'modificare lo stato dei dati caricati: da Unchanged in Added (per inserire le modifiche sul DB) con una chiamata a SetAdded()
                Dim aDataTable As DataTable
                Dim aDataRow As DataRow

                ' Rows left Unchanged would be ignored by Update, so SetAdded marks them for
                ' insert; rows already in another state are left as they are.
                For Each aDataTable In aProgettoImportExportBusiness.Data.Tables
                    For Each aDataRow In aDataTable.Rows
                        If aDataRow.RowState = DataRowState.Unchanged Then
                            aDataRow.SetAdded()
                        End If
                    Next
                Next

                ' The old project is deleted and the imported rows are saved in one transaction, so
                ' the two never exist side by side under the same name and a failed save keeps the
                ' old project. A failed deletion stops the import before any insert.
                Dim aConnessione As New Framework.Business.BusinessConnection
                ' The same connection is passed to both Update calls, so the delete and the
                ' inserts run in this one transaction.
                aConnessione.BeginTransaction()
                If aIDProgettoEsistente <> 0 Then
                    '----------------------
                    'eliminazione progetto
                    '----------------------
                    Dim aProgettoBusinessDelete As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(aIDProgettoEsistente))

                    ' Rows.Clear drops the Subitem2, Subitem1 and Item rows from the DataSet
                    ' without marking them Deleted, so the update issues a delete only for the
                    ' Progetto row.
                    aProgettoBusinessDelete.Fill()

                    aProgettoBusinessDelete.Data.TypedTables.Subitem2.Rows.Clear()
                    aProgettoBusinessDelete.Data.TypedTables.Subitem1.Rows.Clear()
                    aProgettoBusinessDelete.Data.TypedTables.Item.Rows.Clear()
                    aProgettoBusinessDelete.Data.TypedTables.Progetto.TypedRows(0).Delete()

                    ' On failure the transaction is rolled back before any inserted row is saved,
                    ' and the old project stays in place.
                    If aProgettoBusinessDelete.Update(aConnessione) = False Then
                        aConnessione.Rollback()
                        MessageBox.Show("Eliminazione del vecchio progetto non riuscita:" & vbCr & aProgettoBusinessDelete.DBException.Message, "Importazione progetto", MessageBoxButton.OK, MessageBoxImage.Error)
                        Exit Sub
                    End If
                End If

                'salvare
                If aProgettoImportExportBusiness.Update(aConnessione) = False Or aConnessione.Commit() = False Then
                    ' The error text comes from the connection's DBException, not from the
                    ' business object's.
                    MessageBox.Show("Importazione del progetto non riuscita:" & vbCr & aConnessione.DBException.Message, "Importazione progetto", MessageBoxButton.OK, MessageBoxImage.Error)
                    Exit Sub
                End If

                ' After success, the panels are closed and the combos reloaded with no selection,
                ' so the user must pick the imported project.
                MessageBox.Show("Importazione del progetto completata dal file " & aPercorsoFileXml, "Importazione progetto", MessageBoxButton.OK, MessageBoxImage.Information)

                'chiudere eventuali form aperti e ricaricare i progetti
                Me.ChiudiControlliAttivi()
                Me.CaricaComboProgetti()
            Catch ex As Exception
                MessageBox.Show("Importazione del progetto non riuscita: " & vbCrLf & ex.Message, "Importazione progetto", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Handles both combos and is also called directly with Nothing from CaricaComboProgetti. With
    ''' a sender it copies that combo's SelectedIndex to both; setting an index a combo already has
    ''' raises no event, so the echo from the other combo re-enters this handler once and then
    ''' stops.
    ''' </summary>
    Private Sub cmbProgetto_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        If Not IsNothing(sender) Then
            'sincronizzare le due combo se diverse
            cmbProgetto.SelectedIndex = CType(sender, ComboBox).SelectedIndex
            cmbProgettoMenu.SelectedIndex = CType(sender, ComboBox).SelectedIndex
        End If

        'chiudere eventuali form aperti
        Me.ChiudiControlliAttivi()

        'abilitare i comandi
        btnEliminaProgetto.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        ' Every project command, on the toolbar and in the menu, is enabled just when cmbProgetto
        ' has a selection; the handlers below read cmbProgetto.SelectedValue and rely on this.
        btnEsportaProgetto.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        btnStruttura.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        btnSummary.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        btnGanttLavori.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        btnProgrammaLavori.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)

        'menu
        menuEliminaProgetto.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        menuEsportaProgetto.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        menuAttivitaStruttura.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        menuAttivitaSummary.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        menuGanttLavori.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
        menuAttivitaProgrammaLavori.IsEnabled = Not (cmbProgetto.SelectedIndex = -1)
    End Sub

    ''' <summary>
    ''' Loads the selected project into the import/export dataset and writes it as a DiffGram, which
    ''' holds current values together with row states; the import above reads files written this
    ''' way.
    ''' </summary>
    Private Sub menuEsportaProgetto_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim aSFD As New Microsoft.Win32.SaveFileDialog
        Dim aPercorsoFileXml As String = ""

        aSFD.Title = "Esporta progetto"
        aSFD.FileName = "progetto_esportato.xml"
        aSFD.DefaultExt = ".xml" 'Default file extension
        aSFD.Filter = "XML (.xml)|*.xml" 'Filter files by extension

        If aSFD.ShowDialog Then
            aPercorsoFileXml = aSFD.FileName

            'salvare i dati nel file
            Try
                Dim aProgettoImportExportBusiness As New ProgettoImportExportBusiness(New ProgettoImportExportLoadByIDProgettoDatasetParameter(cmbProgetto.SelectedValue))

                If Not aProgettoImportExportBusiness.Fill() Then
                    MessageBox.Show("Esportazione del progetto non riuscita: " & vbCrLf & aProgettoImportExportBusiness.DBException.Message, "Esportazione progetto", MessageBoxButton.OK, MessageBoxImage.Error)
                    Exit Sub
                End If
                ' WriteXml creates the file or overwrites one already at that path.
                aProgettoImportExportBusiness.Data.WriteXml(aPercorsoFileXml, XmlWriteMode.DiffGram)

                MessageBox.Show("Esportazione del progetto completata nel file " & aPercorsoFileXml, "Esportazione progetto", MessageBoxButton.OK, MessageBoxImage.Information)
            Catch ex As Exception
                MessageBox.Show("Esportazione del progetto non riuscita: " & vbCrLf & ex.Message, "Esportazione progetto", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End If
    End Sub

    Private Sub menuEliminaProgetto_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' The confirmation defaults to No, and No leaves everything untouched.
        If MessageBox.Show("Eliminare definitivamente il progetto attivo " & cmbProgetto.Text & "?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = System.Windows.MessageBoxResult.No Then
            Exit Sub
        End If

        Dim aProgettoBusiness As ProgettoBusiness

        '1. caricare il progetto
        Try
            aProgettoBusiness = New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(cmbProgetto.SelectedValue))

            If Not aProgettoBusiness.Fill() Then
                MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & aProgettoBusiness.DBException.Message, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & ex.Message & vbCr & ex.Source & vbCr, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)

            Exit Sub
        End Try

        'cancellare l'intero progetto (con AutoDelete)
        aProgettoBusiness.Data.TypedTables.Subitem2.Rows.Clear()
        aProgettoBusiness.Data.TypedTables.Subitem1.Rows.Clear()
        aProgettoBusiness.Data.TypedTables.Item.Rows.Clear()
        ' As in the import, the child tables are only cleared from the DataSet and just the
        ' Progetto row is marked Deleted before Update; TypedRows(0) needs the load to have
        ' returned that row.
        aProgettoBusiness.Data.TypedTables.Progetto.TypedRows(0).Delete()

        'salvare
        If aProgettoBusiness.Update = False Then
            ' On failure the combos are not reloaded, so the project stays listed.
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & aProgettoBusiness.DBException.Message & vbCr & aProgettoBusiness.DBException.Source & vbCr, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
            Exit Sub
        End If

        'aggiornare la combo dei progetti attivi
        Me.CaricaComboProgetti()
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Closes any open panel, hides the intro image, builds a SummaryControl for the selected
    ''' project and docks it, then calls the size handler directly so the control takes the panel's
    ''' size at once instead of on the next resize.
    ''' </summary>
    Private Sub btnSummary_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Cursor = Cursors.Wait

        'chiudere eventuali form aperti
        Me.ChiudiControlliAttivi()

        imgIntro.Visibility = System.Windows.Visibility.Collapsed
        Summary1 = New SummaryControl(cmbProgetto.SelectedValue)
        dhkpnlControllo.Children.Add(Summary1)            'metterlo nel menu principale e aggiungerlo al pannello

        dhkpnlControllo_SizeChanged(Nothing, Nothing)

        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Same sequence as the summary panel, for the Gantt control of the selected project.
    ''' </summary>
    Private Sub btnGanttLavori_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Cursor = Cursors.Wait

        'chiudere eventuali form aperti
        Me.ChiudiControlliAttivi()

        imgIntro.Visibility = System.Windows.Visibility.Collapsed
        GanttLavoriControl1 = New GanttLavoriControl(cmbProgetto.SelectedValue)
        dhkpnlControllo.Children.Add(GanttLavoriControl1)

        dhkpnlControllo_SizeChanged(Nothing, Nothing)
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Checks six project fields before opening the panel: when the load succeeds and any of them
    ''' is null, a warning is shown and nothing changes, the current panel stays open. When the load
    ''' fails or returns no row, the check is skipped and the panel opens anyway.
    ''' </summary>
    Private Sub btnProgrammaLavori_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim aProgettoBusiness As ProgettoBusiness

        'caricare il progetto per verificare la data di consegna
        aProgettoBusiness = New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(cmbProgetto.SelectedValue))

        'verifica le date di consegna e inizio lavori
        If aProgettoBusiness.Fill AndAlso aProgettoBusiness.Data.TypedTables.Progetto.Rows.Count > 0 Then
            With aProgettoBusiness.Data.TypedTables.Progetto.TypedRows(0)
                If .IsNull.DataControllo OrElse .IsNull.InizioLavori OrElse .IsNull.Agibilita OrElse .IsNull.Consegna OrElse _
                    .IsNull.CUModCalcoloOreStandard OrElse .IsNull.ModCalcoloOreStandard Then
                    MessageBox.Show("Impossibile visualizzare il controllo costi senza aver impostato le date caratteristiche del progetto ed i valori per 'MOD%' e 'C.U.MOD'.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation)

                    Exit Sub
                End If
            End With
        End If

        Me.Cursor = Cursors.Wait

        'chiudere eventuali form aperti
        Me.ChiudiControlliAttivi()

        imgIntro.Visibility = System.Windows.Visibility.Collapsed

        ProgrammaLavori1 = New PianoLavoriControl(cmbProgetto.SelectedValue)
        dhkpnlControllo.Children.Add(ProgrammaLavori1)

        ' The size handler only sizes Summary1 and GanttLavoriControl1, so this call leaves
        ' ProgrammaLavori1 at its own size.
        dhkpnlControllo_SizeChanged(Nothing, Nothing)
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' After the structure dialog reports success, the open panel is replaced by a new instance
    ''' built from the edited project; since at most one field is set, at most one panel is rebuilt,
    ''' and with none open nothing changes.
    ''' </summary>
    Private Sub btnStruttura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim aStrutturaWindow As New StrutturaWindow(cmbProgetto.SelectedValue)

        If aStrutturaWindow.ShowDialog Then
            Me.Cursor = Cursors.Wait

            'se è aperta, aggiornare la struttura del pannello Summary1 (anche se non c'è probabilmente non saranno usati i nodi del progetto che rappresentano l'indicatore di certificazione)
            If Not IsNothing(Summary1) Then
                dhkpnlControllo.Children.Remove(Summary1)  'eliminare dal menu principale e togliere dal pannello
                Summary1 = Nothing
                Summary1 = New SummaryControl(cmbProgetto.SelectedValue)
                dhkpnlControllo.Children.Add(Summary1)            'metterlo nel menu principale e aggiungerlo al pannello
                dhkpnlControllo_SizeChanged(Nothing, Nothing)
            End If

            'anche per il ProgrammaLavori se non viene fatto l'aggiornamento viene riutilizzata la struttura per diverso tempo anche dopo aver fatto varie modifiche che poi non vengono visualizzate
            If Not IsNothing(ProgrammaLavori1) Then
                dhkpnlControllo.Children.Remove(ProgrammaLavori1)  'eliminare dal menu principale e togliere dal pannello
                ProgrammaLavori1 = Nothing
                ProgrammaLavori1 = New PianoLavoriControl(cmbProgetto.SelectedValue)
                dhkpnlControllo.Children.Add(ProgrammaLavori1)            'metterlo nel menu principale e aggiungerlo al pannello
                dhkpnlControllo_SizeChanged(Nothing, Nothing)
            End If

            If Not IsNothing(GanttLavoriControl1) Then
                dhkpnlControllo.Children.Remove(GanttLavoriControl1)  'eliminare dal menu principale e togliere dal pannello
                GanttLavoriControl1 = Nothing
                GanttLavoriControl1 = New GanttLavoriControl(cmbProgetto.SelectedValue)
                dhkpnlControllo.Children.Add(GanttLavoriControl1)            'metterlo nel menu principale e aggiungerlo al pannello
                dhkpnlControllo_SizeChanged(Nothing, Nothing)
            End If

            Me.Cursor = Cursors.Arrow
        End If
    End Sub

    Private Sub btnGuida_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        ' Looks for the help PDF in the folder of the running executable; UseShellExecute lets the
        ' shell open it with the default viewer for PDF files, and a missing file only shows a
        ' warning.
        If File.Exists(Path.GetDirectoryName(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName) & "\Möbius.pdf") Then
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(Path.GetDirectoryName(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName) & "\Möbius.pdf") With {.UseShellExecute = True})
        Else
            MessageBox.Show("Il file per la guida non è al momento disponibile.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End If
    End Sub

    Private Sub menuEsci_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Close raises Window_Closing, so exiting still asks for confirmation.
        Me.Close()
    End Sub

    Private Sub menuInformazioni_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Shown modally, so the main window waits until it closes.
        Dim aInformazioniWindow As New InformazioniWindow
        aInformazioniWindow.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies the panel's Width and Height to the docked control. If dhkpnlControllo has no
    ''' explicit size these are Double.NaN, and copying NaN leaves the child auto-sized by the
    ''' layout.
    ''' </summary>
    Private Sub dhkpnlControllo_SizeChanged(ByVal sender As System.Object, ByVal e As System.Windows.SizeChangedEventArgs)
        If dhkpnlControllo.Children.Count > 0 Then
            If Not IsNothing(Summary1) Then
                Me.Summary1.Width = dhkpnlControllo.Width
                Me.Summary1.Height = dhkpnlControllo.Height
            End If

            If Not IsNothing(GanttLavoriControl1) Then
                Me.GanttLavoriControl1.Width = dhkpnlControllo.Width
                Me.GanttLavoriControl1.Height = dhkpnlControllo.Height
            End If
        End If
    End Sub
End Class
