''' <summary>
''' Plain data holders for a firm, a program's identity and update location, and a license summary.
''' Firma has only auto-properties, so unset fields stay Nothing. SolretorProgram and
''' SolretorProgramLisans instead start every string property at empty. Their Clone methods make
''' shallow copies through MemberwiseClone, so field values are shared rather than duplicated.
''' </summary>
Public Class Firma
    Public Sub New()

    End Sub

    Public Property BayiKodu As String
    Public Property BayiUnvani As String
    Public Property VergiNumarasi As String
    Public Property VergiDairesi As String
    Public Property FirmaUnvani As String
    Public Property Yetkili As String
    Public Property TelefonNumarasi As String
    Public Property GSM As String
    Public Property FAX As String
    Public Property Email As String
    Public Property Web As String
    Public Property Il As String
    Public Property Ilce As String
    Public Property Adres As String
End Class

Public Class SolretorProgram

    ''' <summary>
    ''' Strings start empty so callers can concatenate or compare them without Nothing checks;
    ''' CalismaSekli keeps its type's default.
    ''' </summary>
    Public Sub New()
        Me.ProgramKodu = ""
        Me.ProgramAciklamasi = ""
        Me.ProgramVersiyonu = ""
        Me.ProgramGuncellemeKlasoru = ""
        Me.ProgramGuncellemeTamAdresi = ""

        Me.ProgramManuelSeriNo = ""
        Me.ProgramSeriNoKey = ""

    End Sub

    Property ProgramKodu() As String
    Property ProgramAciklamasi() As String
    Property ProgramVersiyonu() As String
    Property ProgramGuncellemeKlasoru() As String
    Property ProgramGuncellemeTamAdresi() As String

    Property ProgramManuelSeriNo() As String
    Property ProgramSeriNoKey() As String
    Property CalismaSekli() As SolretorProgramCalismaSekli

    ''' <summary>
    ''' Shallow copy: assigning a property on the clone leaves the original unchanged.
    ''' </summary>
    Public Function Clone() As SolretorProgram
        Return DirectCast(MemberwiseClone(), SolretorProgram)
    End Function

End Class

Public Class SolretorProgramLisans

    Sub New()

        Me.FirmaAdi = ""
        Me.ProgramAdi = ""
        Me.ProgramVerisyonu = ""
        ' Dates and counts are held as text, so callers must parse LisansBitisTarihi or
        ' TerminalSayi themselves.
        Me.LisansBitisTarihi = ""
        Me.TerminalSayi = ""
        Me.LisansModulleri = ""
        Me.LisansDurumu = ""
        Me.SeriNo = ""

    End Sub

    Property FirmaAdi As String
    Property ProgramAdi As String
    Property ProgramVerisyonu As String
    Property LisansBitisTarihi As String
    Property TerminalSayi As String
    Property LisansModulleri As String
    Property LisansDurumu() As String
    Property SeriNo() As String

    Public Function Clone() As SolretorProgramLisans
        Return DirectCast(MemberwiseClone(), SolretorProgramLisans)
    End Function

End Class
