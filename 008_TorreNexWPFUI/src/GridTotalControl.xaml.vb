' Shows a set of GridSubItemControl rows in pnlDati, each configured from this control's shared
' state. Databind clears the panel and CreaControlli rebuilds it: twelve rows when
' IsPianoFinanziario is set, otherwise five totals. CreaEAggiungiElemento passes FiltroItem, Dati,
' FullLoad, scroll position and dates to each new child before that child binds. Setting
' FiltroItem to a new value rebuilds at once, and the scroll position is pushed to the existing
' rows. Dates, Dati, FullLoad and IsPianoFinanziario take effect only on the next Databind.
Partial Public Class GridTotalControl
    Private _Dati As DatiItem
    ''' <summary>
    ''' Both dates start at 1 Jan 1900. Changing them leaves existing rows untouched; only rows
    ''' built later receive the new value.
    ''' </summary>
    Private _DataInizio As Date = New Date(1900, 1, 1)
    Private _DataFine As Date = New Date(1900, 1, 1)
    Private _PosizioneScrollerOrizzontale As Integer = 0
    Private _IsPianoFinanziario As Boolean = False
    Private _FullLoad As Boolean = False
    Private _FiltroItem As Integer

    Public Property Dati() As DatiItem
        Get
            Return _Dati
        End Get
        Set(ByVal value As DatiItem)
            _Dati = value
        End Set
    End Property

    Public Property FiltroItem() As Integer
        Get
            Return _FiltroItem
        End Get
        Set(ByVal value As Integer)
            ' Only a real change rebuilds, so assigning the current filter again keeps the
            ' existing rows.
            If _FiltroItem <> value Then
                _FiltroItem = value
                Databind()
            End If
        End Set
    End Property

    Public Property FullLoad() As Boolean
        Get
            Return _FullLoad
        End Get
        Set(ByVal value As Boolean)
            _FullLoad = value
        End Set
    End Property

    Public Property PosizioneScrollerOrizzontale() As Integer
        Get
            Return _PosizioneScrollerOrizzontale
        End Get
        Set(ByVal value As Integer)
            _PosizioneScrollerOrizzontale = value
            ' Each child is cast to GridSubItemControl, matching what CreaEAggiungiElemento adds,
            ' so the rows stay horizontally aligned.
            For i As Integer = 0 To pnlDati.Children.Count - 1
                CType(pnlDati.Children(i), GridSubItemControl).PosizioneScrollerOrizzontale = value
            Next
        End Set
    End Property

    Public Property DataInizio() As Date
        Get
            Return _DataInizio
        End Get
        Set(ByVal value As Date)
            If _DataInizio <> value Then
                _DataInizio = value
            End If
        End Set
    End Property

    Public Property DataFine() As Date
        Get
            Return _DataFine
        End Get
        Set(ByVal value As Date)
            If _DataFine <> value Then
                _DataFine = value
            End If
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

    Public Sub CreaEAggiungiElemento(ByVal Type As SubItemEnum)
        Dim NewElement As New GridSubItemControl
        ' Every setting is assigned before the child's own Databind so that it binds with them.
        NewElement.FiltroItem = _FiltroItem
        NewElement.SubItemType = Type
        NewElement.Dati = _Dati
        NewElement.FullLoad = _FullLoad
        NewElement.PosizioneScrollerOrizzontale = _PosizioneScrollerOrizzontale
        NewElement.DataInizio = DataInizio
        NewElement.DataFine = DataFine
        ' The row is bound before it is added to the panel, so it appears already filled.
        NewElement.Databind()
        pnlDati.Children.Add(NewElement)
    End Sub

    Private Sub CreaControlli()
        ' The financial-plan mode builds six pairs, each type followed by its PR counterpart. The
        ' other mode builds five totals.
        If _IsPianoFinanziario Then
            CreaEAggiungiElemento(SubItemEnum.ECO)
            CreaEAggiungiElemento(SubItemEnum.ECOPR)
            CreaEAggiungiElemento(SubItemEnum.FIN)
            CreaEAggiungiElemento(SubItemEnum.FINPR)
            CreaEAggiungiElemento(SubItemEnum.RICP)
            CreaEAggiungiElemento(SubItemEnum.RICPPR)
            CreaEAggiungiElemento(SubItemEnum.RICE)
            CreaEAggiungiElemento(SubItemEnum.RICEPR)
            CreaEAggiungiElemento(SubItemEnum.CASHFLOWP)
            CreaEAggiungiElemento(SubItemEnum.CASHFLOWPPR)
            CreaEAggiungiElemento(SubItemEnum.CASHFLOWE)
            CreaEAggiungiElemento(SubItemEnum.CASHFLOWEPR)
        Else
            CreaEAggiungiElemento(SubItemEnum.TOTBCWS)
            CreaEAggiungiElemento(SubItemEnum.TOTACWP)
            CreaEAggiungiElemento(SubItemEnum.TOTBCWP)
            CreaEAggiungiElemento(SubItemEnum.TOTCPI)
            CreaEAggiungiElemento(SubItemEnum.TOTSPI)
        End If
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _Dati = New DatiItem
    End Sub

    Public Sub Databind()
        ' The panel is cleared first so the rebuild does not append duplicate rows.
        pnlDati.Children.Clear()
        CreaControlli()
    End Sub

    Public Sub RefreshData()
        ' Rows keep the settings they were created with, so changed dates or mode need Databind
        ' rather than RefreshData.
        For i As Integer = 0 To pnlDati.Children.Count - 1
            CType(pnlDati.Children(i), GridSubItemControl).Databind()
        Next
    End Sub
End Class
