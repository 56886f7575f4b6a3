''' <summary>
''' Declares the class, giving no members, state or behavior in this declaration.
''' </summary>
Public Class brestock

End Class
