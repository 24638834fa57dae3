Imports System.Configuration

Namespace Services

    Public Class C

        ''' <summary>
        ''' Where the updater keeps its files, and the settings read from its App.config.
        ''' </summary>
        Public Class Config

            ''' <summary>The folder of the running executable, ending in a separator.</summary>
            Public Shared Function AppPath() As String
                Return IO.Path.GetDirectoryName(GetType(Config).Assembly.Location) & IO.Path.DirectorySeparatorChar
            End Function

            Public Shared ReadOnly Property ConfPath As String
                Get
                    Return AppPath() & "configs.xml"
                End Get
            End Property

            Public Shared ReadOnly Property TmpPath As String
                Get
                    Return AppPath() & "tmp" & IO.Path.DirectorySeparatorChar
                End Get
            End Property

            ''' <summary>True where the hosting takes the place of the scheduled task.</summary>
            Public Shared ReadOnly Property HostedByGalmelio As Boolean
                Get
                    Dim value As Boolean
                    Return Boolean.TryParse(Setting("HostedByGalmelio"), value) AndAlso value
                End Get
            End Property

            ''' <summary>The update server's base address, ending in "/"; "" when none is set.</summary>
            Public Shared ReadOnly Property UpdateServer As String
                Get
                    Dim url = Setting("UpdateServer").Trim()
                    If url <> "" AndAlso Not url.EndsWith("/") Then url &= "/"
                    Return url
                End Get
            End Property

            ''' <summary>An appSetting of the executable's own App.config, read anew each time.</summary>
            Private Shared Function Setting(key As String) As String
                Dim cfg = ConfigurationManager.OpenExeConfiguration(GetType(Config).Assembly.Location)
                Dim item = cfg.AppSettings.Settings(key)
                Return If(item Is Nothing, "", item.Value)
            End Function

        End Class

    End Class

    Public Class Log

        Public Shared Sub Write(ex As Exception)
            Write(ex, "")
        End Sub

        Public Shared Sub Write(ex As Exception, where As String)
            Write(If(where = "", "", where & ": ") & ex.ToString())
        End Sub

        ''' <summary>Appends a dated line to log.txt beside the executable; a failure to write is ignored.</summary>
        Public Shared Sub Write(message As String)
            Try
                IO.File.AppendAllText(C.Config.AppPath() & "log.txt", Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine)
            Catch
            End Try
        End Sub

    End Class

    Public Class FrameworkChecker

        ''' <summary>Release number of .NET Framework 4.8 in the registry.</summary>
        Private Const NET48_RELEASE As Integer = 528040

        ''' <summary>Logs when the installed .NET Framework is older than 4.8, which the applications need.</summary>
        Public Shared Sub EnsureDotNet48()
            Dim release = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", "Release", 0)
            If release Is Nothing OrElse CInt(release) < NET48_RELEASE Then
                Log.Write("O .NET Framework 4.8 não está instalado.")
            End If
        End Sub

    End Class

End Namespace
