' Stand-in for Windows Installer's part in running the custom action DbCopy.DbCopyClass; it is
' not Windows Installer. It takes the custom action data as /Key=Value arguments (as the setup
' passes /DoCopyData=… /SourceDir=…\ /InstallDir=…\), puts them into the installer's context,
' and runs Install then Commit with one state dictionary, Rollback when Install throws, or
' Uninstall when given /u.
Module InstallerHost

    <STAThread()> _
    Function Main(ByVal args() As String) As Integer
        Dim context As New InstallContext()
        Dim uninstall As Boolean = False
        For Each arg As String In args
            If arg = "/u" Then
                uninstall = True
            Else
                Dim eq As Integer = arg.IndexOf("="c)
                context.Parameters(arg.Substring(1, eq - 1)) = arg.Substring(eq + 1)
            End If
        Next

        Dim installer As New DbCopy.DbCopyClass
        installer.Context = context
        Dim state As New Hashtable
        If uninstall Then
            installer.Uninstall(state)
            Return 0
        End If
        Try
            installer.Install(state)
            installer.Commit(state)
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            installer.Rollback(state)
            Return 1
        End Try
        Return 0
    End Function

End Module
