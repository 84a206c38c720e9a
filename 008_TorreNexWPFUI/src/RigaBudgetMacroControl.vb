' A WinForms user control that shows one budget row for an item in a project dataset: its order,
' codes, description, total planned cost and estimated standard hours. Both totals are summed over
' the Subitem1 rows with this item's ID and over the Subitem2 rows under each of them. The fields
' are filled on Load and again whenever the dsProgetto property is assigned. Clicking the detail
' label opens an editing dialog on a copy of the dataset and, on OK, raises Changed with the
' edited copy, leaving it to the handler to assign it back.
Imports TorreNex.Data
Imports System.Windows.Forms

Public Class RigaBudgetMacroControl
    Private _dsProgetto As ProgettoDataSet
    Private _IDItem As Integer
    ''' <summary>
    ''' When true, the budget panel and budget text box are painted silver instead of the window
    ''' color.
    ''' </summary>
    Private _IsReadOnly As Boolean = False
    ''' <summary>
    ''' The dataset passed here is the dialog's edited copy; _dsProgetto stays unchanged until a
    ''' caller assigns the dsProgetto property.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaBudgetMacroControl, ByRef dsProgetto As ProgettoDataSet)

    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal IDItem As Integer, IsReadOnly As Boolean)
        InitializeComponent()
        _dsProgetto = dsProgetto
        _IDItem = IDItem
        _IsReadOnly = IsReadOnly
    End Sub

    ''' <summary>
    ''' Adds every non-null CostoPrevisto of the item's Subitem1 rows and of their Subitem2
    ''' children. A Subitem1 row with a null cost still counts its children, so a parent of 100 with
    ''' children of 20 and 30 gives 150. The result is 0 when no rows match.
    ''' </summary>
    Private Function CalcolaTotale() As Double
        Dim Totale As Double = 0
        For Each SubitemRow As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not SubitemRow.IsNull.CostoPrevisto Then Totale += SubitemRow.TypedItems.CostoPrevisto
            For Each SotoSubitemRow As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & SubitemRow.TypedItems.IDSubitem1)
                If Not SotoSubitemRow.IsNull.CostoPrevisto Then Totale += SotoSubitemRow.TypedItems.CostoPrevisto
            Next
        Next
        Return Totale
    End Function

    Private Function CalcolaTotaleOreStandard() As String
        Dim Totale As Double = 0
        ' Walks the matching rows by index from last to first and runs Select again on each pass.
        ' Order only decides which row triggers the early return.
        For IndexSubitem As Integer = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1
            Dim SubitemRow As Subitem1TypedRow = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(IndexSubitem), Subitem1TypedRow)
            If Not SubitemRow.IsNull.CostoPrevisto Then
                Dim KCalcoloOreStandard As Double, ModCalcoloOreStandard As Double, CUModCalcoloOreStandard As Double
                ' Each of the three parameters falls back to the first Progetto row when the
                ' subitem leaves it null, so Progetto must hold at least one row.
                If SubitemRow.IsNull.KCalcoloOreStandard Then
                    KCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                Else
                    KCalcoloOreStandard = SubitemRow.TypedItems.KCalcoloOreStandard
                End If
                If SubitemRow.IsNull.ModCalcoloOreStandard Then
                    ModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
                Else
                    ModCalcoloOreStandard = SubitemRow.TypedItems.ModCalcoloOreStandard
                End If
                If SubitemRow.IsNull.CUModCalcoloOreStandard Then
                    CUModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
                Else
                    CUModCalcoloOreStandard = SubitemRow.TypedItems.CUModCalcoloOreStandard
                End If
                ' A zero K or CU divisor makes the whole total "Non calcolabile", even if other
                ' rows were valid. A zero Mod is allowed and adds nothing.
                If KCalcoloOreStandard = 0 Or CUModCalcoloOreStandard = 0 Then
                    Return "Non calcolabile"
                Else
                    ' Hours are cost / K * (Mod / 100) / CU. For example, cost 1000, K 2, Mod 50
                    ' and CU 25 give 1000 / 2 = 500, times 0.5 = 250, divided by 25 = 10.
                    Totale += SubitemRow.TypedItems.CostoPrevisto / KCalcoloOreStandard * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard
                End If


            End If
            ' Child rows are processed even when the parent's cost is null, with the same
            ' fallbacks and the same zero check.
            For IndexSubsubitem As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & SubitemRow.TypedItems.IDSubitem1).Length - 1 To 0 Step -1
                Dim SotoSubitemRow As Subitem2TypedRow = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & SubitemRow.TypedItems.IDSubitem1)(IndexSubsubitem), Subitem2TypedRow)
                If Not SotoSubitemRow.IsNull.CostoPrevisto Then
                    Dim KCalcoloOreStandard As Double, ModCalcoloOreStandard As Double, CUModCalcoloOreStandard As Double
                    If SotoSubitemRow.IsNull.KCalcoloOreStandard Then
                        KCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                    Else
                        KCalcoloOreStandard = SotoSubitemRow.TypedItems.KCalcoloOreStandard
                    End If
                    If SotoSubitemRow.IsNull.ModCalcoloOreStandard Then
                        ModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
                    Else
                        ModCalcoloOreStandard = SotoSubitemRow.TypedItems.ModCalcoloOreStandard
                    End If
                    If SotoSubitemRow.IsNull.CUModCalcoloOreStandard Then
                        CUModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
                    Else
                        CUModCalcoloOreStandard = SotoSubitemRow.TypedItems.CUModCalcoloOreStandard
                    End If
                    If KCalcoloOreStandard = 0 Or CUModCalcoloOreStandard = 0 Then
                        Return "Non calcolabile"
                    Else
                        Totale += SotoSubitemRow.TypedItems.CostoPrevisto / KCalcoloOreStandard * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard
                    End If
                End If
                SotoSubitemRow = Nothing
            Next
            SubitemRow = Nothing
        Next
        ' Formatted with group separators and no decimals, so 1234.6 shows as 1,235 under the
        ' current culture.
        Return Totale.ToString("#,##0")
    End Function

    Private Sub PopolaCampi()
        ' Assumes that an Item row with _IDItem exists; if Select returns an empty array, indexing
        ' (0) throws IndexOutOfRangeException.
        txtOrdine.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), ItemTypedRow).TypedItems.Ordine
        txtCodice.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), ItemTypedRow).TypedItems.Codice
        If Not CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), ItemTypedRow).IsNull.CodiceCliente Then
            txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), ItemTypedRow).TypedItems.CodiceCliente
        Else
            txtCodiceCliente.Text = String.Empty
        End If
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), ItemTypedRow).TypedItems.Descrizione
        ' Unlike the hours total, the budget keeps two decimals.
        txtBudget.Text = CalcolaTotale.ToString("#,##0.00")
        txtOreStandard.Text = CalcolaTotaleOreStandard()
        ' IIf evaluates both colors and returns Object, hence the CType back to Color.
        pnlBudget.BackColor = CType(IIf(_IsReadOnly, System.Drawing.Color.Silver, System.Drawing.SystemColors.Window), System.Drawing.Color)
        txtBudget.BackColor = CType(IIf(_IsReadOnly, System.Drawing.Color.Silver, System.Drawing.SystemColors.Window), System.Drawing.Color)
    End Sub

    Private Sub RigaBudgetMacroControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopolaCampi()
    End Sub

    Private Sub lblDettaglio_Click(sender As Object, e As EventArgs) Handles lblDettaglio.Click
        txtBudget.Focus()
        ' The dialog edits a copy, so cancelling leaves this control's dataset and fields
        ' untouched.
        Dim BudgetLivello1Form As New BudgetLivello1Form(CType(_dsProgetto.Copy(), ProgettoDataSet), txtDescrizione.Text, _IDItem)
        If BudgetLivello1Form.ShowDialog = DialogResult.OK Then
            RaiseEvent Changed(Me, BudgetLivello1Form.dsProgetto)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its dataset has been handed to Changed.
        BudgetLivello1Form.Dispose()
    End Sub

    Public Property dsProgetto As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal Value As ProgettoDataSet)
            ' Assigning a dataset refreshes every field at once, including both recalculated
            ' totals.
            _dsProgetto = Value
            PopolaCampi()
        End Set
    End Property
End Class
