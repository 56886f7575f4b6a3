''' <summary>
''' Declares a public class whose body here is empty, adding no members or state.
''' </summary>
Public Class transgift

End Class
