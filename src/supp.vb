''' <summary>
''' Empty class whose default instance tmenu opens from the Data03 menu item.
''' </summary>
Public Class supp

End Class
