' Stand-in for ClickOnce, compiled into the program only where the build's OS is not Windows:
' Mono's Visual Basic run-time has no My.Application.Deployment, and ClickOnce can't be had
' there. CurrentVersion is the program's own assembly version.
Namespace My
    Partial Friend Class MyApplication
        Public Shadows ReadOnly Property Deployment As ApplicationDeployment = New ApplicationDeployment

        Friend Class ApplicationDeployment
            Public ReadOnly Property CurrentVersion As Version = GetType(MyApplication).Assembly.GetName().Version
        End Class
    End Class
End Namespace
