Partial Class activeShadowSetSelection
    Inherits System.Windows.Forms.Form

    Friend WithEvents listAnalysisSet As System.Windows.Forms.ListBox
    Friend WithEvents ActiveShadowSets As System.Windows.Forms.Button


    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
