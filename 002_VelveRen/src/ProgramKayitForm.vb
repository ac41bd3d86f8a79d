' Shows and records the company details stored in the license file. On load the city list is
' filled, Oku reads the file through sifrecoz into the labels and text boxes, and BayiBul looks up
' the dealer title for the dealer code. Saving passes a Firma to LisansKayit handlers for
' approval, writes the edited fields back through sifrele, and then sends the XML to
' servis.LisansVerXml. The Enabled state of gbFirmaBilgileri, set by Oku, decides whether saving
' edits anything or only closes the form.
Imports System.IO
Imports System.Xml

Friend Class ProgramKayitForm

#Region ".Event ve EventHandler"

    ''' <summary>Serino kaydı yapılırken oluşan event.</summary>
    Public Event LisansKayit As LisansKayitEventHandler

#End Region

#Region ".Fonksiyonlar"

    ''' <summary>Uygulamanın çalıştığı yolu verir.</summary>
    ''' <returns>Dosya yoluna ulaşılır.</returns>
    Public Function ApplicationPath() As String
        ' Gives the folder of the executing assembly's file, not the current working directory.
        Return IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function


#End Region

#Region ".Private Değişkenler"

    ''' <summary>
    ''' Serial number from Genel/serino, set by Oku; stays empty if Oku fails before reaching it.
    ''' </summary>
    Private kayitgonderprgserino As String = ""

#End Region

    ''' <summary>Form yüklenirken bayi kodunun 37001 olarak girilmesi
    ''' """"kullanıcıya bırakılırsa yanlış yazım sonucu diğer bayilere
    ''' """"zarar verebilir.
    ''' </summary>
    Private Sub ProgramKayitForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Only each entry's Value is added, so cbIl.Text later matches a city by the name stored
        ' in the file.
        For Each il In Tanimlar.Iller
            cbIl.Items.Add(il.Value)
        Next

        ' Oku runs first so a stored dealer code wins; 37001 is used only when Oku left the box
        ' empty.
        Oku()
        If tbBayiKodu.Text = "" Then tbBayiKodu.Text = "37001"
        ' Fetches the dealer title for whichever code ended up in the box.
        BayiBul()
    End Sub

    Private Sub Oku()
        Try
            ' Read with the system default code page and passed through sifrecoz; btnKaydet_Click
            ' writes with the same encoding, so the two must stay in step.
            Dim veri = File.ReadAllText(LisansServisi.LicenseFilePath, System.Text.Encoding.Default)
            Dim Str As String = sifrecoz(veri)
            Dim SonucXml As New XmlDocument()
            ' A Nothing resolver keeps LoadXml from fetching external DTDs or entities.
            SonucXml.XmlResolver = Nothing
            SonucXml.LoadXml(Str)
            ' Every value comes from a child of the first Genel element; a missing child makes
            ' Item return Nothing, the InnerText access throws, and control goes to the Catch with
            ' the fields read so far left in place.
            kayitgonderprgserino = SonucXml.SelectSingleNode("//Genel").Item("serino").InnerText
            Me.lblSeriNoDeger.Text = SonucXml.SelectSingleNode("//Genel").Item("serino").InnerText
            Me.lblTarihDeger.Text = SonucXml.SelectSingleNode("//Genel").Item("tarih").InnerText
            Me.lblProgramDeger.Text = SonucXml.SelectSingleNode("//Genel").Item("prg").InnerText
            ' Full gives Sınırsız, Full2 gives Bayi Seti, and any other value is shown as a day
            ' count, e.g. 30 gives 30 Gün.
            If SonucXml.SelectSingleNode("//Genel").Item("LSN").InnerText = "Full" Then
                Me.lblLisansDeger.Text = "Sınırsız"
            ElseIf SonucXml.SelectSingleNode("//Genel").Item("LSN").InnerText = "Full2" Then
                Me.lblLisansDeger.Text = "Bayi Seti"
            Else
                Me.lblLisansDeger.Text = SonucXml.SelectSingleNode("//Genel").Item("LSN").InnerText & " Gün"
            End If
            tbBayiKodu.Text = SonucXml.SelectSingleNode("//Genel").Item("bayikod").InnerText
            tbBayiUnvani.Text = SonucXml.SelectSingleNode("//Genel").Item("bayi").InnerText
            tbFirmaUnvani.Text = SonucXml.SelectSingleNode("//Genel").Item("unvan").InnerText
            tbYetkili.Text = SonucXml.SelectSingleNode("//Genel").Item("yetkili").InnerText
            tbAdres.Text = SonucXml.SelectSingleNode("//Genel").Item("adres").InnerText
            tbTelefonNumarasi.Text = SonucXml.SelectSingleNode("//Genel").Item("tel").InnerText
            tbGSM.Text = SonucXml.SelectSingleNode("//Genel").Item("gsm").InnerText
            tbFAX.Text = SonucXml.SelectSingleNode("//Genel").Item("fax").InnerText
            tbEmail.Text = SonucXml.SelectSingleNode("//Genel").Item("mail").InnerText
            tbWeb.Text = SonucXml.SelectSingleNode("//Genel").Item("web").InnerText
            tbVergiNumarasi.Text = SonucXml.SelectSingleNode("//Genel").Item("vergino").InnerText
            tbVergiDairesi.Text = SonucXml.SelectSingleNode("//Genel").Item("vergidaire").InnerText
            cbIl.Text = SonucXml.SelectSingleNode("//Genel").Item("il").InnerText
            tbIlce.Text = SonucXml.SelectSingleNode("//Genel").Item("ilce").InnerText
            Dim KayitKontrol As String = SonucXml.SelectSingleNode("//Genel").Item("KK").InnerText
            ' The group is locked only when unvan, adres, vergino, vergidaire and il are all
            ' non-empty; the first empty one re-enables it and returns. For example, unvan filled
            ' but adres empty leaves the group enabled.
            If SonucXml.SelectSingleNode("//Genel").Item("unvan").InnerText <> "" Then
                gbFirmaBilgileri.Enabled = False
            Else
                gbFirmaBilgileri.Enabled = True
                Return
            End If
            If SonucXml.SelectSingleNode("//Genel").Item("adres").InnerText <> "" Then
                gbFirmaBilgileri.Enabled = False
            Else
                gbFirmaBilgileri.Enabled = True
                Return
            End If
            If SonucXml.SelectSingleNode("//Genel").Item("vergino").InnerText <> "" Then
                gbFirmaBilgileri.Enabled = False
            Else
                gbFirmaBilgileri.Enabled = True
                Return
            End If
            If SonucXml.SelectSingleNode("//Genel").Item("vergidaire").InnerText <> "" Then
                gbFirmaBilgileri.Enabled = False
            Else
                gbFirmaBilgileri.Enabled = True
                Return
            End If
            If SonucXml.SelectSingleNode("//Genel").Item("il").InnerText <> "" Then
                gbFirmaBilgileri.Enabled = False
            Else
                gbFirmaBilgileri.Enabled = True
                Return
            End If
        Catch ex As Exception
            ' Logs the path and the exception, then warns the user; the form still opens with
            ' whatever was filled before the failure.
            LisansServisi.Log(LisansServisi.LicenseFilePath)
            LisansServisi.Log(ex.ToString)
            MsgBox("Lisans dosyası okunamadı.", MsgBoxStyle.OkOnly, "Dikkat")
        End Try
    End Sub


    Private Sub btnKaydet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKaydet.Click
        ' A locked group means Oku found the company already recorded, so nothing is written or
        ' sent.
        If gbFirmaBilgileri.Enabled = False Then
            Me.Close()
            Exit Sub
        End If


        ' Dealer code, tax number, tax office, company title, city and address are required; the
        ' other fields may be empty.
        If tbBayiKodu.Text = "" Or tbVergiNumarasi.Text = "" Or tbVergiDairesi.Text = "" _
        Or tbFirmaUnvani.Text = "" Or cbIl.Text = "" Or tbAdres.Text = "" Then

            MsgBox("Kırmızı işaretli alanların girilmesi zorunludur.", MsgBoxStyle.Critical, "Dikkat")
            Exit Sub
        End If

        Dim f As New Firma
        With f
            .BayiKodu = tbBayiKodu.Text
            .BayiUnvani = tbBayiUnvani.Text
            .VergiNumarasi = tbVergiNumarasi.Text
            .VergiDairesi = tbVergiDairesi.Text
            .FirmaUnvani = tbFirmaUnvani.Text
            .Yetkili = tbYetkili.Text
            .TelefonNumarasi = tbTelefonNumarasi.Text
            .GSM = tbGSM.Text
            .FAX = tbFAX.Text
            .Email = tbEmail.Text
            .Web = tbWeb.Text
            .Il = cbIl.Text
            .Ilce = tbIlce.Text
            .Adres = tbAdres.Text
        End With

        ' Handlers see the Firma and decide through LisansKayitOnay; the write below happens only
        ' if it is True after they return, otherwise a non-blank Mesaj replaces the generic
        ' refusal text.
        Dim fArguman As New LisansKayitEventArgs(f)
        OnLisansKayit(fArguman)

        If fArguman.LisansKayitOnay = False Then
            If String.IsNullOrWhiteSpace(fArguman.Mesaj) = False Then
                MsgBox(fArguman.Mesaj, MsgBoxStyle.Critical, "Dikkat")
            Else
                MsgBox("Bu bilgilerle kayıt yapılamıyor.", MsgBoxStyle.Critical, "Dikkat")
            End If
            Exit Sub
        End If

        Try
            ' The file is read again, so fields not edited here, such as serino, tarih, prg and
            ' LSN, keep their values on disk.
            Dim veri = File.ReadAllText(LisansServisi.LicenseFilePath, System.Text.Encoding.Default)
            Dim Str As String = sifrecoz(veri)
            Dim SonucXml As New XmlDocument()
            SonucXml.XmlResolver = Nothing
            SonucXml.LoadXml(Str)
            SonucXml.SelectSingleNode("//Genel").Item("bayikod").InnerText = f.BayiKodu
            SonucXml.SelectSingleNode("//Genel").Item("bayi").InnerText = f.BayiUnvani
            SonucXml.SelectSingleNode("//Genel").Item("unvan").InnerText = f.FirmaUnvani
            SonucXml.SelectSingleNode("//Genel").Item("yetkili").InnerText = f.Yetkili
            SonucXml.SelectSingleNode("//Genel").Item("adres").InnerText = f.Adres
            SonucXml.SelectSingleNode("//Genel").Item("tel").InnerText = f.TelefonNumarasi
            SonucXml.SelectSingleNode("//Genel").Item("gsm").InnerText = f.GSM
            SonucXml.SelectSingleNode("//Genel").Item("fax").InnerText = f.FAX
            SonucXml.SelectSingleNode("//Genel").Item("mail").InnerText = f.Email
            SonucXml.SelectSingleNode("//Genel").Item("web").InnerText = f.Web
            SonucXml.SelectSingleNode("//Genel").Item("vergino").InnerText = f.VergiNumarasi
            SonucXml.SelectSingleNode("//Genel").Item("vergidaire").InnerText = f.VergiDairesi
            SonucXml.SelectSingleNode("//Genel").Item("il").InnerText = f.Il
            SonucXml.SelectSingleNode("//Genel").Item("ilce").InnerText = f.Ilce
            SonucXml.SelectSingleNode("//Genel").Item("KK").InnerText = "1"
            ' The file is saved before the service call, so a failed call below still leaves the
            ' new company data and KK set to 1 on disk; with the five checked fields filled, Oku
            ' locks the group on the next opening.
            File.WriteAllText(LisansServisi.LicenseFilePath, sifrele(SonucXml.InnerXml), System.Text.Encoding.Default)

            Dim kayitsonuc As String
            Try
                ' The service gets the plain XML, not the sifrele output, and only the exact reply
                ' Tamam counts as success; any other reply or an exception shows the same message
                ' and keeps the form open.
                kayitsonuc = servis.LisansVerXml("SERVICE_PASSWORD", SonucXml.InnerXml)
                If kayitsonuc <> "Tamam" Then
                    MsgBox("Program Kaydı Yapılamadı...", MsgBoxStyle.Critical, "Dikkat")
                    Exit Sub
                End If
            Catch servisHata As Exception
                LisansServisi.Log(servisHata.ToString)
                MsgBox("Program Kaydı Yapılamadı...", MsgBoxStyle.Critical, "Dikkat")
                Exit Sub
            End Try

            MsgBox("Program kaydı tamamlandı.", MsgBoxStyle.OkOnly, "Başarılı")
            ' Set only after the service accepted the record.
            programkayityapildimi = 1
            Me.Close()
        Catch ex As Exception
            ' Reached for failures in reading, parsing, editing or writing the license file;
            ' service errors are handled by the inner Try.
            MsgBox("Lisans dosyasında hata oluştu.", MsgBoxStyle.OkOnly, "Hata")
            Exit Sub
        End Try


    End Sub

    Private Sub BayiBul()
        ' No lookup without a code; the service's reply string goes straight into the title box,
        ' and any failure is ignored so the title keeps its previous text.
        If tbBayiKodu.Text = "" Then Exit Sub
        Try
            tbBayiUnvani.Text = servis.BayiXml("SERVICE_PASSWORD", tbBayiKodu.Text)
        Catch

        End Try
    End Sub
    Private Sub FirmaBul()
        If tbVergiNumarasi.Text = "" Then Exit Sub
        Try
            Dim kayitsonuc As String
            ' The reply is XML with a Genel element whose children overwrite the company boxes,
            ' including the tax number itself; any error is swallowed and boxes filled before the
            ' failing line keep their new values.
            kayitsonuc = servis.FirmaXml("SERVICE_PASSWORD", tbVergiNumarasi.Text)

            Dim SonucXml As New XmlDocument()
            SonucXml.XmlResolver = Nothing
            SonucXml.LoadXml(kayitsonuc)
            tbVergiNumarasi.Text = SonucXml.SelectSingleNode("//Genel").Item("vergino").InnerText
            tbVergiDairesi.Text = SonucXml.SelectSingleNode("//Genel").Item("vergidaire").InnerText
            tbFirmaUnvani.Text = SonucXml.SelectSingleNode("//Genel").Item("unvan").InnerText
            tbYetkili.Text = SonucXml.SelectSingleNode("//Genel").Item("yetkili").InnerText
            tbTelefonNumarasi.Text = SonucXml.SelectSingleNode("//Genel").Item("tel").InnerText
            tbGSM.Text = SonucXml.SelectSingleNode("//Genel").Item("gsm").InnerText
            tbFAX.Text = SonucXml.SelectSingleNode("//Genel").Item("fax").InnerText
            tbEmail.Text = SonucXml.SelectSingleNode("//Genel").Item("mail").InnerText
            tbWeb.Text = SonucXml.SelectSingleNode("//Genel").Item("web").InnerText
            cbIl.Text = SonucXml.SelectSingleNode("//Genel").Item("il").InnerText
            tbIlce.Text = SonucXml.SelectSingleNode("//Genel").Item("ilce").InnerText
            tbAdres.Text = SonucXml.SelectSingleNode("//Genel").Item("adres").InnerText

        Catch

        End Try
    End Sub

    Private Sub tbBayiKodu_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tbBayiKodu.KeyDown
        ' Enter starts the same lookup as btnBayiBul.
        If e.KeyCode = Keys.Enter Then
            BayiBul()
        End If
    End Sub

    Private Sub tbVergiNumarasi_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tbVergiNumarasi.KeyDown
        ' Enter starts the same lookup as btnFirmaBul.
        If e.KeyCode = Keys.Enter Then
            FirmaBul()
        End If
    End Sub

    Private Sub btnBayiBul_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBayiBul.Click
        BayiBul()
    End Sub

    Private Sub btnFirmaBul_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirmaBul.Click
        FirmaBul()
    End Sub


    ''' <summary>Lisans kayıt yapıldığında tetiklenir.</summary>
    Protected Overridable Sub OnLisansKayit(ByVal args As LisansKayitEventArgs)
        ' Derived forms can override this to act around the raise; with no subscribers RaiseEvent
        ' does nothing and args stays as constructed.
        RaiseEvent LisansKayit(Me, args)
    End Sub

End Class
