''' <summary>
''' Shared definitions for the licensing code. LisansKontrolIslem lists the steps and outcomes that
''' LisansServisi reports through LisansKontrolEventHandler. LisansKayitEventHandler lets a caller
''' check or veto a registration. Tanimlar.Iller builds the province list keyed by plate code.
''' </summary>
Public Enum LisansKontrolIslem
    HataliLisansURLsi
    LisansSunucuIletisimHatasi
    LisansBilgileriAlindi
    LisansDosyasiOkunamadi
    LisansSuresiDolmus
    GuncellemeYapiliyor
    GuncellemeYapildi
    GuncellemeYapilmadi
    YeniLisansKaydiYapiliyor
    YeniLisansKaydiYapilmadi
End Enum

Public Enum SolretorProgramCalismaSekli
    Servis
    Gorsel
End Enum

Public Delegate Sub LisansKontrolEventHandler(sender As Object, args As LisansKontrolEventArgs)

''' <summary>
''' The tests show its args carry IlBilgisiDogruMu. Setting LisansKayitOnay to False together with a
''' Mesaj stops the registration, and that Mesaj is shown.
''' </summary>
Public Delegate Sub LisansKayitEventHandler(sender As Object, args As LisansKayitEventArgs)

Friend NotInheritable Class Tanimlar

    ''' <summary>Türkiye'nin 81 ili, plaka koduna göre.</summary>
    Public Shared Function Iller() As Dictionary(Of Integer, String)
        ' Order matters: position i gets key i + 1. So Adana is 1, Ankara (index 5) is 6, and
        ' İstanbul (index 33) is 34.
        Dim adlar As String() = {"Adana", "Adıyaman", "Afyonkarahisar", "Ağrı", "Amasya", "Ankara", "Antalya", "Artvin", "Aydın",
            "Balıkesir", "Bilecik", "Bingöl", "Bitlis", "Bolu", "Burdur", "Bursa", "Çanakkale", "Çankırı", "Çorum", "Denizli",
            "Diyarbakır", "Edirne", "Elazığ", "Erzincan", "Erzurum", "Eskişehir", "Gaziantep", "Giresun", "Gümüşhane", "Hakkari",
            "Hatay", "Isparta", "Mersin", "İstanbul", "İzmir", "Kars", "Kastamonu", "Kayseri", "Kırklareli", "Kırşehir", "Kocaeli",
            "Konya", "Kütahya", "Malatya", "Manisa", "Kahramanmaraş", "Mardin", "Muğla", "Muş", "Nevşehir", "Niğde", "Ordu", "Rize",
            "Sakarya", "Samsun", "Siirt", "Sinop", "Sivas", "Tekirdağ", "Tokat", "Trabzon", "Tunceli", "Şanlıurfa", "Uşak", "Van",
            "Yozgat", "Zonguldak", "Aksaray", "Bayburt", "Karaman", "Kırıkkale", "Batman", "Şırnak", "Bartın", "Ardahan", "Iğdır",
            "Yalova", "Karabük", "Kilis", "Osmaniye", "Düzce"}
        ' Built fresh on every call, with keys 1 through 81.
        Dim liste As New Dictionary(Of Integer, String)
        For i = 0 To adlar.Length - 1
            liste.Add(i + 1, adlar(i))
        Next
        Return liste
    End Function

End Class
