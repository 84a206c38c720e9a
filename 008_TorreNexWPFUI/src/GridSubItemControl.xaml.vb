' Draws one row of a monthly planning grid: a WPF user control whose panel pnlDati holds one
' GridCellControl per month for one subitem, or for a total, and one measure chosen by
' SubItemType. The measures include budget, orders, standard hours, actual cost, work progress
' (SIL) and the CPI and SPI ratios. The owner sets Dati, SubItemType, DataInizio, DataFine and
' optionally FiltroItem, then calls Databind, which rebuilds the cells from the typed tables in
' Dati.Datasource and fills the type, total and remainder labels. Setting
' PosizioneScrollerOrizzontale afterwards hides leading months and folds their values into a
' summary cell; with FullLoad it also tells the enclosing PianoControl how much of the row fits on
' screen. Clicking an editable cell opens a dialog, and on confirmation the handlers update the
' in-memory rows, then rebind the sibling rows that read the same tables, the group's
' GridTotalControl rows and this row.
Imports TorreNex.BaseLogic
Imports TorreNex.Business
Imports TorreNex.Data
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' Logica di interazione per GridSubItemControl.xaml
''' </summary>
Partial Public Class GridSubItemControl
    Inherits UserControl

    Dim _LarghezzaCelle As Integer = 100
    ''' <summary>
    ''' The 1900-01-01 value marks the start date as not set: CreaControlli builds nothing until
    ''' both DataInizio and DataFine differ from it.
    ''' </summary>
    Dim _DataInizio As DateTime = New DateTime(1900, 1, 1)
    ''' <summary>
    ''' Same not-set marker for the end date; it is checked together with the start date before any
    ''' cell is created.
    ''' </summary>
    Dim _DataFine As DateTime = New DateTime(1900, 1, 1)
    ''' <summary>
    ''' Number of leading month cells hidden by the horizontal scroll. It is kept so that
    ''' CreaControlli can reapply it after a rebuild.
    ''' </summary>
    Dim _PosizioneScrollerOrizzontale As Integer = 0
    Dim _dati As DatiItem
    Dim _SubItemType As SubitemEnum
    ''' <summary>
    ''' When True, the PosizioneScrollerOrizzontale setter also adds up the widths of the visible
    ''' cells and writes the visible width and the last visible month to the PianoControl.
    ''' </summary>
    Dim _FullLoad As Boolean = False
    Dim _FiltroItem As Integer  'indica che c'è un filtro sull'item.

    ''' <summary>
    ''' Item id. When it is non-zero, the total rows (TOTBCWS, TOTBCWP, TOTACWP, TOTSPI, TOTCPI)
    ''' count only the subitems whose IDItem equals it. Setting it does not rebuild anything, so
    ''' call Databind afterwards.
    ''' </summary>
    Public Property FiltroItem As Integer
        Get
            Return _FiltroItem
        End Get
        Set(value As Integer)
            _FiltroItem = value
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

    ''' <summary>
    ''' Supplies the ids and the tables. A positive Id.IdSubItem1 makes this a subitem row, and any
    ''' other value makes it a total row. Id.IdSubItem2, when not Nothing, narrows lookups to that
    ''' second-level subitem. It must be set before Databind.
    ''' </summary>
    Public Property Dati() As DatiItem
        Get
            Return _dati
        End Get
        Set(ByVal value As DatiItem)
            _dati = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the measure the row shows. It is read by CreaControlli, NomeSubItem, the scroll
    ''' setter, and the click handlers that decide which sibling rows to rebind.
    ''' </summary>
    Public Property SubItemType() As SubitemEnum
        Get
            Return _SubItemType
        End Get
        Set(ByVal value As SubitemEnum)
            _SubItemType = value
        End Set
    End Property

    ''' <summary>
    ''' Number of leading months to hide. Every assignment re-runs the hiding, even with an
    ''' unchanged value, and CreaControlli relies on this to reapply the scroll after rebuilding the
    ''' cells.
    ''' </summary>
    Public Property PosizioneScrollerOrizzontale() As Integer
        Get
            Return _PosizioneScrollerOrizzontale
        End Get
        Set(ByVal value As Integer)

            _PosizioneScrollerOrizzontale = value
            ' Collects the figure shown in the summary cell (index 3) for the hidden months.
            ' Progressive and ratio rows keep a running figure, and the other rows keep a sum.
            Dim Contatore As Double = 0     'Servirà al Calcolo del CPI e SPI
            ' When the row has no parent yet, no cell is hidden. Only the stored value and,
            ' further down, the summary text are updated.
            If Not Parent Is Nothing Then
                ' The PianoControl is found by walking a fixed chain of parents. Each CType throws
                ' InvalidCastException if the visual tree differs from the expected layout.
                Dim Padre As PianoControl = Nothing
                If TypeOf CType(Parent, StackPanel).Parent Is StackPanel Then
                    ' Row inside a GridItemControl: StackPanel, StackPanel, GridItemControl, then
                    ' PianoControl's StackPanel, Canvas and Grid up to the PianoControl.
                    Padre = CType(CType(CType(CType(CType(CType(CType(Parent, StackPanel).Parent, StackPanel).Parent, GridItemControl).Parent, StackPanel).Parent, Canvas).Parent, Grid).Parent, PianoControl)

                End If

                ' Row inside a GridTotalControl: StackPanel, Grid, GridTotalControl, then the
                ' same path up to the PianoControl.
                If TypeOf CType(Parent, StackPanel).Parent Is Grid Then
                    Padre = CType(CType(CType(CType(CType(CType(CType(Parent, StackPanel).Parent, Grid).Parent, GridTotalControl).Parent, StackPanel).Parent, Canvas).Parent, Grid).Parent, PianoControl)
                End If

                ' The starting width is the right edge of lblResto in PianoControl coordinates,
                ' because Nothing converts to the origin Point. Cells are therefore counted from
                ' where the fixed columns end, and the Double result is rounded to Integer.
                Dim BaseLarghezza As Integer = lblResto.TranslatePoint(Nothing, Padre).X + lblResto.ActualWidth     'Se tutto il sistema ruota attorno a questo calcolo penso che lo posso fare anche senza , 0 0)
                ' Cell 3 is the "<<" summary cell that CreaControlli adds first. It is shown only
                ' while some months are hidden.
                If pnlDati.Children.Count > 3 Then
                    If value = 0 Then
                        pnlDati.Children(3).Visibility = System.Windows.Visibility.Collapsed
                    Else
                        pnlDati.Children(3).Visibility = System.Windows.Visibility.Visible
                        ' Forces a layout pass so the just-shown summary cell measures itself.
                        ' While collapsed its ActualWidth is zero, so without this pass the used
                        ' width would be too small.
                        pnlDati.Children(3).UpdateLayout()
                        BaseLarghezza += CType(pnlDati.Children(3), GridCellControl).ActualWidth
                    End If
                End If
                Dim CompletatoCaricamentoVisibile As Boolean = False
                ' Month cells start at index 4, so month n, counted from 0, sits at index n + 4
                ' and is hidden when n < value. Example: value 3 hides indexes 4 to 6 and shows
                ' index 7 onwards.
                For i As Integer = 4 To pnlDati.Children.Count - 1  'Parte dopo perché devo saltare le prime due colonne iniziali e la prima finale
                    If i - 4 < value Then
                        ' Progressive and ratio rows already hold running figures, so the summary
                        ' keeps the last positive hidden value instead of adding them up. Hidden
                        ' BCWSPR cells of 100, 250 and 400 give 400. A zero cell leaves the
                        ' previous figure in place.
                        If SubItemType = SubitemEnum.CASHFLOWEPR Or SubItemType = SubitemEnum.CASHFLOWPPR Or SubItemType = SubitemEnum.ECOPR Or SubItemType = SubitemEnum.FINPR Or SubItemType = SubitemEnum.RICEPR Or SubItemType = SubitemEnum.RICPPR Or SubItemType = SubitemEnum.STDPERPR Or SubItemType = SubitemEnum.BCWSPR Or SubItemType = SubitemEnum.ACWPPR Or SubItemType = SubitemEnum.BCWP Or SubItemType = SubitemEnum.OSMPR Or SubItemType = SubitemEnum.OSBPR Or SubItemType = SubitemEnum.TOTBCWP Or SubItemType = SubitemEnum.TOTCPI Or SubItemType = SubitemEnum.TOTSPI Or SubItemType = SubitemEnum.TOTBCWS Or SubItemType = SubitemEnum.TOTACWP Or SubItemType = SubitemEnum.CPI Or SubItemType = SubitemEnum.SPI Then
                            If CType(pnlDati.Children(i), GridCellControl).ValoreNumerico > 0 Then
                                Contatore = CType(pnlDati.Children(i), GridCellControl).ValoreNumerico
                            End If
                        Else
                            ' Monthly rows are summed: hidden BCWS cells of 100, 150 and 150 give
                            ' 400 in the summary cell.
                            Contatore += CType(pnlDati.Children(i), GridCellControl).ValoreNumerico 'Aggiorno il contatore per calcolare l'SPI
                        End If
                        pnlDati.Children(i).Visibility = System.Windows.Visibility.Collapsed
                    Else
                        pnlDati.Children(i).Visibility = System.Windows.Visibility.Visible
                    End If

                    ' Runs only with FullLoad and stops at the first cell that overflows. It adds
                    ' up the widths of the visible cells to find how much of the row fits inside
                    ' the PianoControl.
                    If FullLoad And Not CompletatoCaricamentoVisibile Then
                        If pnlDati.Children(i).Visibility = System.Windows.Visibility.Visible Then
                            ' TMPLarguezza keeps the width before this cell, and that width is
                            ' what gets reported if this cell crosses the edge.
                            Dim TMPLarguezza = BaseLarghezza
                            BaseLarghezza += CType(pnlDati.Children(i), GridCellControl).ActualWidth
                            ' When a cell crosses the right edge of the PianoControl, the last
                            ' month that fits is the previous one, at index i - 5. Example: if
                            ' index 9 (month 5) overflows, month 4 is reported as the last visible
                            ' month.
                            If BaseLarghezza > Padre.ActualWidth Then
                                CompletatoCaricamentoVisibile = True
                                Padre.LarghezzaVisualizzabile = TMPLarguezza
                                Padre.UltimaPosizioneOrizzontaleVisualizzata = i - 5
                            End If
                        End If
                        ' Reaching the last cell without any overflow means every remaining month
                        ' fits, so the full width and the last month's index (i - 4) are reported.
                        If i = pnlDati.Children.Count - 1 AndAlso Not CompletatoCaricamentoVisibile Then
                            CompletatoCaricamentoVisibile = True
                            Padre.LarghezzaVisualizzabile = BaseLarghezza
                            Padre.UltimaPosizioneOrizzontaleVisualizzata = i - 4
                        End If
                    End If
                Next
            End If
            ' The summary text is refreshed only while months are hidden. Ratio rows show up to
            ' two decimals, and the other rows show whole units with group separators.
            If pnlDati.Children.Count > 3 And value > 0 Then
                If SubItemType = SubitemEnum.TOTCPI Or SubItemType = SubitemEnum.TOTSPI Or SubItemType = SubitemEnum.CPI Or SubItemType = SubitemEnum.SPI Then             'Qua setto la cella SPI
                    CType(pnlDati.Children(3), GridCellControl).Valore = Contatore.ToString("#,##0.##")
                Else
                    CType(pnlDati.Children(3), GridCellControl).Valore = Contatore.ToString("#,##0")
                End If
            End If



        End Set
    End Property

    Public Property DataInizio() As DateTime
        Get
            Return _DataInizio
        End Get
        Set(ByVal value As DateTime)
            ' The comparison only skips a redundant write; nothing is rebuilt until Databind is
            ' called.
            If _DataInizio <> value Then
                _DataInizio = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exclusive end date: CreaControlli keeps adding months while the working date is earlier than
    ''' this value.
    ''' </summary>
    Public Property DataFine() As DateTime
        Get
            Return _DataFine
        End Get
        Set(ByVal value As DateTime)
            If _DataFine <> value Then
                _DataFine = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text of the remainder label. CreaControlli overwrites it on every rebuild.
    ''' </summary>
    Public Property Resto() As String
        Get
            Return CType(lblResto.Content, String)
        End Get
        Set(ByVal value As String)
            lblResto.Content = value
        End Set
    End Property

    ''' <summary>
    ''' Public entry point that rebuilds the row. It does nothing unless both dates have been set.
    ''' </summary>
    Public Sub Databind()
        CreaControlli()
    End Sub


    ''' <summary>
    ''' Builds the DataTable.Select expression that finds this row's data for the month stored in a
    ''' cell's Tag. It uses the second-level subitem id when one is present, otherwise the
    ''' first-level id. Dates are written month first between # signs, as the DataColumn expression
    ''' syntax expects. Example: IdSubItem1 12, no IdSubItem2 and a March cell give IDSubitem1=12
    ''' AND Data=#03/01/yyyy#, with the cell's year.
    ''' </summary>
    Private Function GetFiltro(ByVal Controllo As GridCellControl, ByVal Tipo As SubitemEnum) As String
        Dim tmp As String = ""
        Select Case Tipo
            Case SubitemEnum.ORD
                ' The listed cost, order, SIL and index types filter on the Data column. NOR and
                ' the default branch filter on Giorno, the column that the Budget and NonOrdinato
                ' lookups use.
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.NOR
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If
            Case SubitemEnum.SIL
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.SILACREDITO
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.BCWP
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If
            Case SubitemEnum.OSM
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.OSMPR
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.CPI
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.SPI
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.ACWP
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

            Case SubitemEnum.ACWPPR
                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If
            ' Receipt types filter by month only, so every Incasso row of that month matches
            ' regardless of subitem.
            Case SubitemEnum.RICE
                tmp = "Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
            Case SubitemEnum.RICEPR
                tmp = "Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
            Case SubitemEnum.RICP
                tmp = "Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
            Case SubitemEnum.RICPPR
                tmp = "Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
            ' The default branch covers the budget-based types (BCWS, BCWSPR, OSB, OSBPR, STDPER,
            ' STDPERPR) and every other unlisted type.
            Case Else

                If _dati.Id.IdSubItem2 Is Nothing Then
                    tmp = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                Else
                    tmp = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                End If

        End Select
        Return tmp

    End Function

    ''' <summary>
    ''' Rebuilds the month cells and the labels. Each month's value is looked up through GetFiltro
    ''' in the table that matches SubItemType. The Totale locals carry running sums through the
    ''' month loop, so progressive types can display them and the closing Select can derive totals
    ''' and remainders. At the end the stored scroll position is reapplied.
    ''' </summary>
    Private Sub CreaControlli()
        If DataInizio <> New DateTime(1900, 1, 1) And DataFine <> New DateTime(1900, 1, 1) Then
            ' Removes every child from index 3 on, working from the end so the remaining indexes
            ' stay valid. Children 0 to 2 are the fixed part of the row and are kept.
            For i As Integer = pnlDati.Children.Count - 1 To 3 Step -1
                pnlDati.Children.RemoveAt(i)
            Next

            ' Index 3 is the collapsed "<<" summary cell that the PosizioneScrollerOrizzontale
            ' setter fills with the hidden months' figure.
            Dim Prima As New GridCellControl
            Prima.Valore = "<<"
            Prima.Visibility = System.Windows.Visibility.Collapsed
            pnlDati.Children.Add(Prima)

            Dim DataWork As DateTime = DataInizio   'devo partire dal primo giorno del mese altrimenti potrebbe pescarmi  e conteggiare delle spalmature poi cancellate !!!!!!!!!!!

            ' One-based column number, stored as the value of cells whose type has no branch
            ' below.
            Dim OrdineColonna As Integer = 1
            ' Running totals across the months. Some are shared between types because only one
            ' type is built per call: TotaleACWPPR holds OSM hours for OSM rows and cumulative
            ' cost for CPI rows, and TotaleOSM holds ACWP cost.
            Dim TotaleBCWS As Double = 0        'Per i totali delle singole riga
            Dim TotaleBCWSPrevistoInEuro As Double = 0
            Dim TotaleBCWP As Double = 0
            Dim TotaleOrdinato As Double = 0
            Dim TotaleNonOrdinato As Double = 0
            Dim TotaleOSB As Double = 0
            Dim TotaleSTDPER As Double = 0
            Dim TotaleACWP As Double = 0
            Dim TotaleSIL As Double = 0
            Dim TotaleSILACredito As Double = 0
            Dim TotaleRicPrev As Double = 0
            Dim TotaleRicPrevPr As Double = 0
            Dim TotaleRicEff As Double = 0
            Dim TotaleRicEffPr As Double = 0
            Dim TotaleOSM As Double = 0
            Dim TotaleACWPPR As Double = 0
            Dim TotaleECO As Double = 0
            Dim GrandeTotale As Double = 0


            ' The standard-hour parameters default to the first Progetto row. If that row is
            ' missing, Rows(0) throws.
            Dim Rig As ProgettoTypedRow = CType(_dati.Datasource.TypedTables.Progetto.Rows(0), ProgettoTypedRow)
            Dim K As Double = Rig.TypedItems.KCalcoloOreStandard
            Dim ModPer As Double = Rig.TypedItems.ModCalcoloOreStandard
            Dim CuMod As Double = Rig.TypedItems.CUModCalcoloOreStandard

            Dim SubItem2Rig As Subitem2TypedRow
            ' For a subitem row, each parameter is overridden by the subitem2 row when IdSubItem2
            ' is set, otherwise by the subitem1 row. A null column keeps the project value. If the
            ' id has no row, Select(...)(0) throws IndexOutOfRangeException.
            If _dati.Id.IdSubItem1 > 0 Then
                If Not _dati.Id.IdSubItem2 Is Nothing Then
                    SubItem2Rig = CType(_dati.Datasource.TypedTables.Subitem2.Select("IDSubitem2=" & _dati.Id.IdSubItem2)(0), Subitem2TypedRow)
                    If SubItem2Rig.IsNull.KCalcoloOreStandard = False Then K = SubItem2Rig.TypedItems.KCalcoloOreStandard
                    If SubItem2Rig.IsNull.ModCalcoloOreStandard = False Then ModPer = SubItem2Rig.TypedItems.ModCalcoloOreStandard
                    If SubItem2Rig.IsNull.CUModCalcoloOreStandard = False Then CuMod = SubItem2Rig.TypedItems.CUModCalcoloOreStandard
                Else
                    Dim SubItemRig As Subitem1TypedRow = CType(_dati.Datasource.TypedTables.Subitem1.Select("IDSubitem1=" & _dati.Id.IdSubItem1)(0), Subitem1TypedRow)
                    If SubItemRig.IsNull.KCalcoloOreStandard = False Then
                        K = SubItemRig.TypedItems.KCalcoloOreStandard
                    End If
                    If SubItemRig.IsNull.ModCalcoloOreStandard = False Then
                        ModPer = SubItemRig.TypedItems.ModCalcoloOreStandard
                    End If
                    If SubItemRig.IsNull.CUModCalcoloOreStandard = False Then
                        CuMod = SubItemRig.TypedItems.CUModCalcoloOreStandard
                    End If
                End If
            End If
            Dim Filtro As String = ""
            Dim FiltroViewList As String = ""
            ' Key into ViewListTotali, where a row without a second-level subitem is matched with
            ' IdSubItem2 = 0. Example: subitem1 12 alone gives IDSubitem1=12 AND IdSubItem2=0.
            FiltroViewList = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND " & "IdSubItem2" & "=" & IIf(_dati.Id.IdSubItem2 Is Nothing, 0, _dati.Id.IdSubItem2)
            'Qua inizio con la gestione del filtro
            Dim FiltroItem As String = ""
            Dim SubItem As Subitem1TypedRow
            ' Builds " AND IDSubitem1 IN(3,5,-1)" for an item whose subitems are 3 and 5. The
            ' trailing -1 closes the list after the last comma and keeps the IN clause valid when
            ' the item has no subitems. Inside this method this local string hides the FiltroItem
            ' property.
            If _FiltroItem <> 0 Then        'C'è un filtro su 
                FiltroItem = " AND IDSubitem1 IN("
                For Each SubItem In _dati.Datasource.TypedTables.Subitem1.Select("IDItem=" & _FiltroItem, "Ordine")
                    FiltroItem &= SubItem.TypedItems.IDSubitem1 & ","
                Next
                FiltroItem &= "-1)"
            End If
            ' Planned cost of the whole row, used as the denominator of the STDPER percentages. It
            ' is looked up only for those two types.
            Dim PrimoTotale As Double = 0
            If _dati.Id.IdSubItem1 > 0 Then
                If _SubItemType = SubitemEnum.STDPER OrElse _SubItemType = SubitemEnum.STDPERPR Then
                    PrimoTotale = CType(_dati.Datasource.TypedTables.ViewListTotali.Select(FiltroViewList)(0), ViewListTotaliTypedRow).TypedItems.CostoPrevisto
                End If
            End If

            ' Adds one cell per month while DataWork < DataFine. Example: a start on the 15th of
            ' January and an end on the 1st of April produce January, February and March.
            While DataWork < DataFine
                Dim Controllo As New GridCellControl
                ' The Tag is the first day of the month, for example day 17 minus 16 days gives
                ' day 1. GetFiltro, the click handlers and the dialogs all read the month from it.
                Controllo.Tag = DataWork.AddDays(-DataWork.Day + 1)
                'Se siamo in un caso particolare allora ho sempre come tag il primo giorno del mese
                Filtro = GetFiltro(Controllo, _SubItemType)
                Select Case _SubItemType
                    Case SubitemEnum.BCWS
                        ' Budget spreading opens on click only while the project has no
                        ' ApprovazioneBudget. The NOR branch below does the opposite and enables
                        ' its dialog only once the budget is approved.
                        If _dati.Datasource.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget Then
                            AddHandler Controllo.MouseLeftButtonUp, AddressOf SpalmaturaBudget
                            Controllo.Cursor = Cursors.Hand
                            Controllo.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                        End If
                        ' Only the first matching Budget row is used. With no row, the cell text
                        ' becomes 0 and nothing is added to the total.
                        If _dati.Datasource.TypedTables.Budget.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico = CType(_dati.Datasource.TypedTables.Budget.Select(Filtro)(0), BudgetTypedRow).TypedItems.Valore
                            TotaleBCWS += Controllo.ValoreNumerico
                            Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                        Else
                            Controllo.Valore = 0
                        End If

                    ' Progressive budget: each cell shows the running total so far, so a month
                    ' without a row repeats the previous figure. Example: monthly values 100, none
                    ' and 150 show 100, 100 and 250.
                    Case SubitemEnum.BCWSPR
                        If _dati.Datasource.TypedTables.Budget.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico = CType(_dati.Datasource.TypedTables.Budget.Select(Filtro)(0), BudgetTypedRow).TypedItems.Valore
                            TotaleBCWS += Controllo.ValoreNumerico
                        End If
                        Controllo.ValoreNumerico = TotaleBCWS
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    ' Total row: every Budget row of the month, limited to the filtered item's
                    ' subitems, is added to the running total that the cell shows.
                    Case SubitemEnum.TOTBCWS
                        Dim Filtro1 As String = ""
                        'Se sono in colonna TOT BCWS PR: filtro per totale giornaliero
                        Filtro1 = "Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#" & FiltroItem
                        Dim RigBudget() As DataRow = _dati.Datasource.TypedTables.Budget.Select(Filtro1)
                        For Each RigBudgetRiga As BudgetTypedRow In RigBudget
                            Controllo.ValoreNumerico = RigBudgetRiga.TypedItems.Valore
                            TotaleBCWS += Controllo.ValoreNumerico
                        Next
                        Controllo.ValoreNumerico = TotaleBCWS
                        Controllo.Valore = TotaleBCWS.ToString("#,##0")

                    ' Running total of internal SIL over all subitems for the month. The new
                    ' cell's ValoreNumerico serves as the monthly accumulator before it is
                    ' replaced by the running total.
                    Case SubitemEnum.TOTBCWP
                        Dim Filtro1 As String = ""
                        'Se sono in colonna TOT BCWP PR: filtro per totale giornaliero
                        Filtro1 = "Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#" & FiltroItem
                        Dim RigSpalSIL() As DataRow = _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro1)
                        For Each RigSpalSILRiga As ViewSpalmaturaSILInternoTypedRow In RigSpalSIL
                            Controllo.ValoreNumerico += RigSpalSILRiga.TypedItems.ValoreSIL
                        Next
                        TotaleBCWP += Controllo.ValoreNumerico
                        Controllo.ValoreNumerico = TotaleBCWP
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    ' Receipts are project-wide, because GetFiltro filters on the date only. All
                    ' planned receipts of the month are summed into a running total. RICEPR does
                    ' the same with the effective amounts.
                    Case SubitemEnum.RICPPR
                        Dim RigIncasso() As DataRow = _dati.Datasource.TypedTables.Incasso.Select(Filtro)
                        For Each RigIncassoRiga As IncassoTypedRow In RigIncasso
                            Controllo.ValoreNumerico += RigIncassoRiga.TypedItems.ValorePrevisto
                        Next
                        TotaleRicPrevPr += Controllo.ValoreNumerico
                        Controllo.ValoreNumerico = TotaleRicPrevPr
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    Case SubitemEnum.RICEPR
                        Dim RigIncasso() As DataRow = _dati.Datasource.TypedTables.Incasso.Select(Filtro)
                        For Each RigIncassoRiga As IncassoTypedRow In RigIncasso
                            Controllo.ValoreNumerico += RigIncassoRiga.TypedItems.ValoreEffettivo
                        Next
                        TotaleRicEffPr += Controllo.ValoreNumerico
                        Controllo.ValoreNumerico = TotaleRicEffPr
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    ' Standard hours come from the month's budget through CalcoloOreStandard. A
                    ' zero K or CuMod would divide by zero, so in that case the cell shows Non
                    ' Calcolabile and adds 0.
                    Case SubitemEnum.OSB
                        If _dati.Datasource.TypedTables.Budget.Select(Filtro).Count > 0 Then
                            If Not (K = 0 Or CuMod = 0) Then
                                Controllo.ValoreNumerico = CalcoloOreStandard(CType(_dati.Datasource.TypedTables.Budget.Select(Filtro)(0), BudgetTypedRow).TypedItems.Valore, K, ModPer, CuMod)
                                TotaleOSB += Controllo.ValoreNumerico
                                Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                            Else
                                Controllo.ValoreNumerico = 0
                                TotaleOSB += Controllo.ValoreNumerico
                                Controllo.Valore = "Non Calcolabile"
                            End If
                        Else
                            If Not (K = 0 Or CuMod = 0) Then
                                Controllo.Valore = 0
                            Else
                                Controllo.Valore = "Non Calcolabile"
                            End If
                        End If
                    ' Progressive standard hours: a month without budget, or with a zero K or
                    ' CuMod, repeats the previous total.
                    Case SubitemEnum.OSBPR
                        'Non faccio però altrimenti perdo un sacco di colonne
                        If _dati.Datasource.TypedTables.Budget.Select(Filtro).Count > 0 Then
                            If Not (K = 0 Or CuMod = 0) Then
                                Controllo.ValoreNumerico = CalcoloOreStandard(CType(_dati.Datasource.TypedTables.Budget.Select(Filtro)(0), BudgetTypedRow).TypedItems.Valore, K, ModPer, CuMod)
                                TotaleOSB += Controllo.ValoreNumerico
                            End If
                        End If
                        Controllo.ValoreNumerico = TotaleOSB
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    ' Standard hours used in the month, from CalcoloValoreOSM. TotaleACWPPR is
                    ' borrowed as the hour total and is read back for the OSM and OSMPR labels. A
                    ' click opens the OSM dialog.
                    Case SubitemEnum.OSM
                        AddHandler Controllo.MouseLeftButtonUp, AddressOf OSMPopup
                        Controllo.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                        Controllo.Cursor = Cursors.Hand
                        Dim TotOSM1 As Double = CalcoloValoreOSM(Filtro, K, ModPer, CuMod)
                        TotaleACWPPR += TotOSM1
                        Controllo.ValoreNumerico = TotOSM1
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    Case SubitemEnum.OSMPR
                        Dim TotOSM2 As Double = CalcoloValoreOSM(Filtro, K, ModPer, CuMod)
                        TotaleACWPPR += TotOSM2
                        Controllo.ValoreNumerico = TotaleACWPPR
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    ' Actual cost of the month: external SIL plus the personnel, machine and
                    ' material costs of the first OSM row. TotaleOSM is borrowed as the cost total
                    ' for the labels. A click opens ACWPPopup, which rewrites the OSM row.
                    Case SubitemEnum.ACWP

                        AddHandler Controllo.MouseLeftButtonUp, AddressOf ACWPPopup
                        Controllo.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                        Controllo.Cursor = Cursors.Hand

                        Dim tmpACWP As Double = 0


                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro).Count > 0 Then
                            tmpACWP += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                        End If
                        If _dati.Datasource.TypedTables.OSM.Select(Filtro).Count > 0 Then
                            tmpACWP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPPersonale
                            tmpACWP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPMacchine
                            tmpACWP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPMateriali
                        End If


                        Controllo.ValoreNumerico = tmpACWP
                        TotaleOSM += Controllo.ValoreNumerico
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    ' Same monthly cost as ACWP, but the cell shows the running total.
                    Case SubitemEnum.ACWPPR
                        Dim tmpACWP As Double = 0
                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro).Count > 0 Then
                            tmpACWP += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                        End If
                        If _dati.Datasource.TypedTables.OSM.Select(Filtro).Count > 0 Then
                            tmpACWP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPPersonale
                            tmpACWP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPMacchine
                            tmpACWP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPMateriali
                        End If
                        Controllo.ValoreNumerico = tmpACWP
                        TotaleOSM += Controllo.ValoreNumerico
                        Controllo.ValoreNumerico = TotaleOSM
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")


                    ' Total row: for every first-level subitem (IDSubitem2 null) and every
                    ' second-level subitem, the month's external SIL and OSM costs are added, each
                    ' filter narrowed by FiltroItem. The cell shows the running total.
                    Case SubitemEnum.TOTACWP
                        Dim TotaleTMP As Double = 0
                        For Each RigRiga As Subitem1TypedRow In _dati.Datasource.TypedTables.Subitem1.Rows
                            Dim Filtro1 As String = "IDSubitem1=" & RigRiga.TypedItems.IDSubitem1 & " AND IDSubitem2 IS NULL" & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#" & FiltroItem
                            If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro1).Count > 0 Then
                                TotaleTMP += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro1)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                            End If
                            If _dati.Datasource.TypedTables.OSM.Select(Filtro1).Count > 0 Then
                                TotaleTMP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro1)(0), OSMTypedRow).TypedItems.ACWPPersonale
                                TotaleTMP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro1)(0), OSMTypedRow).TypedItems.ACWPMacchine
                                TotaleTMP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro1)(0), OSMTypedRow).TypedItems.ACWPMateriali
                            End If
                        Next
                        For Each RigSubItem2 As Subitem2TypedRow In _dati.Datasource.TypedTables.Subitem2.Rows
                            Dim Filtro1 As String = "IDSubitem1=" & RigSubItem2.TypedItems.IDSubitem1 & " AND IDSubitem2=" & RigSubItem2.TypedItems.IDSubitem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#" & FiltroItem
                            If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro1).Count > 0 Then
                                TotaleTMP += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro1)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                            End If
                            If _dati.Datasource.TypedTables.OSM.Select(Filtro1).Count > 0 Then
                                TotaleTMP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro1)(0), OSMTypedRow).TypedItems.ACWPPersonale
                                TotaleTMP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro1)(0), OSMTypedRow).TypedItems.ACWPMacchine
                                TotaleTMP += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro1)(0), OSMTypedRow).TypedItems.ACWPMateriali
                            End If
                        Next
                        TotaleACWP += TotaleTMP
                        Controllo.ValoreNumerico = TotaleACWP
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    ' CPI as a running ratio: cumulative internal SIL divided by cumulative actual
                    ' cost, and 0 while no cost has been recorded. Example: SIL of 1,200 over a
                    ' cost of 1,000 shows 1.2.
                    Case SubitemEnum.CPI
                        Controllo.ValoreNumerico = 0
                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                        End If
                        If _dati.Datasource.TypedTables.OSM.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPPersonale
                            Controllo.ValoreNumerico += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPMacchine
                            Controllo.ValoreNumerico += CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPMateriali
                        End If
                        ' The month's cost enters the cumulative total before the division, so the
                        ' current month is part of the ratio.
                        TotaleACWPPR += Controllo.ValoreNumerico
                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro).Count > 0 Then
                            TotaleSILACredito += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro)(0), ViewSpalmaturaSILInternoTypedRow).TypedItems.ValoreSIL
                        End If
                        If TotaleACWPPR = 0 Then
                            Controllo.ValoreNumerico = 0
                        Else
                            Controllo.ValoreNumerico = TotaleSILACredito / TotaleACWPPR
                        End If

                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0.##")
                    ' SPI as a running ratio: cumulative budget, read by Giorno from Budget,
                    ' divided by cumulative internal SIL, read by Data. It is 0 while no SIL
                    ' exists. Example: a budget of 900 over SIL of 1,000 gives 0.9.
                    Case SubitemEnum.SPI
                        Dim Filtro1 As String = ""
                        If _dati.Id.IdSubItem2 IsNot Nothing Then
                            Filtro1 = "IDSubitem2=" & _dati.Id.IdSubItem2 & " AND Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                        Else
                            Filtro1 = "IDSubitem1=" & _dati.Id.IdSubItem1 & " AND Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                        End If
                        If _dati.Datasource.TypedTables.Budget.Select(Filtro1).Count > 0 Then
                            TotaleBCWS += CType(_dati.Datasource.TypedTables.Budget.Select(Filtro1)(0), BudgetTypedRow).TypedItems.Valore
                        End If
                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro).Count > 0 Then                              'BCWP
                            TotaleSIL += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro)(0), ViewSpalmaturaSILInternoTypedRow).TypedItems.ValoreSIL
                        End If
                        If TotaleSIL = 0 Then
                            Controllo.ValoreNumerico = 0
                        Else
                            Controllo.ValoreNumerico = TotaleBCWS / TotaleSIL
                        End If
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0.##")
                    ' Total SPI: the same ratio over all subitems of the month, limited by
                    ' FiltroItem. Filtro is reused for two different date columns, and
                    ' ValoreNumerico serves as scratch space before it receives the ratio.
                    Case SubitemEnum.TOTSPI
                        Filtro = "Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#" & FiltroItem
                        Dim RigBudget() As DataRow = _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro)                'BCWP
                        For Each RigBudgetRiga As ViewSpalmaturaSILInternoTypedRow In RigBudget
                            Controllo.ValoreNumerico += RigBudgetRiga.TypedItems.ValoreSIL
                        Next
                        TotaleSIL += Controllo.ValoreNumerico
                        Filtro = "Giorno=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#" & FiltroItem
                        Dim RigBudget1() As DataRow = _dati.Datasource.TypedTables.Budget.Select(Filtro)                                'BCWS
                        For Each RigBudgetRiga1 As BudgetTypedRow In RigBudget1
                            Controllo.ValoreNumerico = RigBudgetRiga1.TypedItems.Valore
                            TotaleBCWS += Controllo.ValoreNumerico
                        Next
                        If TotaleSIL <> 0 Then
                            Controllo.ValoreNumerico = TotaleBCWS / TotaleSIL
                        Else
                            Controllo.ValoreNumerico = 0
                        End If
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0.##")
                    ' Total CPI: cumulative internal SIL divided by cumulative actual cost, where
                    ' the cost is summed subitem by subitem through ViewListTotali.
                    Case SubitemEnum.TOTCPI
                        Filtro = "Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#" & FiltroItem
                        Dim RigSpalSIL() As DataRow = _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro)
                        For Each RigSpalSILRiga As ViewSpalmaturaSILInternoTypedRow In RigSpalSIL
                            Controllo.ValoreNumerico += RigSpalSILRiga.TypedItems.ValoreSIL
                        Next
                        TotaleSIL += Controllo.ValoreNumerico
                        Dim ACWPTot As Double = 0
                        ' ACWP of the month is summed over the rows of ViewListTotali, narrowed to
                        ' one item when FiltroItem is set.
                        For Each RowTmp As DataRow In _dati.Datasource.TypedTables.ViewListTotali.Select(If(FiltroItem = "", "", FiltroItem.Substring(4, FiltroItem.Length - 4)))
                            ' Each ViewListTotali row starts from this row's parameters, and the
                            ' subitem's own columns override them when not null.
                            Dim TotCostoStd As Double = K
                            Dim TotModPer As Double = ModPer
                            Dim TotCuMod As Double = CuMod
                            Dim FiltroValori As String = ""
                            Dim RigTmp As ViewListTotaliTypedRow = CType(RowTmp, ViewListTotaliTypedRow)
                            ' The cost filter targets the subitem2 when IdSubItem2 is positive,
                            ' otherwise the subitem1 with IDSubitem2 IS NULL, the same split
                            ' TOTACWP uses.
                            If RigTmp.TypedItems.IDSubitem1 > 0 Then
                                If RigTmp.TypedItems.IdSubItem2 > 0 Then
                                    Dim TotSubItem2Rig As Subitem2TypedRow = CType(_dati.Datasource.TypedTables.Subitem2.Select("IDSubitem2=" & RigTmp.TypedItems.IdSubItem2)(0), Subitem2TypedRow)
                                    If TotSubItem2Rig.IsNull.KCalcoloOreStandard = False Then TotCostoStd = TotSubItem2Rig.TypedItems.KCalcoloOreStandard
                                    If TotSubItem2Rig.IsNull.ModCalcoloOreStandard = False Then TotModPer = TotSubItem2Rig.TypedItems.ModCalcoloOreStandard
                                    If TotSubItem2Rig.IsNull.CUModCalcoloOreStandard = False Then TotCuMod = TotSubItem2Rig.TypedItems.CUModCalcoloOreStandard
                                    FiltroValori = "IDSubitem2=" & RigTmp.TypedItems.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                                Else
                                    Dim TotSubItemRig As Subitem1TypedRow = CType(_dati.Datasource.TypedTables.Subitem1.Select("IDSubitem1=" & RigTmp.TypedItems.IDSubitem1)(0), Subitem1TypedRow)
                                    If TotSubItemRig.IsNull.KCalcoloOreStandard = False Then TotCostoStd = TotSubItemRig.TypedItems.KCalcoloOreStandard
                                    If TotSubItemRig.IsNull.ModCalcoloOreStandard = False Then TotModPer = TotSubItemRig.TypedItems.ModCalcoloOreStandard
                                    If TotSubItemRig.IsNull.CUModCalcoloOreStandard = False Then TotCuMod = TotSubItemRig.TypedItems.CUModCalcoloOreStandard
                                    FiltroValori = "IDSubitem1=" & RigTmp.TypedItems.IDSubitem1 & " AND IDSubitem2 IS NULL AND Data=#" & String.Format("{0:MM/dd/yyyy}", CDate(Controllo.Tag)) & "#"
                                End If
                            End If
                            If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(FiltroValori).Count > 0 Then
                                ACWPTot += CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(FiltroValori)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                            End If
                            If _dati.Datasource.TypedTables.OSM.Select(FiltroValori).Count > 0 Then
                                ACWPTot += CType(_dati.Datasource.TypedTables.OSM.Select(FiltroValori)(0), OSMTypedRow).TypedItems.ACWPPersonale
                                ACWPTot += CType(_dati.Datasource.TypedTables.OSM.Select(FiltroValori)(0), OSMTypedRow).TypedItems.ACWPMacchine
                                ACWPTot += CType(_dati.Datasource.TypedTables.OSM.Select(FiltroValori)(0), OSMTypedRow).TypedItems.ACWPMateriali
                            End If
                        Next
                        TotaleACWPPR += ACWPTot
                        ' The ratio stays 0 while no cost has accumulated, which avoids a division
                        ' by zero.
                        If TotaleACWPPR <> 0 Then
                            Controllo.ValoreNumerico = TotaleSIL / TotaleACWPPR
                        Else
                            Controllo.ValoreNumerico = 0
                        End If
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0.##")

                    ' External SIL of the month, captioned SIL DEBITO. A click opens SilPopup,
                    ' which edits the same view row.
                    Case SubitemEnum.SIL
                        AddHandler Controllo.MouseLeftButtonUp, AddressOf SilPopup
                        Controllo.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                        Controllo.Cursor = Cursors.Hand
                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico = CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                            TotaleSIL += Controllo.ValoreNumerico
                            Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                        Else
                            Controllo.Valore = 0
                        End If
                    ' Internal SIL, captioned SIL CREDITO. A click opens SilCreditoPopup.
                    Case SubitemEnum.SILACREDITO
                        AddHandler Controllo.MouseLeftButtonUp, AddressOf SilCreditoPopup
                        Controllo.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                        Controllo.Cursor = Cursors.Hand
                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico = CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro)(0), ViewSpalmaturaSILInternoTypedRow).TypedItems.ValoreSIL
                            TotaleSIL += Controllo.ValoreNumerico
                            Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                        Else
                            Controllo.Valore = 0
                        End If
                    ' Progressive internal SIL: a month without a row repeats the previous total.
                    Case SubitemEnum.BCWP
                        If _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico = CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(Filtro)(0), ViewSpalmaturaSILInternoTypedRow).TypedItems.ValoreSIL
                            TotaleSIL += Controllo.ValoreNumerico
                        End If
                        Controllo.ValoreNumerico = TotaleSIL
                        Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                    Case SubitemEnum.FIN
                        Controllo.ValoreNumerico = 0
                        Controllo.Valore = "0"
                    ' The month's share of the row's planned cost, in percent. K, ModPer and CuMod
                    ' cancel out in the quotient, so it equals budget / PrimoTotale * 100.
                    ' Example: 2,500 of 10,000 gives 25.
                    Case SubitemEnum.STDPER
                        If _dati.Datasource.TypedTables.Budget.Select(Filtro).Count > 0 Then
                            If Not (K = 0 Or CuMod = 0) Then
                                Controllo.ValoreNumerico = CalcoloOreStandard(CType(_dati.Datasource.TypedTables.Budget.Select(Filtro)(0), BudgetTypedRow).TypedItems.Valore, K, ModPer, CuMod) / CalcoloOreStandard(PrimoTotale, K, ModPer, CuMod) * 100
                                TotaleSTDPER += Controllo.ValoreNumerico
                                Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                            Else
                                Controllo.ValoreNumerico = 0
                                TotaleSTDPER += Controllo.ValoreNumerico
                                Controllo.Valore = "Non Calcolabile"
                            End If
                        Else
                            If Not (K = 0 Or CuMod = 0) Then
                                Controllo.Valore = 0
                            Else
                                Controllo.Valore = "Non Calcolabile"
                            End If
                        End If
                    ' Progressive percentage: each cell adds its month's share to the previous
                    ' ones, so the figure reaches 100 once the spread budget rows add up to the
                    ' planned cost.
                    Case SubitemEnum.STDPERPR
                        If _dati.Datasource.TypedTables.Budget.Select(Filtro).Count > 0 Then
                            If Not (K = 0 Or CuMod = 0) Then
                                Controllo.ValoreNumerico = CalcoloOreStandard(CType(_dati.Datasource.TypedTables.Budget.Select(Filtro)(0), BudgetTypedRow).TypedItems.Valore, K, ModPer, CuMod) / CalcoloOreStandard(PrimoTotale, K, ModPer, CuMod) * 100
                                TotaleSTDPER += Controllo.ValoreNumerico
                                Controllo.ValoreNumerico = TotaleSTDPER
                                Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                            Else
                                Controllo.ValoreNumerico = 0
                                TotaleSTDPER += Controllo.ValoreNumerico
                                Controllo.Valore = "Non Calcolabile"
                            End If
                        Else
                            If Not (K = 0 Or CuMod = 0) Then
                                Controllo.Valore = 0
                            Else
                                Controllo.Valore = "Non Calcolabile"
                            End If
                        End If

                    ' Ordered amount of the month from ViewSpalmaturaOrdinato. These cells have no
                    ' click handler.
                    Case SubitemEnum.ORD
                        If _dati.Datasource.TypedTables.ViewSpalmaturaOrdinato.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico = CType(_dati.Datasource.TypedTables.ViewSpalmaturaOrdinato.Select(Filtro)(0), ViewSpalmaturaOrdinatoTypedRow).TypedItems.Ordinato
                            TotaleOrdinato += Controllo.ValoreNumerico
                            Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                        Else
                            Controllo.Valore = 0
                        End If

                    Case SubitemEnum.NOR
                        ' Non-ordered spreading can be edited only once the budget is approved,
                        ' that is, when ApprovazioneBudget is not null.
                        If Not _dati.Datasource.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget Then
                            AddHandler Controllo.MouseLeftButtonUp, AddressOf SpalmaturaNonOrdinato
                            Controllo.Cursor = Cursors.Hand
                            Controllo.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                        End If
                        If _dati.Datasource.TypedTables.NonOrdinato.Select(Filtro).Count > 0 Then
                            Controllo.ValoreNumerico = CType(_dati.Datasource.TypedTables.NonOrdinato.Select(Filtro)(0), NonOrdinatoTypedRow).TypedItems.Valore
                            TotaleNonOrdinato += Controllo.ValoreNumerico
                            Controllo.Valore = Controllo.ValoreNumerico.ToString("#,##0")
                        Else
                            Controllo.Valore = 0
                        End If
                    ' Types without a branch, such as RICE, RICP, the CASHFLOW types, ECOPR and
                    ' FINPR, show an empty cell whose value is the column number.
                    Case Else

                        Controllo.ValoreNumerico = OrdineColonna
                        Controllo.Valore = ""
                End Select
                ' Cells are appended in month order after the summary cell, which keeps month n at
                ' index n + 4 as the scroll setter expects.
                pnlDati.Children.Add(Controllo)
                OrdineColonna += 1
                DataWork = DataWork.AddMonths(1)
            End While
            'Finita la prima parte. Qua calcolo tutti i totali e compongo le ultime colonne
            lblType.Content = NomeSubItem()
            ' Subitem rows compare the spread figures with ViewListTotali: lblTotale shows the
            ' planned amount and lblResto what is still to spread. Example: a planned cost of
            ' 10,000 and BCWS months summing to 7,500 give 10,000 and 2,500.
            If _dati.Id.IdSubItem1 > 0 Then
                Dim TotaleRiga As ViewListTotaliTypedRow
                ' TotaleRiga stays Nothing when ViewListTotali has no row for this subitem, and
                ' each branch then shows 0 or Non Calcolabile.
                If _dati.Datasource.TypedTables.ViewListTotali.Select(FiltroViewList).Count > 0 Then
                    TotaleRiga = CType(_dati.Datasource.TypedTables.ViewListTotali.Select(FiltroViewList)(0), ViewListTotaliTypedRow)
                End If
                Select Case _SubItemType
                    Case SubitemEnum.BCWS
                        If Not IsNothing(TotaleRiga) Then
                            lblTotale.Content = TotaleRiga.TypedItems.CostoPrevisto.ToString("#,##0")
                            lblResto.Content = (TotaleRiga.TypedItems.CostoPrevisto - TotaleBCWS).ToString("#,##0")
                        Else
                            lblTotale.Content = "0"
                            lblResto.Content = "0"
                        End If
                    Case SubitemEnum.BCWSPR
                        If Not IsNothing(TotaleRiga) Then
                            lblTotale.Content = TotaleRiga.TypedItems.CostoPrevisto.ToString("#,##0")
                            lblResto.Content = (TotaleRiga.TypedItems.CostoPrevisto - TotaleBCWS).ToString("#,##0")
                        Else
                            lblTotale.Content = "0"
                            lblResto.Content = "0"
                        End If
                    ' Hour totals use the same conversion as the cells: planned hours minus the
                    ' hours already spread. With a zero K or CuMod, both labels show 0.
                    Case SubitemEnum.OSB
                        If Not IsNothing(TotaleRiga) Then
                            If Not (K = 0 Or CuMod = 0) Then
                                lblTotale.Content = (CalcoloOreStandard(TotaleRiga.TypedItems.CostoPrevisto, K, ModPer, CuMod)).ToString("#,##0")
                                lblResto.Content = (CalcoloOreStandard(TotaleRiga.TypedItems.CostoPrevisto, K, ModPer, CuMod) - TotaleOSB).ToString("#,##0")
                            Else
                                lblTotale.Content = "0"
                                lblResto.Content = "0"
                            End If
                        Else
                            lblTotale.Content = "0"
                            lblResto.Content = "0"
                        End If
                    Case SubitemEnum.OSBPR
                        If Not IsNothing(TotaleRiga) Then
                            If Not (K = 0 Or CuMod = 0) Then
                                lblTotale.Content = (CalcoloOreStandard(TotaleRiga.TypedItems.CostoPrevisto, K, ModPer, CuMod)).ToString("#,##0")
                                lblResto.Content = (CalcoloOreStandard(TotaleRiga.TypedItems.CostoPrevisto, K, ModPer, CuMod) - TotaleOSB).ToString("#,##0")
                            Else
                                lblTotale.Content = "0"
                                lblResto.Content = "0"
                            End If
                        Else
                            lblTotale.Content = "0"
                            lblResto.Content = "0"
                        End If
                    ' Rows of actual values have no plan to compare with. The total is the sum or
                    ' running figure of the months, and the remainder is fixed at 0 or NA.
                    Case SubitemEnum.OSM
                        lblTotale.Content = TotaleACWPPR.ToString("#,##0")
                        lblResto.Content = "0"
                    Case SubitemEnum.OSMPR
                        lblTotale.Content = TotaleACWPPR.ToString("#,##0")
                        lblResto.Content = "NA"
                    Case SubitemEnum.ACWP
                        lblTotale.Content = TotaleOSM.ToString("#,##0")
                        lblResto.Content = "0"
                    Case SubitemEnum.ACWPPR
                        lblTotale.Content = TotaleOSM.ToString("#,##0")
                        lblResto.Content = "0"
                    Case SubitemEnum.CPI
                        lblTotale.Content = "NA"
                        lblResto.Content = "NA"
                    Case SubitemEnum.SPI
                        lblTotale.Content = "NA"
                        lblResto.Content = "NA"
                    Case SubitemEnum.SIL
                        lblTotale.Content = TotaleSIL.ToString("#,##0")
                        lblResto.Content = "NA"
                    Case SubitemEnum.SILACREDITO
                        lblTotale.Content = TotaleSIL.ToString("#,##0")
                        lblResto.Content = "NA"
                    Case SubitemEnum.BCWP
                        lblTotale.Content = TotaleSIL.ToString("#,##0")
                        lblResto.Content = "NA"
                    Case SubitemEnum.FIN
                        lblTotale.Content = "0"
                        lblResto.Content = "0"

                    ' Percentage rows total 100 whenever a plan exists, and the remainder is the
                    ' share not yet spread, for example 100 - 75 = 25. A zero planned cost shows 0
                    ' in both labels.
                    Case SubitemEnum.STDPER
                        If Not IsNothing(TotaleRiga) Then
                            If Not (K = 0 Or CuMod = 0) Then
                                If TotaleRiga.TypedItems.CostoPrevisto = 0 Then
                                    lblTotale.Content = 0
                                    lblResto.Content = 0
                                Else
                                    lblTotale.Content = 100
                                    lblResto.Content = (100 - TotaleSTDPER).ToString("#,##0")
                                End If
                            Else
                                lblTotale.Content = "Non Calcolabile"
                                lblResto.Content = "Non Calcolabile"
                            End If
                        Else
                            lblTotale.Content = "Non Calcolabile"
                            lblResto.Content = "Non Calcolabile"
                        End If
                    Case SubitemEnum.STDPERPR
                        If Not IsNothing(TotaleRiga) Then
                            If Not (K = 0 Or CuMod = 0) Then
                                If TotaleRiga.TypedItems.CostoPrevisto = 0 Then
                                    lblTotale.Content = 0
                                    lblResto.Content = 0
                                Else
                                    lblTotale.Content = 100
                                    lblResto.Content = (100 - TotaleSTDPER).ToString("#,##0")
                                End If
                            Else
                                lblTotale.Content = "Non Calcolabile"
                                lblResto.Content = "Non Calcolabile"
                            End If
                        Else
                            lblTotale.Content = "Non Calcolabile"
                            lblResto.Content = "Non Calcolabile"
                        End If
                    ' Ordered and non-ordered rows compare the planned Ordine and NonOrdinato
                    ' totals with the sums spread over the months.
                    Case SubitemEnum.ORD
                        If Not IsNothing(TotaleRiga) Then
                            lblTotale.Content = TotaleRiga.TypedItems.Ordine.ToString("#,##0")
                            lblResto.Content = (TotaleRiga.TypedItems.Ordine - TotaleOrdinato).ToString("#,##0")
                        Else
                            lblTotale.Content = "0"
                            lblResto.Content = "0"
                        End If

                    Case SubitemEnum.NOR
                        If Not IsNothing(TotaleRiga) Then
                            lblTotale.Content = TotaleRiga.TypedItems.NonOrdinato.ToString("#,##0")
                            lblResto.Content = (TotaleRiga.TypedItems.NonOrdinato - TotaleNonOrdinato).ToString("#,##0")
                        Else
                            lblTotale.Content = "0"
                            lblResto.Content = "0"
                        End If
                    Case Else
                        lblTotale.Content = ""
                        lblResto.Content = ""
                End Select
            Else
                ' Total rows, where IdSubItem1 is not positive, have no ViewListTotali row of
                ' their own.
                Select Case _SubItemType
                    Case SubitemEnum.TOTBCWS
                        Dim TotaleBCWS2 As Object
                        ' Compute sums CostoPrevisto over ViewListTotali, narrowed by the item
                        ' filter after Substring(4) cuts its leading " AND". With no matching rows
                        ' it returns DBNull, which becomes 0. Example: a planned 50,000 and a
                        ' running BCWS of 32,000 give a remainder of 18,000.
                        TotaleBCWS2 = Dati.Datasource.TypedTables.ViewListTotali.Compute("sum(costoprevisto)", If(FiltroItem = "", "", FiltroItem.Substring(4, FiltroItem.Length - 4)))          'Devo recuperare la riga con i totali
                        If IsDBNull(TotaleBCWS2) Then
                            TotaleBCWS2 = 0
                        End If
                        lblTotale.Content = CType(TotaleBCWS2, Double).ToString("#,##0")
                        lblResto.Content = CDbl(TotaleBCWS2 - TotaleBCWS).ToString("#,##0")
                    ' Receipt rows show the accumulated sums and a remainder of 0.
                    Case SubitemEnum.RICP
                        lblTotale.Content = TotaleRicPrev.ToString("#,##0")
                        lblResto.Content = 0
                    Case SubitemEnum.RICPPR
                        lblTotale.Content = TotaleRicPrevPr.ToString("#,##0")
                        lblResto.Content = 0
                    Case SubitemEnum.RICE
                        lblTotale.Content = TotaleRicEff.ToString("#,##0")
                        lblResto.Content = 0
                    Case SubitemEnum.RICEPR
                        lblTotale.Content = TotaleRicEffPr.ToString("#,##0")
                        lblResto.Content = 0
                    Case SubitemEnum.TOTCPI
                        lblTotale.Content = "NA"
                        lblResto.Content = "NA"
                    Case SubitemEnum.TOTSPI
                        lblTotale.Content = "NA"
                        lblResto.Content = "NA"
                    Case SubitemEnum.TOTACWP
                        lblTotale.Content = TotaleACWP.ToString("#,##0")
                        lblResto.Content = "0"
                    Case SubitemEnum.TOTBCWP
                        lblTotale.Content = TotaleBCWP.ToString("#,##0")
                        lblResto.Content = "0"
                    Case Else
                        lblTotale.Content = ""
                        lblResto.Content = ""
                End Select
            End If
            ' Reapplies the stored scroll position so a rebuilt row hides the same leading months
            ' and refreshes its summary cell. The setter runs even though the value is unchanged.
            If _PosizioneScrollerOrizzontale > 0 Then
                PosizioneScrollerOrizzontale = _PosizioneScrollerOrizzontale
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebinds the GridTotalControl rows that sit beside a cell's group after an edit. Starting
    ''' from the cell, it climbs through pnlDati, the GridSubItemControl and two StackPanels. If the
    ''' next parent is a GridItemControl, it scans that control's parent StackPanel. The casts throw
    ''' InvalidCastException if the tree differs.
    ''' </summary>
    Private Shared Sub RefreshTotale(ByVal controllo As GridCellControl)

        If TypeOf CType(CType(CType(CType(controllo.Parent, StackPanel).Parent, GridSubItemControl).Parent, StackPanel).Parent, StackPanel).Parent Is GridItemControl Then


            For Each Elemento As UIElement In CType(CType(CType(CType(CType(CType(controllo.Parent, StackPanel).Parent, GridSubItemControl).Parent, StackPanel).Parent, StackPanel).Parent, GridItemControl).Parent, StackPanel).Children
                If TypeOf Elemento Is GridTotalControl Then
                    CType(Elemento, GridTotalControl).Databind()
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Click handler for editable BCWS cells. It opens the budget-spreading dialog for the cell's
    ''' month and subitem, passing 0 when there is no second-level id. If the dialog returns True,
    ''' the sibling rows that read Budget are rebuilt, then the group totals, then this row. A False
    ''' or Nothing result changes nothing.
    ''' </summary>
    Private Sub SpalmaturaBudget(ByVal sender As Object, ByVal e As EventArgs)
        'Richiamo la Spalmatura
        Dim Controllo As GridCellControl = CType(sender, GridCellControl)
        Dim F As New SpalmaturaBudgetWindow(Me.Dati.Datasource, CDate(Controllo.Tag), _dati.Id.IdSubItem1, _dati.Id.IdSubItem2.GetValueOrDefault(0))
        If F.ShowDialog Then
            ' Every child of the parent StackPanel is cast to GridSubItemControl, so that panel is
            ' expected to hold only such rows.
            For Each Tmp As GridSubItemControl In CType(CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Parent, StackPanel).Children
                If Tmp.SubItemType = SubitemEnum.BCWSPR Or Tmp.SubItemType = SubitemEnum.OSBPR Or Tmp.SubItemType = SubitemEnum.OSB Or Tmp.SubItemType = SubitemEnum.NOR Or Tmp.SubItemType = SubitemEnum.STDPER Or Tmp.SubItemType = SubitemEnum.STDPERPR Or Tmp.SubItemType = SubitemEnum.SPI Then
                    Tmp.Databind()
                End If
            Next
            RefreshTotale(Controllo)
            CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Databind()        'aggiorno il controllo
        End If
        F = Nothing

    End Sub

    ''' <summary>
    ''' Opens the non-ordered spreading dialog. On confirmation only the group totals and this row
    ''' are rebuilt, since in this control only NOR rows read NonOrdinato.
    ''' </summary>
    Private Sub SpalmaturaNonOrdinato(ByVal sender As Object, ByVal e As EventArgs)
        'Richiamo la Spalmatura
        Dim Controllo As GridCellControl = CType(sender, GridCellControl)
        Dim F As New SpalmaturaNonOrdinatoWindow(Me.Dati.Datasource, CDate(Controllo.Tag), _dati.Id.IdSubItem1, _dati.Id.IdSubItem2.GetValueOrDefault(0))
        If F.ShowDialog Then
            RefreshTotale(Controllo)
            CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Databind()        'aggiorno il controllo
        End If
        F = Nothing
    End Sub

    ''' <summary>
    ''' Opens the OSM dialog for the cell's month and subitem. Its result is not checked and no row
    ''' is refreshed.
    ''' </summary>
    Private Sub OSMPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim Controllo As GridCellControl = CType(sender, GridCellControl)
        Dim F As New OSMWindow(CDate(Controllo.Tag), _dati.Id.IdSubItem1, _dati.Id.IdSubItem2.GetValueOrDefault(0))
        F.ShowDialog()
        F = Nothing
    End Sub

    ''' <summary>
    ''' Click handler for ACWP cells. On confirmation it finds the OSM row for this subitem and
    ''' month, or creates one with zero costs. It then copies the dialog's unit cost and its
    ''' personnel, machine and material costs into that row. Finally it rebuilds the rows that read
    ''' OSM, the group totals and this row.
    ''' </summary>
    Private Sub ACWPPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim Controllo As GridCellControl = CType(sender, GridCellControl)
        Dim F As New ACWPWindow(CDate(Controllo.Tag), _dati.Id.IdSubItem1, _dati.Id.IdSubItem2.GetValueOrDefault(0))
        Dim Rip As System.Nullable(Of Boolean) = F.ShowDialog()
        ' Rip = True is not True when Rip is False or Nothing, so cancelling or closing the dialog
        ' leaves the data untouched.
        If Rip = True Then
            Dim RigTemp As OSMTypedRow = Nothing
            ' GetFiltro already matches the month, and the Data check repeats that test. When
            ' several rows match, the last one wins.
            For Each Rig As OSMTypedRow In _dati.Datasource.TypedTables.OSM.Select(GetFiltro(Controllo, _SubItemType))
                If Rig.TypedItems.Data = CType(Controllo.Tag, Date) Then
                    RigTemp = Rig
                End If
            Next
            If RigTemp Is Nothing Then
                ' The new row starts with zero costs and the cell's ids, and IDSubitem2 is
                ' assigned only when the subitem has one. The row is added before the dialog
                ' values are written into it.
                RigTemp = CType(_dati.Datasource.TypedTables.OSM.NewRow, OSMTypedRow)
                With RigTemp.TypedItems
                    .Data = CType(Controllo.Tag, Date)
                    .ACWPPersonale = 0
                    .ACWPMacchine = 0
                    .ACWPMateriali = 0
                    .IDSubitem1 = _dati.Id.IdSubItem1
                    If Not _dati.Id.IdSubItem2 Is Nothing Then .IDSubitem2 = _dati.Id.IdSubItem2
                End With
                _dati.Datasource.TypedTables.OSM.Rows.Add(RigTemp)
            End If
            ' The values go into the in-memory DataSet table, and this handler does not save them.
            RigTemp.TypedItems.CUMODCalcoloOreStandard = F.CUMODInterno
            RigTemp.TypedItems.ACWPPersonale = F.ACWPPersonale
            RigTemp.TypedItems.ACWPMacchine = F.ACWPMacchine
            RigTemp.TypedItems.ACWPMateriali = F.ACWPMateriali
            For Each Tmp As GridSubItemControl In CType(CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Parent, StackPanel).Children
                ' These are the rows that read OSM: ACWPPR and CPI for the costs, OSM and OSMPR
                ' for the hours.
                If Tmp.SubItemType = SubitemEnum.ACWPPR Or Tmp.SubItemType = SubitemEnum.OSM Or Tmp.SubItemType = SubitemEnum.OSMPR Or Tmp.SubItemType = SubitemEnum.CPI Then
                    Tmp.Databind()
                End If
            Next
            RefreshTotale(Controllo)
            CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Databind()        'aggiorno il controllo
        End If
        F = Nothing
    End Sub

    ''' <summary>
    ''' Edits the month's external SIL row (ViewSpalmaturaSILSoloEsterno) in the same way ACWPPopup
    ''' edits OSM. It then rebuilds the rows whose cells read external SIL: OSM, OSMPR, ACWP, ACWPPR
    ''' and CPI.
    ''' </summary>
    Private Sub SilPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim Controllo As GridCellControl = CType(sender, GridCellControl)

        Dim F As New SILWindow(CDate(Controllo.Tag), _dati.Id.IdSubItem1, _dati.Id.IdSubItem2.GetValueOrDefault(0))
        Dim Rip As System.Nullable(Of Boolean) = F.ShowDialog
        If Rip = True Then
            Dim RigTemp As ViewSpalmaturaSILSoloEsternoTypedRow = Nothing
            For Each Rig As ViewSpalmaturaSILSoloEsternoTypedRow In _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(GetFiltro(Controllo, _SubItemType))
                If Rig.TypedItems.Data = CType(Controllo.Tag, Date) Then
                    RigTemp = Rig
                End If
            Next
            If RigTemp Is Nothing Then
                RigTemp = CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.NewRow, ViewSpalmaturaSILSoloEsternoTypedRow)
                With RigTemp.TypedItems
                    .Data = CType(Controllo.Tag, Date)
                    .ValoreSIL = 0
                    .IDSubitem1 = _dati.Id.IdSubItem1
                    If Not _dati.Id.IdSubItem2 Is Nothing Then .IDSubitem2 = _dati.Id.IdSubItem2
                End With
                _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Rows.Add(RigTemp)
            End If
            ' The dialog's value replaces the month's SIL rather than being added to it.
            RigTemp.TypedItems.ValoreSIL = F.Valore
            For Each Tmp As GridSubItemControl In CType(CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Parent, StackPanel).Children
                If Tmp.SubItemType = SubitemEnum.OSM Or Tmp.SubItemType = SubitemEnum.OSMPR Or Tmp.SubItemType = SubitemEnum.ACWPPR Or Tmp.SubItemType = SubitemEnum.ACWP Or Tmp.SubItemType = SubitemEnum.CPI Then
                    Tmp.Databind()
                End If
            Next
            RefreshTotale(Controllo)
            CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Databind()        'aggiorno il controllo
        End If
        F = Nothing
    End Sub

    ''' <summary>
    ''' Edits the month's internal SIL row (ViewSpalmaturaSILInterno), then rebuilds the BCWP, CPI
    ''' and SPI rows, which read that view.
    ''' </summary>
    Private Sub SilCreditoPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim Controllo As GridCellControl = CType(sender, GridCellControl)

        Dim F As New SILCreditoWindow(CDate(Controllo.Tag), _dati.Id.IdSubItem1, _dati.Id.IdSubItem2.GetValueOrDefault(0))
        Dim Rip As System.Nullable(Of Boolean) = F.ShowDialog
        If Rip = True Then
            Dim RigTemp As ViewSpalmaturaSILInternoTypedRow = Nothing
            For Each Rig As ViewSpalmaturaSILInternoTypedRow In _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(GetFiltro(Controllo, _SubItemType))
                If Rig.TypedItems.Data = CType(Controllo.Tag, Date) Then
                    RigTemp = Rig
                End If
            Next
            If RigTemp Is Nothing Then
                RigTemp = CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.NewRow, ViewSpalmaturaSILInternoTypedRow)
                With RigTemp.TypedItems
                    .Data = CType(Controllo.Tag, Date)
                    .ValoreSIL = 0
                    .IDSubitem1 = _dati.Id.IdSubItem1
                    If Not _dati.Id.IdSubItem2 Is Nothing Then .IDSubitem2 = _dati.Id.IdSubItem2
                End With
                _dati.Datasource.TypedTables.ViewSpalmaturaSILInterno.Rows.Add(RigTemp)
            End If
            ' The dialog's value replaces the stored internal SIL for the month.
            RigTemp.TypedItems.ValoreSIL = F.Valore
            For Each Tmp As GridSubItemControl In CType(CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Parent, StackPanel).Children
                If Tmp.SubItemType = SubitemEnum.BCWP Or Tmp.SubItemType = SubitemEnum.CPI Or Tmp.SubItemType = SubitemEnum.SPI Then
                    Tmp.Databind()
                End If
            Next
            RefreshTotale(Controllo)
            CType(CType(Controllo.Parent, StackPanel).Parent, GridSubItemControl).Databind()        'aggiorno il controllo
        End If
        F = Nothing
    End Sub


    ''' <summary>
    ''' Caption for lblType. Types not listed show their enum name.
    ''' </summary>
    Private Function NomeSubItem() As String
        Select Case _SubItemType
            Case SubitemEnum.STDPER : Return "% STD"
            Case SubitemEnum.STDPERPR : Return "% STD PR"
            Case SubitemEnum.TOTACWP : Return "ACWP PR"
            Case SubitemEnum.TOTBCWP : Return "BCWP PR"
            Case SubitemEnum.TOTBCWS : Return "BCWS PR"
            Case SubitemEnum.ECOPR : Return "ECO Progress"
            Case SubitemEnum.FINPR : Return "Fin Progress"
            Case SubitemEnum.RICP : Return "RIC P."
            Case SubitemEnum.RICPPR : Return "RIC P. Progress"
            Case SubitemEnum.RICE : Return "RIC E."
            Case SubitemEnum.RICEPR : Return "RIC E. Progress"
            Case SubitemEnum.CASHFLOWP : Return "CASH FLOW P."
            Case SubitemEnum.CASHFLOWPPR : Return "CASH FLOW P. Pr."
            Case SubitemEnum.CASHFLOWE : Return "CASH FLOW E."
            Case SubitemEnum.CASHFLOWEPR : Return "CASH FLOW E. Pr."
            Case SubitemEnum.BCWSPR : Return "BCWS PR"
            Case SubitemEnum.OSBPR : Return "OSB PR"
            Case SubitemEnum.OSMPR : Return "OSM PR"
            Case SubitemEnum.ACWPPR : Return "ACWP PR"
            Case SubitemEnum.BCWP : Return "BCWP PR"
            Case SubitemEnum.TOTCPI : Return "CPI PR"
            Case SubitemEnum.TOTSPI : Return "SPI PR"
            Case SubitemEnum.SILACREDITO : Return "SIL CREDITO"
            Case SubitemEnum.SIL : Return "SIL DEBITO"
            Case Else : Return _SubItemType.ToString
        End Select
    End Function

    ''' <summary>
    ''' Converts a cost into standard hours: divide by K, take ModPer percent, then divide by the
    ''' unit cost CuMod. Example: 10,000 with K 2, ModPer 30 and CuMod 25 gives 5,000, then 1,500,
    ''' then 60 hours. The callers in CreaControlli check K and CuMod for zero first.
    ''' </summary>
    Private Function CalcoloOreStandard(ByVal Budget As Double, ByVal K As Double, ByVal ModPer As Double, ByVal CuMod As Double) As Double
        Return (Budget / K) * ModPer / 100 / CuMod
    End Function

    ''' <summary>
    ''' Inverse of CalcoloOreStandard, turning hours back into cost. Example: 60 hours with K 2,
    ''' CuMod 25 and ModPer 30 give 60 * 2 * 100 * 25 / 30 = 10,000.
    ''' </summary>
    Private Function CalcoloACWP2(ByVal OSM As Double, ByVal K As Double, ByVal ModPer As Double, ByVal CuMod As Double) As Double
        Return OSM * K * 100 * CuMod / ModPer
    End Function

    ''' <summary>
    ''' Cost as SIL plus hours priced at the unit cost. Example: SIL 3,000 plus 50 hours at 30 gives
    ''' 4,500.
    ''' </summary>
    Private Function CalcoloACWPNuovo(ByVal Sil As Double, ByVal OSM As Double, ByVal CuMod As Double) As Double
        Return Sil + OSM * CuMod
    End Function

    ''' <summary>
    ''' Same arithmetic as CalcoloOreStandard written as factors. CalcoloValoreOSM uses it to
    ''' express SIL as hours.
    ''' </summary>
    Private Function CalcoloOSMDaSIL(ByVal SIL As Double, ByVal K As Double, ByVal ModPer As Double, ByVal CuMod As Double) As Double      'Riutilizzo la funzione della Spalmatura
        Return SIL / K * (ModPer / 100) * (1 / CuMod)
    End Function

    ''' <summary>
    ''' Adds the values of the month cells into lblTotale, starting at index 4 so the summary cell
    ''' is skipped.
    ''' </summary>
    Private Sub RicalcoloTotaleRiga()
        Dim Totale As Double = 0
        For i As Integer = 4 To pnlDati.Children.Count - 1
            Totale += CType(pnlDati.Children(i), GridCellControl).ValoreNumerico
        Next
        lblTotale.Content = Totale.ToString("#,##0")
    End Sub

    ''' <summary>
    ''' Hours for one month: external SIL converted to hours with the row's parameters, skipped when
    ''' K or CUMOD is zero, plus the OSM personnel cost divided by the unit cost stored in the OSM
    ''' row. Example: SIL 3,000 with K 2, ModPer 40 and CuMod 30 gives 20 hours, and 900 of
    ''' personnel cost at 30 adds 30, for 50 in total.
    ''' </summary>
    Private Function CalcoloValoreOSM(ByVal Filtro As String, ByVal K As Double, ByVal MODPer As Double, ByVal CUMOD As Double) As Double
        Dim SIL As Double = 0
        If _dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro).Count > 0 Then
            SIL = CType(_dati.Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
        End If
        Dim TotOsmDaSIL As Double = 0
        If Not (K = 0 Or CUMOD = 0) Then
            TotOsmDaSIL = CalcoloOSMDaSIL(SIL, K, MODPer, CUMOD)
        End If
        Dim TotOSMIntero As Double = 0
        If _dati.Datasource.TypedTables.OSM.Select(Filtro).Count > 0 Then
            TotOSMIntero = CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPPersonale / CType(_dati.Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.CUMODCalcoloOreStandard       'Il valore con la correzione della RAF viene messo direttamente in riga
        End If
        ' The two parts are added, so a month with only SIL or only an OSM row still gets a value.
        Return TotOSMIntero + TotOsmDaSIL



    End Function

End Class
