''' <summary>
''' Declares the class; no fields, methods or events are declared here.
''' </summary>
Public Class blueissue

End Class
