''' <summary>
''' Declares the erasecard class, whose body is empty and declares no members.
''' </summary>
Public Class erasecard

End Class
