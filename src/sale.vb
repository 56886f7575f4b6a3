''' <summary>
''' Declares sale as a class with no members of its own.
''' </summary>
Public Class sale

End Class
