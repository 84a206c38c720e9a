''' <summary>
''' A row control shows one Subitem2 record from a shared project dataset, found by the ID passed to
''' the constructor. On Load, or whenever the dsProgetto property is replaced, PopolaCampi copies
''' order, code, customer code, description and budget into text boxes as plain text, and data-binds
''' only the NonOrdinato box to the row so edits flow back into the dataset. Once that box
''' validates, Changed hands the control and dataset to any listener, and the read-only flag locks
''' and greys the box.
''' </summary>
Public Class RigaNonOrdinatoLivello2Control
    Private _dsProgetto As TorreNex.Data.ProgettoDataSet
    Private _IDSubitem2 As Integer
    Private _IsReadOnly As Boolean = False

    Public Delegate Sub ChangedEventHandler(ByRef sender As RigaNonOrdinatoLivello2Control, ByRef dsProgetto As TorreNex.Data.ProgettoDataSet)
    Public Event Changed As ChangedEventHandler


    Public Sub New(ByRef dsProgetto As TorreNex.Data.ProgettoDataSet, ByVal IDSubitem2 As Integer, ByVal IsReadOnly As Boolean)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The constructor only stores state; the boxes stay empty until Load runs PopolaCampi.
        Me._dsProgetto = dsProgetto
        Me._IDSubitem2 = IDSubitem2
        Me._IsReadOnly = IsReadOnly

    End Sub

    Private Sub PopolaCampi()

        ' Each field repeats the filter "IDSubitem2 = <id>" and takes the first match, so an ID
        ' with no row throws here.
        txtOrdine.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & Me._IDSubitem2)(0), TorreNex.Data.Subitem2TypedRow).TypedItems.Ordine
        txtCodice.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & Me._IDSubitem2)(0), TorreNex.Data.Subitem2TypedRow).TypedItems.Codice
        ' A null CodiceCliente clears the box.
        If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & Me._IDSubitem2)(0), TorreNex.Data.Subitem2TypedRow).IsNull.CodiceCliente() Then
            txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & Me._IDSubitem2)(0), TorreNex.Data.Subitem2TypedRow).TypedItems.CodiceCliente
        Else
            txtCodiceCliente.Text = String.Empty
        End If
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & Me._IDSubitem2)(0), TorreNex.Data.Subitem2TypedRow).TypedItems.Descrizione
        ' The budget shows thousands separators and two decimals, e.g. 1234.5 becomes "1,234.50"
        ' under an English culture.
        txtBudget.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & Me._IDSubitem2)(0), TorreNex.Data.Subitem2TypedRow).TypedItems.CostoPrevisto.ToString("#,##0.00")
        ' Clearing first stops a repeat call from the setter adding a second Text binding, which
        ' would throw.
        txtNonOrdinato.DataBindings.Clear()
        ' The value is written into the row when the box validates; a null displays as 0.
        txtNonOrdinato.DataBindings.Add("Text", Me._dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & Me._IDSubitem2), "TypedItems.NonOrdinato", True, DataSourceUpdateMode.OnValidation, 0, "#,##0.00")

        txtNonOrdinato.ReadOnly = Me._IsReadOnly
        txtNonOrdinato.BackColor = IIf(Me._IsReadOnly, System.Drawing.Color.Silver, System.Drawing.SystemColors.Window)
        pnlNonOrdinato.BackColor = IIf(Me._IsReadOnly, System.Drawing.Color.Silver, System.Drawing.SystemColors.Window)

    End Sub

    Private Sub RigaNonOrdinatoLivello2Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call PopolaCampi()
    End Sub

    Private Sub txtNonOrdinato_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNonOrdinato.Validated
        ' Binding writes during Validating, so the dataset already holds the new value when
        ' listeners run.
        RaiseEvent Changed(Me, _dsProgetto)
    End Sub

    Public Property dsProgetto() As TorreNex.Data.ProgettoDataSet
        Get
            Return Me._dsProgetto
        End Get
        Set(ByVal value As TorreNex.Data.ProgettoDataSet)
            Me._dsProgetto = value
            Call PopolaCampi()
        End Set
    End Property

End Class
