' Stand-in for ClickOnce's System.Deployment.Application.ApplicationDeployment, which Mono does not
' have (its System.Deployment holds no types). The program here is never network deployed, so
' IsNetworkDeployed is False; the other members answer as ClickOnce does then.
Namespace System.Deployment.Application
    Public Class ApplicationDeployment
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidDeploymentException("Application is not installed.")
            End Get
        End Property

        Public ReadOnly Property CurrentVersion As System.Version
            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public Class InvalidDeploymentException
        Inherits System.SystemException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class
End Namespace
