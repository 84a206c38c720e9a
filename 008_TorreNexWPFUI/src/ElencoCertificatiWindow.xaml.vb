' Shows the certificates of one project in a sortable list and lets the user create, edit, delete
' and print them. Loading fills a CertificatoBusiness for the project id, shows the project name
' and binds the list to the certificate table's default view. Create and edit open dialogs, and on
' success they clear and refill the data. Delete removes the row and saves it through Update. Any
' successful change sets a flag that becomes the window's DialogResult on closing, so the caller
' knows whether to reload.
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports System.Data.SqlClient
Imports System.Windows

Public Class ElencoCertificatiWindow

    ''' <summary>
    ''' Project id from the caller, used for loading, for new certificates and for the printed
    ''' report.
    ''' </summary>
    Private _IDProgetto As Integer
    ''' <summary>
    ''' Created only in Loaded, so every button handler relies on Loaded having run first.
    ''' </summary>
    Private _sysCertificato As CertificatoBusiness
    ''' <summary>
    ''' Becomes True after a successful create, edit or delete, and stays True until the window
    ''' closes.
    ''' </summary>
    Private _NeedRefresh As Boolean = False

    Public Sub New(ByVal IDProgetto As Integer)
        InitializeComponent()
        _IDProgetto = IDProgetto
    End Sub

    Private Sub CaricaCertificati()
        lstCertificati.ItemsSource = _sysCertificato.Data.TypedTables.Certificato.DefaultView
    End Sub

    Private Sub ElencoCertificatiWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Tells the caller whether anything was saved while the window was open.
        Me.DialogResult = _NeedRefresh
    End Sub

    Private Sub ElencoCertificatiWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        _sysCertificato = New CertificatoBusiness(New CertificatoLoadByIDProgettoDatasetParameter(_IDProgetto))
        _sysCertificato.Fill()

        ' Takes the first Progetto row, so the load must return at least one project row.
        lbltxtProgetto.Content = _sysCertificato.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto

        CaricaCertificati()

    End Sub

    ''' <summary>
    ''' Clicks on a header with no column exit early. The sort key is the path of the column's
    ''' DisplayMemberBinding, so a column bound to Codice sorts by Codice.
    ''' </summary>
    Private Sub GridViewColumnHeader_Click(sender As Object, e As RoutedEventArgs)

        ' Ottengo la colonna sulla quale è stato fatto click.
        If CType(e.Source, GridViewColumnHeader).Column Is Nothing Then Exit Sub
        Dim _sortBy = CType(CType(e.Source, GridViewColumnHeader).Column.DisplayMemberBinding, Binding).Path.Path
        Dim _st As System.ComponentModel.ListSortDirection
        Dim _sortb As ComponentModel.SortDescription

        ' Se è già applicato un ordinamento, inverto la direzione.
        If lstCertificati.Items.SortDescriptions.Count = 0 Then
            lstCertificati.Items.SortDescriptions.Add(New SortDescription(_sortBy, ListSortDirection.Ascending))
        Else
            _sortb = lstCertificati.Items.SortDescriptions(0)
            
            ' Only the first sort description is compared. The same column flips direction, for
            ' example Ascending to Descending, and a different column restarts at Ascending.
            If _sortb.PropertyName = _sortBy Then
                _sortb = lstCertificati.Items.SortDescriptions(0)

                If _sortb.Direction = ListSortDirection.Ascending Then
                    _st = ListSortDirection.Descending
                Else
                    _st = ListSortDirection.Ascending
                End If

                ' Clearing before adding keeps a single sort key in place.
                lstCertificati.Items.SortDescriptions.Clear()
                lstCertificati.Items.SortDescriptions.Add(New SortDescription(_sortBy, _st))
            Else

                lstCertificati.Items.SortDescriptions.Clear()
                lstCertificati.Items.SortDescriptions.Add(New SortDescription(_sortBy, ListSortDirection.Ascending))
            End If

        End If
    End Sub

    Private Sub btnNuovo_Click(sender As Object, e As RoutedEventArgs)

        Dim _nc As New NuovoCertificatoWindow(_IDProgetto)

        If _nc.ShowDialog Then

            ' The last argument is -1 here, while btnModifica_Click passes the selected
            ' certificate's id.
            Dim _c As New CertificatoWindow(_nc.IDMacroOrdine, _nc.Svincolo, _nc.Data, _nc.Codice, -1)

            If _c.ShowDialog Then

                ' Clearing before Fill keeps the reloaded rows from mixing with the rows already
                ' held.
                _sysCertificato.Data.Clear()
                _sysCertificato.Fill()

                CaricaCertificati()
                _NeedRefresh = True


            End If

            _c = Nothing

        End If

        _nc = Nothing
    End Sub

    Private Sub btnModifica_Click(sender As Object, e As RoutedEventArgs)
        If Not btnModifica.IsEnabled Then Exit Sub

        If lstCertificati.SelectedItems.Count > 0 Then

            ' The list's selected value is passed as the id of the certificate to edit.
            Dim _c As New CertificatoWindow(-1, False, Nothing, 0, lstCertificati.SelectedValue)

            If _c.ShowDialog Then

                _sysCertificato.Data.Clear()
                _sysCertificato.Fill()

                CaricaCertificati()
                _NeedRefresh = True

            End If

            _c = Nothing
        Else
            Beep()
        End If

    End Sub

    Private Sub btnElimina_Click(sender As Object, e As RoutedEventArgs)

        'Se ho selezionato qualche riga posso proseguire
        If lstCertificati.SelectedItems.Count > 0 Then

            If MessageBox.Show("Eliminare l'elemento selezionato?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then

                ' Builds a filter such as "IDCertificato = 42" from the selected value and takes
                ' the first matching row.
                Dim r As CertificatoTypedRow = _sysCertificato.Data.TypedTables.Certificato.Select(_sysCertificato.Data.TypedTables.Certificato.TypedColumns.IDCertificato.ColumnName & " = " & lstCertificati.SelectedValue)(0)

                r.Delete()

                ' Update returns False on failure, and DBException then holds the error that is
                ' shown.
                If Not _sysCertificato.Update() Then

                    MessageBox.Show("Errore durante l'aggiornamento dati nel database:" + vbCr + _sysCertificato.DBException.Message + vbCr + _sysCertificato.DBException.Source + vbCr, "Errore", MessageBoxButton.OK, MessageBoxImage.Hand, MessageBoxResult.OK)

                Else

                    ' Unlike create and edit, the data is not refilled after a delete, only
                    ' rebound.
                    CaricaCertificati()
                    _NeedRefresh = True

                End If
            End If
        Else
            'All'utente avverto che deve selezionare qualcosa per procedere
            Beep()
        End If
    End Sub

    Private Sub btnRimuoviOrdinamento_Click(sender As Object, e As RoutedEventArgs)
        ' Removing every sort description returns the list to the view's own order.
        lstCertificati.Items.SortDescriptions.Clear()
    End Sub

    Private Sub btnStampaCertificati_Click(sender As Object, e As RoutedEventArgs)

        ' Opens the certificate list report for this project and disposes it once the dialog
        ' closes.
        Dim _RF As New ReportForm(ReportForm.enumReports.ElencoCertificati, _IDProgetto, Nothing)
        _RF.ShowDialog()
        _RF.Dispose()
        _RF = Nothing

    End Sub

End Class
