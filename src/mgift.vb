''' <summary>
''' Declares a public class, and this declaration adds no members.
''' </summary>
Public Class mgift

End Class
