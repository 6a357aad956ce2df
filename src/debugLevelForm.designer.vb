Partial Class debugLevelForm
    Inherits System.Windows.Forms.Form

End Class
