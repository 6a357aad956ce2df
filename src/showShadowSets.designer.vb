Partial Class showShadowSets
    Inherits System.Windows.Forms.Form


End Class
