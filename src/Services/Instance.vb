Namespace Services

    ''' <summary>The updater's Windows service, managed through Windows' sc command.</summary>
    Public Class Instance

        Private Const DEFAULT_NAME As String = "InovarUpdater"

        ''' <summary>The saved service name, or the default one when none is saved.</summary>
        Public Shared Function Name() As String
            Dim saved = New MyXML.Config.Configs().Load().Servico
            Return If(String.IsNullOrWhiteSpace(saved), DEFAULT_NAME, saved)
        End Function

        Public Shared Sub SetName(newName As String)
            Dim cfg = New MyXML.Config.Configs().Load()
            cfg.Servico = newName
            cfg.Save()
        End Sub

        ''' <summary>Saves the new name and reinstalls the service under it.</summary>
        Public Shared Sub SetName(newName As String, done As Action)
            If Installed() Then Uninstall(Nothing)
            SetName(newName)
            Install(done)
        End Sub

        Public Shared Function Installed() As Boolean
            Return Exists(Name())
        End Function

        Public Shared Sub Install(done As Action)
            Dim exe = C.Config.AppPath() & "InovarUpdater.Service.exe"
            Sc("create", Name(), "binPath=", """" & exe & """", "start=", "auto")
            Sc("start", Name())
            If done IsNot Nothing Then done()
        End Sub

        Public Shared Sub Uninstall(done As Action)
            Sc("stop", Name())
            Sc("delete", Name())
            If done IsNot Nothing Then done()
        End Sub

        ''' <summary>True when another service already has this name.</summary>
        Public Shared Function BelongToOther(otherName As String) As Boolean
            Return Not String.Equals(otherName, Name(), StringComparison.OrdinalIgnoreCase) AndAlso Exists(otherName)
        End Function

        Private Shared Function Exists(serviceName As String) As Boolean
            Return Sc("query", serviceName) = 0
        End Function

        ''' <summary>Runs sc with the arguments and gives its exit code.</summary>
        Private Shared Function Sc(ParamArray args As String()) As Integer
            Dim psi As New ProcessStartInfo("sc", String.Join(" ", args.Select(Function(a) If(a.Contains(" ") AndAlso Not a.StartsWith(""""), """" & a & """", a)))) With {
                .UseShellExecute = False,
                .CreateNoWindow = True,
                .RedirectStandardOutput = True
            }
            Using p = Process.Start(psi)
                p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Return p.ExitCode
            End Using
        End Function

    End Class

End Namespace
