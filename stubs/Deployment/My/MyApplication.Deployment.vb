' Stand-in for My.Application.Deployment, compiled into T4 Viewer (src/T4Viewer.vbproj includes this
' file). Mono's Microsoft.VisualBasic has no Deployment member, and the framework's one names the real
' ClickOnce type; this one answers with the System.Deployment stand-in (stubs/Deployment).
Namespace My
    Partial Friend Class MyApplication
        Public Shadows ReadOnly Property Deployment As Global.System.Deployment.Application.ApplicationDeployment
            Get
                Return Global.System.Deployment.Application.ApplicationDeployment.CurrentDeployment
            End Get
        End Property
    End Class
End Namespace
