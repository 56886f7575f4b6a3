Partial Public Class tmenu
    Inherits System.Windows.Forms.Form

#Region "Windows Form 设计器生成的代码 "

#End Region

End Class
