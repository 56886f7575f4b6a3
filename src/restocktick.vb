''' <summary>
''' Declares a public class that has no members, state or behavior of its own.
''' </summary>
Public Class restocktick

End Class
