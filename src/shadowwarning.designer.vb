Partial Class shadowwarning
    Inherits System.Windows.Forms.Form

End Class
