''' <summary>
''' Declares the class with an empty body: no members or behavior here.
''' </summary>
Public Class bcometick

End Class
