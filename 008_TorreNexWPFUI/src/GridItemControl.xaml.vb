' Displays one item as a labelled row plus a panel of GridSubItemControl rows, one for each
' SubItemEnum measure. IsPianoFinanziario decides which set of measures Databind builds. Each
' sub-row gets the shared Dati, FullLoad, scroll position and dates at the moment it is created,
' so these must be set before Databind. Afterwards only the scroll position keeps reaching the
' existing sub-rows, through the PosizioneScrollerOrizzontale setter.
Imports System.Windows.Controls
Imports System.Windows.Media
Imports TorreNex.Data

Public Class GridItemControl

    ''' <summary>
    ''' The constructor creates this, and every sub-row gets whatever is held here when
    ''' CreaEAggiungiElemento runs.
    ''' </summary>
    Dim _Dati As DatiItem
    Private _Totale As Double
    Private _DataInizio As Date = #1/1/1900#
    Private _DataFine As Date = #1/1/1900#
    Private _PosizioneScrollerOrizzontale As Integer = 0
    ''' <summary>
    ''' Picks between the four-row and fifteen-row sets in CreaControlli, so it must be set before
    ''' Databind.
    ''' </summary>
    Dim _IsPianoFinanziario As Boolean = False
    ''' <summary>
    ''' Copied into each sub-row only when it is created, so changing it after Databind does not
    ''' affect existing rows.
    ''' </summary>
    Dim _FullLoad As Boolean = False

    Public Sub New()
        InitializeComponent()
        _Dati = New DatiItem
    End Sub

    Public Property FullLoad As Boolean
        Get
            Return _FullLoad
        End Get
        Set(value As Boolean)
            _FullLoad = value
        End Set
    End Property

    Property Dati() As DatiItem
        Get
            Return _Dati
        End Get
        Set(ByVal value As DatiItem)
            _Dati = value
        End Set
    End Property

    Public Property PosizioneScrollerOrizzontale As Integer
        Get
            Return _PosizioneScrollerOrizzontale
        End Get
        Set(value As Integer)
            _PosizioneScrollerOrizzontale = value
            ' Every child of pnlDati is cast to GridSubItemControl. Forwarding the value keeps all
            ' sub-rows scrolled the same as the header.
            For i = 0 To pnlDati.Children.Count - 1
                CType(pnlDati.Children(i), GridSubItemControl).PosizioneScrollerOrizzontale = value
            Next
        End Set
    End Property

    Public Property DataInizio As Date
        Get
            Return _DataInizio
        End Get
        Set(value As Date)
            ' The dates are only read when sub-rows are built, so changing them later does not
            ' move existing rows.
            If _DataInizio <> value Then
                _DataInizio = value
            End If
        End Set
    End Property

    Public Property DataFine As Date
        Get
            Return _DataFine
        End Get
        Set(value As Date)
            If _DataFine <> value Then
                _DataFine = value
            End If
        End Set
    End Property

    Property Item As String
        Get
            Return lblItem.Content
        End Get
        Set(ByVal value As String)
            lblItem.Content = value
        End Set
    End Property

    Property SubItem1 As String
        Get
            Return lblSubItem1.Content
        End Get
        Set(ByVal value As String)
            lblSubItem1.Content = value
        End Set
    End Property

    Property SubItem2 As String
        Get
            Return lblSubItem2.Content
        End Get
        Set(ByVal value As String)
            lblSubItem2.Content = value
        End Set
    End Property

    Public Property IsPianoFinanziario As Boolean
        Get
            Return _IsPianoFinanziario
        End Get
        Set(value As Boolean)
            _IsPianoFinanziario = value
        End Set
    End Property

    Private Sub CreaEAggiungiElemento(ByVal Type As SubItemEnum)
        Dim t As New GridSubItemControl
        ' All settings are assigned before t.Databind, so the sub-row binds with this item's data,
        ' dates and scroll position.
        t.SubItemType = Type
        t.Dati = _Dati
        t.FullLoad = _FullLoad
        t.PosizioneScrollerOrizzontale = _PosizioneScrollerOrizzontale
        t.DataInizio = DataInizio
        t.DataFine = DataFine
        t.Background = ColoreSfondoSubItem(Type)
        t.Databind()
        pnlDati.Children.Add(t)
    End Sub

    ''' <summary>
    ''' The type is not used, so every sub-row gets the same light gray background.
    ''' </summary>
    Private Function ColoreSfondoSubItem(ByVal Type As SubItemEnum) As System.Windows.Media.Brush

        Return New SolidColorBrush(Color.FromRgb(224, 224, 224))

    End Function

    Private Sub CreaControlli()

        ' For the financial plan, four rows are built: BCWS, ACWPPR, BCWP and FIN. Otherwise
        ' fifteen rows are added, in the order shown, which is their order in pnlDati.
        If Me.IsPianoFinanziario Then
            CreaEAggiungiElemento(SubItemEnum.BCWS)
            CreaEAggiungiElemento(SubItemEnum.ACWPPR)
            CreaEAggiungiElemento(SubItemEnum.BCWP)
            CreaEAggiungiElemento(SubItemEnum.FIN)
        Else
            CreaEAggiungiElemento(SubItemEnum.BCWS)
            CreaEAggiungiElemento(SubItemEnum.ORD)
            CreaEAggiungiElemento(SubItemEnum.NOR)
            CreaEAggiungiElemento(SubItemEnum.OSB)
            CreaEAggiungiElemento(SubItemEnum.OSM)
            CreaEAggiungiElemento(SubItemEnum.SILACREDITO)
            CreaEAggiungiElemento(SubItemEnum.SIL)
            CreaEAggiungiElemento(SubItemEnum.ACWP)
            CreaEAggiungiElemento(SubItemEnum.BCWSPR)
            CreaEAggiungiElemento(SubItemEnum.OSBPR)
            CreaEAggiungiElemento(SubItemEnum.OSMPR)
            CreaEAggiungiElemento(SubItemEnum.BCWP)
            CreaEAggiungiElemento(SubItemEnum.ACWPPR)
            CreaEAggiungiElemento(SubItemEnum.CPI)
            CreaEAggiungiElemento(SubItemEnum.SPI)
        End If

    End Sub

    ''' <summary>
    ''' Databind only appends sub-rows. Any rows already in pnlDati stay, so each call adds a full
    ''' new set.
    ''' </summary>
    Public Sub Databind()
        CreaControlli()
    End Sub

End Class
