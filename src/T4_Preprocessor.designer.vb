Partial Class T4_Preprocessor
    Inherits System.Windows.Forms.Form

End Class
