''' <summary>
''' Declares an empty public class that holds no fields, members or behavior.
''' </summary>
Public Class tokensave

End Class
