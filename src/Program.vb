Imports System.Threading
Imports System.Net
Imports System.Runtime.CompilerServices
Imports Services

Friend Module EntryPoint

    ''' <summary>
    ''' Every process that opens a mutex with this name shares it, so changing the name lets
    ''' instances using the old and new names run at the same time.
    ''' </summary>
    Private Const MUTEX_NAME As String = "DLUjJe9k8r1972aRRnkQXxQYHX3TRYnpL9SrdqH8n3aSXuYuz9soXgCtqpau75RA"
    ''' <summary>
    ''' Each wait lasts 7 minutes (420000 ms). With MUTEX_MAX_TRIES of 8, a later instance waits up
    ''' to 56 minutes in total before giving up.
    ''' </summary>
    Private Const MUTEX_WAIT_TIME_MS As Integer = 7 * 60 * 1000
    Private Const MUTEX_MAX_TRIES As Integer = 8

    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary> 
    <STAThread>
    Public Sub Main()
        ' The whole run happens while this process holds the named mutex, so a second launch waits
        ' behind the first instead of running alongside it.
        EntryPoint.RunInSingleLine(AddressOf EntryPoint.SubMain)
    End Sub

    ''' <summary>
    ''' SubMain method.
    ''' </summary> 
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Private Sub SubMain()

        '' Enable TLS protocols
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls13 Or SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3
        Catch
            ' Reached only if assigning the set that includes Tls13 throws; this assigns the same
            ' protocols without Tls13.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 _
                                                 Or SecurityProtocolType.Tls _
                                                 Or SecurityProtocolType.Tls11 _
                                                 Or SecurityProtocolType.Tls12
        End Try

        Try

            RefreshDependencies()

            ' With -force, one work pass runs directly, skipping the updater check and task
            ' registration, and the process then ends.
            Dim isForced As Boolean = Environment.GetCommandLineArgs().Contains("-force")

            If isForced Then

                Dim runner As New Services.TimerTick
                runner.Work(True)
                End

            ElseIf UpdaterScheduledTaskManager.IsTaskCall() Then

                ' When a newer AutoUpdate.exe has just been started, this process ends at once
                ' instead of running the work pass.
                If UpdateUpdater() Then
                    End
                End If

                ''END OLD SERVICE IF IS INSTALLED
                If Instance.Installed() Then
                    Instance.Uninstall(Nothing)
                End If

                ''RUN WITH CALLER TASK
                Dim runner As New Services.TimerTick
                runner.Work(False)
                End

            Else

                ' On an interactive launch, the scheduled task is registered first. The setup
                ' dialog is shown when the config file is absent; otherwise the main form is
                ' shown.
                UpdaterScheduledTaskManager.EnsureTaskIsRegistered()

                If Not IO.File.Exists(C.Config.ConfPath) Then

                    Dim lancamento As New Install
                    Dim result As DialogResult = lancamento.ShowDialog()
                    ' After the setup dialog closes, an Inicial form that is already open becomes
                    ' the message-loop form. Otherwise SubMain simply returns.
                    If Application.OpenForms.OfType(Of Inicial)().Any() Then Application.Run(Application.OpenForms.OfType(Of Inicial)().First())
                Else
                    Dim lancamento As New Inicial()
                    Application.Run(lancamento)
                End If

            End If

        Catch ex As Exception
            ' A failure in any branch is logged and SubMain returns normally, so the mutex is
            ' released in RunInSingleLine.
            Log.Write(ex, "EntryPoint.SubMain")
        End Try

    End Sub

    ''' <summary>
    ''' Updates updater from internet and installs it (replaces old one).
    ''' </summary>
    ''' <returns>returns boolean to indicate if new one was started</returns>
    Private Function UpdateUpdater() As Boolean
        Dim webXml = New MyXML.WebUpdater().Load()
        ' The method returns False without touching any file when the remote XML can't be read.
        If Not webXml.CanRead Then Return False
        Dim updaterNewerVersion = webXml.Assembly
        Dim versionWeb = Utils.GetVersion(updaterNewerVersion)
        Dim updaterPath = C.Config.AppPath() & "InovarUpdater.exe"
        Dim oldUpdaterVersion As String = ""
        If IO.File.Exists(updaterPath) Then
            Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(updaterPath)
            oldUpdaterVersion = versionInfo.FileVersion
        End If
        Dim versionLocal = Utils.GetVersion(oldUpdaterVersion)
        Dim wd As New WebFileDownloader()
        Dim config = New MyXML.Config.Configs().Load()

        ' The remote version is compared with the local InovarUpdater.exe, yet the file fetched is
        ' AutoUpdate.exe. An equal or older remote version returns False.
        If versionWeb > versionLocal Then
            Dim allowedBeta = config.DownloadBetasVersion
            If webXml.Beta AndAlso Not allowedBeta Then Return False ''skip version if downloading betas is disabled

            Dim newUpdater = IO.Path.Combine(C.Config.AppPath(), "AutoUpdate.exe")
            Dim newUpdaterTmp = newUpdater & "_"

            ' The download goes to a name ending in "_". A failed download therefore leaves the
            ' current AutoUpdate.exe untouched, and the old file is deleted and replaced only
            ' after success.
            If Not wd.DownloadByUpdater("AutoUpdate.exe", newUpdaterTmp) Then Return False

            IO.File.Delete(newUpdater)
            IO.File.Move(newUpdaterTmp, newUpdater)

            ' The flag is written before the start, so it stays set even if Process.Start throws.
            MyXML.AppStateHelper.SetIsBeenUpdated(AutoUpdaterCalled.Started)

            ''START AutoUpdate.exe asynchronously
            Dim psi As New ProcessStartInfo(newUpdater)
            psi.UseShellExecute = False
            psi.RedirectStandardError = True
            psi.RedirectStandardInput = True
            psi.RedirectStandardOutput = True
            psi.CreateNoWindow = True
            psi.ErrorDialog = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            ' The process starts hidden with redirected streams and is not awaited. Returning True
            ' makes SubMain end while AutoUpdate.exe keeps running.
            System.Diagnostics.Process.Start(psi)
            Return True
        End If
        Return False
    End Function

    Private Sub RunInSingleLine(
        ByVal action As Action)

        Dim acquired As Boolean = False

        Using mtx As New Mutex(False, MUTEX_NAME)

            Try

                For i As Integer = 1 To MUTEX_MAX_TRIES
                    acquired = mtx.WaitOne(MUTEX_WAIT_TIME_MS)
                    If acquired Then
                        Exit For
                    End If
                Next

            Catch ex As AbandonedMutexException
                ' A holder that exited without releasing leaves the mutex abandoned; End does
                ' this, since it skips Finally blocks. WaitOne then grants ownership but throws,
                ' so that case counts as acquired.
                acquired = True
            End Try

            If Not acquired Then
                ' When every try times out, the action is skipped with no log or message.
                Return
            End If

            Try
                action.Invoke()
            Finally
                ' The release is reached only when ownership was acquired above, either by WaitOne
                ' or through the abandoned case.
                mtx.ReleaseMutex()
            End Try

        End Using

    End Sub

    Private Sub RefreshDependencies()
        ' The first failing step skips the remaining downloads, the directory creation and the
        ' framework check. The error is only logged and startup continues.
        Try

            GetFile("Ionic.Zip.dll")
            GetFile("install.bat")

            GetFile("InovarUpdater.Service.exe")
            GetFile("InovarUpdater.Service.exe.config")

            System.IO.Directory.CreateDirectory(C.Config.TmpPath)

            FrameworkChecker.EnsureDotNet48()
        Catch ex As Exception
            Log.Write(ex, "Iniciar aplicacao")
        End Try
    End Sub

    Private Sub GetFile(ficheiro As String)
        Dim pathFinal As String = IO.Path.Combine(C.Config.AppPath(), ficheiro)
        ' An existing file is never downloaded again, so a present copy is kept whatever its
        ' version.
        If IO.File.Exists(pathFinal) Then Return

        Dim wd As New WebFileDownloader()
        wd.DownloadByUpdater(ficheiro, pathFinal)
    End Sub

End Module
