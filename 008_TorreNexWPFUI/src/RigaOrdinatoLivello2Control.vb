' Displays one Subitem2 row of a ProgettoDataSet in a set of text boxes. The constructor only
' stores the dataset and the row ID. PopolaCampi fills the fields: it runs first when the control
' loads, and again whenever dsProgetto is assigned. The ID is set only once, so reassigning the
' dataset redraws the same row from the new data.
Imports TorreNex.Data

Public Class RigaOrdinatoLivello2Control

    Public Event Changed(ByRef sender As RigaOrdinatoLivello2Control, ByRef dsProgetto As ProgettoDataSet)

    Public Sub New(ByRef dsProgetto As ProgettoDataSet _
                 , IDSubitem2 As Integer)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()


        ' Aggiungere le eventuali istruzioni di inizializzazione previste dopo la chiamata a InitializeComponent().
        'i nostri dati
        _dsProgetto = dsProgetto

        _IDSubitem2 = IDSubitem2

    End Sub
    ''' <summary>
    ''' Each field repeats the same lookup: it builds a filter from the column name and the stored
    ''' ID, so ID 7 gives a filter like "IDSubitem2 = 7", and it takes the first match. If no row
    ''' has that ID, indexing the empty result throws, so the ID must exist in the Subitem2 table.
    ''' </summary>
    Private Sub PopolaCampi()

        txtOrdine.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Ordine

        txtCodice.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Codice
        ' A null client code leaves the box empty; the value is read only when it is not null.
        If Not CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.CodiceCliente() Then
            txtCodiceCliente.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.CodiceCliente
        Else
            txtCodiceCliente.Text = String.Empty
        End If

        txtDescrizione.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Descrizione

        ' Amounts use the pattern #,##0.00, which groups thousands and keeps two decimals. Under a
        ' culture with comma grouping and point decimals, 1234.5 shows as 1,234.50.
        txtBudget.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.CostoPrevisto.ToString("#,##0.00")

        ' A null Ordinato, Variante or Scorporo is shown as zero in the same format, 0.00, so each
        ' amount box always holds a number.
        If CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.Ordinato() Then
            txtOrdinato.Text = CInt(0).ToString("#,##0.00")
        Else
            txtOrdinato.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Ordinato.ToString("#,##0.00")
        End If

        If CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.Variante() Then
            txtVarianti.Text = CInt(0).ToString("#,##0.00")
        Else
            txtVarianti.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Variante.ToString("#,##0.00")
        End If

        If CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.Scorporo() Then
            txtScorpori.Text = CInt(0).ToString("#,##0.00")
        Else
            txtScorpori.Text = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Scorporo.ToString("#,##0.00")
        End If


    End Sub

    ''' <summary>
    ''' Fills the fields once the control is loaded, because the constructor does not.
    ''' </summary>
    Private Sub RigaBudgetLivello1Control_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        PopolaCampi()

    End Sub

    'DATI (uso principalmente dsProgetto)
    'dataset che rappresenta il progetto in corso di consolidamento
    Private _dsProgetto As ProgettoDataSet
    Public Property dsProgetto As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(value As ProgettoDataSet)
            ' Assigning a dataset repopulates the fields at once, using the ID given to the
            ' constructor.
            _dsProgetto = value
            PopolaCampi()

        End Set
    End Property


    ''' <summary>
    ''' ID of the Subitem2 row this control shows; it is set only in the constructor.
    ''' </summary>
    Private _IDSubitem2 As Integer

End Class
