''' <summary>
''' Declares smallcard as a class with no members of its own.
''' </summary>
Public Class smallcard

End Class
