''' <summary>
''' Declares a public class whose body is empty, defining no fields or methods.
''' </summary>
Public Class csotradelist

End Class
