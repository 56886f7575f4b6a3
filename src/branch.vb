''' <summary>
''' Declares the class; its body here is empty, with no members.
''' </summary>
Public Class branch

End Class
