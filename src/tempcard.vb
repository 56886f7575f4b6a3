''' <summary>
''' Empty class whose default instance tmenu opens from the Front121 menu item.
''' </summary>
Public Class tempcard

End Class
