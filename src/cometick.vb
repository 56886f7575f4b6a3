''' <summary>
''' An empty public class with no fields, methods or events defined.
''' </summary>
Public Class cometick

End Class
