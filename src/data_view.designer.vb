Partial Class data_view
    Inherits System.Windows.Forms.Form

End Class
