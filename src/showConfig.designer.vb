Partial Class showConfig
    Inherits System.Windows.Forms.Form

End Class
