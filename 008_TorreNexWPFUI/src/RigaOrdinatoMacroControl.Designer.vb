<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RigaOrdinatoMacroControl
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblDettaglio = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlOrdine = New System.Windows.Forms.Panel()
        Me.txtOrdine = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlDescrizione = New System.Windows.Forms.Panel()
        Me.txtDescrizione = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBudget = New System.Windows.Forms.Panel()
        Me.txtBudget = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlOrdinato = New System.Windows.Forms.Panel()
        Me.txtOrdinato = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlVarianti = New System.Windows.Forms.Panel()
        Me.txtVarianti = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlScorpori = New System.Windows.Forms.Panel()
        Me.txtScorpori = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlCodice = New System.Windows.Forms.Panel()
        Me.pnlCodiceCliente = New System.Windows.Forms.Panel()
        Me.txtCodice = New System.Windows.Forms.TextBox()
        Me.txtCodiceCliente = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlOrdine.SuspendLayout()
        Me.pnlDescrizione.SuspendLayout()
        Me.pnlBudget.SuspendLayout()
        Me.pnlOrdinato.SuspendLayout()
        Me.pnlVarianti.SuspendLayout()
        Me.pnlScorpori.SuspendLayout()
        Me.pnlCodice.SuspendLayout()
        Me.pnlCodiceCliente.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 9
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 228.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 71.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlOrdine, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDescrizione, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBudget, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlOrdinato, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlVarianti, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlScorpori, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlCodice, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlCodiceCliente, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(859, 20)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblDettaglio)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(787, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(72, 20)
        Me.Panel1.TabIndex = 9
        '
        'lblDettaglio
        '
        Me.lblDettaglio.BackColor = System.Drawing.Color.Silver
        Me.lblDettaglio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDettaglio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDettaglio.Location = New System.Drawing.Point(1, 0)
        Me.lblDettaglio.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDettaglio.Name = "lblDettaglio"
        Me.lblDettaglio.Size = New System.Drawing.Size(70, 19)
        Me.lblDettaglio.TabIndex = 16
        Me.lblDettaglio.Text = "Dettagli"
        Me.lblDettaglio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.DimGray
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label9.Location = New System.Drawing.Point(71, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(1, 19)
        Me.Label9.TabIndex = 129
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.DimGray
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label8.Location = New System.Drawing.Point(1, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 1)
        Me.Label8.TabIndex = 128
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.DimGray
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1, 20)
        Me.Label4.TabIndex = 127
        '
        'pnlOrdine
        '
        Me.pnlOrdine.BackColor = System.Drawing.Color.Silver
        Me.pnlOrdine.Controls.Add(Me.txtOrdine)
        Me.pnlOrdine.Controls.Add(Me.Label13)
        Me.pnlOrdine.Controls.Add(Me.Label12)
        Me.pnlOrdine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOrdine.Location = New System.Drawing.Point(0, 0)
        Me.pnlOrdine.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlOrdine.Name = "pnlOrdine"
        Me.pnlOrdine.Size = New System.Drawing.Size(21, 20)
        Me.pnlOrdine.TabIndex = 0
        '
        'txtOrdine
        '
        Me.txtOrdine.BackColor = System.Drawing.Color.Silver
        Me.txtOrdine.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOrdine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOrdine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrdine.Location = New System.Drawing.Point(1, 0)
        Me.txtOrdine.Name = "txtOrdine"
        Me.txtOrdine.ReadOnly = True
        Me.txtOrdine.Size = New System.Drawing.Size(20, 14)
        Me.txtOrdine.TabIndex = 1
        Me.txtOrdine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.DimGray
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label13.Location = New System.Drawing.Point(1, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 1)
        Me.Label13.TabIndex = 128
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.DimGray
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(1, 20)
        Me.Label12.TabIndex = 127
        '
        'pnlDescrizione
        '
        Me.pnlDescrizione.BackColor = System.Drawing.Color.Silver
        Me.pnlDescrizione.Controls.Add(Me.txtDescrizione)
        Me.pnlDescrizione.Controls.Add(Me.Label5)
        Me.pnlDescrizione.Controls.Add(Me.Label1)
        Me.pnlDescrizione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDescrizione.Location = New System.Drawing.Point(131, 0)
        Me.pnlDescrizione.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDescrizione.Name = "pnlDescrizione"
        Me.pnlDescrizione.Size = New System.Drawing.Size(228, 20)
        Me.pnlDescrizione.TabIndex = 6
        '
        'txtDescrizione
        '
        Me.txtDescrizione.BackColor = System.Drawing.Color.Silver
        Me.txtDescrizione.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDescrizione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescrizione.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrizione.Location = New System.Drawing.Point(1, 0)
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.ReadOnly = True
        Me.txtDescrizione.Size = New System.Drawing.Size(227, 14)
        Me.txtDescrizione.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.DimGray
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Location = New System.Drawing.Point(1, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(227, 1)
        Me.Label5.TabIndex = 128
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DimGray
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1, 20)
        Me.Label1.TabIndex = 127
        '
        'pnlBudget
        '
        Me.pnlBudget.BackColor = System.Drawing.Color.Silver
        Me.pnlBudget.Controls.Add(Me.txtBudget)
        Me.pnlBudget.Controls.Add(Me.Label6)
        Me.pnlBudget.Controls.Add(Me.Label2)
        Me.pnlBudget.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBudget.Location = New System.Drawing.Point(359, 0)
        Me.pnlBudget.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBudget.Name = "pnlBudget"
        Me.pnlBudget.Size = New System.Drawing.Size(107, 20)
        Me.pnlBudget.TabIndex = 8
        '
        'txtBudget
        '
        Me.txtBudget.BackColor = System.Drawing.Color.Silver
        Me.txtBudget.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBudget.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBudget.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBudget.Location = New System.Drawing.Point(1, 0)
        Me.txtBudget.Name = "txtBudget"
        Me.txtBudget.ReadOnly = True
        Me.txtBudget.Size = New System.Drawing.Size(106, 14)
        Me.txtBudget.TabIndex = 9
        Me.txtBudget.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.DimGray
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label6.Location = New System.Drawing.Point(1, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 1)
        Me.Label6.TabIndex = 128
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.DimGray
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1, 20)
        Me.Label2.TabIndex = 127
        '
        'pnlOrdinato
        '
        Me.pnlOrdinato.Controls.Add(Me.txtOrdinato)
        Me.pnlOrdinato.Controls.Add(Me.Label7)
        Me.pnlOrdinato.Controls.Add(Me.Label3)
        Me.pnlOrdinato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOrdinato.Location = New System.Drawing.Point(466, 0)
        Me.pnlOrdinato.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlOrdinato.Name = "pnlOrdinato"
        Me.pnlOrdinato.Size = New System.Drawing.Size(107, 20)
        Me.pnlOrdinato.TabIndex = 10
        '
        'txtOrdinato
        '
        Me.txtOrdinato.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrdinato.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOrdinato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOrdinato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrdinato.Location = New System.Drawing.Point(1, 0)
        Me.txtOrdinato.Name = "txtOrdinato"
        Me.txtOrdinato.ReadOnly = True
        Me.txtOrdinato.Size = New System.Drawing.Size(106, 14)
        Me.txtOrdinato.TabIndex = 11
        Me.txtOrdinato.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.DimGray
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label7.Location = New System.Drawing.Point(1, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 1)
        Me.Label7.TabIndex = 128
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.DimGray
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(1, 20)
        Me.Label3.TabIndex = 127
        '
        'pnlVarianti
        '
        Me.pnlVarianti.Controls.Add(Me.txtVarianti)
        Me.pnlVarianti.Controls.Add(Me.Label14)
        Me.pnlVarianti.Controls.Add(Me.Label10)
        Me.pnlVarianti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVarianti.Location = New System.Drawing.Point(573, 0)
        Me.pnlVarianti.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlVarianti.Name = "pnlVarianti"
        Me.pnlVarianti.Size = New System.Drawing.Size(107, 20)
        Me.pnlVarianti.TabIndex = 12
        '
        'txtVarianti
        '
        Me.txtVarianti.BackColor = System.Drawing.SystemColors.Window
        Me.txtVarianti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVarianti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVarianti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVarianti.Location = New System.Drawing.Point(1, 0)
        Me.txtVarianti.Name = "txtVarianti"
        Me.txtVarianti.ReadOnly = True
        Me.txtVarianti.Size = New System.Drawing.Size(106, 14)
        Me.txtVarianti.TabIndex = 13
        Me.txtVarianti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.DimGray
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label14.Location = New System.Drawing.Point(1, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 1)
        Me.Label14.TabIndex = 129
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.DimGray
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1, 20)
        Me.Label10.TabIndex = 128
        '
        'pnlScorpori
        '
        Me.pnlScorpori.Controls.Add(Me.txtScorpori)
        Me.pnlScorpori.Controls.Add(Me.Label15)
        Me.pnlScorpori.Controls.Add(Me.Label11)
        Me.pnlScorpori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlScorpori.Location = New System.Drawing.Point(680, 0)
        Me.pnlScorpori.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScorpori.Name = "pnlScorpori"
        Me.pnlScorpori.Size = New System.Drawing.Size(107, 20)
        Me.pnlScorpori.TabIndex = 14
        '
        'txtScorpori
        '
        Me.txtScorpori.BackColor = System.Drawing.SystemColors.Window
        Me.txtScorpori.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtScorpori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScorpori.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScorpori.Location = New System.Drawing.Point(1, 0)
        Me.txtScorpori.Name = "txtScorpori"
        Me.txtScorpori.ReadOnly = True
        Me.txtScorpori.Size = New System.Drawing.Size(106, 14)
        Me.txtScorpori.TabIndex = 15
        Me.txtScorpori.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.DimGray
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label15.Location = New System.Drawing.Point(1, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(106, 1)
        Me.Label15.TabIndex = 129
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.DimGray
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(1, 20)
        Me.Label11.TabIndex = 128
        '
        'pnlCodice
        '
        Me.pnlCodice.BackColor = System.Drawing.Color.Silver
        Me.pnlCodice.Controls.Add(Me.Label16)
        Me.pnlCodice.Controls.Add(Me.Label17)
        Me.pnlCodice.Controls.Add(Me.txtCodice)
        Me.pnlCodice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCodice.Location = New System.Drawing.Point(21, 0)
        Me.pnlCodice.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCodice.Name = "pnlCodice"
        Me.pnlCodice.Size = New System.Drawing.Size(55, 20)
        Me.pnlCodice.TabIndex = 2
        '
        'pnlCodiceCliente
        '
        Me.pnlCodiceCliente.BackColor = System.Drawing.Color.Silver
        Me.pnlCodiceCliente.Controls.Add(Me.Label18)
        Me.pnlCodiceCliente.Controls.Add(Me.Label19)
        Me.pnlCodiceCliente.Controls.Add(Me.txtCodiceCliente)
        Me.pnlCodiceCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCodiceCliente.Location = New System.Drawing.Point(76, 0)
        Me.pnlCodiceCliente.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCodiceCliente.Name = "pnlCodiceCliente"
        Me.pnlCodiceCliente.Size = New System.Drawing.Size(55, 20)
        Me.pnlCodiceCliente.TabIndex = 4
        '
        'txtCodice
        '
        Me.txtCodice.BackColor = System.Drawing.Color.Silver
        Me.txtCodice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCodice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCodice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodice.Location = New System.Drawing.Point(0, 0)
        Me.txtCodice.Name = "txtCodice"
        Me.txtCodice.ReadOnly = True
        Me.txtCodice.Size = New System.Drawing.Size(55, 14)
        Me.txtCodice.TabIndex = 3
        Me.txtCodice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCodiceCliente
        '
        Me.txtCodiceCliente.BackColor = System.Drawing.Color.Silver
        Me.txtCodiceCliente.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCodiceCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCodiceCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodiceCliente.Location = New System.Drawing.Point(0, 0)
        Me.txtCodiceCliente.Name = "txtCodiceCliente"
        Me.txtCodiceCliente.ReadOnly = True
        Me.txtCodiceCliente.Size = New System.Drawing.Size(55, 14)
        Me.txtCodiceCliente.TabIndex = 5
        Me.txtCodiceCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.DimGray
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label16.Location = New System.Drawing.Point(1, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 1)
        Me.Label16.TabIndex = 130
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.DimGray
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(1, 20)
        Me.Label17.TabIndex = 129
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.DimGray
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label18.Location = New System.Drawing.Point(1, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 1)
        Me.Label18.TabIndex = 130
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.DimGray
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(1, 20)
        Me.Label19.TabIndex = 129
        '
        'RigaOrdinatoMacroControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "RigaOrdinatoMacroControl"
        Me.Size = New System.Drawing.Size(875, 20)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlOrdine.ResumeLayout(False)
        Me.pnlOrdine.PerformLayout()
        Me.pnlDescrizione.ResumeLayout(False)
        Me.pnlDescrizione.PerformLayout()
        Me.pnlBudget.ResumeLayout(False)
        Me.pnlBudget.PerformLayout()
        Me.pnlOrdinato.ResumeLayout(False)
        Me.pnlOrdinato.PerformLayout()
        Me.pnlVarianti.ResumeLayout(False)
        Me.pnlVarianti.PerformLayout()
        Me.pnlScorpori.ResumeLayout(False)
        Me.pnlScorpori.PerformLayout()
        Me.pnlCodice.ResumeLayout(False)
        Me.pnlCodice.PerformLayout()
        Me.pnlCodiceCliente.ResumeLayout(False)
        Me.pnlCodiceCliente.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDettaglio As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlOrdine As System.Windows.Forms.Panel
    Friend WithEvents txtOrdine As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pnlDescrizione As System.Windows.Forms.Panel
    Friend WithEvents txtDescrizione As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBudget As System.Windows.Forms.Panel
    Friend WithEvents txtBudget As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlOrdinato As System.Windows.Forms.Panel
    Friend WithEvents txtOrdinato As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlVarianti As System.Windows.Forms.Panel
    Friend WithEvents txtVarianti As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlScorpori As System.Windows.Forms.Panel
    Friend WithEvents txtScorpori As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlCodice As System.Windows.Forms.Panel
    Friend WithEvents pnlCodiceCliente As System.Windows.Forms.Panel
    Friend WithEvents txtCodice As System.Windows.Forms.TextBox
    Friend WithEvents txtCodiceCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label

End Class
