''' <summary>
''' Declares the class; no members, state or behavior are given here.
''' </summary>
Public Class autorest

End Class
