''' <summary>
''' Declares the class with no fields, methods or events declared here.
''' </summary>
Public Class codeid

End Class
