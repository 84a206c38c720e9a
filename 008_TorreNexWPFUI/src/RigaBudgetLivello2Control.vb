' Displays and edits one Subitem2 row of a shared project dataset as a single line of a budget
' list. The constructor only stores the dataset, row id and read-only flag, and the fields are
' filled when the control loads or when the dsProgetto property is set. Budget edits flow back
' into the row through a data binding. The standard-hours dialog writes its parameters to the row
' or clears them. Both paths raise Changed with the same dataset instance. Every lookup re-runs a
' Select on IDSubitem2 and takes element 0, so a matching row must exist or an
' IndexOutOfRangeException follows.
Imports TorreNex, TorreNex.Business

Public Class RigaBudgetLivello2Control

    Private _dsProgetto As Data.ProgettoDataSet
    Private _IDSubitem2 As Integer
    Private _IsReadOnly As Boolean = False

    ''' <summary>
    ''' Raised after the budget box is validated and after the standard-hours dialog closes with OK
    ''' or Abort; the dataset passed is the one this control holds, not a copy.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaBudgetLivello2Control, ByRef dsProgetto As Data.ProgettoDataSet)

    ''' <summary>
    ''' Only stores its arguments; nothing is read from the dataset until Load or the property
    ''' setter calls PopolaCampi.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As Data.ProgettoDataSet, IDSubitem2 As Integer, IsReadOnly As Boolean)

        InitializeComponent()
        _dsProgetto = dsProgetto
        _IDSubitem2 = IDSubitem2
        _IsReadOnly = IsReadOnly

    End Sub

    ''' <summary>
    ''' Fills every field from the row matching "IDSubitem2 = &lt;id&gt;", which is looked up again
    ''' for each field.
    ''' </summary>
    Private Sub PopolaCampi()

        Me.txtOrdine.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.Ordine
        Me.txtCodice.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.Codice
        ' Cleared first so a null CodiceCliente shows as empty rather than keeping an earlier
        ' value.
        Me.txtCodiceCliente.Text = String.Empty
        If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).IsNull.CodiceCliente Then Me.txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.CodiceCliente
        Me.txtDescrizione.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.Descrizione
        Me.txtBudget.DataBindings.Clear()
        ' Bound to the DataRow array from Select, with formatting on, null shown as 0 and the
        ' "#,##0.00" format; the value is pushed back to CostoPrevisto on validation. The Clear
        ' above is needed because a second call, from the property setter, would otherwise add a
        ' second binding on Text, which WinForms rejects.
        Me.txtBudget.DataBindings.Add("Text", _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2), "TypedItems.CostoPrevisto", True, DataSourceUpdateMode.OnValidation, 0, "#,##0.00")

        Me.txtBudget.ReadOnly = _IsReadOnly
        Me.txtBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
        Me.pnlBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)

        ' Each parameter uses the row's own value when set and otherwise falls back to the first
        ' Progetto row. Hours = CostoPrevisto / K × (Mod / 100) / CU; e.g. 10000 / 2 = 5000, × 0.6
        ' = 3000, / 25 = 120, shown as "120".
        With CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow)
            If Not .IsNull.CostoPrevisto Then
                Dim KCalcoloOreStandard As Double
                Dim ModCalcoloOreStandard As Double
                Dim CUModCalcoloOreStandard As Double

                If .IsNull.KCalcoloOreStandard Then
                    KCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                Else
                    KCalcoloOreStandard = .TypedItems.KCalcoloOreStandard
                End If
                If .IsNull.ModCalcoloOreStandard Then
                    ModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
                Else
                    ModCalcoloOreStandard = .TypedItems.ModCalcoloOreStandard
                End If
                If .IsNull.CUModCalcoloOreStandard Then
                    CUModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
                Else
                    CUModCalcoloOreStandard = .TypedItems.CUModCalcoloOreStandard
                End If

                ' A zero K or CU would divide by zero, giving Infinity or NaN on Doubles, so a
                ' text message is shown instead; a zero Mod is allowed and yields 0.
                If KCalcoloOreStandard = 0 Or CUModCalcoloOreStandard = 0 Then
                    Me.txtOreStandard.Text = "Non calcolabile"
                Else
                    Me.txtOreStandard.Text = ((.TypedItems.CostoPrevisto / KCalcoloOreStandard * (ModCalcoloOreStandard / 100)) / CUModCalcoloOreStandard).ToString("#,##0")
                End If
            Else
                ' With no budget the hours show as "0".
                Me.txtOreStandard.Text = CInt(0).ToString("#,##0")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Handles this control's own Load, whatever its name says.
    ''' </summary>
    Private Sub RigaBudgetLivello1Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopolaCampi()

    End Sub

    ''' <summary>
    ''' With OnValidation binding, CostoPrevisto is already updated by the time Validated fires, so
    ''' NonOrdinato receives the new budget. Changed is raised even when read-only.
    ''' </summary>
    Private Sub txtBudget_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBudget.Validated

        If Not _IsReadOnly Then
            With CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems
                .NonOrdinato = .CostoPrevisto
            End With
        End If

        RaiseEvent Changed(Me, _dsProgetto)

    End Sub

    Private Sub txtOreStandard_DoubleClick(sender As Object, e As System.EventArgs) Handles txtOreStandard.DoubleClick

        ' Places the dialog just below this row; if fewer than 315 pixels remain to the screen
        ' bottom, it is moved above the row instead. For example, with a screen height of 1080 and
        ' TopForm 900, 180 < 315, so TopForm becomes 900 − 315 − Height.
        Dim TopForm As Double = Me.FindForm.Top + Me.Top + 110 + 4 + Me.Height
        Dim ScreenDimensions As Rectangle = System.Windows.Forms.Screen.FromControl(Me).Bounds

        If ScreenDimensions.Height - TopForm < 315 Then
            TopForm = TopForm - 315 - Me.Height
        End If

        'Count left
        Dim LeftForm As Integer = Me.FindForm.Left + Me.Left + 6 + Me.txtOrdine.Width + Me.txtDescrizione.Width + Me.txtBudget.Width + 116

        ' The dialog gets a copy of the dataset, so its edits reach this row only through the
        ' properties read back on OK.
        Dim frm As New TorreNex.WPFUI.OreStandardForm(CType(TopForm, Integer), LeftForm, _dsProgetto.Copy, 0, _IDSubitem2)

        ' OK copies the five values into the row. Abort nulls them, so PopolaCampi falls back to
        ' the project values. Any other result leaves the row unchanged and raises no event.
        Select Case frm.ShowDialog()
            Case System.Windows.Forms.DialogResult.OK

                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.KCalcoloOreStandard = frm.KCalcoloOreStandard
                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.ModCalcoloOreStandard = frm.ModCalcoloOreStandard
                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.CUModCalcoloOreStandard = frm.CUModCalcoloOreStandard

                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.PercentualeUtileLordo = frm.PercentualeUtileLordo
                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.PercentualeCostiIndiretti = frm.PercentualeCostiIndiretti

                RaiseEvent Changed(Me, _dsProgetto)

            Case System.Windows.Forms.DialogResult.Abort

                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).SetNull.KCalcoloOreStandard()
                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).SetNull.ModCalcoloOreStandard()
                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).SetNull.CUModCalcoloOreStandard()

                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).SetNull.PercentualeUtileLordo()
                CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).SetNull.PercentualeCostiIndiretti()

                RaiseEvent Changed(Me, _dsProgetto)

        End Select

        ' A form shown with ShowDialog is not disposed on close, so it is disposed explicitly.
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Setting a new dataset re-runs PopolaCampi, which rebinds the budget box and recomputes the
    ''' displayed values.
    ''' </summary>
    Public Property dsProgetto As Data.ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(value As Data.ProgettoDataSet)
            _dsProgetto = value
            PopolaCampi()
        End Set
    End Property

End Class
