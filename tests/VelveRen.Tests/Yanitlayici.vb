''' <summary>
''' Answers the modal forms and message boxes that a call opens, in order: each step waits until a form
''' of its type is the newest visible one. A fresh timer is started before each step, so a step that
''' opens a nested modal form (a message box) is answered by the next step. After 30 seconds the
''' newest form is closed so that a test never hangs.
''' </summary>
Friend NotInheritable Class Yanitlayici
    Implements IDisposable

    Private ReadOnly _adimlar As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private ReadOnly _baslangic As DateTime = DateTime.Now
    Private _zamanlayici As Timer
    Public ReadOnly Mesajlar As New List(Of String)

    Public Sub New()
        Baslat()
    End Sub

    Public Function Form(Of T As Form)(islem As Action(Of T)) As Yanitlayici
        _adimlar.Enqueue(New KeyValuePair(Of String, Action(Of Form))(GetType(T).Name, Sub(f) islem(DirectCast(f, T))))
        Return Me
    End Function

    ''' <summary>Notes the next message box's text and presses its OK button.</summary>
    Public Function Mesaj() As Yanitlayici
        _adimlar.Enqueue(New KeyValuePair(Of String, Action(Of Form))("MessageBoxForm", Sub(f)
            Mesajlar.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
            f.DialogResult = DialogResult.OK
        End Sub))
        Return Me
    End Function

    Public ReadOnly Property Bitti As Boolean
        Get
            Return _adimlar.Count = 0
        End Get
    End Property

    Private Sub Baslat()
        _zamanlayici = New Timer With {.Interval = 50}
        AddHandler _zamanlayici.Tick, AddressOf Tik
        _zamanlayici.Start()
    End Sub

    Private Sub Tik(sender As Object, e As EventArgs)
        Dim ust As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
        If ust Is Nothing Then Return
        If _adimlar.Count = 0 OrElse ust.GetType().Name <> _adimlar.Peek().Key Then
            If (DateTime.Now - _baslangic).TotalSeconds > 30 Then ust.Close()
            Return
        End If
        Dim adim = _adimlar.Dequeue()
        DirectCast(sender, Timer).Dispose()
        Baslat()
        adim.Value.Invoke(ust)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _zamanlayici.Dispose()
    End Sub

End Class
