''' <summary>
''' Declares rfmember as a class with no members of its own.
''' </summary>
Public Class rfmember

End Class
