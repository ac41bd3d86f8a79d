''' <summary>
''' Carries a required Firma to a registration handler, which may clear LisansKayitOnay to refuse
''' the registration and set Mesaj.
''' </summary>
Public Class LisansKayitEventArgs
    Inherits System.EventArgs

    Public ReadOnly Property Firma As Firma
    Public Property LisansKayitOnay As Boolean
    Public Property Mesaj As String

    Public ReadOnly Property IlBilgisiDogruMu As Boolean
        Get
            ' Compares against the collection's values, not its keys, so Il must match a stored
            ' entry exactly.
            Return Tanimlar.Iller().ContainsValue(Me.Firma.Il)
        End Get
    End Property

    Public Sub New(firma As Firma)
        If firma Is Nothing Then
            Throw New ArgumentNullException("firma")
        End If

        Me._Firma = firma
        Me.LisansKayitOnay = True
        Me.Mesaj = String.Empty
    End Sub
End Class
