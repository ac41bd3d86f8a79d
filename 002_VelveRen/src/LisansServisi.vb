Imports System.Xml
Imports System.Management
Imports System.IO
Imports System.Globalization
Imports System.Text
Imports System.Net

''' <summary>
''' Enforces a program license. It checks where the program runs, works out a machine serial, asks
''' up to three servers for license XML and keeps it encrypted in License.dat. It then reads that
''' file back into SolretorProgramLisans and may start registration or an update download. Outside
''' the constructor and serial generation, status and failures are reported through the
''' LisansKontrol event rather than thrown.
''' </summary>
Public Class LisansServisi
    ''' <summary>
    ''' Only the exact literal checked in the constructor is accepted, so every instance holds that
    ''' same value.
    ''' </summary>
    Private ReadOnly _dllKey As String

    ''' <summary>
    ''' This is the caller's object, and SeriYap may write ProgramSeriNoKey into it, so that change
    ''' is visible to the caller too.
    ''' </summary>
    Private _solretorProgram As SolretorProgram
    ''' <summary>
    ''' LisansDosyasiniOku fills this from the decrypted license XML; it keeps its defaults until a
    ''' read gets that far.
    ''' </summary>
    Private _solretorProgramLisans As New SolretorProgramLisans()

    ''' <summary>
    ''' Returns a clone, so edits to the returned object do not reach the description this service
    ''' uses.
    ''' </summary>
    Public ReadOnly Property SolretorProgram As SolretorProgram
        Get
            Return _solretorProgram.Clone()
        End Get
    End Property

    ''' <summary>
    ''' Also a clone, so callers see a snapshot taken after the last license read.
    ''' </summary>
    Public ReadOnly Property SolretorProgramLisans As SolretorProgramLisans
        Get
            Return _solretorProgramLisans.Clone()
        End Get
    End Property

    ''' <summary>
    ''' Addresses in "ip:port" form; only LisansUrl is required, and the other two may be empty
    ''' strings.
    ''' </summary>
    Public ReadOnly LisansUrl As String
    Public ReadOnly LisansUrl2 As String
    Public ReadOnly LisansUrl3 As String
    Public LisasnsDurumu As String = ""
    ''' <summary>
    ''' GuncellemeAl shows this one window in visual mode, client_ProgressChanged updates it, and
    ''' DownloadBitis disposes it.
    ''' </summary>
    Dim progressForm As New ProgressForm

    ''' <summary>
    ''' LisansKontrolEt sets this to 1 when the program runs from a UNC path or a network drive;
    ''' LisansDosyaAl then skips the server, and the serial mismatch block is skipped. It is
    ''' declared Integer but assigned string literals, which convert implicitly.
    ''' </summary>
    Dim agustundencalisir As Integer = "0"
    ''' <summary>
    ''' The last address LisansKontrolEt assigned: the one whose LisansDosyaAl succeeded, or the
    ''' third if none did. GuncellemeAl builds its download URL from it.
    ''' </summary>
    Dim guncellemeipadresi As String = ""

    Public Event LisansKontrol As LisansKontrolEventHandler

    Dim programserinumarasi As String = ""
    ''' <summary>
    ''' The serial used for this check: the program's manual serial if set, otherwise SeriYap's
    ''' result. It is sent to the server and compared with the stored serial.
    ''' </summary>
    Dim serinobul As String = ""
    
    Public Event LisansKayit As LisansKayitEventHandler

    ''' <summary>
    ''' Every argument is checked before any field is assigned. The optional addresses are only
    ''' checked when they are not blank.
    ''' </summary>
    Public Sub New(dllKey As String, solretorProgram As SolretorProgram, lisansUrl As String, Optional lisansUrl2 As String = "", Optional lisansUrl3 As String = "")
        If dllKey Is Nothing Then Throw New ArgumentNullException("dllKey")
        If dllKey <> "DSF34GB546GHASD22BN56GHY64NM90D34FR564GHYAZXWQS3487VFRDCJHT56781243HMyDFRC3" Then Throw New ArgumentException("Dll kullanma yetkiniz yok")
        If solretorProgram Is Nothing Then Throw New ArgumentNullException("solretorProgram")
        If lisansUrl Is Nothing Then Throw New ArgumentNullException("lisansUrl")
        If Not LisansUrlGecerliMi(lisansUrl) Then Throw New ArgumentException("Lisans adresi doğru formatta değil: Değer: " & lisansUrl, "lisansUrl")
        If Not String.IsNullOrWhiteSpace(lisansUrl2) Then
            If Not LisansUrlGecerliMi(lisansUrl2) Then Throw New ArgumentException("Lisans (2) adresi doğru formatta değil: Değer: " & lisansUrl2, "lisansUrl2")
        End If
        If Not String.IsNullOrWhiteSpace(lisansUrl3) Then
            If Not LisansUrlGecerliMi(lisansUrl3) Then Throw New ArgumentException("Lisans (3) adresi doğru formatta değil: Değer: " & lisansUrl3, "lisansUrl3")
        End If

        Me._dllKey = dllKey
        Me._solretorProgram = solretorProgram
        Me.LisansUrl = lisansUrl
        Me.LisansUrl2 = lisansUrl2
        Me.LisansUrl3 = lisansUrl3
    End Sub

    Private Function LisansUrlGecerliMi(url As String) As Boolean
        If url Is Nothing Then Throw New ArgumentNullException("url")
        Dim ifade As String = "^\d{1,3}\.\d{1,3}\.\d{1,3}\.\d{1,3}:\d{2,5}$"
        Return System.Text.RegularExpressions.Regex.IsMatch(url, ifade)
    End Function

    ''' <summary>
    ''' BaseDirectory ends with a separator, so GetDirectoryName returns the directory itself, e.g.
    ''' "C:\App\" gives "C:\App".
    ''' </summary>
    Private Shared Function ApplicationPath() As String
        Return Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory)
    End Function

    Public Shared Function LicenseFilePath() As String
        Return Path.Combine(ApplicationPath(), "License.dat")
    End Function

    ''' <summary>
    ''' Only the presence of a file named "local" beside the program matters; its content is not
    ''' read.
    ''' </summary>
    Public Shared Function IsLocal() As Boolean
        Return File.Exists(Path.Combine(ApplicationPath(), "local"))
    End Function

    ''' <summary>
    ''' WriteAllText overwrites, so the log keeps only the last message; in LisansDosyasiniOku the
    ''' path entry is replaced by the exception text that follows it.
    ''' </summary>
    Public Shared Sub Log(message As String)
        File.WriteAllText(LicenseFilePath() & ".log", DateTime.Now.ToString("yyyy.MM.dd HH:mm:ss") & ": " & message)
    End Sub

    ''' <summary>
    ''' Needs a dialog, so it is refused in service mode; the form's LisansKayit event is passed on
    ''' through OnLisansKayit.
    ''' </summary>
    Public Sub ProgramKayit()
        If _solretorProgram.CalismaSekli = SolretorProgramCalismaSekli.Servis Then Throw New Exception("Program çalışma türü servis olarak seçildiği için bu özelliği kullanmazsınız")

        Dim frm As New ProgramKayitForm
        AddHandler frm.LisansKayit, AddressOf OnLisansKayit
        frm.ShowDialog()
    End Sub

    Public Sub Hakkinda()
        If _solretorProgram.CalismaSekli = SolretorProgramCalismaSekli.Servis Then Throw New Exception("Program çalışma türü servis olarak seçildiği için bu özelliği kullanmazsınız")

        Dim frm As New HakkindaForm()
        frm.ShowDialog()
    End Sub

    Public Sub ManuelLisanslama()
        If _solretorProgram.CalismaSekli = SolretorProgramCalismaSekli.Servis Then Throw New Exception("Program çalışma türü servis olarak seçildiği için bu özelliği kullanmazsınız")

        Dim frm As New ManuelLisansForm
        frm.ShowDialog()
        ' manuallisanslamayapildimi is set outside this class; when it is 1 the file is uploaded
        ' and then re-read, and the result of the read is discarded.
        If manuallisanslamayapildimi = 1 Then
            LisansDosyaGonder()
            LisansDosyasiniOku()
        End If

    End Sub

    ''' <summary>
    ''' Order matters: detect a network location, choose the serial, try the servers until one
    ''' answers, then read the local file. The return value comes only from LisansDosyasiniOku, so a
    ''' valid local file still passes when every server fails.
    ''' </summary>
    Public Function LisansKontrolEt() As Boolean
        Dim drive = Path.GetPathRoot(ApplicationPath())
        ' A path starting with "\\" is UNC; otherwise the root is matched against the drive list
        ' to find a network drive.
        If Mid(ApplicationPath(), 1, 2) = "\\" Then
            agustundencalisir = "1"
        Else
            Dim drives() As DriveInfo = System.IO.DriveInfo.GetDrives()
            Dim di As DriveInfo

            For Each di In drives
                If drive = di.Name Then
                    If di.DriveType = IO.DriveType.Network Then
                        agustundencalisir = "1"
                    End If
                End If
            Next
        End If


        ' A 5000 ms limit per call keeps an unreachable server from stalling the address loop for
        ' long.
        servis.Timeout = 5000

        If Not String.IsNullOrWhiteSpace(_solretorProgram.ProgramManuelSeriNo) Then
            serinobul = _solretorProgram.ProgramManuelSeriNo
        Else
            serinobul = SeriYap()
        End If

        Dim lisansSunucuIps As String() = {LisansUrl, LisansUrl2, LisansUrl3}

        ' Addresses are tried in order. If assigning Url throws, HataliLisansURLsi is raised, but
        ' LisansDosyaAl is still called for that round.
        For i = 0 To lisansSunucuIps.Length - 1
            Try
                servis.Url = "http://" & lisansSunucuIps(i) & "/LisansWcf.svc"
                guncellemeipadresi = lisansSunucuIps(i)
            Catch
                OnLisansKontrol(LisansKontrolIslem.HataliLisansURLsi, String.Format("Lisans Url ({0}): {1}", i + 1, Err.Description))
            End Try

            ' On network runs LisansDosyaAl returns True at once, so only the first address is
            ' used.
            If LisansDosyaAl() Then Exit For
        Next

        Return LisansDosyasiniOku()
    End Function

    ''' <summary>
    ''' Works in two phases: create a default file if none exists, then decrypt and parse it.
    ''' Returns False on a failed read, an expired license, a pending update or a registration that
    ''' was not completed.
    ''' </summary>
    Private Function LisansDosyasiniOku() As Boolean
        Dim lsnkayittipi = 1
        Dim ano = ""
        Dim guncellemeanlik = ""
        Dim yukleytarih As DateTime

        Dim firmaadi = ""
        Dim bayiadi = ""
        Dim doc As New XmlDocument
        Dim el As XmlElement
        Try

            ' A first-run default: LSN "15" is later parsed as 15 days from the tarih written
            ' below, uptd "0" requests no update, and an empty unvan makes visual mode ask for
            ' registration.
            If Not File.Exists(LicenseFilePath) Then
                Dim node As XmlElement = doc.CreateElement("Genel")

                el = doc.CreateElement("serino")
                el.InnerText = serinobul
                node.appendchild(el)

                el = doc.CreateElement("uptd")
                el.InnerText = "0"
                node.appendchild(el)

                el = doc.CreateElement("KK")
                el.InnerText = "0"
                node.appendchild(el)

                el = doc.CreateElement("LSN")
                el.InnerText = "15"
                node.appendchild(el)

                el = doc.CreateElement("tarih")
                ' Two-digit day and month, then the four-digit year, matching the "dd.MM.yyyy"
                ' pattern that ParseExact expects below.
                el.InnerText = Format(Now.Day, "00") & "." & Format(Now.Month, "00") & "." & Now.Year
                node.appendchild(el)

                el = doc.CreateElement("prgkod")
                el.InnerText = _solretorProgram.ProgramKodu
                node.appendchild(el)

                el = doc.CreateElement("prg")
                el.InnerText = _solretorProgram.ProgramAciklamasi
                node.appendchild(el)

                el = doc.CreateElement("versiyon")
                el.InnerText = _solretorProgram.ProgramVersiyonu
                node.appendchild(el)

                el = doc.CreateElement("modul")
                el.InnerText = "111111111111111111111111111111111111111111111111"
                node.appendchild(el)

                el = doc.CreateElement("bayikod")
                el.InnerText = "37001"
                node.appendchild(el)

                el = doc.CreateElement("bayi")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("altbayikod")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("altbayi")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("mesaj")
                el.InnerText = ""
                node.appendchild(el)


                el = doc.CreateElement("trm")
                el.InnerText = "1"
                node.appendchild(el)


                el = doc.CreateElement("unvan")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("yetkili")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("adres")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("tel")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("gsm")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("fax")
                el.InnerText = ""
                node.appendchild(el)


                el = doc.CreateElement("mail")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("web")
                el.InnerText = ""
                node.appendchild(el)


                el = doc.CreateElement("vergino")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("vergidaire")
                el.InnerText = ""
                node.appendchild(el)


                el = doc.CreateElement("il")
                el.InnerText = ""
                node.appendchild(el)

                el = doc.CreateElement("ilce")
                el.InnerText = ""
                node.appendchild(el)

                doc.AppendChild(node)
                ' Every writer in this class uses sifrele with Encoding.Default, and every reader
                ' uses sifrecoz with the same encoding.
                File.WriteAllText(LicenseFilePath(), sifrele(doc.InnerXml), Encoding.Default)
            End If
        Catch ex As Exception
            Log(LicenseFilePath())
            Log(ex.ToString())
            OnLisansKontrol(LisansKontrolIslem.LisansDosyasiOkunamadi, "Lisans dosyası okunmada StackOverflowException Fırlatıldı. Hata: " & ex.ToString())
            Return False
        End Try

        Try
            Dim a As String = File.ReadAllText(LicenseFilePath(), Encoding.Default)
            Dim sifreliment As String = sifrecoz(a)
            Dim xmldoc As New Xml.XmlDocument
            xmldoc.LoadXml(sifreliment)

            ' Each lookup indexes a child element by name. A missing element gives Nothing and a
            ' NullReferenceException, which the outer catch reports as an unreadable file; only
            ' trm has its own fallback of "1".
            Dim serino = xmldoc.SelectSingleNode("//Genel")("serino").InnerText
            Dim uptd = xmldoc.SelectSingleNode("//Genel")("uptd").InnerText
            Dim LSN = xmldoc.SelectSingleNode("//Genel")("LSN").InnerText
            Dim tarih = xmldoc.SelectSingleNode("//Genel")("tarih").InnerText
            Dim prg = xmldoc.SelectSingleNode("//Genel")("prg").InnerText
            Dim versiyon = xmldoc.SelectSingleNode("//Genel")("versiyon").InnerText
            Dim mesaj = xmldoc.SelectSingleNode("//Genel")("mesaj").InnerText
            firmaadi = xmldoc.SelectSingleNode("//Genel")("unvan").InnerText
            bayiadi = xmldoc.SelectSingleNode("//Genel")("bayi").InnerText
            _solretorProgramLisans.FirmaAdi = firmaadi
            _solretorProgramLisans.LisansDurumu = LSN

            Try
                _solretorProgramLisans.TerminalSayi = xmldoc.SelectSingleNode("//Genel")("trm").InnerText

            Catch
                _solretorProgramLisans.TerminalSayi = "1"

            End Try
            _solretorProgramLisans.LisansModulleri = xmldoc.SelectSingleNode("//Genel")("modul").InnerText
            _solretorProgramLisans.ProgramAdi = prg
            _solretorProgramLisans.ProgramVerisyonu = versiyon
            _solretorProgramLisans.SeriNo = serino

            guncellemeanlik = uptd
            ' ParseExact throws on any other date layout, which also ends in the read-failure
            ' path.
            yukleytarih = DateTime.ParseExact(tarih, "dd.MM.yyyy", CultureInfo.InvariantCulture)

            ' Runs only for local runs whose stored serial differs from this machine's; every
            ' error in the block is swallowed, so reading continues with the values already
            ' loaded.
            If serino <> serinobul And agustundencalisir = "0" Then
                Try

                    el = xmldoc.CreateElement("cur_serinobul")
                    el.InnerText = serinobul
                    xmldoc.AppendChild(el)
                    xmldoc.Save("licence.xml")

                    System.IO.File.Delete(LicenseFilePath)
                Catch ex As Exception
                End Try
            End If

            If mesaj <> "" Then
                MsgBox(mesaj, MsgBoxStyle.OkOnly, "Solretor Bilgi Mesajları")
            End If

            ' "Full" and "Full2" never expire. Any other value counts as days from tarih, falling
            ' back to 15 when it is not an integer. E.g. with LSN "30" and tarih ten days ago, the
            ' expiry is twenty days ahead and the check passes.
            If LSN = "Full" Then
                _solretorProgramLisans.LisansBitisTarihi = "Sınırsız"
            ElseIf LSN = "Full2" Then
                _solretorProgramLisans.LisansBitisTarihi = "Bayi Seti"
            Else
                Dim gun As Integer = 15
                Try
                    gun = CInt(LSN)
                Catch

                End Try
                ' The expiry date is joined to the text using the current culture's date format.
                _solretorProgramLisans.LisansBitisTarihi = DateAdd(DateInterval.Day, gun, yukleytarih) & " tarihinde sona erecektir."

                ' Only dates are compared, and the test is strictly greater, so the license still
                ' passes on its expiry day. With LSN "30" and tarih 31 days ago,
                ' LisansSuresiDolmus is raised and False returned.
                If Date.Now.Date > DateAdd(DateInterval.Day, gun, yukleytarih) Then
                    OnLisansKontrol(LisansKontrolIslem.LisansSuresiDolmus, "Lisans süreniz dolmuştur.")
                    Return False
                End If
            End If
        Catch ex As Exception
            Log(LicenseFilePath())
            Log(ex.ToString())
            OnLisansKontrol(LisansKontrolIslem.LisansDosyasiOkunamadi, "Lisans dosyası okunamadı. Hata: " & ex.ToString())
            Return False
        End Try


        ' When the server sets uptd to "1", an asynchronous download starts and False comes back
        ' at once; DownloadBitis later resets the flag.
        If guncellemeanlik = "1" Then
            OnLisansKontrol(LisansKontrolIslem.GuncellemeYapiliyor, "Güncelleme yapılıyor.")
            GuncellemeAl()

            Return False
        End If


        ' The current file is sent back on every successful read; LisansDosyaGonder ignores its
        ' own failures.
        LisansDosyaGonder()

        ' An empty company name in visual mode counts as unregistered. programkayityapildimi is
        ' reset to 0 before the dialog, so only the dialog setting it to 1 makes this succeed; any
        ' value other than 0 or 1 falls through to True.
        If firmaadi = "" And _solretorProgram.CalismaSekli = SolretorProgramCalismaSekli.Gorsel Then
            programkayityapildimi = 0
            OnLisansKontrol(LisansKontrolIslem.YeniLisansKaydiYapiliyor, "Yeni lisans kaydı yapılıyor.")
            Dim frm As New ProgramKayitForm
            AddHandler frm.LisansKayit, AddressOf OnLisansKayit
            frm.ShowDialog()

            If programkayityapildimi = 1 Then
                LisansDosyaGonder()
                Return True
            ElseIf programkayityapildimi = 0 Then
                OnLisansKontrol(LisansKontrolIslem.YeniLisansKaydiYapilmadi, "Program lisans kaydı yapılmadı.")
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True for network runs or when the server answered, and False on an exception or an
    ''' "err" reply.
    ''' </summary>
    Private Function LisansDosyaAl() As Boolean
        Dim sonuc = ""
        Dim aktivasyonkodu = ""
        If agustundencalisir = "1" Then
            Return True
        End If

        Try
            sonuc = servis.LisansAlXml("SERVIS_SIFRESI", serinobul)
        Catch
            OnLisansKontrol(LisansKontrolIslem.LisansSunucuIletisimHatasi, "LisansAlXml1 lisans iletişim hatası: " & Err.Description)
            Return False
        End Try

        If sonuc = "err" Then
            OnLisansKontrol(LisansKontrolIslem.LisansSunucuIletisimHatasi, "LisansAlXml2 lisans iletişim hatası: " & Err.Description)
            Return False
        End If

        ' Replies of 100 characters or fewer still count as success but are not written, so the
        ' existing file stays in use.
        If Len(sonuc) > 100 Then
            File.WriteAllText(LicenseFilePath(), sifrele(sonuc), Encoding.Default)
        End If

        OnLisansKontrol(LisansKontrolIslem.LisansBilgileriAlindi, "Lisans bilgileri alındı.")

        Return True
    End Function
    ''' <summary>
    ''' Decrypts the whole file and uploads the XML. A missing file or a server error is silently
    ''' ignored, so callers cannot tell whether it worked.
    ''' </summary>
    Private Sub LisansDosyaGonder()
        Try
            Dim a As String = File.ReadAllText(LicenseFilePath(), Encoding.Default)
            Dim sifreliment As String
            sifreliment = sifrecoz(a)
            servis.LisansVerXml("SERVIS_SIFRESI", sifreliment)
        Catch
        End Try
    End Sub

    Private Sub GuncellemeAl()


        Dim serverurl = "http://" & guncellemeipadresi & "/download/" & _solretorProgram.ProgramGuncellemeKlasoru & "/"
        Dim client As New WebClient
        AddHandler client.DownloadProgressChanged, AddressOf client_ProgressChanged
        AddHandler client.DownloadFileCompleted, AddressOf client_DownloadCompleted
        client.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
        If _solretorProgram.CalismaSekli = SolretorProgramCalismaSekli.Gorsel Then
            progressForm.Show()
            progressForm.Text = _solretorProgramLisans.ProgramAdi
            progressForm.Label1.Text = "Güncelleme dosyaları indiriliyor..."
        End If

        If Not String.IsNullOrWhiteSpace(_solretorProgram.ProgramGuncellemeTamAdresi) Then
            client.DownloadFileAsync(New Uri(_solretorProgram.ProgramGuncellemeTamAdresi), ApplicationPath() & "\update.exe")
        Else
            client.DownloadFileAsync(New Uri(serverurl & "update.exe"), ApplicationPath() & "\update.exe")
        End If


    End Sub

    ''' <summary>
    ''' uptd is reset to "0" and re-uploaded before the updater starts, so the next check is not
    ''' sent into another update. If that rewrite fails, GuncellemeYapilmadi is raised and
    ''' update.exe is not started.
    ''' </summary>
    Private Sub DownloadBitis()
        progressForm.Dispose()

        Try
            Dim a As String = File.ReadAllText(LicenseFilePath(), Encoding.Default)
            Dim sifreliment As String
            sifreliment = sifrecoz(a)

            Dim xmldoc As New Xml.XmlDocument
            xmldoc.LoadXml(sifreliment)
            xmldoc.SelectSingleNode("//Genel")("uptd").InnerText = "0"
            File.WriteAllText(LicenseFilePath(), sifrele(xmldoc.InnerXml), Encoding.Default)

            LisansDosyaGonder()
        Catch
            OnLisansKontrol(LisansKontrolIslem.GuncellemeYapilmadi, "Güncelleme yapılmadı.")

            Return
        End Try

        Try
            ' A failure to start the updater is ignored, and GuncellemeYapildi is still raised
            ' afterwards.
            Process.Start(ApplicationPath() & "\update.exe")
        Catch
        End Try

        OnLisansKontrol(LisansKontrolIslem.GuncellemeYapildi, "Güncelleme yapıldı.")

    End Sub

    Private Sub client_ProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
        ' The progress form is only shown in visual mode, so it is only touched in visual mode.
        If _solretorProgram.CalismaSekli = SolretorProgramCalismaSekli.Gorsel Then
            progressForm.ProgressBar1.Value = e.ProgressPercentage
        End If
    End Sub
    Private Sub client_DownloadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        DownloadBitis()
    End Sub

    ''' <summary>
    ''' Queries WMI for the first physical drive's serial, the baseboard serial and the processor
    ''' ID. A failed query leaves that value empty, and when several instances come back the last
    ''' one wins. The hash is made with zyzt using MD5, hex encoding and ProgramSeriNoKey as key;
    ''' any exception becomes "Program seri no üretilemedi".
    ''' </summary>
    Private Function SeriYap() As String

        Dim diskno As String = ""
        Dim physmac As String = ""
        Dim logmac As String = ""
        Dim baseboard As String = ""
        Dim videoID As String = ""
        Dim processorID As String = ""
        Dim mbversion As String = ""

        Try
            Dim mysearcher1 As ManagementObjectSearcher
            mysearcher1 = New ManagementObjectSearcher("select Tag,SerialNumber from Win32_PhysicalMedia Where Tag LIKE '%PHYSICALDRIVE0%'")
            For Each moReturn In mysearcher1.Get()
                physmac = Trim(moReturn("SerialNumber"))
            Next
        Catch
            physmac = ""

        End Try

        Try
            Dim mysearcher As ManagementObjectSearcher
            mysearcher = New ManagementObjectSearcher("select * from Win32_BaseBoard")
            For Each moReturn In mysearcher.Get()
                baseboard = Trim(moReturn("SerialNumber"))
            Next
        Catch
            baseboard = ""
        End Try


        Try
            Dim mysearcher As ManagementObjectSearcher
            mysearcher = New ManagementObjectSearcher("select * from Win32_Processor")
            For Each moReturn In mysearcher.Get()
                processorID = Trim(moReturn("ProcessorId"))
            Next
        Catch
            processorID = ""
        End Try

        Try
            Dim serikaynak, sonsuz, seri As String
            sonsuz = String.Empty
            serikaynak = String.Empty
            seri = String.Empty

            Dim mac1 As String = ""
            Dim mac2 As String = ""
            Dim mac3 As String = ""

            If physmac <> "" Then
                mac1 = physmac
            End If

            If baseboard <> "" Then
                mac2 = baseboard
            End If

            If processorID <> "" Then
                mac3 = processorID
            End If
            If mac1 = "" And mac2 = "" And mac3 = "" Then
                seri = ""
            End If


            ' When no key is set, it becomes code plus version plus description, e.g. "ABC", "1.0"
            ' and "Demo" give "ABC1.0Demo"; it is written back into _solretorProgram and reused on
            ' later calls.
            If String.IsNullOrWhiteSpace(_solretorProgram.ProgramSeriNoKey) Then
                _solretorProgram.ProgramSeriNoKey = _solretorProgram.ProgramKodu + _solretorProgram.ProgramVersiyonu + _solretorProgram.ProgramAciklamasi
            End If
            Dim toplam As String = physmac + baseboard + processorID + _solretorProgram.ProgramSeriNoKey
            zyzt.EncryptionAlgorithm = zyzt.Algorithm.MD5
            zyzt.Encoding = zyzt.EncodingType.HEX
            zyzt.Key = _solretorProgram.ProgramSeriNoKey
            ' If GenerateHash returns False, seri stays empty and the empty string is returned as
            ' the serial.
            If zyzt.GenerateHash(serikaynak) Then
                seri = zyzt.Content
            End If
            ' zyzt is configured through its members before hashing and cleared afterwards.
            zyzt.Clear()
            programserinumarasi = seri
            Return seri
        Catch
            Throw New Exception("Program seri no üretilemedi")
        End Try
    End Function

    ''' <summary>
    ''' All status reporting in this class passes through here, so a subclass can intercept every
    ''' message.
    ''' </summary>
    Protected Overridable Sub OnLisansKontrol(islem As LisansKontrolIslem, mesaj As String)
        RaiseEvent LisansKontrol(Me, New LisansKontrolEventArgs(islem, mesaj))
    End Sub

    ''' <summary>
    ''' Re-raises the form's event with the form as the sender.
    ''' </summary>
    Protected Overridable Sub OnLisansKayit(sender As Object, args As LisansKayitEventArgs)
        RaiseEvent LisansKayit(sender, args)
    End Sub
End Class
