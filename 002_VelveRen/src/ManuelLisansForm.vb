''' <summary>Bayinin verdiği lisans metnini License.dat olarak kaydeder.</summary>
Friend Class ManuelLisansForm

    Private Sub ManuelLisansForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        manuallisanslamayapildimi = 0
    End Sub

    Private Sub btnTamam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTamam.Click
        ' Saves the text as typed, without sifrele, so it can only be decrypted later if it is
        ' already sifrele output. The flag is set only after the write succeeds.
        File.WriteAllText(LisansServisi.LicenseFilePath(), tbLisans.Text, System.Text.Encoding.Default)
        manuallisanslamayapildimi = 1
        Me.Close()
    End Sub

    Private Sub btnIptal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIptal.Click
        Me.Close()
    End Sub

End Class
