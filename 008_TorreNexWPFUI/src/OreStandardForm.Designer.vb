<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OreStandardForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OreStandardForm))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnOK = New System.Windows.Forms.ToolStripButton
        Me.btnAnnulla = New System.Windows.Forms.ToolStripButton
        Me.lblMacroAttivita = New System.Windows.Forms.Label
        Me.lblAttivita = New System.Windows.Forms.Label
        Me.lblSubAttivita = New System.Windows.Forms.Label
        Me.txtMacroAttivita = New System.Windows.Forms.TextBox
        Me.txtAttivita = New System.Windows.Forms.TextBox
        Me.txtSubAttivita = New System.Windows.Forms.TextBox
        Me.txtBudget = New System.Windows.Forms.TextBox
        Me.lblBudget = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtK = New System.Windows.Forms.TextBox
        Me.lblK = New System.Windows.Forms.Label
        Me.txtCosto = New System.Windows.Forms.TextBox
        Me.lblCosto = New System.Windows.Forms.Label
        Me.txtMOD = New System.Windows.Forms.TextBox
        Me.lblMOD = New System.Windows.Forms.Label
        Me.txtCUMOD = New System.Windows.Forms.TextBox
        Me.lblCUMOD = New System.Windows.Forms.Label
        Me.txtOS = New System.Windows.Forms.TextBox
        Me.lblOS = New System.Windows.Forms.Label
        Me.rdoStandard = New System.Windows.Forms.RadioButton
        Me.rdoCustom = New System.Windows.Forms.RadioButton
        Me.txtUtileLordoPercentuale = New System.Windows.Forms.TextBox
        Me.lblUtileLordoPercentuale = New System.Windows.Forms.Label
        Me.txtCostiIndirettiPercentuale = New System.Windows.Forms.TextBox
        Me.lblCostoIndirettoPercentuale = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOK, Me.btnAnnulla})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(284, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnOK
        '
        Me.btnOK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(23, 22)
        Me.btnOK.Text = "Salva e chiudi"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(23, 22)
        Me.btnAnnulla.Text = "Chiudi senza salvare"
        '
        'lblMacroAttivita
        '
        Me.lblMacroAttivita.AutoSize = True
        Me.lblMacroAttivita.Location = New System.Drawing.Point(7, 36)
        Me.lblMacroAttivita.Name = "lblMacroAttivita"
        Me.lblMacroAttivita.Size = New System.Drawing.Size(74, 13)
        Me.lblMacroAttivita.TabIndex = 1
        Me.lblMacroAttivita.Text = "Macro attività:"
        '
        'lblAttivita
        '
        Me.lblAttivita.AutoSize = True
        Me.lblAttivita.Location = New System.Drawing.Point(7, 62)
        Me.lblAttivita.Name = "lblAttivita"
        Me.lblAttivita.Size = New System.Drawing.Size(42, 13)
        Me.lblAttivita.TabIndex = 3
        Me.lblAttivita.Text = "Attività:"
        '
        'lblSubAttivita
        '
        Me.lblSubAttivita.AutoSize = True
        Me.lblSubAttivita.Location = New System.Drawing.Point(7, 88)
        Me.lblSubAttivita.Name = "lblSubAttivita"
        Me.lblSubAttivita.Size = New System.Drawing.Size(63, 13)
        Me.lblSubAttivita.TabIndex = 5
        Me.lblSubAttivita.Text = "Sub-attività:"
        '
        'txtMacroAttivita
        '
        Me.txtMacroAttivita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMacroAttivita.Location = New System.Drawing.Point(94, 33)
        Me.txtMacroAttivita.Name = "txtMacroAttivita"
        Me.txtMacroAttivita.ReadOnly = True
        Me.txtMacroAttivita.Size = New System.Drawing.Size(182, 20)
        Me.txtMacroAttivita.TabIndex = 2
        '
        'txtAttivita
        '
        Me.txtAttivita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAttivita.Location = New System.Drawing.Point(94, 59)
        Me.txtAttivita.Name = "txtAttivita"
        Me.txtAttivita.ReadOnly = True
        Me.txtAttivita.Size = New System.Drawing.Size(182, 20)
        Me.txtAttivita.TabIndex = 4
        '
        'txtSubAttivita
        '
        Me.txtSubAttivita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSubAttivita.Location = New System.Drawing.Point(94, 85)
        Me.txtSubAttivita.Name = "txtSubAttivita"
        Me.txtSubAttivita.ReadOnly = True
        Me.txtSubAttivita.Size = New System.Drawing.Size(182, 20)
        Me.txtSubAttivita.TabIndex = 6
        '
        'txtBudget
        '
        Me.txtBudget.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBudget.Location = New System.Drawing.Point(95, 148)
        Me.txtBudget.Name = "txtBudget"
        Me.txtBudget.ReadOnly = True
        Me.txtBudget.Size = New System.Drawing.Size(182, 20)
        Me.txtBudget.TabIndex = 10
        Me.txtBudget.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBudget
        '
        Me.lblBudget.AutoSize = True
        Me.lblBudget.Location = New System.Drawing.Point(8, 151)
        Me.lblBudget.Name = "lblBudget"
        Me.lblBudget.Size = New System.Drawing.Size(44, 13)
        Me.lblBudget.TabIndex = 9
        Me.lblBudget.Text = "Budget:"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(9, 115)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(267, 1)
        Me.Label14.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Gray
        Me.Label13.Location = New System.Drawing.Point(9, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(267, 1)
        Me.Label13.TabIndex = 7
        '
        'txtK
        '
        Me.txtK.BackColor = System.Drawing.SystemColors.Control
        Me.txtK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK.Location = New System.Drawing.Point(95, 227)
        Me.txtK.Name = "txtK"
        Me.txtK.ReadOnly = True
        Me.txtK.Size = New System.Drawing.Size(182, 20)
        Me.txtK.TabIndex = 16
        Me.txtK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblK
        '
        Me.lblK.AutoSize = True
        Me.lblK.Location = New System.Drawing.Point(9, 230)
        Me.lblK.Name = "lblK"
        Me.lblK.Size = New System.Drawing.Size(17, 13)
        Me.lblK.TabIndex = 15
        Me.lblK.Text = "K:"
        '
        'txtCosto
        '
        Me.txtCosto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCosto.Location = New System.Drawing.Point(95, 253)
        Me.txtCosto.Name = "txtCosto"
        Me.txtCosto.ReadOnly = True
        Me.txtCosto.Size = New System.Drawing.Size(182, 20)
        Me.txtCosto.TabIndex = 18
        Me.txtCosto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCosto
        '
        Me.lblCosto.AutoSize = True
        Me.lblCosto.Location = New System.Drawing.Point(8, 256)
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.Size = New System.Drawing.Size(37, 13)
        Me.lblCosto.TabIndex = 17
        Me.lblCosto.Text = "Costo:"
        '
        'txtMOD
        '
        Me.txtMOD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMOD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMOD.Location = New System.Drawing.Point(94, 279)
        Me.txtMOD.Name = "txtMOD"
        Me.txtMOD.Size = New System.Drawing.Size(182, 20)
        Me.txtMOD.TabIndex = 20
        Me.txtMOD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMOD
        '
        Me.lblMOD.AutoSize = True
        Me.lblMOD.Location = New System.Drawing.Point(7, 282)
        Me.lblMOD.Name = "lblMOD"
        Me.lblMOD.Size = New System.Drawing.Size(40, 13)
        Me.lblMOD.TabIndex = 19
        Me.lblMOD.Text = "MOD%"
        '
        'txtCUMOD
        '
        Me.txtCUMOD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCUMOD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCUMOD.Location = New System.Drawing.Point(95, 305)
        Me.txtCUMOD.Name = "txtCUMOD"
        Me.txtCUMOD.Size = New System.Drawing.Size(182, 20)
        Me.txtCUMOD.TabIndex = 22
        Me.txtCUMOD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCUMOD
        '
        Me.lblCUMOD.AutoSize = True
        Me.lblCUMOD.Location = New System.Drawing.Point(8, 308)
        Me.lblCUMOD.Name = "lblCUMOD"
        Me.lblCUMOD.Size = New System.Drawing.Size(62, 13)
        Me.lblCUMOD.TabIndex = 21
        Me.lblCUMOD.Text = "C. U. MOD:"
        '
        'txtOS
        '
        Me.txtOS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOS.Location = New System.Drawing.Point(94, 331)
        Me.txtOS.Name = "txtOS"
        Me.txtOS.ReadOnly = True
        Me.txtOS.Size = New System.Drawing.Size(182, 20)
        Me.txtOS.TabIndex = 24
        Me.txtOS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOS
        '
        Me.lblOS.AutoSize = True
        Me.lblOS.Location = New System.Drawing.Point(7, 334)
        Me.lblOS.Name = "lblOS"
        Me.lblOS.Size = New System.Drawing.Size(25, 13)
        Me.lblOS.TabIndex = 23
        Me.lblOS.Text = "OS:"
        '
        'rdoStandard
        '
        Me.rdoStandard.AutoSize = True
        Me.rdoStandard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdoStandard.Location = New System.Drawing.Point(10, 123)
        Me.rdoStandard.Name = "rdoStandard"
        Me.rdoStandard.Size = New System.Drawing.Size(136, 17)
        Me.rdoStandard.TabIndex = 7
        Me.rdoStandard.TabStop = True
        Me.rdoStandard.Text = "Valori standard progetto"
        Me.rdoStandard.UseVisualStyleBackColor = True
        '
        'rdoCustom
        '
        Me.rdoCustom.AutoSize = True
        Me.rdoCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdoCustom.Location = New System.Drawing.Point(156, 123)
        Me.rdoCustom.Name = "rdoCustom"
        Me.rdoCustom.Size = New System.Drawing.Size(116, 17)
        Me.rdoCustom.TabIndex = 8
        Me.rdoCustom.TabStop = True
        Me.rdoCustom.Text = "Valori personalizzati"
        Me.rdoCustom.UseVisualStyleBackColor = True
        '
        'txtUtileLordoPercentuale
        '
        Me.txtUtileLordoPercentuale.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtUtileLordoPercentuale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUtileLordoPercentuale.Location = New System.Drawing.Point(94, 174)
        Me.txtUtileLordoPercentuale.Name = "txtUtileLordoPercentuale"
        Me.txtUtileLordoPercentuale.Size = New System.Drawing.Size(182, 20)
        Me.txtUtileLordoPercentuale.TabIndex = 12
        Me.txtUtileLordoPercentuale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUtileLordoPercentuale
        '
        Me.lblUtileLordoPercentuale.AutoSize = True
        Me.lblUtileLordoPercentuale.Location = New System.Drawing.Point(7, 177)
        Me.lblUtileLordoPercentuale.Name = "lblUtileLordoPercentuale"
        Me.lblUtileLordoPercentuale.Size = New System.Drawing.Size(68, 13)
        Me.lblUtileLordoPercentuale.TabIndex = 11
        Me.lblUtileLordoPercentuale.Text = "Utile lordo %:"
        '
        'txtCostiIndirettiPercentuale
        '
        Me.txtCostiIndirettiPercentuale.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCostiIndirettiPercentuale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCostiIndirettiPercentuale.Location = New System.Drawing.Point(94, 200)
        Me.txtCostiIndirettiPercentuale.Name = "txtCostiIndirettiPercentuale"
        Me.txtCostiIndirettiPercentuale.Size = New System.Drawing.Size(182, 20)
        Me.txtCostiIndirettiPercentuale.TabIndex = 14
        Me.txtCostiIndirettiPercentuale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCostoIndirettoPercentuale
        '
        Me.lblCostoIndirettoPercentuale.AutoSize = True
        Me.lblCostoIndirettoPercentuale.Location = New System.Drawing.Point(7, 203)
        Me.lblCostoIndirettoPercentuale.Name = "lblCostoIndirettoPercentuale"
        Me.lblCostoIndirettoPercentuale.Size = New System.Drawing.Size(88, 13)
        Me.lblCostoIndirettoPercentuale.TabIndex = 13
        Me.lblCostoIndirettoPercentuale.Text = "Costo indiretto %:"
        '
        'OreStandardForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 358)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtCostiIndirettiPercentuale)
        Me.Controls.Add(Me.lblCostoIndirettoPercentuale)
        Me.Controls.Add(Me.txtUtileLordoPercentuale)
        Me.Controls.Add(Me.lblUtileLordoPercentuale)
        Me.Controls.Add(Me.rdoCustom)
        Me.Controls.Add(Me.rdoStandard)
        Me.Controls.Add(Me.txtOS)
        Me.Controls.Add(Me.lblOS)
        Me.Controls.Add(Me.txtCUMOD)
        Me.Controls.Add(Me.lblCUMOD)
        Me.Controls.Add(Me.txtMOD)
        Me.Controls.Add(Me.lblMOD)
        Me.Controls.Add(Me.txtCosto)
        Me.Controls.Add(Me.lblCosto)
        Me.Controls.Add(Me.txtK)
        Me.Controls.Add(Me.lblK)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtBudget)
        Me.Controls.Add(Me.lblBudget)
        Me.Controls.Add(Me.txtSubAttivita)
        Me.Controls.Add(Me.txtAttivita)
        Me.Controls.Add(Me.txtMacroAttivita)
        Me.Controls.Add(Me.lblSubAttivita)
        Me.Controls.Add(Me.lblAttivita)
        Me.Controls.Add(Me.lblMacroAttivita)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "OreStandardForm"
        Me.ShowInTaskbar = False
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAnnulla As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblMacroAttivita As System.Windows.Forms.Label
    Friend WithEvents lblAttivita As System.Windows.Forms.Label
    Friend WithEvents lblSubAttivita As System.Windows.Forms.Label
    Friend WithEvents txtMacroAttivita As System.Windows.Forms.TextBox
    Friend WithEvents txtAttivita As System.Windows.Forms.TextBox
    Friend WithEvents txtSubAttivita As System.Windows.Forms.TextBox
    Friend WithEvents txtBudget As System.Windows.Forms.TextBox
    Friend WithEvents lblBudget As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtK As System.Windows.Forms.TextBox
    Friend WithEvents lblK As System.Windows.Forms.Label
    Friend WithEvents txtCosto As System.Windows.Forms.TextBox
    Friend WithEvents lblCosto As System.Windows.Forms.Label
    Friend WithEvents txtMOD As System.Windows.Forms.TextBox
    Friend WithEvents lblMOD As System.Windows.Forms.Label
    Friend WithEvents txtCUMOD As System.Windows.Forms.TextBox
    Friend WithEvents lblCUMOD As System.Windows.Forms.Label
    Friend WithEvents txtOS As System.Windows.Forms.TextBox
    Friend WithEvents lblOS As System.Windows.Forms.Label
    Friend WithEvents rdoStandard As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCustom As System.Windows.Forms.RadioButton
    Friend WithEvents txtUtileLordoPercentuale As System.Windows.Forms.TextBox
    Friend WithEvents lblUtileLordoPercentuale As System.Windows.Forms.Label
    Friend WithEvents txtCostiIndirettiPercentuale As System.Windows.Forms.TextBox
    Friend WithEvents lblCostoIndirettoPercentuale As System.Windows.Forms.Label

End Class
