''' <summary>
''' Empty class whose default instance tmenu opens from the Talkmgift menu item.
''' </summary>
Public Class talkmgift

End Class
