<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrdinatoLivello2Form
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OrdinatoLivello2Form))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnOK = New System.Windows.Forms.ToolStripButton()
        Me.btnAnnulla = New System.Windows.Forms.ToolStripButton()
        Me.pnlIntestazione = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlOrdine = New System.Windows.Forms.Panel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlDescrizione = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnlBudget = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnlOrdinato = New System.Windows.Forms.Panel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnlVarianti = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.pnlScorpori = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.pnlCodice = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlCodiceCliente = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.lblAttivita = New System.Windows.Forms.Label()
        Me.pnlRighe = New System.Windows.Forms.Panel()
        Me.pnlTotali = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtTotaleBudget = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtTotaleScorpori = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtTotaleOrdinato = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtTotaleVarianti = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlIntestazione.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlOrdine.SuspendLayout()
        Me.pnlDescrizione.SuspendLayout()
        Me.pnlBudget.SuspendLayout()
        Me.pnlOrdinato.SuspendLayout()
        Me.pnlVarianti.SuspendLayout()
        Me.pnlScorpori.SuspendLayout()
        Me.pnlCodice.SuspendLayout()
        Me.pnlCodiceCliente.SuspendLayout()
        Me.pnlTotali.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOK, Me.btnAnnulla})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(799, 25)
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
        'pnlIntestazione
        '
        Me.pnlIntestazione.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlIntestazione.Controls.Add(Me.lblTitolo)
        Me.pnlIntestazione.Controls.Add(Me.lblAttivita)
        Me.pnlIntestazione.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIntestazione.Location = New System.Drawing.Point(0, 25)
        Me.pnlIntestazione.Name = "pnlIntestazione"
        Me.pnlIntestazione.Size = New System.Drawing.Size(799, 66)
        Me.pnlIntestazione.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 10
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 228.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 108.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.pnlOrdine, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDescrizione, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlBudget, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlOrdinato, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlVarianti, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlScorpori, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlCodice, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlCodiceCliente, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 32)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(799, 34)
        Me.TableLayoutPanel1.TabIndex = 142
        '
        'pnlOrdine
        '
        Me.pnlOrdine.BackColor = System.Drawing.SystemColors.Window
        Me.pnlOrdine.Controls.Add(Me.Label37)
        Me.pnlOrdine.Controls.Add(Me.Label31)
        Me.pnlOrdine.Controls.Add(Me.Label19)
        Me.pnlOrdine.Controls.Add(Me.Label20)
        Me.pnlOrdine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOrdine.Location = New System.Drawing.Point(5, 0)
        Me.pnlOrdine.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlOrdine.Name = "pnlOrdine"
        Me.pnlOrdine.Size = New System.Drawing.Size(21, 34)
        Me.pnlOrdine.TabIndex = 1
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(1, 1)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(20, 32)
        Me.Label37.TabIndex = 132
        Me.Label37.Text = "Prog"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.DimGray
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label31.Location = New System.Drawing.Point(1, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(20, 1)
        Me.Label31.TabIndex = 131
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.DimGray
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label19.Location = New System.Drawing.Point(1, 33)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(20, 1)
        Me.Label19.TabIndex = 128
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.DimGray
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(1, 34)
        Me.Label20.TabIndex = 127
        '
        'pnlDescrizione
        '
        Me.pnlDescrizione.BackColor = System.Drawing.SystemColors.Window
        Me.pnlDescrizione.Controls.Add(Me.Label38)
        Me.pnlDescrizione.Controls.Add(Me.Label32)
        Me.pnlDescrizione.Controls.Add(Me.Label21)
        Me.pnlDescrizione.Controls.Add(Me.Label22)
        Me.pnlDescrizione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDescrizione.Location = New System.Drawing.Point(136, 0)
        Me.pnlDescrizione.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDescrizione.Name = "pnlDescrizione"
        Me.pnlDescrizione.Size = New System.Drawing.Size(228, 34)
        Me.pnlDescrizione.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(1, 1)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(227, 32)
        Me.Label38.TabIndex = 132
        Me.Label38.Text = "SUB-ATTIVITA'"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.DimGray
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label32.Location = New System.Drawing.Point(1, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(227, 1)
        Me.Label32.TabIndex = 131
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.DimGray
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label21.Location = New System.Drawing.Point(1, 33)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(227, 1)
        Me.Label21.TabIndex = 128
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.DimGray
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(1, 34)
        Me.Label22.TabIndex = 127
        '
        'pnlBudget
        '
        Me.pnlBudget.BackColor = System.Drawing.SystemColors.Window
        Me.pnlBudget.Controls.Add(Me.Label39)
        Me.pnlBudget.Controls.Add(Me.Label33)
        Me.pnlBudget.Controls.Add(Me.Label23)
        Me.pnlBudget.Controls.Add(Me.Label24)
        Me.pnlBudget.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBudget.Location = New System.Drawing.Point(364, 0)
        Me.pnlBudget.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBudget.Name = "pnlBudget"
        Me.pnlBudget.Size = New System.Drawing.Size(107, 34)
        Me.pnlBudget.TabIndex = 2
        '
        'Label39
        '
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.Label39.Location = New System.Drawing.Point(1, 1)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(106, 32)
        Me.Label39.TabIndex = 132
        Me.Label39.Text = "BCWS"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.DimGray
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label33.Location = New System.Drawing.Point(1, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(106, 1)
        Me.Label33.TabIndex = 131
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.DimGray
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label23.Location = New System.Drawing.Point(1, 33)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(106, 1)
        Me.Label23.TabIndex = 128
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.DimGray
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(1, 34)
        Me.Label24.TabIndex = 127
        '
        'pnlOrdinato
        '
        Me.pnlOrdinato.Controls.Add(Me.Label40)
        Me.pnlOrdinato.Controls.Add(Me.Label34)
        Me.pnlOrdinato.Controls.Add(Me.Label25)
        Me.pnlOrdinato.Controls.Add(Me.Label26)
        Me.pnlOrdinato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOrdinato.Location = New System.Drawing.Point(471, 0)
        Me.pnlOrdinato.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlOrdinato.Name = "pnlOrdinato"
        Me.pnlOrdinato.Size = New System.Drawing.Size(107, 34)
        Me.pnlOrdinato.TabIndex = 3
        '
        'Label40
        '
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.Label40.Location = New System.Drawing.Point(1, 1)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(106, 32)
        Me.Label40.TabIndex = 134
        Me.Label40.Text = "ORDINATO"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.DimGray
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label34.Location = New System.Drawing.Point(1, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(106, 1)
        Me.Label34.TabIndex = 131
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.DimGray
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label25.Location = New System.Drawing.Point(1, 33)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(106, 1)
        Me.Label25.TabIndex = 128
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.DimGray
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(0, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(1, 34)
        Me.Label26.TabIndex = 127
        '
        'pnlVarianti
        '
        Me.pnlVarianti.Controls.Add(Me.Label41)
        Me.pnlVarianti.Controls.Add(Me.Label35)
        Me.pnlVarianti.Controls.Add(Me.Label27)
        Me.pnlVarianti.Controls.Add(Me.Label28)
        Me.pnlVarianti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVarianti.Location = New System.Drawing.Point(578, 0)
        Me.pnlVarianti.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlVarianti.Name = "pnlVarianti"
        Me.pnlVarianti.Size = New System.Drawing.Size(107, 34)
        Me.pnlVarianti.TabIndex = 10
        '
        'Label41
        '
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.Label41.Location = New System.Drawing.Point(1, 1)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(106, 32)
        Me.Label41.TabIndex = 137
        Me.Label41.Text = "VARIANTI"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.DimGray
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label35.Location = New System.Drawing.Point(1, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(106, 1)
        Me.Label35.TabIndex = 131
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.DimGray
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label27.Location = New System.Drawing.Point(1, 33)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(106, 1)
        Me.Label27.TabIndex = 129
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.DimGray
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(1, 34)
        Me.Label28.TabIndex = 128
        '
        'pnlScorpori
        '
        Me.pnlScorpori.Controls.Add(Me.Label9)
        Me.pnlScorpori.Controls.Add(Me.Label42)
        Me.pnlScorpori.Controls.Add(Me.Label36)
        Me.pnlScorpori.Controls.Add(Me.Label29)
        Me.pnlScorpori.Controls.Add(Me.Label30)
        Me.pnlScorpori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlScorpori.Location = New System.Drawing.Point(685, 0)
        Me.pnlScorpori.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScorpori.Name = "pnlScorpori"
        Me.pnlScorpori.Size = New System.Drawing.Size(108, 34)
        Me.pnlScorpori.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.DimGray
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label9.Location = New System.Drawing.Point(107, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(1, 32)
        Me.Label9.TabIndex = 141
        '
        'Label42
        '
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.Label42.Location = New System.Drawing.Point(1, 1)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(107, 32)
        Me.Label42.TabIndex = 140
        Me.Label42.Text = "SCORPORI"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.DimGray
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label36.Location = New System.Drawing.Point(1, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(107, 1)
        Me.Label36.TabIndex = 131
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.DimGray
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label29.Location = New System.Drawing.Point(1, 33)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(107, 1)
        Me.Label29.TabIndex = 129
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.DimGray
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(0, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(1, 34)
        Me.Label30.TabIndex = 128
        '
        'pnlCodice
        '
        Me.pnlCodice.Controls.Add(Me.Label17)
        Me.pnlCodice.Controls.Add(Me.Label1)
        Me.pnlCodice.Controls.Add(Me.Label5)
        Me.pnlCodice.Controls.Add(Me.Label12)
        Me.pnlCodice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCodice.Location = New System.Drawing.Point(26, 0)
        Me.pnlCodice.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCodice.Name = "pnlCodice"
        Me.pnlCodice.Size = New System.Drawing.Size(55, 34)
        Me.pnlCodice.TabIndex = 12
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(1, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(54, 32)
        Me.Label17.TabIndex = 138
        Me.Label17.Text = "CODICE"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DimGray
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(1, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 1)
        Me.Label1.TabIndex = 134
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.DimGray
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Location = New System.Drawing.Point(1, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 1)
        Me.Label5.TabIndex = 133
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.DimGray
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(1, 34)
        Me.Label12.TabIndex = 132
        '
        'pnlCodiceCliente
        '
        Me.pnlCodiceCliente.Controls.Add(Me.Label18)
        Me.pnlCodiceCliente.Controls.Add(Me.Label13)
        Me.pnlCodiceCliente.Controls.Add(Me.Label15)
        Me.pnlCodiceCliente.Controls.Add(Me.Label16)
        Me.pnlCodiceCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCodiceCliente.Location = New System.Drawing.Point(81, 0)
        Me.pnlCodiceCliente.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCodiceCliente.Name = "pnlCodiceCliente"
        Me.pnlCodiceCliente.Size = New System.Drawing.Size(55, 34)
        Me.pnlCodiceCliente.TabIndex = 13
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(1, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 32)
        Me.Label18.TabIndex = 138
        Me.Label18.Text = "CODICE CLIENTE"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.DimGray
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Location = New System.Drawing.Point(1, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 1)
        Me.Label13.TabIndex = 134
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.DimGray
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label15.Location = New System.Drawing.Point(1, 33)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 1)
        Me.Label15.TabIndex = 133
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.DimGray
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(1, 34)
        Me.Label16.TabIndex = 132
        '
        'lblTitolo
        '
        Me.lblTitolo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitolo.Location = New System.Drawing.Point(78, 8)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(240, 14)
        Me.lblTitolo.TabIndex = 1
        Me.lblTitolo.Text = "ATTIVITA' 1"
        '
        'lblAttivita
        '
        Me.lblAttivita.AutoSize = True
        Me.lblAttivita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttivita.Location = New System.Drawing.Point(5, 9)
        Me.lblAttivita.Name = "lblAttivita"
        Me.lblAttivita.Size = New System.Drawing.Size(67, 13)
        Me.lblAttivita.TabIndex = 0
        Me.lblAttivita.Text = "ATTIVITA':"
        '
        'pnlRighe
        '
        Me.pnlRighe.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRighe.Location = New System.Drawing.Point(0, 91)
        Me.pnlRighe.Name = "pnlRighe"
        Me.pnlRighe.Size = New System.Drawing.Size(799, 370)
        Me.pnlRighe.TabIndex = 2
        '
        'pnlTotali
        '
        Me.pnlTotali.Controls.Add(Me.TableLayoutPanel2)
        Me.pnlTotali.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTotali.Location = New System.Drawing.Point(0, 461)
        Me.pnlTotali.Name = "pnlTotali"
        Me.pnlTotali.Size = New System.Drawing.Size(799, 51)
        Me.pnlTotali.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 10
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 228.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 108.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel5, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel6, 7, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(799, 20)
        Me.TableLayoutPanel2.TabIndex = 12
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.Controls.Add(Me.txtTotaleBudget)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(364, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(107, 20)
        Me.Panel3.TabIndex = 2
        '
        'txtTotaleBudget
        '
        Me.txtTotaleBudget.BackColor = System.Drawing.Color.Silver
        Me.txtTotaleBudget.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotaleBudget.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotaleBudget.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotaleBudget.Location = New System.Drawing.Point(1, 0)
        Me.txtTotaleBudget.Name = "txtTotaleBudget"
        Me.txtTotaleBudget.ReadOnly = True
        Me.txtTotaleBudget.Size = New System.Drawing.Size(106, 14)
        Me.txtTotaleBudget.TabIndex = 6
        Me.txtTotaleBudget.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtTotaleScorpori)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(685, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(108, 20)
        Me.Panel4.TabIndex = 3
        '
        'txtTotaleScorpori
        '
        Me.txtTotaleScorpori.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotaleScorpori.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotaleScorpori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotaleScorpori.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotaleScorpori.Location = New System.Drawing.Point(1, 0)
        Me.txtTotaleScorpori.Name = "txtTotaleScorpori"
        Me.txtTotaleScorpori.ReadOnly = True
        Me.txtTotaleScorpori.Size = New System.Drawing.Size(106, 14)
        Me.txtTotaleScorpori.TabIndex = 8
        Me.txtTotaleScorpori.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.DimGray
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label4.Location = New System.Drawing.Point(107, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1, 19)
        Me.Label4.TabIndex = 129
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.DimGray
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label7.Location = New System.Drawing.Point(1, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 1)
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
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtTotaleOrdinato)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(471, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(107, 20)
        Me.Panel5.TabIndex = 4
        '
        'txtTotaleOrdinato
        '
        Me.txtTotaleOrdinato.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotaleOrdinato.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotaleOrdinato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotaleOrdinato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotaleOrdinato.Location = New System.Drawing.Point(1, 0)
        Me.txtTotaleOrdinato.Name = "txtTotaleOrdinato"
        Me.txtTotaleOrdinato.ReadOnly = True
        Me.txtTotaleOrdinato.Size = New System.Drawing.Size(106, 14)
        Me.txtTotaleOrdinato.TabIndex = 129
        Me.txtTotaleOrdinato.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.DimGray
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label8.Location = New System.Drawing.Point(1, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 1)
        Me.Label8.TabIndex = 131
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.DimGray
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1, 20)
        Me.Label10.TabIndex = 130
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtTotaleVarianti)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(578, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(107, 20)
        Me.Panel6.TabIndex = 5
        '
        'txtTotaleVarianti
        '
        Me.txtTotaleVarianti.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotaleVarianti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotaleVarianti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotaleVarianti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotaleVarianti.Location = New System.Drawing.Point(1, 0)
        Me.txtTotaleVarianti.Name = "txtTotaleVarianti"
        Me.txtTotaleVarianti.ReadOnly = True
        Me.txtTotaleVarianti.Size = New System.Drawing.Size(106, 14)
        Me.txtTotaleVarianti.TabIndex = 129
        Me.txtTotaleVarianti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.DimGray
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label11.Location = New System.Drawing.Point(1, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 1)
        Me.Label11.TabIndex = 131
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.DimGray
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(1, 20)
        Me.Label14.TabIndex = 130
        '
        'OrdinatoLivello2Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(799, 512)
        Me.Controls.Add(Me.pnlTotali)
        Me.Controls.Add(Me.pnlRighe)
        Me.Controls.Add(Me.pnlIntestazione)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OrdinatoLivello2Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ordinato sub-attività"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlIntestazione.ResumeLayout(False)
        Me.pnlIntestazione.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlOrdine.ResumeLayout(False)
        Me.pnlDescrizione.ResumeLayout(False)
        Me.pnlBudget.ResumeLayout(False)
        Me.pnlOrdinato.ResumeLayout(False)
        Me.pnlVarianti.ResumeLayout(False)
        Me.pnlScorpori.ResumeLayout(False)
        Me.pnlCodice.ResumeLayout(False)
        Me.pnlCodiceCliente.ResumeLayout(False)
        Me.pnlTotali.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAnnulla As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlIntestazione As System.Windows.Forms.Panel
    Friend WithEvents pnlRighe As System.Windows.Forms.Panel
    Friend WithEvents pnlTotali As System.Windows.Forms.Panel
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents lblAttivita As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlOrdine As System.Windows.Forms.Panel
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents pnlDescrizione As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents pnlBudget As System.Windows.Forms.Panel
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnlOrdinato As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents pnlVarianti As System.Windows.Forms.Panel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents pnlScorpori As System.Windows.Forms.Panel
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTotaleBudget As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtTotaleScorpori As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtTotaleOrdinato As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtTotaleVarianti As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnlCodice As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pnlCodiceCliente As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
