''' <summary>
''' Drives LisansServisi end to end through its real forms. Yanitlayici answers each modal form and
''' message box in queue order while the call under test blocks, and Assert.True(y.Bitti) proves
''' every queued step ran. Servis builds the service and records every LisansKontrol outcome in
''' _islemler. Lisans decrypts License.dat afresh on each call, and SuresiDolmusLisansYaz plants an
''' expired licence. The constructor and Dispose both delete the licence files, so each test starts
''' and ends without them.
''' </summary>
Public Class LisansServisiTests
    Implements IDisposable

    ''' <summary>
    ''' Must match the key that LisansServisi's constructor accepts. Any other value throws Dll
    ''' kullanma yetkiniz yok, as the first test checks.
    ''' </summary>
    Private Const DllKey As String = "DSF34GB546GHASD22BN56GHY64NM90D34FR564GHYAZXWQS3487VFRDCJHT56781243HMyDFRC3"
    ''' <summary>The licence stand-in: LISANS_PORT, else 18733.</summary>
    Private Shared ReadOnly Sunucu As String = "127.0.0.1:" & If(Environment.GetEnvironmentVariable("LISANS_PORT"), "18733")

    ''' <summary>
    ''' xUnit makes a new instance per test, so this list starts empty and holds the Islem values in
    ''' the order they were raised.
    ''' </summary>
    Private ReadOnly _islemler As New List(Of LisansKontrolIslem)

    Public Sub New()
        Temizle()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Temizle()
    End Sub

    Private Shared Sub Temizle()
        ' Covers the licence, its .log file beside it, and licence.xml in the working directory.
        For Each dosya In {LisansServisi.LicenseFilePath(), LisansServisi.LicenseFilePath() & ".log", "licence.xml"}
            If File.Exists(dosya) Then File.Delete(dosya)
        Next
    End Sub

    Private Function Servis(Optional manuelSeriNo As String = "") As LisansServisi
        Dim program As New SolretorProgram With {
            .ProgramKodu = "EDN", .ProgramAciklamasi = "E-Dönüşüm", .ProgramVersiyonu = "1.0",
            .ProgramManuelSeriNo = manuelSeriNo, .CalismaSekli = SolretorProgramCalismaSekli.Gorsel}
        ' The same address serves as all three licence servers. The handler is added before any
        ' call, so no event is missed.
        Dim s As New LisansServisi(DllKey, program, Sunucu, Sunucu, Sunucu)
        AddHandler s.LisansKontrol, Sub(sender, e) _islemler.Add(e.Islem)
        Return s
    End Function

    Private Shared Function Lisans() As XmlNode
        Dim doc As New XmlDocument()
        doc.LoadXml(sifrecoz(File.ReadAllText(LisansServisi.LicenseFilePath(), System.Text.Encoding.Default)))
        Return doc.SelectSingleNode("//Genel")
    End Function

    ''' <summary>Writes a 15-day licence that ran out 30 days ago.</summary>
    Private Shared Sub SuresiDolmusLisansYaz(seriNo As String)
        ' Issued 45 days ago with LSN 15, so the term ended 30 days before today. Dates use
        ' dd.MM.yyyy, matching what the service writes.
        Dim tarih = DateTime.Today.AddDays(-45).ToString("dd.MM.yyyy")
        Dim xml = "<Genel><serino>" & seriNo & "</serino><uptd>0</uptd><KK>1</KK><LSN>15</LSN><tarih>" & tarih &
            "</tarih><prg>E-Dönüşüm</prg><versiyon>1.0</versiyon><modul>1</modul><bayi>Bayi A</bayi><mesaj></mesaj>" &
            "<trm>1</trm><unvan>Firma A.Ş.</unvan></Genel>"
        File.WriteAllText(LisansServisi.LicenseFilePath(), sifrele(xml), System.Text.Encoding.Default)
    End Sub

    <Fact>
    Public Sub Olusturma_HataliAnahtarVeAdresleriReddeder()
        Dim program As New SolretorProgram()
        Assert.Equal("Dll kullanma yetkiniz yok", Assert.Throws(Of ArgumentException)(Function() New LisansServisi("yanlis", program, Sunucu)).Message)
        Assert.StartsWith("Lisans adresi doğru formatta değil: Değer: localhost:18733", Assert.Throws(Of ArgumentException)(Function() New LisansServisi(DllKey, program, "localhost:18733")).Message)
        Assert.StartsWith("Lisans (2) adresi doğru formatta değil", Assert.Throws(Of ArgumentException)(Function() New LisansServisi(DllKey, program, Sunucu, "http://1.2.3.4")).Message)
        Assert.StartsWith("Lisans (3) adresi doğru formatta değil", Assert.Throws(Of ArgumentException)(Function() New LisansServisi(DllKey, program, Sunucu, "", "1.2.3.4")).Message)
    End Sub

    <Fact>
    Public Sub LisansKontrolEt_SunucuReddederseDenemeYazarVeKayitsizFalseDoner()
        Dim s = Servis()
        Dim lisansEtiketi As String = Nothing
        Using y As New Yanitlayici()
            ' The step reads the trial label, then closes the form without saving. The last event
            ' is then YeniLisansKaydiYapilmadi.
            y.Form(Of ProgramKayitForm)(Sub(f)
                                            lisansEtiketi = f.lblLisansDeger.Text
                                            f.Close()
                                        End Sub)
            Assert.False(s.LisansKontrolEt())
            Assert.True(y.Bitti)
        End Using
        Assert.Contains(LisansKontrolIslem.LisansSunucuIletisimHatasi, _islemler)
        Assert.Equal(LisansKontrolIslem.YeniLisansKaydiYapilmadi, _islemler.Last())
        Assert.Equal("15 Gün", lisansEtiketi)
        ' Even though the server refuses, a 15-day trial dated today has been written to
        ' License.dat.
        Assert.Equal("15", Lisans().Item("LSN").InnerText)
        Assert.Equal(DateTime.Today.ToString("dd.MM.yyyy"), Lisans().Item("tarih").InnerText)
        Assert.Equal("15", s.SolretorProgramLisans.LisansDurumu)
        Assert.NotEqual("", s.SolretorProgramLisans.SeriNo)
    End Sub

    <Fact>
    Public Sub LisansKontrolEt_SuresiDolmusLisansFalseDoner()
        SuresiDolmusLisansYaz("SERI-1")
        ' The manual serial is the planted file's SERI-1, and a 15-day licence issued 45 days ago
        ' must be reported expired.
        Assert.False(Servis("SERI-1").LisansKontrolEt())
        Assert.Equal(LisansKontrolIslem.LisansSuresiDolmus, _islemler.Last())
    End Sub

    <Fact>
    Public Sub ProgramKayit_ZorunluAlanlarOnayVeReddedilenGonderim()
        Dim s = Servis()
        AddHandler s.LisansKayit, Sub(sender, e)
                                      If Not e.IlBilgisiDogruMu Then
                                          e.LisansKayitOnay = False
                                          e.Mesaj = "İl bilgisi hatalı."
                                      End If
                                  End Sub
        Dim kayit As ProgramKayitForm = Nothing
        Using y As New Yanitlayici()
            ' Three saves. Empty fields give the required-field box. Il Atlantis fails
            ' IlBilgisiDogruMu and shows the handler's message. Ankara passes the handler but the
            ' server refuses. The three Mesaj steps answer these boxes in order.
            y.Form(Of ProgramKayitForm)(Sub(f)
                                            f.btnKaydet.PerformClick()
                                            f.tbVergiNumarasi.Text = "1234567890"
                                            f.tbVergiDairesi.Text = "Merkez"
                                            f.tbFirmaUnvani.Text = "Deneme A.Ş."
                                            f.tbAdres.Text = "Adres 1"
                                            f.cbIl.Text = "Atlantis"
                                            f.btnKaydet.PerformClick()
                                            f.cbIl.Text = "Ankara"
                                            f.btnKaydet.PerformClick()
                                            f.Close()
                                        End Sub).Mesaj().Mesaj().Mesaj()
            Assert.False(s.LisansKontrolEt())
            Assert.True(y.Bitti)
            Assert.Equal({"Kırmızı işaretli alanların girilmesi zorunludur.", "İl bilgisi hatalı.", "Program Kaydı Yapılamadı..."}, y.Mesajlar)
        End Using
        ' The firm details are still stored locally, with KK set to 1, despite the refused
        ' submission.
        Assert.Equal("Deneme A.Ş.", Lisans().Item("unvan").InnerText)
        Assert.Equal("Ankara", Lisans().Item("il").InnerText)
        Assert.Equal("1", Lisans().Item("KK").InnerText)

        ' With the registration recorded, the same service now returns True.
        Assert.True(s.LisansKontrolEt())
        Dim kilitli As Boolean = True
        Using y As New Yanitlayici()
            y.Form(Of ProgramKayitForm)(Sub(f)
                                            ' kilitli receives the group's Enabled value, so the
                                            ' final Assert.False means the firm fields are locked
                                            ' on a second registration.
                                            kilitli = f.gbFirmaBilgileri.Enabled
                                            f.btnKaydet.PerformClick()
                                        End Sub)
            s.ProgramKayit()
            Assert.True(y.Bitti)
        End Using
        Assert.False(kilitli)
    End Sub

    <Fact>
    Public Sub BayiVeFirmaAramasi_SunucuReddedinceKutularAyniKalir()
        Dim s = Servis()
        Dim url As String = Nothing
        Dim sonuc As String() = Nothing
        Using y As New Yanitlayici()
            y.Form(Of ProgramKayitForm)(Sub(f)
                                            ' Read while the form is open; by then the shared
                                            ' client's Url points at the configured address.
                                            url = Genel.servis.Url
                                            f.tbBayiKodu.Text = "12345"
                                            f.tbBayiUnvani.Text = "Önceki bayi"
                                            ' Each lookup runs twice, once by button and once by
                                            ' Enter in its box. A refused lookup must leave every
                                            ' box as it was.
                                            f.btnBayiBul.PerformClick()
                                            Enter(f.tbBayiKodu)
                                            f.tbVergiNumarasi.Text = "1234567890"
                                            f.tbFirmaUnvani.Text = "Önceki firma"
                                            f.btnFirmaBul.PerformClick()
                                            Enter(f.tbVergiNumarasi)
                                            sonuc = {f.tbBayiUnvani.Text, f.tbFirmaUnvani.Text, f.tbVergiNumarasi.Text}
                                            f.Close()
                                        End Sub)
            s.LisansKontrolEt()
            Assert.True(y.Bitti)
        End Using
        Assert.Equal("http://" & Sunucu & "/LisansWcf.svc", url)
        Assert.Equal({"Önceki bayi", "Önceki firma", "1234567890"}, sonuc)
    End Sub

    Private Shared Sub Enter(kutu As TextBox)
        ' OnKeyDown is protected, so reflection invokes it to raise the box's KeyDown handlers as
        ' if Enter were pressed.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(kutu, {New KeyEventArgs(Keys.Enter)})
    End Sub

    <Fact>
    Public Sub Hakkinda_LisansDosyasiniGosterir()
        ' An expired licence is still shown, with its LSN of 15 rendered as 15 Gün.
        SuresiDolmusLisansYaz("SERI-2")
        Dim etiketler As String() = Nothing
        Using y As New Yanitlayici()
            y.Form(Of HakkindaForm)(Sub(f)
                                        etiketler = {f.lblSeriNoDeger.Text, f.lblLisansDeger.Text, f.lblFirmaDeger.Text, f.lblBayiDeger.Text}
                                        f.btnTamam.PerformClick()
                                    End Sub)
            Servis().Hakkinda()
            Assert.True(y.Bitti)
        End Using
        Assert.Equal({"SERI-2", "15 Gün", "Firma A.Ş.", "Bayi A"}, etiketler)
    End Sub

    <Fact>
    Public Sub ManuelLisanslama_GirilenMetniOlduguGibiKaydederDuzLisansiReddeder()
        Dim s = Servis("SERI-3")
        Dim duzLisans = "<Genel><serino>SERI-3</serino><uptd>0</uptd><KK>1</KK><LSN>Full</LSN><tarih>" &
            DateTime.Today.ToString("dd.MM.yyyy") & "</tarih><prg>E-Dönüşüm</prg><modul>1</modul><unvan>Firma A.Ş.</unvan></Genel>"
        Using y As New Yanitlayici()
            ' The first call is cancelled: no file is written and no event is raised.
            y.Form(Of ManuelLisansForm)(Sub(f)
                                            f.tbLisans.Text = "iptal edilen metin"
                                            f.btnIptal.PerformClick()
                                        End Sub)
            y.Form(Of ManuelLisansForm)(Sub(f)
                                            ' The second call saves plain XML, which is stored
                                            ' unchanged. Because it is not sifrele output, the
                                            ' service reports only LisansDosyasiOkunamadi.
                                            f.tbLisans.Text = duzLisans
                                            f.btnTamam.PerformClick()
                                        End Sub)
            s.ManuelLisanslama()
            Assert.False(File.Exists(LisansServisi.LicenseFilePath()))
            Assert.Empty(_islemler)
            s.ManuelLisanslama()
            Assert.True(y.Bitti)
        End Using
        Assert.Equal(duzLisans, File.ReadAllText(LisansServisi.LicenseFilePath(), System.Text.Encoding.Default))
        Assert.Equal(LisansKontrolIslem.LisansDosyasiOkunamadi, Assert.Single(_islemler))
    End Sub

End Class
