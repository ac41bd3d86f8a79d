''' <summary>LisansServisi ile formların paylaştığı servis istemcisi, bayraklar ve License.dat şifresi.</summary>
Friend Module Genel

    Friend servis As New LisansWcf()

    Friend programkayityapildimi As Integer = 0

    Friend manuallisanslamayapildimi As Integer = 0

    ''' <summary>
    ''' Derives the same key (SHA-256 of a fixed phrase) and the same IV on every call, so sifrecoz
    ''' can reverse sifrele without storing either. Aes.Create defaults to CBC with PKCS7 padding.
    ''' </summary>
    Private Function Sifreleyici() As Aes
        Dim algoritma As Aes = Aes.Create()
        Using sha As SHA256 = SHA256.Create()
            algoritma.Key = sha.ComputeHash(Encoding.UTF8.GetBytes("VelveRen License.dat"))
        End Using
        algoritma.IV = New Byte(15) {}
        Return algoritma
    End Function

    ''' <summary>Metni License.dat'a yazılacak Base64 şifreli metne çevirir.</summary>
    Friend Function sifrele(metin As String) As String
        Dim veri As Byte() = Encoding.UTF8.GetBytes(metin)
        Using algoritma As Aes = Sifreleyici(), donusturucu As ICryptoTransform = algoritma.CreateEncryptor()
            Return Convert.ToBase64String(donusturucu.TransformFinalBlock(veri, 0, veri.Length))
        End Using
    End Function

    ''' <summary>sifrele ile yazılmış metni çözer.</summary>
    Friend Function sifrecoz(metin As String) As String
        ' Input that is not Base64 throws FormatException, and wrong padding throws
        ' CryptographicException. Callers such as HakkindaForm catch these.
        Dim veri As Byte() = Convert.FromBase64String(metin)
        Using algoritma As Aes = Sifreleyici(), donusturucu As ICryptoTransform = algoritma.CreateDecryptor()
            Return Encoding.UTF8.GetString(donusturucu.TransformFinalBlock(veri, 0, veri.Length))
        End Using
    End Function

End Module
