Partial Class Load_Options
    Inherits System.Windows.Forms.Form

End Class
