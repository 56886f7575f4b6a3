''' <summary>
''' Declares the class; this declaration has no members, state or behavior.
''' </summary>
Public Class bcomeback

End Class
