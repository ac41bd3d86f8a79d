<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManuelLisansForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLisans = New System.Windows.Forms.Label()
        Me.tbLisans = New System.Windows.Forms.TextBox()
        Me.btnTamam = New System.Windows.Forms.Button()
        Me.btnIptal = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblLisans.Location = New System.Drawing.Point(12, 9)
        Me.lblLisans.Name = "lblLisans"
        Me.lblLisans.Size = New System.Drawing.Size(460, 20)
        Me.lblLisans.Text = "Bayinizin verdiği lisans metnini girin:"
        Me.tbLisans.Location = New System.Drawing.Point(12, 32)
        Me.tbLisans.Multiline = True
        Me.tbLisans.Name = "tbLisans"
        Me.tbLisans.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbLisans.Size = New System.Drawing.Size(460, 180)
        Me.btnTamam.Location = New System.Drawing.Point(316, 222)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(75, 25)
        Me.btnTamam.Text = "Tamam"
        Me.btnIptal.Location = New System.Drawing.Point(397, 222)
        Me.btnIptal.Name = "btnIptal"
        Me.btnIptal.Size = New System.Drawing.Size(75, 25)
        Me.btnIptal.Text = "İptal"
        Me.CancelButton = Me.btnIptal
        Me.ClientSize = New System.Drawing.Size(484, 259)
        Me.Controls.Add(Me.lblLisans)
        Me.Controls.Add(Me.tbLisans)
        Me.Controls.Add(Me.btnTamam)
        Me.Controls.Add(Me.btnIptal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManuelLisansForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manuel Lisanslama"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblLisans As System.Windows.Forms.Label
    Friend WithEvents tbLisans As System.Windows.Forms.TextBox
    Friend WithEvents btnTamam As System.Windows.Forms.Button
    Friend WithEvents btnIptal As System.Windows.Forms.Button
End Class
