Partial Class csoposeater
    Inherits System.Windows.Forms.Form

End Class
