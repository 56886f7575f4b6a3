''' <summary>
''' Declares a public class whose body here defines no fields, methods or state.
''' </summary>
Public Class downloadpic

End Class
