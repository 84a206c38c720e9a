' Shows one cost-summary row as a user control: the constructor stores a typed row, and the Loaded
' handler fills the named text boxes from it. The handler also displays derived totals. The
' estimated final cost is the sum B + C − D + D1 + E + F, and the production still to finish and
' the budget variance are both computed from it.
Imports System.Windows.Controls
Imports System.Windows

Partial Public Class RigaSummaryControl
    Inherits UserControl
    ''' <summary>
    ''' Row supplied by the constructor and read only by the Loaded handler.
    ''' </summary>
    Private _dtrwViewDettaglioSummary As TorreNex.Data.ViewDettaglioSummaryTypedRow

#Region "Constructors"
    Public Sub New(ByVal dtrwViewDettaglioSummary As TorreNex.Data.ViewDettaglioSummaryTypedRow)
        ' Creates the named text boxes that the Loaded handler fills.
        Me.InitializeComponent()
        Me._dtrwViewDettaglioSummary = dtrwViewDettaglioSummary
    End Sub

#End Region

#Region "Private Event Handlers"
    ''' <summary>
    ''' The fields are filled only when the control is loaded, so the row is read at display time,
    ''' and again on each later Loaded event.
    ''' </summary>
    Private Sub RigaSummaryControl_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.txtOrdine.Text = CStr(Me._dtrwViewDettaglioSummary.TypedItems.Ordine)
        ' When a nullable text column is null, its box keeps the text it was given in the XAML.
        If Not Me._dtrwViewDettaglioSummary.IsNull.Codice() Then
            Me.txtCodice.Text = Me._dtrwViewDettaglioSummary.TypedItems.Codice
        End If
        If Not Me._dtrwViewDettaglioSummary.IsNull.CodiceCliente() Then
            Me.txtCodiceCliente.Text = Me._dtrwViewDettaglioSummary.TypedItems.CodiceCliente
        End If
        If Not Me._dtrwViewDettaglioSummary.IsNull.Descrizione() Then
            Me.txtDescrizione.Text = Me._dtrwViewDettaglioSummary.TypedItems.Descrizione
        End If
        ' "#,##0" rounds to a whole number with current-culture group separators, for example
        ' 1234567.8 becomes "1,234,568" in en-US.
        Me.txtBudget.Text = Me._dtrwViewDettaglioSummary.TypedItems.Budget_A.ToString("#,##0")
        Me.txtOrdini.Text = Me._dtrwViewDettaglioSummary.TypedItems.Ordini_B.ToString("#,##0")
        ' Each value is rounded and formatted, parsed back with CDbl, then subtracted. For
        ' example, 1234.6 and 200.2 become 1235 − 200, which is shown as "1035" with no group
        ' separator.
        Me.txtVariantiScorpori.Text = CStr(CDbl(Me._dtrwViewDettaglioSummary.TypedItems.Varianti_C.ToString("#,##0")) - CDbl(Me._dtrwViewDettaglioSummary.TypedItems.Scorpori_D.ToString("#,##0")))
        Me.txtCostiInterni.Text = Me._dtrwViewDettaglioSummary.TypedItems.CostiInterni_D1.ToString("#,##0")
        Me.txtDaOrdinare.Text = Me._dtrwViewDettaglioSummary.TypedItems.DaOrdinare_E.ToString("#,##0")
        Me.txtImprevisti.Text = Me._dtrwViewDettaglioSummary.TypedItems.Imprevisti_F.ToString("#,##0")
        ' Estimated final cost: with B=80000, C=5000, D=1000, D1=3000, E=4000 and F=1500, the
        ' result is "92,500".
        Me.txtCostoFinaleStimato.Text = (Me._dtrwViewDettaglioSummary.TypedItems.Ordini_B + Me._dtrwViewDettaglioSummary.TypedItems.Varianti_C - Me._dtrwViewDettaglioSummary.TypedItems.Scorpori_D + Me._dtrwViewDettaglioSummary.TypedItems.CostiInterni_D1 + Me._dtrwViewDettaglioSummary.TypedItems.DaOrdinare_E + Me._dtrwViewDettaglioSummary.TypedItems.Imprevisti_F).ToString("#,##0")
        ' A null current SAL shows 0, and the amount left to finish is then the full estimated
        ' cost.
        If Not Me._dtrwViewDettaglioSummary.IsNull.SALAttuale_I() Then
            Me.txtCPEmessi.Text = Me._dtrwViewDettaglioSummary.TypedItems.SALAttuale_I.ToString("#,##0")
            Me.txtProduzioneAFinire.Text = (Me._dtrwViewDettaglioSummary.TypedItems.Ordini_B + Me._dtrwViewDettaglioSummary.TypedItems.Varianti_C - Me._dtrwViewDettaglioSummary.TypedItems.Scorpori_D + Me._dtrwViewDettaglioSummary.TypedItems.CostiInterni_D1 + Me._dtrwViewDettaglioSummary.TypedItems.DaOrdinare_E + Me._dtrwViewDettaglioSummary.TypedItems.Imprevisti_F - Me._dtrwViewDettaglioSummary.TypedItems.SALAttuale_I).ToString("#,##0")
        Else
            Me.txtCPEmessi.Text = 0.ToString("#,##0")
            Me.txtProduzioneAFinire.Text = (Me._dtrwViewDettaglioSummary.TypedItems.Ordini_B + Me._dtrwViewDettaglioSummary.TypedItems.Varianti_C - Me._dtrwViewDettaglioSummary.TypedItems.Scorpori_D + Me._dtrwViewDettaglioSummary.TypedItems.CostiInterni_D1 + Me._dtrwViewDettaglioSummary.TypedItems.DaOrdinare_E + Me._dtrwViewDettaglioSummary.TypedItems.Imprevisti_F).ToString("#,##0")
        End If
        If Not Me._dtrwViewDettaglioSummary.IsNull.BCWPPR_I() Then
            Me.txtBCWP.Text = Me._dtrwViewDettaglioSummary.TypedItems.BCWPPR_I.ToString("#,##0")
        Else
            Me.txtBCWP.Text = 0.ToString("#,##0")
        End If
        ' Budget minus estimated cost: with A=100000 and the estimate above, the result is
        ' "7,500"; it is negative when the estimate is over budget.
        Me.txtScartoSulPreventivo.Text = (Me._dtrwViewDettaglioSummary.TypedItems.Budget_A - (Me._dtrwViewDettaglioSummary.TypedItems.Ordini_B + Me._dtrwViewDettaglioSummary.TypedItems.Varianti_C - Me._dtrwViewDettaglioSummary.TypedItems.Scorpori_D + Me._dtrwViewDettaglioSummary.TypedItems.CostiInterni_D1 + Me._dtrwViewDettaglioSummary.TypedItems.DaOrdinare_E + Me._dtrwViewDettaglioSummary.TypedItems.Imprevisti_F)).ToString("#,##0")
    End Sub
#End Region
End Class
