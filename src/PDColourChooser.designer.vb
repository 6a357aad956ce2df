Partial Class PDColourChooser
    Inherits System.Windows.Forms.Form

End Class
