' A Windows Forms user control that shows one Subitem1 row of a project dataset: its order, code,
' customer code and description, plus budget and unforeseen-cost totals built from that row and
' its Subitem2 child rows. PopolaCampi fills the fields on Load and again whenever the dsProgetto
' property is assigned. If child rows exist, clicking the "Dettagli" label opens a detail form on
' a copy of the dataset. If not, double-clicking the unforeseen-cost box edits the Subitem1 row in
' place. Either path raises Changed after the user confirms.
Imports TorreNex.Data

Public Class RigaImprevistiLivello1Control

#Region "Variabili"
    ''' <summary>
    ''' Held by reference, so double-click edits write into the same dataset the caller holds.
    ''' </summary>
    Private _dsProgetto As ProgettoDataSet
    ''' <summary>
    ''' Concatenated into every "IDSubitem1 = n" Select filter that locates the parent row and its
    ''' children.
    ''' </summary>
    Private _IDSubitem1 As Integer
    ''' <summary>
    ''' The dataset argument is either the shared one or the detail form's edited copy, so handlers
    ''' should read it from the argument.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaImprevistiLivello1Control, ByRef dsProgetto As ProgettoDataSet)
#End Region

    ''' <summary>
    ''' Only stores state; fields are filled later, on Load.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal IDSubitem1 As Integer)
        MyBase.New()
        InitializeComponent()
        _dsProgetto = dsProgetto
        _IDSubitem1 = IDSubitem1
    End Sub

#Region "Metodi"
    ''' <summary>
    ''' Sums non-null CostoPrevisto over the child rows, then adds the parent's own value if it is
    ''' not null. Children 100 and null with a parent of 50 give 150. Index (0) throws if no
    ''' Subitem1 row matches.
    ''' </summary>
    Private Function CalcolaTotaleBudget() As Double
        CalcolaTotaleBudget = 0

        For Each objRow As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not objRow.IsNull.CostoPrevisto Then CalcolaTotaleBudget += objRow.TypedItems.CostoPrevisto
        Next

        If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.CostoPrevisto Then CalcolaTotaleBudget += CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CostoPrevisto
    End Function

    ''' <summary>
    ''' Same pattern as the budget total, applied to CostoImprevisto.
    ''' </summary>
    Private Function CalcolaTotaleImprevisti() As Double
        CalcolaTotaleImprevisti = 0

        For Each objRow As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not objRow.IsNull.CostoImprevisto Then CalcolaTotaleImprevisti += objRow.TypedItems.CostoImprevisto
        Next

        If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.CostoImprevisto Then CalcolaTotaleImprevisti += CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CostoImprevisto
    End Function

    ''' <summary>
    ''' Every field comes from the first Subitem1 row matching the ID, and a null CodiceCliente
    ''' shows as an empty string.
    ''' </summary>
    Private Sub PopolaCampi()
        txtOrdine.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Ordine
        txtCodice.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Codice
        If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.CodiceCliente Then txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CodiceCliente Else txtCodiceCliente.Text = ""
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Descrizione

        ' The box is never typed into; changes go only through the double-click dialog.
        txtImprevisto.ReadOnly = True
        ' Child rows decide the mode. A non-empty label enables the detail click, while an empty
        ' label plus a tooltip hint enables direct editing. Both branches format totals
        ' identically.
        If _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length <> 0 Then
            txtBudget.Text = CalcolaTotaleBudget.ToString("#,##0.00")
            txtImprevisto.Text = CalcolaTotaleImprevisti.ToString("#,##0.00")
            lblDettaglio.Text = "Dettagli"
            ToolTip1.SetToolTip(txtImprevisto, "")
        Else
            txtBudget.Text = CalcolaTotaleBudget.ToString("#,##0.00")
            txtImprevisto.Text = CalcolaTotaleImprevisti.ToString("#,##0.00")
            lblDettaglio.Text = ""
            ToolTip1.SetToolTip(txtImprevisto, "Doppio click per visualizzare le informazioni sull'imprevisto")
        End If
    End Sub

#End Region

#Region "Eventi"
    Private Sub RigaBudgetLivello1Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PopolaCampi()
    End Sub

    ''' <summary>
    ''' An empty label means there are no child rows, so the click does nothing.
    ''' </summary>
    Private Sub lblDettaglio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDettaglio.Click
        If lblDettaglio.Text <> "" Then
            txtImprevisto.Focus()

            ' A copy is passed so that cancelling leaves _dsProgetto untouched. On OK the form's
            ' dataset is forwarded through Changed and is not merged here.
            Using objForm As New ImprevistiLivello2Form(CType(_dsProgetto.Copy, ProgettoDataSet), txtDescrizione.Text, _IDSubitem1)
                If objForm.ShowDialog() = DialogResult.OK Then
                    RaiseEvent Changed(Me, objForm.dsProgetto)
                End If
            End Using
        End If
    End Sub
    Private Sub txtImprevisto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImprevisto.DoubleClick
        ' Direct editing applies only without children, since otherwise the total is derived from
        ' Subitem2 rows.
        If lblDettaglio.Text = "" Then
            ' These defaults are kept when the columns are null, so the dialog opens with 0 and an
            ' empty note.
            Dim Valore As Double = 0
            Dim Note As String = ""
            If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.CostoImprevisto Then Valore = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CostoImprevisto
            If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.NoteImprevisto Then Note = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.NoteImprevisto

            ' The dialog is placed just below this row, using the form's and control's coordinates
            ' plus column widths and fixed pixel offsets.
            Using objForm As New ModificaImprevistoForm(Valore, Note, Me.FindForm.Top + Me.Top + 114 + Me.Height, Me.FindForm.Left + Me.Left + 6 + txtOrdine.Width + txtDescrizione.Width + txtBudget.Width + 116)
                If objForm.ShowDialog = DialogResult.OK Then
                    ' Writes go straight into the shared dataset, and the displayed totals are not
                    ' recomputed here; PopolaCampi runs again only when the dsProgetto property is
                    ' set.
                    CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CostoImprevisto = objForm.Valore
                    CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.NoteImprevisto = objForm.Note
                    RaiseEvent Changed(Me, _dsProgetto)
                End If
            End Using
        End If
    End Sub
#End Region

#Region "Proprietà"
    Public Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal value As ProgettoDataSet)
            ' Assigning a dataset refreshes every displayed field and total at once.
            _dsProgetto = value
            PopolaCampi()
        End Set
    End Property
#End Region

End Class
