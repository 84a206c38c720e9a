''' <summary>
''' Pop-up that edits the contingency (amount and note) of one activity or sub-activity. The row
''' controls open it at a screen position just under the row, and on OK write Valore and Note back
''' into their dataset.
''' </summary>
Public Class ModificaImprevistoForm
    Private _Top As Integer
    Private _Left As Integer

    ''' <summary>
    ''' Top and Left are screen coordinates; the form is moved there when it loads.
    ''' </summary>
    Public Sub New(ByVal Valore As Double, ByVal Note As String, ByVal Top As Integer, ByVal Left As Integer)
        InitializeComponent()

        txtValore.Text = Valore.ToString("#,##0.00")
        txtNote.Text = Note
        _Top = Top
        _Left = Left
    End Sub

    Private Sub ModificaImprevistoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = _Top
        Me.Left = _Left
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A blank amount means no contingency (0); any other text must be a number, or the dialog
        ' stays open.
        If txtValore.Text.Trim = "" OrElse IsNumeric(txtValore.Text) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Beep()
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The amount typed, read with the current culture; blank gives 0.
    ''' </summary>
    Public ReadOnly Property Valore() As Double
        Get
            If txtValore.Text.Trim = "" Then Return 0
            Return CType(txtValore.Text, Double)
        End Get
    End Property

    Public ReadOnly Property Note() As String
        Get
            Return txtNote.Text
        End Get
    End Property
End Class
