Partial Class customClassControl
    Inherits System.Windows.Forms.Form

End Class
