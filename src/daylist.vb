''' <summary>
''' Declares a public class whose body holds no fields, properties or methods.
''' </summary>
Public Class daylist

End Class
