<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgramKayitForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgramKayitForm))
        Me.gbLisansBilgileri = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLisansDeger = New System.Windows.Forms.Label()
        Me.lblSeriNo = New System.Windows.Forms.Label()
        Me.lblProgramDeger = New System.Windows.Forms.Label()
        Me.lblTarih = New System.Windows.Forms.Label()
        Me.lblTarihDeger = New System.Windows.Forms.Label()
        Me.lblProgram = New System.Windows.Forms.Label()
        Me.lblLisans = New System.Windows.Forms.Label()
        Me.lblSeriNoDeger = New System.Windows.Forms.Label()
        Me.pbLOGO = New System.Windows.Forms.PictureBox()
        Me.gbFirmaBilgileri = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.tbAdres = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tbIlce = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tbWeb = New System.Windows.Forms.TextBox()
        Me.lblWeb = New System.Windows.Forms.Label()
        Me.lblAdres = New System.Windows.Forms.Label()
        Me.lblIl = New System.Windows.Forms.Label()
        Me.lblIlce = New System.Windows.Forms.Label()
        Me.cbIl = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBayiBul = New System.Windows.Forms.Button()
        Me.btnFirmaBul = New System.Windows.Forms.Button()
        Me.tbBayiUnvani = New System.Windows.Forms.TextBox()
        Me.tbVergiNumarasi = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tbEmail = New System.Windows.Forms.TextBox()
        Me.lblBayiKodu = New System.Windows.Forms.Label()
        Me.tbFAX = New System.Windows.Forms.TextBox()
        Me.lblBayiUnvani = New System.Windows.Forms.Label()
        Me.tbGSM = New System.Windows.Forms.TextBox()
        Me.lblGSM = New System.Windows.Forms.Label()
        Me.tbTelefonNumarasi = New System.Windows.Forms.TextBox()
        Me.lblVergiNumarasi = New System.Windows.Forms.Label()
        Me.tbYetkili = New System.Windows.Forms.TextBox()
        Me.lblTelefonNumarasi = New System.Windows.Forms.Label()
        Me.lblVergiDairesi = New System.Windows.Forms.Label()
        Me.lblYetkili = New System.Windows.Forms.Label()
        Me.lblFirmaUnvani = New System.Windows.Forms.Label()
        Me.tbBayiKodu = New System.Windows.Forms.TextBox()
        Me.tbFirmaUnvani = New System.Windows.Forms.TextBox()
        Me.tbVergiDairesi = New System.Windows.Forms.TextBox()
        Me.btnKaydet = New System.Windows.Forms.Button()
        Me.gbLisansBilgileri.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.pbLOGO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFirmaBilgileri.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbLisansBilgileri
        '
        Me.gbLisansBilgileri.Controls.Add(Me.TableLayoutPanel3)
        Me.gbLisansBilgileri.Controls.Add(Me.pbLOGO)
        Me.gbLisansBilgileri.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbLisansBilgileri.Location = New System.Drawing.Point(0, 0)
        Me.gbLisansBilgileri.Margin = New System.Windows.Forms.Padding(2)
        Me.gbLisansBilgileri.Name = "gbLisansBilgileri"
        Me.gbLisansBilgileri.Padding = New System.Windows.Forms.Padding(2)
        Me.gbLisansBilgileri.Size = New System.Drawing.Size(586, 131)
        Me.gbLisansBilgileri.TabIndex = 0
        Me.gbLisansBilgileri.TabStop = False
        Me.gbLisansBilgileri.Text = "Program"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblLisansDeger, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblSeriNo, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblProgramDeger, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTarih, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTarihDeger, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblProgram, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblLisans, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblSeriNoDeger, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(9, 17)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(300, 98)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'lblLisansDeger
        '
        Me.lblLisansDeger.BackColor = System.Drawing.Color.White
        Me.lblLisansDeger.Location = New System.Drawing.Point(62, 72)
        Me.lblLisansDeger.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblLisansDeger.Name = "lblLisansDeger"
        Me.lblLisansDeger.Size = New System.Drawing.Size(236, 19)
        Me.lblLisansDeger.TabIndex = 7
        Me.lblLisansDeger.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeriNo
        '
        Me.lblSeriNo.AutoSize = True
        Me.lblSeriNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSeriNo.Location = New System.Drawing.Point(2, 0)
        Me.lblSeriNo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSeriNo.Name = "lblSeriNo"
        Me.lblSeriNo.Size = New System.Drawing.Size(56, 24)
        Me.lblSeriNo.TabIndex = 0
        Me.lblSeriNo.Text = "Seri No:"
        Me.lblSeriNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProgramDeger
        '
        Me.lblProgramDeger.BackColor = System.Drawing.Color.White
        Me.lblProgramDeger.Location = New System.Drawing.Point(62, 48)
        Me.lblProgramDeger.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblProgramDeger.Name = "lblProgramDeger"
        Me.lblProgramDeger.Size = New System.Drawing.Size(236, 19)
        Me.lblProgramDeger.TabIndex = 6
        Me.lblProgramDeger.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTarih
        '
        Me.lblTarih.AutoSize = True
        Me.lblTarih.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTarih.Location = New System.Drawing.Point(2, 24)
        Me.lblTarih.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTarih.Name = "lblTarih"
        Me.lblTarih.Size = New System.Drawing.Size(56, 24)
        Me.lblTarih.TabIndex = 1
        Me.lblTarih.Text = "Tarih:"
        Me.lblTarih.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTarihDeger
        '
        Me.lblTarihDeger.BackColor = System.Drawing.Color.White
        Me.lblTarihDeger.Location = New System.Drawing.Point(62, 24)
        Me.lblTarihDeger.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTarihDeger.Name = "lblTarihDeger"
        Me.lblTarihDeger.Size = New System.Drawing.Size(236, 19)
        Me.lblTarihDeger.TabIndex = 5
        Me.lblTarihDeger.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProgram
        '
        Me.lblProgram.AutoSize = True
        Me.lblProgram.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblProgram.Location = New System.Drawing.Point(2, 48)
        Me.lblProgram.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblProgram.Name = "lblProgram"
        Me.lblProgram.Size = New System.Drawing.Size(56, 24)
        Me.lblProgram.TabIndex = 2
        Me.lblProgram.Text = "Program:"
        Me.lblProgram.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLisans
        '
        Me.lblLisans.AutoSize = True
        Me.lblLisans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLisans.Location = New System.Drawing.Point(2, 72)
        Me.lblLisans.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblLisans.Name = "lblLisans"
        Me.lblLisans.Size = New System.Drawing.Size(56, 26)
        Me.lblLisans.TabIndex = 3
        Me.lblLisans.Text = "Lisans:"
        Me.lblLisans.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeriNoDeger
        '
        Me.lblSeriNoDeger.BackColor = System.Drawing.Color.White
        Me.lblSeriNoDeger.Location = New System.Drawing.Point(62, 0)
        Me.lblSeriNoDeger.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSeriNoDeger.Name = "lblSeriNoDeger"
        Me.lblSeriNoDeger.Size = New System.Drawing.Size(236, 19)
        Me.lblSeriNoDeger.TabIndex = 4
        Me.lblSeriNoDeger.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbLOGO
        '
        Me.pbLOGO.Image = CType(resources.GetObject("pbLOGO.Image"), System.Drawing.Image)
        Me.pbLOGO.Location = New System.Drawing.Point(320, 17)
        Me.pbLOGO.Margin = New System.Windows.Forms.Padding(2)
        Me.pbLOGO.Name = "pbLOGO"
        Me.pbLOGO.Size = New System.Drawing.Size(256, 98)
        Me.pbLOGO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLOGO.TabIndex = 5
        Me.pbLOGO.TabStop = False
        '
        'gbFirmaBilgileri
        '
        Me.gbFirmaBilgileri.Controls.Add(Me.TableLayoutPanel2)
        Me.gbFirmaBilgileri.Controls.Add(Me.TableLayoutPanel1)
        Me.gbFirmaBilgileri.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbFirmaBilgileri.Location = New System.Drawing.Point(0, 131)
        Me.gbFirmaBilgileri.Margin = New System.Windows.Forms.Padding(2)
        Me.gbFirmaBilgileri.Name = "gbFirmaBilgileri"
        Me.gbFirmaBilgileri.Padding = New System.Windows.Forms.Padding(2)
        Me.gbFirmaBilgileri.Size = New System.Drawing.Size(586, 241)
        Me.gbFirmaBilgileri.TabIndex = 1
        Me.gbFirmaBilgileri.TabStop = False
        Me.gbFirmaBilgileri.Text = "Program"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.5!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.5!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.tbAdres, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label24, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.tbIlce, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label23, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.tbWeb, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblWeb, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblAdres, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblIl, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblIlce, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cbIl, 2, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(315, 20)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(262, 213)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'tbAdres
        '
        Me.tbAdres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbAdres.Location = New System.Drawing.Point(93, 65)
        Me.tbAdres.Margin = New System.Windows.Forms.Padding(2)
        Me.tbAdres.Multiline = True
        Me.tbAdres.Name = "tbAdres"
        Me.tbAdres.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbAdres.Size = New System.Drawing.Size(167, 146)
        Me.tbAdres.TabIndex = 9
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(74, 63)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(15, 20)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "*"
        '
        'tbIlce
        '
        Me.tbIlce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbIlce.Location = New System.Drawing.Point(93, 44)
        Me.tbIlce.Margin = New System.Windows.Forms.Padding(2)
        Me.tbIlce.Name = "tbIlce"
        Me.tbIlce.Size = New System.Drawing.Size(167, 20)
        Me.tbIlce.TabIndex = 6
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(74, 21)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(15, 20)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "*"
        '
        'tbWeb
        '
        Me.tbWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbWeb.Location = New System.Drawing.Point(93, 2)
        Me.tbWeb.Margin = New System.Windows.Forms.Padding(2)
        Me.tbWeb.Name = "tbWeb"
        Me.tbWeb.Size = New System.Drawing.Size(167, 20)
        Me.tbWeb.TabIndex = 1
        '
        'lblWeb
        '
        Me.lblWeb.AutoSize = True
        Me.lblWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWeb.Location = New System.Drawing.Point(2, 0)
        Me.lblWeb.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblWeb.Name = "lblWeb"
        Me.lblWeb.Size = New System.Drawing.Size(68, 21)
        Me.lblWeb.TabIndex = 0
        Me.lblWeb.Text = "Web Adresi:"
        Me.lblWeb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAdres
        '
        Me.lblAdres.AutoSize = True
        Me.lblAdres.Location = New System.Drawing.Point(2, 63)
        Me.lblAdres.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAdres.Name = "lblAdres"
        Me.lblAdres.Size = New System.Drawing.Size(37, 13)
        Me.lblAdres.TabIndex = 7
        Me.lblAdres.Text = "Adres:"
        '
        'lblIl
        '
        Me.lblIl.AutoSize = True
        Me.lblIl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIl.Location = New System.Drawing.Point(2, 21)
        Me.lblIl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblIl.Name = "lblIl"
        Me.lblIl.Size = New System.Drawing.Size(68, 21)
        Me.lblIl.TabIndex = 2
        Me.lblIl.Text = "İl:"
        Me.lblIl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIlce
        '
        Me.lblIlce.AutoSize = True
        Me.lblIlce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIlce.Location = New System.Drawing.Point(2, 42)
        Me.lblIlce.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblIlce.Name = "lblIlce"
        Me.lblIlce.Size = New System.Drawing.Size(68, 21)
        Me.lblIlce.TabIndex = 5
        Me.lblIlce.Text = "İlçe:"
        Me.lblIlce.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbIl
        '
        Me.cbIl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbIl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbIl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbIl.FormattingEnabled = True
        Me.cbIl.Location = New System.Drawing.Point(93, 23)
        Me.cbIl.Margin = New System.Windows.Forms.Padding(2)
        Me.cbIl.Name = "cbIl"
        Me.cbIl.Size = New System.Drawing.Size(167, 21)
        Me.cbIl.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.5!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.5!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnBayiBul, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnFirmaBul, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBayiUnvani, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbVergiNumarasi, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label28, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label27, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblEmail, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label25, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFax, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label26, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbEmail, 2, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBayiKodu, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFAX, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBayiUnvani, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbGSM, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblGSM, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.tbTelefonNumarasi, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVergiNumarasi, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tbYetkili, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTelefonNumarasi, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVergiDairesi, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblYetkili, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFirmaUnvani, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBayiKodu, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaUnvani, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbVergiDairesi, 2, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 20)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 10
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(262, 213)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnBayiBul
        '
        Me.btnBayiBul.AutoSize = True
        Me.btnBayiBul.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBayiBul.Image = CType(resources.GetObject("btnBayiBul.Image"), System.Drawing.Image)
        Me.btnBayiBul.Location = New System.Drawing.Point(234, 0)
        Me.btnBayiBul.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBayiBul.Name = "btnBayiBul"
        Me.btnBayiBul.Size = New System.Drawing.Size(28, 21)
        Me.btnBayiBul.TabIndex = 2
        Me.btnBayiBul.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBayiBul.UseVisualStyleBackColor = True
        '
        'btnFirmaBul
        '
        Me.btnFirmaBul.AutoSize = True
        Me.btnFirmaBul.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFirmaBul.Image = CType(resources.GetObject("btnFirmaBul.Image"), System.Drawing.Image)
        Me.btnFirmaBul.Location = New System.Drawing.Point(234, 42)
        Me.btnFirmaBul.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFirmaBul.Name = "btnFirmaBul"
        Me.btnFirmaBul.Size = New System.Drawing.Size(28, 21)
        Me.btnFirmaBul.TabIndex = 9
        Me.btnFirmaBul.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFirmaBul.UseVisualStyleBackColor = True
        '
        'tbBayiUnvani
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbBayiUnvani, 2)
        Me.tbBayiUnvani.Enabled = False
        Me.tbBayiUnvani.Location = New System.Drawing.Point(125, 23)
        Me.tbBayiUnvani.Margin = New System.Windows.Forms.Padding(2)
        Me.tbBayiUnvani.Name = "tbBayiUnvani"
        Me.tbBayiUnvani.Size = New System.Drawing.Size(128, 20)
        Me.tbBayiUnvani.TabIndex = 5
        '
        'tbVergiNumarasi
        '
        Me.tbVergiNumarasi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbVergiNumarasi.Location = New System.Drawing.Point(125, 44)
        Me.tbVergiNumarasi.Margin = New System.Windows.Forms.Padding(2)
        Me.tbVergiNumarasi.Name = "tbVergiNumarasi"
        Me.tbVergiNumarasi.Size = New System.Drawing.Size(107, 20)
        Me.tbVergiNumarasi.TabIndex = 8
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(106, 42)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(15, 20)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "*"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(106, 21)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(15, 20)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "*"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEmail.Location = New System.Drawing.Point(2, 189)
        Me.lblEmail.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 24)
        Me.lblEmail.TabIndex = 24
        Me.lblEmail.Text = "Email:"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(106, 63)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(10, 19)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "*"
        '
        'lblFax
        '
        Me.lblFax.AutoSize = True
        Me.lblFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFax.Location = New System.Drawing.Point(2, 168)
        Me.lblFax.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(100, 21)
        Me.lblFax.TabIndex = 22
        Me.lblFax.Text = "FAX:"
        Me.lblFax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(106, 84)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(10, 19)
        Me.Label26.TabIndex = 14
        Me.Label26.Text = "*"
        '
        'tbEmail
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbEmail, 2)
        Me.tbEmail.Location = New System.Drawing.Point(125, 191)
        Me.tbEmail.Margin = New System.Windows.Forms.Padding(2)
        Me.tbEmail.Name = "tbEmail"
        Me.tbEmail.Size = New System.Drawing.Size(128, 20)
        Me.tbEmail.TabIndex = 25
        '
        'lblBayiKodu
        '
        Me.lblBayiKodu.AutoSize = True
        Me.lblBayiKodu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBayiKodu.Location = New System.Drawing.Point(2, 0)
        Me.lblBayiKodu.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblBayiKodu.Name = "lblBayiKodu"
        Me.lblBayiKodu.Size = New System.Drawing.Size(100, 21)
        Me.lblBayiKodu.TabIndex = 0
        Me.lblBayiKodu.Text = "Bayi Kodu:"
        Me.lblBayiKodu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbFAX
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFAX, 2)
        Me.tbFAX.Location = New System.Drawing.Point(125, 170)
        Me.tbFAX.Margin = New System.Windows.Forms.Padding(2)
        Me.tbFAX.Name = "tbFAX"
        Me.tbFAX.Size = New System.Drawing.Size(128, 20)
        Me.tbFAX.TabIndex = 23
        '
        'lblBayiUnvani
        '
        Me.lblBayiUnvani.AutoSize = True
        Me.lblBayiUnvani.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBayiUnvani.Location = New System.Drawing.Point(2, 21)
        Me.lblBayiUnvani.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblBayiUnvani.Name = "lblBayiUnvani"
        Me.lblBayiUnvani.Size = New System.Drawing.Size(100, 21)
        Me.lblBayiUnvani.TabIndex = 3
        Me.lblBayiUnvani.Text = "Bayi:"
        Me.lblBayiUnvani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbGSM
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbGSM, 2)
        Me.tbGSM.Location = New System.Drawing.Point(125, 149)
        Me.tbGSM.Margin = New System.Windows.Forms.Padding(2)
        Me.tbGSM.Name = "tbGSM"
        Me.tbGSM.Size = New System.Drawing.Size(128, 20)
        Me.tbGSM.TabIndex = 21
        '
        'lblGSM
        '
        Me.lblGSM.AutoSize = True
        Me.lblGSM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGSM.Location = New System.Drawing.Point(2, 147)
        Me.lblGSM.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblGSM.Name = "lblGSM"
        Me.lblGSM.Size = New System.Drawing.Size(100, 21)
        Me.lblGSM.TabIndex = 20
        Me.lblGSM.Text = "GSM:"
        Me.lblGSM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTelefonNumarasi
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbTelefonNumarasi, 2)
        Me.tbTelefonNumarasi.Location = New System.Drawing.Point(125, 128)
        Me.tbTelefonNumarasi.Margin = New System.Windows.Forms.Padding(2)
        Me.tbTelefonNumarasi.Name = "tbTelefonNumarasi"
        Me.tbTelefonNumarasi.Size = New System.Drawing.Size(128, 20)
        Me.tbTelefonNumarasi.TabIndex = 19
        '
        'lblVergiNumarasi
        '
        Me.lblVergiNumarasi.AutoSize = True
        Me.lblVergiNumarasi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVergiNumarasi.Location = New System.Drawing.Point(2, 42)
        Me.lblVergiNumarasi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblVergiNumarasi.Name = "lblVergiNumarasi"
        Me.lblVergiNumarasi.Size = New System.Drawing.Size(100, 21)
        Me.lblVergiNumarasi.TabIndex = 6
        Me.lblVergiNumarasi.Text = "Vergi Numarası:"
        Me.lblVergiNumarasi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbYetkili
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbYetkili, 2)
        Me.tbYetkili.Location = New System.Drawing.Point(125, 107)
        Me.tbYetkili.Margin = New System.Windows.Forms.Padding(2)
        Me.tbYetkili.Name = "tbYetkili"
        Me.tbYetkili.Size = New System.Drawing.Size(128, 20)
        Me.tbYetkili.TabIndex = 17
        '
        'lblTelefonNumarasi
        '
        Me.lblTelefonNumarasi.AutoSize = True
        Me.lblTelefonNumarasi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTelefonNumarasi.Location = New System.Drawing.Point(2, 126)
        Me.lblTelefonNumarasi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTelefonNumarasi.Name = "lblTelefonNumarasi"
        Me.lblTelefonNumarasi.Size = New System.Drawing.Size(100, 21)
        Me.lblTelefonNumarasi.TabIndex = 18
        Me.lblTelefonNumarasi.Text = "Telefon Numarası:"
        Me.lblTelefonNumarasi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVergiDairesi
        '
        Me.lblVergiDairesi.AutoSize = True
        Me.lblVergiDairesi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVergiDairesi.Location = New System.Drawing.Point(2, 63)
        Me.lblVergiDairesi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblVergiDairesi.Name = "lblVergiDairesi"
        Me.lblVergiDairesi.Size = New System.Drawing.Size(100, 21)
        Me.lblVergiDairesi.TabIndex = 10
        Me.lblVergiDairesi.Text = "Vergi Dairesi:"
        Me.lblVergiDairesi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblYetkili
        '
        Me.lblYetkili.AutoSize = True
        Me.lblYetkili.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblYetkili.Location = New System.Drawing.Point(2, 105)
        Me.lblYetkili.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblYetkili.Name = "lblYetkili"
        Me.lblYetkili.Size = New System.Drawing.Size(100, 21)
        Me.lblYetkili.TabIndex = 16
        Me.lblYetkili.Text = "Yetkili:"
        Me.lblYetkili.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFirmaUnvani
        '
        Me.lblFirmaUnvani.AutoSize = True
        Me.lblFirmaUnvani.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFirmaUnvani.Location = New System.Drawing.Point(2, 84)
        Me.lblFirmaUnvani.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFirmaUnvani.Name = "lblFirmaUnvani"
        Me.lblFirmaUnvani.Size = New System.Drawing.Size(100, 21)
        Me.lblFirmaUnvani.TabIndex = 13
        Me.lblFirmaUnvani.Text = "Firma:"
        Me.lblFirmaUnvani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbBayiKodu
        '
        Me.tbBayiKodu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbBayiKodu.Location = New System.Drawing.Point(125, 2)
        Me.tbBayiKodu.Margin = New System.Windows.Forms.Padding(2)
        Me.tbBayiKodu.Name = "tbBayiKodu"
        Me.tbBayiKodu.Size = New System.Drawing.Size(107, 20)
        Me.tbBayiKodu.TabIndex = 1
        Me.tbBayiKodu.Text = "37001"
        '
        'tbFirmaUnvani
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaUnvani, 2)
        Me.tbFirmaUnvani.Location = New System.Drawing.Point(125, 86)
        Me.tbFirmaUnvani.Margin = New System.Windows.Forms.Padding(2)
        Me.tbFirmaUnvani.Name = "tbFirmaUnvani"
        Me.tbFirmaUnvani.Size = New System.Drawing.Size(128, 20)
        Me.tbFirmaUnvani.TabIndex = 15
        '
        'tbVergiDairesi
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbVergiDairesi, 2)
        Me.tbVergiDairesi.Location = New System.Drawing.Point(125, 65)
        Me.tbVergiDairesi.Margin = New System.Windows.Forms.Padding(2)
        Me.tbVergiDairesi.Name = "tbVergiDairesi"
        Me.tbVergiDairesi.Size = New System.Drawing.Size(128, 20)
        Me.tbVergiDairesi.TabIndex = 12
        '
        'btnKaydet
        '
        Me.btnKaydet.Image = CType(resources.GetObject("btnKaydet.Image"), System.Drawing.Image)
        Me.btnKaydet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKaydet.Location = New System.Drawing.Point(484, 379)
        Me.btnKaydet.Margin = New System.Windows.Forms.Padding(2)
        Me.btnKaydet.Name = "btnKaydet"
        Me.btnKaydet.Size = New System.Drawing.Size(94, 41)
        Me.btnKaydet.TabIndex = 3
        Me.btnKaydet.Text = "Tamam  "
        Me.btnKaydet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnKaydet.UseVisualStyleBackColor = True
        '
        'ProgramKayitForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(586, 430)
        Me.Controls.Add(Me.btnKaydet)
        Me.Controls.Add(Me.gbFirmaBilgileri)
        Me.Controls.Add(Me.gbLisansBilgileri)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgramKayitForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solretor Program Kayıt"
        Me.gbLisansBilgileri.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.pbLOGO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFirmaBilgileri.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbLisansBilgileri As System.Windows.Forms.GroupBox
    Friend WithEvents lblLisansDeger As System.Windows.Forms.Label
    Friend WithEvents lblProgramDeger As System.Windows.Forms.Label
    Friend WithEvents lblTarihDeger As System.Windows.Forms.Label
    Friend WithEvents pbLOGO As System.Windows.Forms.PictureBox
    Friend WithEvents lblSeriNoDeger As System.Windows.Forms.Label
    Friend WithEvents lblProgram As System.Windows.Forms.Label
    Friend WithEvents lblLisans As System.Windows.Forms.Label
    Friend WithEvents lblTarih As System.Windows.Forms.Label
    Friend WithEvents lblSeriNo As System.Windows.Forms.Label
    Friend WithEvents gbFirmaBilgileri As System.Windows.Forms.GroupBox
    Friend WithEvents btnKaydet As System.Windows.Forms.Button
    Friend WithEvents lblAdres As System.Windows.Forms.Label
    Friend WithEvents lblIlce As System.Windows.Forms.Label
    Friend WithEvents lblIl As System.Windows.Forms.Label
    Friend WithEvents lblWeb As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents lblGSM As System.Windows.Forms.Label
    Friend WithEvents lblTelefonNumarasi As System.Windows.Forms.Label
    Friend WithEvents lblYetkili As System.Windows.Forms.Label
    Friend WithEvents lblFirmaUnvani As System.Windows.Forms.Label
    Friend WithEvents lblVergiDairesi As System.Windows.Forms.Label
    Friend WithEvents lblVergiNumarasi As System.Windows.Forms.Label
    Friend WithEvents tbAdres As System.Windows.Forms.TextBox
    Friend WithEvents tbIlce As System.Windows.Forms.TextBox
    Friend WithEvents tbWeb As System.Windows.Forms.TextBox
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents tbFAX As System.Windows.Forms.TextBox
    Friend WithEvents tbGSM As System.Windows.Forms.TextBox
    Friend WithEvents tbTelefonNumarasi As System.Windows.Forms.TextBox
    Friend WithEvents tbYetkili As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaUnvani As System.Windows.Forms.TextBox
    Friend WithEvents tbVergiDairesi As System.Windows.Forms.TextBox
    Friend WithEvents tbVergiNumarasi As System.Windows.Forms.TextBox
    Friend WithEvents tbBayiUnvani As System.Windows.Forms.TextBox
    Friend WithEvents tbBayiKodu As System.Windows.Forms.TextBox
    Friend WithEvents lblBayiUnvani As System.Windows.Forms.Label
    Friend WithEvents lblBayiKodu As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBayiBul As System.Windows.Forms.Button
    Friend WithEvents btnFirmaBul As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbIl As System.Windows.Forms.ComboBox
End Class
