''' <summary>
''' Empty class whose default instance tmenu opens from the Take03 menu item.
''' </summary>
Public Class talkpromo

End Class
