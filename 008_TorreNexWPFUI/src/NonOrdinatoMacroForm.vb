' Loads one project's dataset by its ID, shows one row control per Item row, and keeps two grand
' totals: planned cost (CostoPrevisto) and NonOrdinato, each summed over Subitem1 rows and their
' Subitem2 children. The load handler creates the business object, so the totals and event
' handlers depend on it having run first. When a row control raises Changed, the form adopts that
' dataset, passes it to every row and recomputes both totals. OK saves through Update and closes
' only if the save succeeds, while Annulla closes with Cancel and never saves.
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Public Class NonOrdinatoMacroForm

#Region "Private member"

    Private _IDProgetto As Integer
    Private _sysProgetto As ProgettoBusiness
    ''' <summary>
    ''' Set during load to True when the project's ApprovazioneBudget is null. It is passed to every
    ''' row control and greys out the NonOrdinato total.
    ''' </summary>
    Private _IsReadOnly As Boolean = False
#End Region

#Region "Constructor"

    Public Sub New(ByVal IDProgetto As Integer)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent().
        _IDProgetto = IDProgetto
    End Sub

#End Region

#Region "Private function"

    ''' <summary>
    ''' Adds CostoPrevisto from every Subitem1 row of the item, plus each of its Subitem2 children,
    ''' skipping null values. For example, a Subitem1 of 100 with children of 20 and null gives 120.
    ''' An item with no subitems gives 0.
    ''' </summary>
    Private Function CalcolaTotaleRigaBudget(ByVal _IDItem As Integer) As Double
        Dim Totale As Double = 0.0
        ' The filter string joins the column name with the integer ID, for example "IDItem = 5",
        ' so the match is purely numeric.
        For Each dr As Subitem1TypedRow In _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not dr.IsNull.CostoPrevisto Then
                Totale += dr.TypedItems.CostoPrevisto
            End If
            For Each drS2 As Subitem2TypedRow In _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & dr.TypedItems.IDSubitem1)
                If Not drS2.IsNull.CostoPrevisto Then
                    Totale += drS2.TypedItems.CostoPrevisto
                End If
            Next
        Next
        Return Totale
    End Function

    Private Function CalcolaTotaleFormBudget() As Double
        Dim Totale As Double = 0.0
        ' Walks Item rows from last to first. The order does not change the sum, and an empty Item
        ' table gives 0.
        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            With DirectCast(_sysProgetto.Data.TypedTables.Item.Rows.Item(i), ItemTypedRow)
                Totale += CalcolaTotaleRigaBudget(.TypedItems.IDItem)
            End With
        Next
        Return Totale
    End Function

    ''' <summary>
    ''' Same traversal as the budget total, but it sums the NonOrdinato column, again skipping nulls
    ''' at both levels.
    ''' </summary>
    Private Function CalcolaTotaleRigaNonOrdinato(ByVal _IDItem As Integer) As Double
        Dim Totale As Double = 0.0
        For Each dr As Subitem1TypedRow In _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not dr.IsNull.NonOrdinato Then
                Totale += dr.TypedItems.NonOrdinato
            End If
            For Each drS2 As Subitem2TypedRow In _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & dr.TypedItems.IDSubitem1)
                If Not drS2.IsNull.NonOrdinato Then
                    Totale += drS2.TypedItems.NonOrdinato
                End If
            Next
        Next
        Return Totale
    End Function

    Private Function CalcolaTotaleFormNonOrdinato() As Double
        Dim Totale As Double = 0.0
        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            With DirectCast(_sysProgetto.Data.TypedTables.Item.Rows.Item(i), ItemTypedRow)
                Totale += CalcolaTotaleRigaNonOrdinato(.TypedItems.IDItem)
            End With
        Next
        Return Totale
    End Function
#End Region

#Region "Form initialize"

    Private Sub BudgetForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The business object is built here rather than in the constructor, so no calculation can
        ' run before load.
        _sysProgetto = New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))
        ' If Fill fails, the database error message and source are shown and the form closes
        ' without building any rows.
        If Not _sysProgetto.Fill() Then
            MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & _
                _sysProgetto.DBException.Message & vbCr & _
                _sysProgetto.DBException.Source & vbCr,
                "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        Else
            ' Reads only the first Progetto row, so it needs at least one row for the requested
            ' ID.
            _IsReadOnly = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget
            Me.SuspendLayout()
            ' Formattazione
            txtTotaleNonOrdinato.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
            pnlTotaleNonOrdinato.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
            ' Aggiunta riga
            Dim ctrl As RigaNonOrdinatoMacroControl
            Dim i As Integer
            ' Removes the existing row controls from the highest index down, so each removal does
            ' not shift the controls still to be visited.
            For i = pnlRighe.Controls.Count - 1 To 0 Step -1
                ctrl = pnlRighe.Controls.Item(i)
                ctrl.Hide()
                pnlRighe.Controls.Remove(ctrl)
                ctrl = Nothing
            Next
            Dim HRiga As Integer = 20
            For i = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
                ctrl = New RigaNonOrdinatoMacroControl(_sysProgetto.Data, DirectCast(_sysProgetto.Data.TypedTables.Item.Rows.Item(i), ItemTypedRow).TypedItems.IDItem, _IsReadOnly)
                ' Keeps the height of the last control created. With no Item rows the default 20
                ' is multiplied by 0, so the panel height becomes 0.
                HRiga = ctrl.Height
                pnlRighe.Controls.Add(ctrl)
                ctrl.Dock = DockStyle.Top
                ' Tab order follows the Item row index even though the controls are created in
                ' reverse.
                ctrl.TabIndex = i
                AddHandler ctrl.Changed, AddressOf RigaNonOrdinatoMacroControl_Changed
            Next
            txtTotaleBudget.Text = CalcolaTotaleFormBudget.ToString("#,##0.00")
            txtTotaleNonOrdinato.Text = CalcolaTotaleFormNonOrdinato.ToString("#,##0.00")
            pnlRighe.Height = HRiga * _sysProgetto.Data.TypedTables.Item.Rows.Count
            ' The form height is the sum of the toolbar, header, totals and rows panels plus a
            ' fixed 26 pixels.
            Me.Height = 26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height
            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Puts the dataset from the sender on the business object and on every row control, so later
    ''' edits and the totals all read the same instance. The cast expects pnlRighe to hold only row
    ''' controls.
    ''' </summary>
    Private Sub RigaNonOrdinatoMacroControl_Changed(ByRef sender As RigaNonOrdinatoMacroControl, ByRef dsProgetto As ProgettoDataSet)
        _sysProgetto.Data = dsProgetto
        For I As Integer = 0 To pnlRighe.Controls.Count - 1
            CType(pnlRighe.Controls.Item(I), RigaNonOrdinatoMacroControl).dsProgetto = dsProgetto
        Next
        txtTotaleBudget.Text = CalcolaTotaleFormBudget.ToString("#,##0.00")
        txtTotaleNonOrdinato.Text = CalcolaTotaleFormNonOrdinato.ToString("#,##0.00")
    End Sub
#End Region

#Region "Control event"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Ok: update dataset
        If _sysProgetto.Update Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _
                _sysProgetto.DBException.Message & vbCr & _
                _sysProgetto.DBException.Source & vbCr,
                "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region


End Class
