Partial Class manageLogFiles
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSNTPID As System.Windows.Forms.Button
End Class
