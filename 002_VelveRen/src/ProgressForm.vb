''' <summary>Güncelleme indirilirken gösterilen ilerleme formu.</summary>
Friend Class ProgressForm

End Class
