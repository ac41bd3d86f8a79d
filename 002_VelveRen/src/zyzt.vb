''' <summary>SeriYap'ın kullandığı anahtarlı özet (HMAC) yardımcısı.</summary>
Friend NotInheritable Class zyzt

    Public Enum Algorithm
        MD5
    End Enum

    Public Enum EncodingType
        HEX
    End Enum

    Public Shared Property EncryptionAlgorithm As Algorithm
    Public Shared Property Encoding As EncodingType
    ''' <summary>
    ''' Key and Content are shared state, so Key must be set before GenerateHash, and Content read
    ''' before another call overwrites it.
    ''' </summary>
    Public Shared Property Key As String = ""
    Public Shared Property Content As String = ""

    ''' <summary>Metnin Key ile HMAC-MD5 özetini onaltılık olarak Content'e yazar.</summary>
    Public Shared Function GenerateHash(metin As String) As Boolean
        Try
            Using hmac As New HMACMD5(System.Text.Encoding.UTF8.GetBytes(Key))
                ' BitConverter gives dash-separated pairs such as "AB-CD"; removing the dashes
                ' leaves 32 uppercase hex characters for MD5's 16 bytes.
                Content = BitConverter.ToString(hmac.ComputeHash(System.Text.Encoding.UTF8.GetBytes(metin))).Replace("-", "")
            End Using
            Return True
        Catch
            ' Content is emptied on failure, for example a null text, so an earlier hash is not
            ' taken as this call's result.
            Content = ""
            Return False
        End Try
    End Function

    Public Shared Sub Clear()
        Key = ""
        Content = ""
    End Sub

End Class
