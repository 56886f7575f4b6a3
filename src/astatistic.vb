''' <summary>
''' Declares the class; this declaration adds no members, fields or behavior.
''' </summary>
Public Class astatistic

End Class
