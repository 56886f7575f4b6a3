''' <summary>
''' Declares the class with no members, fields or behavior in this declaration.
''' </summary>
Public Class autoreader

End Class
