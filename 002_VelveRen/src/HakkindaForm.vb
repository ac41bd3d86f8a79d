''' <summary>License.dat'taki lisansı gösterir.</summary>
Friend Class HakkindaForm

    Private Sub HakkindaForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' Reads with Encoding.Default, the same encoding that ManuelLisansForm and the tests
            ' use to write the file.
            Dim veri = File.ReadAllText(LisansServisi.LicenseFilePath, System.Text.Encoding.Default)
            Dim SonucXml As New XmlDocument()
            ' With no resolver, loading never fetches an external DTD or entity.
            SonucXml.XmlResolver = Nothing
            SonucXml.LoadXml(sifrecoz(veri))
            Dim genel As XmlNode = SonucXml.SelectSingleNode("//Genel")
            ' A missing child element makes Item return Nothing, so InnerText throws. The Catch
            ' then reports it like an unreadable file, and labels set earlier keep their values.
            lblSeriNoDeger.Text = genel.Item("serino").InnerText
            lblTarihDeger.Text = genel.Item("tarih").InnerText
            lblProgramDeger.Text = genel.Item("prg").InnerText
            ' Full shows Sınırsız and Full2 shows Bayi Seti. Any other value is taken as a day
            ' count, so 15 becomes 15 Gün.
            If genel.Item("LSN").InnerText = "Full" Then
                lblLisansDeger.Text = "Sınırsız"
            ElseIf genel.Item("LSN").InnerText = "Full2" Then
                lblLisansDeger.Text = "Bayi Seti"
            Else
                lblLisansDeger.Text = genel.Item("LSN").InnerText & " Gün"
            End If
            lblFirmaDeger.Text = genel.Item("unvan").InnerText
            lblBayiDeger.Text = genel.Item("bayi").InnerText
        Catch ex As Exception
            ' Any failure (missing file, bad Base64 or key, malformed XML) is logged in full and
            ' reduced to one message.
            LisansServisi.Log(ex.ToString)
            MsgBox("Lisans dosyası okunamadı.", MsgBoxStyle.OkOnly, "Dikkat")
        End Try
    End Sub

    Private Sub btnTamam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTamam.Click
        Me.Close()
    End Sub

End Class
