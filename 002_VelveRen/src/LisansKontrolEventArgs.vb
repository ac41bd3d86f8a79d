''' <summary>
''' Immutable license-check event payload: the LisansKontrolIslem step and its message, both fixed
''' at construction.
''' </summary>
Public Class LisansKontrolEventArgs
    Inherits System.EventArgs

    Public ReadOnly Property Islem As LisansKontrolIslem

    Public ReadOnly Property Mesaj As String

    Public Sub New(islem As LisansKontrolIslem, mesaj As String)
        Me._Islem = islem
        Me._Mesaj = mesaj
    End Sub
End Class
