''' <summary>
''' Empty class whose default instance tmenu opens from the Take02 menu item.
''' </summary>
Public Class talkmach

End Class
