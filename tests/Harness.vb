Imports System.Reflection
Imports System.Xml.Linq

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test shares: the updater's folder (where the tests run it), the update server
''' stand-in on App.config's port, the sc stand-in on the PATH, and a runner for screens that
''' answers each window or message box that opens.
''' </summary>
Friend Module Harness

    Friend ReadOnly Root As String = FindRoot()
    Friend ReadOnly AppDir As String = Services.C.Config.AppPath()
    Friend ReadOnly Record As String = Path.Combine(AppDir, "server.log")
    Friend ReadOnly SiteOverrides As String = Path.Combine(AppDir, "site")
    Friend ReadOnly StandInApp As String = Path.Combine(AppDir, "apps", "GalmelioAlunos")
    Private _server As WebServer.Server

    Private Function FindRoot() As String
        Dim dir = New DirectoryInfo(Path.GetDirectoryName(GetType(Harness).Assembly.Location))
        While Not Directory.Exists(Path.Combine(dir.FullName, "stubs"))
            dir = dir.Parent
        End While
        Return dir.FullName
    End Function

    ''' <summary>A clean updater folder, the server started (or stopped), and the stand-in app laid out anew.</summary>
    Friend Sub Reset(Optional serverUp As Boolean = True)
        For Each f In {"configs.xml", "configs.old.xml", "log.txt", "appstate.xml", "tasks.xml", "urls.txt", "backups.xml", "services.txt", "server.log",
                       "Ionic.Zip.dll", "install.bat", "InovarUpdater.Service.exe", "InovarUpdater.Service.exe.config", "AutoUpdate.exe", "autoupdate.log"}
            File.Delete(Path.Combine(AppDir, f))
        Next
        For Each d In {"tmp", "apps", "site"}
            If Directory.Exists(Path.Combine(AppDir, d)) Then Directory.Delete(Path.Combine(AppDir, d), True)
        Next
        Directory.CreateDirectory(SiteOverrides)
        Directory.CreateDirectory(Path.Combine(StandInApp, "bin"))
        File.Copy(Path.Combine(Root, "build", "apps", "GalmelioAlunos", "Web.config"), Path.Combine(StandInApp, "Web.config"))
        File.Copy(Path.Combine(Root, "build", "apps", "GalmelioAlunos", "bin", "GalmelioAlunos.dll"), Path.Combine(StandInApp, "bin", "GalmelioAlunos.dll"))
        SetAppSetting("HostedByGalmelio", "false")
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "stubs", "path") & ":" & Environment.GetEnvironmentVariable("PATH").Replace(Path.Combine(Root, "stubs", "path") & ":", ""))
        Environment.SetEnvironmentVariable("SC_SERVICES_FILE", Path.Combine(AppDir, "services.txt"))
        If _server IsNot Nothing Then _server.Stop()
        _server = Nothing
        If serverUp Then
            _server = New WebServer.Server(New Uri(Services.C.Config.UpdateServer).Port, Record, SiteOverrides, Path.Combine(Root, "stubs", "web"), Path.Combine(Root, "build", "site"))
            _server.Start()
        End If
    End Sub

    Friend Sub SetAppSetting(key As String, value As String)
        Dim config = Path.Combine(AppDir, "InovarUpdater.exe.config")
        Dim doc = XDocument.Load(config)
        doc.Root.Element("appSettings").Elements("add").First(Function(x) x.@key = key).@value = value
        doc.Save(config)
    End Sub

    ''' <summary>Saves configs.xml with the stand-in app's path and the given school and settings.</summary>
    Friend Sub SaveConfig(Optional frequencia As Integer = 3)
        Call New Services.MyXML.Config.Escola With {.Nome = "Escola Teste", .NIF = "123456789", .EmailResp = "resp@escola.pt", .NomeImpressao = "Escola Teste"}.Save()
        Call New Services.MyXML.Config.Configs With {.Frequencia = frequencia}.Save()
        Call New Services.MyXML.Config.Pathes With {.GalmelioAlunos = StandInApp}.Save()
    End Sub

    ''' <summary>The text of a message box, or the window's title.</summary>
    Friend Function TextOf(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
    End Function

    ''' <summary>Clicks the control (at any depth) with this text, as a user would.</summary>
    Friend Sub Click(f As Control, text As String)
        Click(All(f).First(Function(b) b.Text = text AndAlso b.Visible))
    End Sub

    Friend Sub Click(c As Control)
        If TypeOf c Is Button Then CType(c, Button).PerformClick() : Return
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Takes away the main window's closing handler, which ends the whole process (End) and with
    ''' it the test runner.
    ''' </summary>
    Friend Sub RemoveClosingHandler(f As Inicial)
        Dim handler = [Delegate].CreateDelegate(GetType(FormClosingEventHandler), f, "Inicial_FormClosing")
        GetType(Form).GetEvent("FormClosing").RemoveEventHandler(f, handler)
    End Sub

    ''' <summary>Closes the main window without its closing handler.</summary>
    Friend Sub CloseMain(f As Inicial)
        RemoveClosingHandler(f)
        f.Close()
    End Sub

    ''' <summary>The control (at any depth) with this name.</summary>
    Friend Function Named(c As Control, name As String) As Control
        Return All(c).First(Function(x) x.Name = name)
    End Function

    Friend Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Private ReadOnly pending As New List(Of Tuple(Of Func(Of Boolean), Action))

    ''' <summary>Within RunUi: runs action at the first tick when condition holds, e.g. once a dialog has closed.</summary>
    Friend Sub AwaitThen(condition As Func(Of Boolean), action As Action)
        pending.Add(Tuple.Create(condition, action))
    End Sub

    ''' <summary>
    ''' The test host has no entry assembly, where My.Application.Info looks: this UI thread's
    ''' My.Application is given the updater's, as running InovarUpdater.exe gives it.
    ''' </summary>
    Private Sub GiveProgramInfo()
        Dim program = GetType(Inicial).Assembly
        Dim app = program.GetType("My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        GetType(Microsoft.VisualBasic.ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance).
            SetValue(app, New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(program))
    End Sub

    ''' <summary>
    ''' Runs work on a UI thread. Each window that opens meanwhile is handed once to onForm, which
    ''' answers it; a message box it leaves is answered No, or with its only button. Gives the text of
    ''' every message box and the title of every other window, in order.
    ''' </summary>
    Friend Function RunUi(work As Action, Optional onForm As Action(Of Form) = Nothing) As List(Of String)
        pending.Clear()
        Dim seen As New List(Of String)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(
            Sub()
                GiveProgramInfo()
                Dim handled As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
                Dim timer As Timer = Nothing
                Dim tick As EventHandler = Nothing
                ' A timer is busy while its Tick runs, so each tick hands on to a new timer: a
                ' message box opened by onForm is then still answered.
                tick = Sub()
                           timer.Stop()
                           timer = New Timer With {.Interval = 100}
                           AddHandler timer.Tick, tick
                           timer.Start()
                           ' A dialog's form is used again when it reopens: hidden, it is answered anew.
                           handled.RemoveWhere(Function(x) Not x.Visible)
                           For Each p In pending.Where(Function(x) x.Item1.Invoke()).ToList()
                               pending.Remove(p)
                               Try
                                   p.Item2.Invoke()
                               Catch ex As Exception
                                   failure = ex
                               End Try
                           Next
                           For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso Not handled.Contains(x)).ToList()
                               handled.Add(f)
                               seen.Add(TextOf(f))
                               Try
                                   If onForm IsNot Nothing Then onForm(f)
                                   If f.GetType().Name = "MessageBoxForm" AndAlso Not f.IsDisposed AndAlso f.Visible Then All(f).OfType(Of Button)().OrderBy(Function(x) x.Text <> "No").First().PerformClick()
                               Catch ex As Exception
                                   failure = ex
                                   ' The window is ended, so that the failure is reported at once.
                                   If TypeOf f Is Inicial Then CloseMain(CType(f, Inicial)) Else f.Close()
                               End Try
                           Next
                       End Sub
                timer = New Timer With {.Interval = 100}
                AddHandler timer.Tick, tick
                timer.Start()
                Try
                    work()
                Catch ex As Exception
                    failure = ex
                End Try
                timer.Stop()
            End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        If Not t.Join(120000) Then
            t.Abort()
            Throw New TimeoutException("A window was left waiting: " & String.Join(" | ", seen), failure)
        End If
        If failure IsNot Nothing Then Throw New Exception("Failed after: " & String.Join(" | ", seen), failure)
        Return seen
    End Function

End Module
