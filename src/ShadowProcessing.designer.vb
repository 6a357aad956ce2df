Partial Class ShadowProcessing
    Inherits System.Windows.Forms.Form

End Class
