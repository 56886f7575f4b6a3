''' <summary>
''' Declares shiyuissue as a class with no members of its own.
''' </summary>
Public Class shiyuissue

End Class
