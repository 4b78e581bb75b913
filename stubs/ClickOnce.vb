' Stand-in for ClickOnce (System.Deployment.Application), which Mono lacks: the add-in is never
' network-deployed here, so asking for the current deployment fails, as ClickOnce does for an
' application that it did not deploy.
Namespace System.Deployment.Application

    Public NotInheritable Class ApplicationDeployment
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Throw New InvalidOperationException("The application is not network deployed.")
            End Get
        End Property

        Public ReadOnly Property UpdateLocation As Uri
    End Class

End Namespace
