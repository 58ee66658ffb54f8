' Stand-in for ClickOnce deployment (My.Application.Deployment). Mono's Visual Basic runtime has no
' ConsoleApplicationBase.Deployment, so this reports the program's assembly version as the deployed
' version.
Namespace My

    Partial Friend Class MyApplication

        Public Shadows ReadOnly Property Deployment() As ClickOnceDeployment
            Get
                Return New ClickOnceDeployment()
            End Get
        End Property
    End Class

    Friend Class ClickOnceDeployment

        Public ReadOnly Property CurrentVersion() As Version
            Get
                Return GetType(ClickOnceDeployment).Assembly.GetName().Version
            End Get
        End Property
    End Class
End Namespace
