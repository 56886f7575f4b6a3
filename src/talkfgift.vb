''' <summary>
''' Empty class whose default instance tmenu opens from the Take01 menu item.
''' </summary>
Public Class talkfgift

End Class
