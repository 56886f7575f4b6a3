''' <summary>
''' Declares a public class with an empty body, so it adds no members here.
''' </summary>
Public Class dstatistic

End Class
