<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ProgettoTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MacroOrdineTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ViewReportCertificatoTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CertificatoTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ItemTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Subitem1TableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Subitem2TableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.vwrVisualizzatoreReport = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.OrdineTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgettoTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MacroOrdineTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewReportCertificatoTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CertificatoTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Subitem1TableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Subitem2TableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrdineTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BindingSource
        '
        Me.BindingSource.DataSource = GetType(TorreNex.Data.OrdineDataSet)
        Me.BindingSource.Position = 0
        '
        'ProgettoTableBindingSource
        '
        Me.ProgettoTableBindingSource.DataSource = GetType(TorreNex.Data.ProgettoTable)
        '
        'MacroOrdineTableBindingSource
        '
        Me.MacroOrdineTableBindingSource.DataSource = GetType(TorreNex.Data.MacroOrdineTable)
        '
        'ViewReportCertificatoTableBindingSource
        '
        Me.ViewReportCertificatoTableBindingSource.AllowNew = True
        Me.ViewReportCertificatoTableBindingSource.DataSource = GetType(TorreNex.Data.ViewReportCertificatoTable)
        '
        'CertificatoTableBindingSource
        '
        Me.CertificatoTableBindingSource.DataSource = GetType(TorreNex.Data.CertificatoTable)
        '
        'ItemTableBindingSource
        '
        Me.ItemTableBindingSource.DataSource = GetType(TorreNex.Data.ProgettoDataSet)
        Me.ItemTableBindingSource.Position = 0
        Me.ItemTableBindingSource.Sort = ""
        '
        'Subitem1TableBindingSource
        '
        Me.Subitem1TableBindingSource.DataSource = GetType(TorreNex.Data.ProgettoDataSet)
        Me.Subitem1TableBindingSource.Position = 0
        Me.Subitem1TableBindingSource.Sort = ""
        '
        'Subitem2TableBindingSource
        '
        Me.Subitem2TableBindingSource.DataSource = GetType(TorreNex.Data.ProgettoDataSet)
        Me.Subitem2TableBindingSource.Position = 0
        Me.Subitem2TableBindingSource.Sort = ""
        '
        'vwrVisualizzatoreReport
        '
        Me.vwrVisualizzatoreReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwrVisualizzatoreReport.Location = New System.Drawing.Point(0, 0)
        Me.vwrVisualizzatoreReport.Name = "vwrVisualizzatoreReport"
        Me.vwrVisualizzatoreReport.Size = New System.Drawing.Size(584, 464)
        Me.vwrVisualizzatoreReport.TabIndex = 0
        '
        'OrdineTableBindingSource
        '
        Me.OrdineTableBindingSource.DataSource = GetType(TorreNex.Data.MacroOrdineTable)
        '
        'ReportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 464)
        Me.Controls.Add(Me.vwrVisualizzatoreReport)
        Me.Name = "ReportForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ReportForm"
        CType(Me.BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgettoTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MacroOrdineTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewReportCertificatoTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CertificatoTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Subitem1TableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Subitem2TableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrdineTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgettoTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MacroOrdineTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ViewReportCertificatoTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CertificatoTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ItemTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Subitem1TableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Subitem2TableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents vwrVisualizzatoreReport As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents OrdineTableBindingSource As System.Windows.Forms.BindingSource
End Class
