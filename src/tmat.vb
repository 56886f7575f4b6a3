''' <summary>
''' Empty class whose default instance tmenu opens from the Take04 menu item.
''' </summary>
Public Class tmat

End Class
