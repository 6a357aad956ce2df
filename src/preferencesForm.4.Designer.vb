Partial Class preferencesForm
    Inherits System.Windows.Forms.Form

End Class
