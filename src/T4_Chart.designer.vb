Partial Class T4_Chart
    Inherits System.Windows.Forms.Form

End Class
