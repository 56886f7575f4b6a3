''' <summary>
''' Declares a public class with an empty body here, defining no fields or methods.
''' </summary>
Public Class tsale

End Class
