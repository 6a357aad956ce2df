Partial Class custom_Shadow_Sets_Config
    Inherits System.Windows.Forms.Form

End Class
