''' <summary>
''' Declares the class; this declaration contributes no members or behavior at all.
''' </summary>
Public Class bstatistic

End Class
