<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HakkindaForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSeriNo = New System.Windows.Forms.Label()
        Me.lblSeriNoDeger = New System.Windows.Forms.Label()
        Me.lblTarih = New System.Windows.Forms.Label()
        Me.lblTarihDeger = New System.Windows.Forms.Label()
        Me.lblProgram = New System.Windows.Forms.Label()
        Me.lblProgramDeger = New System.Windows.Forms.Label()
        Me.lblLisans = New System.Windows.Forms.Label()
        Me.lblLisansDeger = New System.Windows.Forms.Label()
        Me.lblFirma = New System.Windows.Forms.Label()
        Me.lblFirmaDeger = New System.Windows.Forms.Label()
        Me.lblBayi = New System.Windows.Forms.Label()
        Me.lblBayiDeger = New System.Windows.Forms.Label()
        Me.btnTamam = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblSeriNo.Location = New System.Drawing.Point(12, 12)
        Me.lblSeriNo.Name = "lblSeriNo"
        Me.lblSeriNo.Size = New System.Drawing.Size(80, 20)
        Me.lblSeriNo.Text = "Seri No:"
        Me.lblSeriNoDeger.BackColor = System.Drawing.Color.White
        Me.lblSeriNoDeger.Location = New System.Drawing.Point(96, 12)
        Me.lblSeriNoDeger.Name = "lblSeriNoDeger"
        Me.lblSeriNoDeger.Size = New System.Drawing.Size(276, 20)
        Me.Controls.Add(Me.lblSeriNo)
        Me.Controls.Add(Me.lblSeriNoDeger)
        Me.lblTarih.Location = New System.Drawing.Point(12, 38)
        Me.lblTarih.Name = "lblTarih"
        Me.lblTarih.Size = New System.Drawing.Size(80, 20)
        Me.lblTarih.Text = "Tarih:"
        Me.lblTarihDeger.BackColor = System.Drawing.Color.White
        Me.lblTarihDeger.Location = New System.Drawing.Point(96, 38)
        Me.lblTarihDeger.Name = "lblTarihDeger"
        Me.lblTarihDeger.Size = New System.Drawing.Size(276, 20)
        Me.Controls.Add(Me.lblTarih)
        Me.Controls.Add(Me.lblTarihDeger)
        Me.lblProgram.Location = New System.Drawing.Point(12, 64)
        Me.lblProgram.Name = "lblProgram"
        Me.lblProgram.Size = New System.Drawing.Size(80, 20)
        Me.lblProgram.Text = "Program:"
        Me.lblProgramDeger.BackColor = System.Drawing.Color.White
        Me.lblProgramDeger.Location = New System.Drawing.Point(96, 64)
        Me.lblProgramDeger.Name = "lblProgramDeger"
        Me.lblProgramDeger.Size = New System.Drawing.Size(276, 20)
        Me.Controls.Add(Me.lblProgram)
        Me.Controls.Add(Me.lblProgramDeger)
        Me.lblLisans.Location = New System.Drawing.Point(12, 90)
        Me.lblLisans.Name = "lblLisans"
        Me.lblLisans.Size = New System.Drawing.Size(80, 20)
        Me.lblLisans.Text = "Lisans:"
        Me.lblLisansDeger.BackColor = System.Drawing.Color.White
        Me.lblLisansDeger.Location = New System.Drawing.Point(96, 90)
        Me.lblLisansDeger.Name = "lblLisansDeger"
        Me.lblLisansDeger.Size = New System.Drawing.Size(276, 20)
        Me.Controls.Add(Me.lblLisans)
        Me.Controls.Add(Me.lblLisansDeger)
        Me.lblFirma.Location = New System.Drawing.Point(12, 116)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(80, 20)
        Me.lblFirma.Text = "Firma:"
        Me.lblFirmaDeger.BackColor = System.Drawing.Color.White
        Me.lblFirmaDeger.Location = New System.Drawing.Point(96, 116)
        Me.lblFirmaDeger.Name = "lblFirmaDeger"
        Me.lblFirmaDeger.Size = New System.Drawing.Size(276, 20)
        Me.Controls.Add(Me.lblFirma)
        Me.Controls.Add(Me.lblFirmaDeger)
        Me.lblBayi.Location = New System.Drawing.Point(12, 142)
        Me.lblBayi.Name = "lblBayi"
        Me.lblBayi.Size = New System.Drawing.Size(80, 20)
        Me.lblBayi.Text = "Bayi:"
        Me.lblBayiDeger.BackColor = System.Drawing.Color.White
        Me.lblBayiDeger.Location = New System.Drawing.Point(96, 142)
        Me.lblBayiDeger.Name = "lblBayiDeger"
        Me.lblBayiDeger.Size = New System.Drawing.Size(276, 20)
        Me.Controls.Add(Me.lblBayi)
        Me.Controls.Add(Me.lblBayiDeger)
        Me.btnTamam.Location = New System.Drawing.Point(297, 170)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(75, 25)
        Me.btnTamam.Text = "Tamam"
        Me.Controls.Add(Me.btnTamam)
        Me.AcceptButton = Me.btnTamam
        Me.ClientSize = New System.Drawing.Size(384, 207)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HakkindaForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lisans Bilgileri"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblSeriNo As System.Windows.Forms.Label
    Friend WithEvents lblSeriNoDeger As System.Windows.Forms.Label
    Friend WithEvents lblTarih As System.Windows.Forms.Label
    Friend WithEvents lblTarihDeger As System.Windows.Forms.Label
    Friend WithEvents lblProgram As System.Windows.Forms.Label
    Friend WithEvents lblProgramDeger As System.Windows.Forms.Label
    Friend WithEvents lblLisans As System.Windows.Forms.Label
    Friend WithEvents lblLisansDeger As System.Windows.Forms.Label
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents lblFirmaDeger As System.Windows.Forms.Label
    Friend WithEvents lblBayi As System.Windows.Forms.Label
    Friend WithEvents lblBayiDeger As System.Windows.Forms.Label
    Friend WithEvents btnTamam As System.Windows.Forms.Button
End Class
