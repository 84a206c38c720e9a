' Shows a scrollable grid of financial-plan rows against a month-based horizontal axis: one row
' for each Subitem2 record, or one for a Subitem1 record that has none, plus a final total row.
' Setting Datasource sizes the horizontal scroll bar from the project dates and calls DataBind.
' DataBind flattens the Item, Subitem1 and Subitem2 tables into the in-memory table _DatiBinding
' and starts a one-shot timer. That timer runs GenerazioneRiga, which rebuilds pnlDati starting at
' the vertical scroll position, creates each row control lazily, caches it in the table, and stops
' a few rows past the visible height. Vertical scrolling and resizing regenerate rows through a
' 100 ms timer, while horizontal scrolling only passes the new position to the header and to the
' row controls already shown.
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports TorreNex.Data

Public Class PianoControl

    ''' <summary>
    ''' Shared with both header controls and with every row and total control created from it.
    ''' </summary>
    Private _Data As LavoriFinanziarioDataSet
    ''' <summary>
    ''' Counts Subitem1 records visited by DataBind, not rows of _DatiBinding.
    ''' </summary>
    Private _NumeroRighe As Integer = 0
    ''' <summary>
    ''' Columns by index: 0 Id, 1 Item row, 2 Subitem1 row, 3 Subitem2 row, 4 Generato flag, 5
    ''' cached control, 6 Totale flag.
    ''' </summary>
    Private _DatiBinding As DataTable
    ''' <summary>
    ''' Set by the Loaded handler; until then GenerazioneRiga and RicalcoloScrollerVerticale do
    ''' nothing.
    ''' </summary>
    Private _IsControlLoaded As Boolean = False
    Private _LockObject As New Object
    Private _Cronometro As New Stopwatch
    Private _IsPianoFinanziario As Boolean = False


    ''' <summary>
    ''' Reused for every scroll or resize regeneration, unlike the throwaway timer DataBind creates.
    ''' </summary>
    Private _Timer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Set to True when a generation starts and cleared only by DataBind and
    ''' RicalcoloScrollerVerticale, so a tick that finds it True does nothing.
    ''' </summary>
    Private _GenerazioneInCorso As Boolean = False
    ''' <summary>
    ''' Id of the last row that fitted entirely inside cvsDati during the last generation.
    ''' </summary>
    Private _UltimoIdVisualizzato As Integer = 0
    'Valori tramite i quali si indica alla classe chiamante se sono state visualizzate le prime tre voci o tutte.
    Private _UltimaPosizioneOrizzontaleVisualizzata As Integer = 0
    Private _LarghezzaVisualizzabile As Integer = 0
    Private _AltezzaVisualizzabile As Integer = 0
    Private _FullLoad As Boolean = False
    ''' <summary>
    ''' Zero means no filter, so every Item record is shown.
    ''' </summary>
    Private _FiltroItem As Integer = 0

    Public Event ControlLoaded(ByVal sender As Object, ByVal e As EventArgs)

    Public Property AltezzaVisualizzabile() As Integer
        Get
            Return _AltezzaVisualizzabile
        End Get
        Set(ByVal value As Integer)
            _AltezzaVisualizzabile = value
        End Set
    End Property

    'Viene utilizzata dalla finestra di Piano Finanziario
    Public Property Datasource() As LavoriFinanziarioDataSet
        Get
            Return _Data
        End Get
        Set(ByVal value As LavoriFinanziarioDataSet)
            ' The header datasources are set before DataBind because CreaRiga copies
            ' GridHeader.DataInizio and DataFine into each row.
            _Data = value
            HeaderControl1.Datasource = value
            GridHeader.Datasource = value
            ImpostaBarraOrizzontale()
            DataBind()
        End Set
    End Property

    'Non gestisco lo scroll orizzontale e quello verticale del dataset
    Public Property DatasourceRefresh() As LavoriFinanziarioDataSet
        Get
            Return _Data
        End Get
        Set(ByVal value As LavoriFinanziarioDataSet)
            ' Unlike Datasource, this leaves GridHeader and the horizontal scroll bar as they are
            ' and only rebuilds the rows.
            _Data = value
            HeaderControl1.Datasource = value
            DataBind()
        End Set
    End Property

    Public Property FiltroItem() As Integer
        Get
            Return _FiltroItem
        End Get
        Set(ByVal value As Integer)
            _FiltroItem = value
            ' Only moves back to the first row; the new filter is applied at the next DataBind,
            ' and the total control receives it at the next generation.
            ScrollerVerticale.Value = 0
        End Set
    End Property

    Public Property IsPianoFinanziario() As Boolean
        Get
            Return _IsPianoFinanziario
        End Get
        Set(ByVal value As Boolean)
            _IsPianoFinanziario = value
        End Set
    End Property

    Public ReadOnly Property NumeroItems() As Integer
        Get
            ' Includes the total row, so two Subitem1 records with three Subitem2 records each
            ' give 7.
            If Not _DatiBinding Is Nothing Then
                Return _DatiBinding.Rows.Count
            Else
                Return 0
            End If
        End Get
    End Property

    Public Property LarghezzaVisualizzabile() As Integer
        Get
            Return _LarghezzaVisualizzabile
        End Get
        Set(ByVal value As Integer)
            _LarghezzaVisualizzabile = value
        End Set
    End Property

    Public Property UltimaPosizioneOrizzontaleVisualizzata() As Integer
        Get
            Return _UltimaPosizioneOrizzontaleVisualizzata
        End Get
        Set(ByVal value As Integer)
            _UltimaPosizioneOrizzontaleVisualizzata = value
        End Set
    End Property

    Public ReadOnly Property UltimoIdVisualizzato() As Integer
        Get
            Return _UltimoIdVisualizzato
        End Get
    End Property

    Public Property FullLoad() As Boolean
        Get
            Return _FullLoad
        End Get
        Set(ByVal value As Boolean)
            _FullLoad = value
            ' Setting False does not make the scroll bars visible again.
            If _FullLoad Then
                ScrollerOrizzontale.Visibility = Visibility.Collapsed
                ScrollerVerticale.Visibility = Visibility.Collapsed
            End If
        End Set
    End Property

    Private Sub ImpostaBarraOrizzontale(Optional ByVal NoResetScoller As Boolean = False)

        ' A missing date stays at 1900-01-01; if both are missing the scroll range is 0. The first
        ' Progetto row must exist.
        Dim Inizio As Date = New Date(1900, 1, 1)
        Dim Fine As Date = New Date(1900, 1, 1)

        If Not _Data.TypedTables.Progetto.TypedRows(0).IsNull.InizioLavori Then
            Inizio = _Data.TypedTables.Progetto.TypedRows(0).TypedItems.InizioLavori
        End If

        If Not _Data.TypedTables.Progetto.TypedRows(0).IsNull.Consegna Then
            Fine = _Data.TypedTables.Progetto.TypedRows(0).TypedItems.Consegna
        End If

        If Not NoResetScoller Then
            ScrollerOrizzontale.Value = 0
        End If

        ScrollerOrizzontale.ViewportSize = 10

        ' Counts months between the two dates, e.g. start March 2020 and delivery January 2021
        ' give 1*12 + (1-3) = 10.
        ScrollerOrizzontale.Maximum = ((Fine.Year - Inizio.Year) * 12) + (Fine.Month - Inizio.Month)

    End Sub

    ''' <summary>
    ''' True only for a strictly positive planned cost; zero or negative gives False.
    ''' </summary>
    Private Function IsItemConCosto(ByVal RecordItem2 As Subitem2TypedRow) As Boolean
        If RecordItem2.TypedItems.CostoPrevisto > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function IsItemConCosto(ByVal RecordItem1 As Subitem1TypedRow) As Boolean
        If RecordItem1.TypedItems.CostoPrevisto > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds one row control, binds it, adds it to pnlDati and returns it so GenerazioneRiga can
    ''' cache it in column 5.
    ''' </summary>
    Private Function CreaRiga(ByVal RecordItem As ItemTypedRow, ByVal RecordItem1 As Subitem1TypedRow, ByVal RecordItem2 As Subitem2TypedRow)
        Dim p As New GridItemControl
        p.Dati.Id.IdItem = RecordItem.TypedItems.IDItem
        p.Dati.Id.IdSubItem1 = RecordItem1.TypedItems.IDSubitem1
        p.Dati.Datasource = _Data
        ' Label form: Codice "A1" and Descrizione "Scavi" give "[A1] Scavi", or "[A1 - C7] Scavi"
        ' when CodiceCliente is "C7".
        p.Item = "[" & RecordItem.TypedItems.Codice & If(RecordItem.IsNull.CodiceCliente, "", " - " & RecordItem.TypedItems.CodiceCliente) & "] " & RecordItem.TypedItems.Descrizione
        p.FullLoad = _FullLoad
        p.DataInizio = GridHeader.DataInizio
        p.DataFine = GridHeader.DataFine
        p.SubItem1 = "[" & RecordItem1.TypedItems.Codice & If(RecordItem1.IsNull.CodiceCliente, "", " - " & RecordItem1.TypedItems.CodiceCliente) & "] " & RecordItem1.TypedItems.Descrizione
        If Not RecordItem2 Is Nothing Then
            p.SubItem2 = "[" & RecordItem2.TypedItems.Codice & If(RecordItem2.IsNull.CodiceCliente, "", " - " & RecordItem2.TypedItems.CodiceCliente) & "] " & RecordItem2.TypedItems.Descrizione
            ' IdSubItem2 is set only when a Subitem2 record exists.
            p.Dati.Id.IdSubItem2 = RecordItem2.TypedItems.IDSubitem2
        Else
            p.SubItem2 = ""
        End If
        p.IsPianoFinanziario = IsPianoFinanziario

        p.Databind()
        pnlDati.Children.Add(p)

        ' The control is measured here so GenerazioneRiga can read its RenderSize height.
        p.UpdateLayout()

        ScrollerVerticale.ViewportSize = 6
        Return p

    End Function

    ''' <summary>
    ''' Receives the current filter so the total covers the same items as the rows.
    ''' </summary>
    Private Function CreaItemTotale()
        Dim p As New GridTotalControl
        p.FiltroItem = _FiltroItem
        p.Dati.Datasource = _Data
        p.DataInizio = GridHeader.DataInizio
        p.DataFine = GridHeader.DataFine
        p.FullLoad = _FullLoad
        p.IsPianoFinanziario = IsPianoFinanziario
        p.Databind()
        pnlDati.Children.Add(p)
        Return p
    End Function

    Private Sub RicalcoloScrollerOrizzontale(ByVal Valore As Integer)

        GridHeader.PosizioneScrollerOrizzontale = Valore

        ' Starts at index 1 because child 0 is never removed by GenerazioneRiga and is not a row.
        For i = 1 To pnlDati.Children.Count - 1
            If TypeOf (pnlDati.Children(i)) Is GridItemControl Then
                Dim c As GridItemControl = pnlDati.Children(i)
                c.PosizioneScrollerOrizzontale = Valore

            End If
        Next

        ' The total, when present, is always the last child, so it is checked on its own.
        If TypeOf (pnlDati.Children(pnlDati.Children.Count - 1)) Is GridTotalControl Then
            Dim c As GridTotalControl = pnlDati.Children(pnlDati.Children.Count - 1)
            c.PosizioneScrollerOrizzontale = Valore
        End If

    End Sub

    'Numero Dettaglio Riga
    'Numero Campi
    'Numero Righe
    Public Sub DataBind()


        ' Rebuilding the table drops every cached control, so all rows are created again on the
        ' next generation.
        _NumeroRighe = 0

        _DatiBinding = New DataTable
        _DatiBinding.Columns.Add("Id", Type.GetType("System.Int32"))
        ' Ids run 0, 1, 2 … in insertion order, so a vertical scroll value maps directly to an Id.
        _DatiBinding.Columns(0).AutoIncrement = True
        _DatiBinding.Columns(0).AutoIncrementSeed = 0
        _DatiBinding.Columns(0).AutoIncrementStep = 1
        _DatiBinding.Columns(0).ReadOnly = True

        _DatiBinding.Columns.Add("Item", Type.GetType("System.Object"))
        _DatiBinding.Columns.Add("SubItem1", Type.GetType("System.Object"))
        _DatiBinding.Columns.Add("SubItem2", Type.GetType("System.Object"))

        _DatiBinding.Columns.Add("Generato", Type.GetType("System.Boolean"))
        _DatiBinding.Columns.Add("Controllo", Type.GetType("System.Object"))
        _DatiBinding.Columns.Add("Totale", Type.GetType("System.Boolean"))

        ' One-shot timer: GenerazioneRiga stops and disposes any timer other than _Timer, so
        ' generation runs once, after this method returns.
        Dim Cronometro As New System.Windows.Forms.Timer
        Cronometro.Interval = 1
        AddHandler Cronometro.Tick, AddressOf GenerazioneRiga

        _Cronometro.Start()

        Dim Filtro As String = ""

        If _FiltroItem <> 0 Then
            Filtro = "IDItem=" & _FiltroItem
        End If

        ' Rows follow Ordine at each level: Item, then Subitem1, then Subitem2.
        For Each r As ItemTypedRow In Datasource.TypedTables.Item.Select(Filtro, "Ordine")

            For Each RecordItem1 As Subitem1TypedRow In Datasource.TypedTables.Subitem1.Select("IDItem=" & r.TypedItems.IDItem, "Ordine")

                Dim RecordItem2() As Subitem2TypedRow = Datasource.TypedTables.Subitem2.Select("IDSubitem1=" & RecordItem1.TypedItems.IDSubitem1, "Ordine")

                ' A Subitem1 with no Subitem2 still gets a single row, with column 3 empty.
                If RecordItem2.Length = 0 Then
                    'Aggiungo informazioni sul dettaglio
                    Dim _Riga As DataRow = _DatiBinding.NewRow
                    _Riga(1) = r
                    _Riga(2) = RecordItem1
                    _Riga(3) = Nothing
                    _Riga(4) = False
                    _Riga(5) = Nothing
                    _Riga(6) = False
                    _DatiBinding.Rows.Add(_Riga)
                Else
                    For Each r2 In RecordItem2

                        'Aggiungo informazioni sul dettaglio
                        Dim _Riga As DataRow = _DatiBinding.NewRow
                        _Riga(1) = r
                        _Riga(2) = RecordItem1
                        _Riga(3) = r2
                        _Riga(4) = False
                        _Riga(5) = Nothing
                        _Riga(6) = False
                        _DatiBinding.Rows.Add(_Riga)

                    Next
                End If

                _NumeroRighe += 1

            Next
        Next

        'Inserisco la riga del totale
        Dim RigaTotale As DataRow = _DatiBinding.NewRow
        RigaTotale(1) = Nothing
        RigaTotale(2) = Nothing
        RigaTotale(3) = Nothing
        RigaTotale(4) = False
        RigaTotale(5) = Nothing
        RigaTotale(6) = True

        _DatiBinding.Rows.Add(RigaTotale)

        ' With 7 rows the maximum is 6, so the last position shows only the total row.
        ScrollerVerticale.Maximum = _DatiBinding.Rows.Count - 1

        ' Cleared so the tick that follows is allowed to generate.
        _GenerazioneInCorso = False
        Cronometro.Enabled = True

    End Sub

    ''' <summary>
    ''' Debounces regeneration: each call restarts the 100 ms countdown, so a burst of scroll or
    ''' size events produces one generation after the last one.
    ''' </summary>
    Public Sub RicalcoloScrollerVerticale()

        If _IsControlLoaded Then
            _Timer.Enabled = False

            _Timer.Interval = 100

            ' Removing before adding keeps exactly one subscription, however many times this runs.
            RemoveHandler _Timer.Tick, AddressOf GenerazioneRiga
            AddHandler _Timer.Tick, AddressOf GenerazioneRiga

            _Timer.Enabled = True
            _GenerazioneInCorso = False
        End If

    End Sub

    Public Sub RicalcoloScrollerOrizzontale()
        RicalcoloScrollerOrizzontale(ScrollerOrizzontale.Value)
    End Sub

    Private Sub ScrollerOrizzontale_Scroll(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.ScrollEventArgs) Handles ScrollerOrizzontale.Scroll
        RicalcoloScrollerOrizzontale(e.NewValue)
    End Sub

    Private Sub PianoControl_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
        If Not _FullLoad Then
            ' The Scroll handler ignores its arguments, so Nothing is passed.
            ScrollerVerticale_Scroll(Nothing, Nothing)
        End If
    End Sub

    Private Sub ScrollerVerticale_Scroll(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.ScrollEventArgs) Handles ScrollerVerticale.Scroll
        RicalcoloScrollerVerticale()
    End Sub

    ''' <summary>
    ''' Lays out the rows visible from the current vertical position, reusing cached controls and
    ''' raising ControlLoaded when done.
    ''' </summary>
    Private Sub GenerazioneRiga(ByVal sender As Object, ByVal e As EventArgs)

        Me.Cursor = Cursors.Wait

        Dim TimerChiamante As System.Windows.Forms.Timer = DirectCast(sender, System.Windows.Forms.Timer)
        ' Stopped first so that one tick produces one generation.
        TimerChiamante.Stop()
        If TimerChiamante IsNot _Timer Then
            RemoveHandler TimerChiamante.Tick, AddressOf GenerazioneRiga
            TimerChiamante.Dispose()
        End If

        SyncLock _LockObject

            ' The DataBind timer has already been disposed above, so if the control is not loaded
            ' yet, rows appear only after a later DataBind or RicalcoloScrollerVerticale.
            If _IsControlLoaded AndAlso Not _GenerazioneInCorso Then

                _GenerazioneInCorso = True

                'Rimuovo le righe precedenti
                For i As Integer = pnlDati.Children.Count - 1 To 1 Step -1
                    ' Removed backwards from the end, keeping child 0.
                    pnlDati.Children.RemoveAt(i)
                Next

                'Seleziono le righe visualizzate. Devo farlo ponendo degli schermi sulla selezione
                Dim Filtro As String = "id>=" & CInt(ScrollerVerticale.Value)

                If _DatiBinding.Compute("count(id)", Filtro) > 0 Then

                    Try

                        ' Starts below the header, so its height counts against the height of
                        ' cvsDati.
                        Dim NuovaRigaY As Integer = GridHeader.ActualHeight
                        Dim Contatore As Integer = 0
                        Dim PossibileUltimaRiga As Integer = 0

                        For Each rowDatabase As DataRow In _DatiBinding.Select(Filtro)

                            ' On the first visit the control is created (CreaRiga and
                            ' CreaItemTotale add it to pnlDati themselves) and cached; later
                            ' visits add the cached control back, since it was removed above.
                            If rowDatabase("generato") = False Then
                                'Non devo generare un totale e quindi il controllo va generato con il dato
                                If rowDatabase("Totale") = False Then
                                    ' A Nothing stored in a DataRow reads back as DBNull, so it is
                                    ' turned back into Nothing here.
                                    rowDatabase(5) = CreaRiga(rowDatabase(1), rowDatabase(2), IIf(IsDBNull(rowDatabase(3)), Nothing, rowDatabase(3)))
                                    rowDatabase(4) = True
                                Else
                                    rowDatabase(5) = CreaItemTotale()
                                    rowDatabase(4) = True
                                End If
                            Else
                                pnlDati.Children.Add(rowDatabase(5))
                            End If

                            If TypeOf (rowDatabase(5)) Is GridItemControl Then

                                Dim c As GridItemControl = rowDatabase(5)
                                c.PosizioneScrollerOrizzontale = ScrollerOrizzontale.Value
                            End If

                            If TypeOf (rowDatabase(5)) Is GridTotalControl Then
                                Dim c As GridTotalControl = rowDatabase(5)
                                c.PosizioneScrollerOrizzontale = ScrollerOrizzontale.Value
                                c.FiltroItem = _FiltroItem
                            End If

                            ' Layout is forced so that RenderSize below reflects this control.
                            Me.UpdateLayout()

                            Contatore += 1

                            NuovaRigaY += CType(rowDatabase(5), UIElement).RenderSize.Height

                            'Verifico se la linea devo nasconderla (non è visualizzabile). Il controllo può essere generato solo ora, pur essendo nascosto, poichè la
                            'sua larghezza è dinamica e dipendende dai suoi dati.

                            'Controllo se la linea non rientra nella pagina.
                            'Ho esaurito la pagina e quindi da questa riga in avanti tutto quello che genero non è visibile.
                            If NuovaRigaY > cvsDati.ActualHeight Then
                                ' E.g. if the 5th row is the first to overflow,
                                ' PossibileUltimaRiga is 5; in full-load mode generation ends
                                ' there, otherwise it ends after the 8th row.
                                If PossibileUltimaRiga = 0 Then
                                    PossibileUltimaRiga = Contatore
                                End If

                                If _FullLoad Then
                                    RaiseEvent ControlLoaded(Me, New EventArgs)
                                    Me.Cursor = Cursors.Arrow
                                    Exit Sub
                                Else
                                    'Considero il dato precedente all'ultima linea visibile come valido. (+2 poichè prendo anche il dato attuale che è sicuramente non visibile)
                                    If Contatore > (PossibileUltimaRiga + 2) Then
                                        RaiseEvent ControlLoaded(Me, New EventArgs)
                                        Me.Cursor = Cursors.Arrow
                                        Exit Sub
                                    End If
                                End If

                            Else
                                ' The bottom of the last row that fits, in this control's
                                ' coordinates.
                                _AltezzaVisualizzabile = NuovaRigaY + pnlDati.TranslatePoint(New Point, Me).Y

                                'Valorizzazione dell'ultimo record visualizzato.
                                _UltimoIdVisualizzato = rowDatabase(0)

                            End If

                        Next

                        ' Reached when every row from the scroll position has been generated
                        ' without hitting the exit limit.
                        RaiseEvent ControlLoaded(Me, New EventArgs)

                    Catch ex As Exception
                        'Lo becco per pulizia
                        Debug.WriteLine(ex.ToString())
                        ' ControlLoaded is still raised, but _GenerazioneInCorso stays True, so
                        ' ticks do nothing until DataBind or RicalcoloScrollerVerticale clears it.
                        RaiseEvent ControlLoaded(Me, New EventArgs)
                    End Try

                Else
                    ' No rows at or after the scroll position, so only the header remains.
                    _Cronometro.Stop()
                    RaiseEvent ControlLoaded(Me, New EventArgs)
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End If

            End If

        End SyncLock

        ' Also reached when the tick was skipped because the control was not loaded or a
        ' generation was already under way.
        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub PianoControl_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Allows generation to start.
        _IsControlLoaded = True
    End Sub

End Class
