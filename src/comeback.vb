''' <summary>
''' An empty public class that declares no fields, methods or behavior.
''' </summary>
Public Class comeback

End Class
