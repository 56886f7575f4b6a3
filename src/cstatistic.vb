''' <summary>
''' Declares a public class with an empty body, adding no fields or methods.
''' </summary>
Public Class cstatistic

End Class
