''' <summary>
''' Declares the estatistic class; its body is empty, so it adds no members.
''' </summary>
Public Class estatistic

End Class
