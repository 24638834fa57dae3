''' <summary>The start job: EntryPoint.Main as README's start command runs it.</summary>
Public Class StartTests

    Private Shared ReadOnly Fetched As String() = {"Ionic.Zip.dll", "install.bat", "InovarUpdater.Service.exe", "InovarUpdater.Service.exe.config"}

    ''' <summary>Answers the task prompt with Cancel and ends the window that follows, by its title.</summary>
    Private Shared Function Start() As List(Of String)
        ' The list comes from RunUi, and the first-run test expects exactly two entries: the
        ' prompt's title, then the wizard's. So Install is closed rather than completed. Inicial,
        ' shown only when a configuration exists, is ended with CloseMain.
        Return RunUi(AddressOf EntryPoint.Main,
                     Sub(f)
                         If f.Text = "Credenciais" Then Click(f, "Cancel")
                         If TypeOf f Is Install Then f.Close()
                         If TypeOf f Is Inicial Then CloseMain(f)
                     End Sub)
    End Function

    <Fact>
    Public Sub FirstRunFetchesTheFilesAndOpensTheWizard()
        Reset()
        Dim seen = Start()
        Assert.Equal({"Credenciais", "Configuração da primeira utilização - Inovar Atualizador"}, seen)
        ' Each name in Fetched must exist in AppDir after the run, and the tmp folder named by the
        ' configuration must also exist.
        Assert.All(Fetched, Sub(f) Assert.True(File.Exists(Path.Combine(AppDir, f)), f))
        Assert.True(Directory.Exists(Services.C.Config.TmpPath))
        ' The server record must hold exactly one GET per file, under /updater/, in Fetched's
        ' order, and no other request.
        Assert.Equal(Fetched.Select(Function(f) "GET /updater/" & f), File.ReadAllLines(Record))
    End Sub

    <Fact>
    Public Sub WithTheServerStoppedTheWizardStillOpensAndTheFailuresAreLogged()
        ' With the server down, every download fails. The wizard must still be the last window
        ' seen, and each file name must appear in log.txt after "Download de ".
        Reset(serverUp:=False)
        Dim seen = Start()
        Assert.Equal("Configuração da primeira utilização - Inovar Atualizador", seen.Last())
        Dim log = File.ReadAllText(Path.Combine(AppDir, "log.txt"))
        Assert.All(Fetched, Sub(f) Assert.Contains("Download de " & f, log))
    End Sub

    <Fact>
    Public Sub WithAConfigurationTheMainWindowOpens()
        Reset()
        ' A saved configuration is what makes this start skip the wizard and open Inicial instead
        ' of Install.
        SaveConfig()
        Dim label As String = Nothing, menus As String() = Nothing
        RunUi(AddressOf EntryPoint.Main,
              Sub(f)
                  If f.Text = "Credenciais" Then Click(f, "Cancel")
                  If TypeOf f Is Inicial Then
                      ' The version label and the menu texts are read inside the handler, while
                      ' the window is still open and before CloseMain ends it.
                      label = f.Controls("lblVersao").Text
                      menus = All(f).OfType(Of MenuStrip)().Single().Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray()
                      CloseMain(f)
                  End If
              End Sub)
        Assert.Equal("© Galmelio v3.1", label)
        Assert.NotEmpty(menus)
    End Sub

    ''' <summary>The tray's double-click hides the main window; the start goes on, and the tray's Abrir shows it again.</summary>
    <Fact>
    Public Sub HiddenToTheTrayTheProgramStaysAndAbrirShowsTheWindowAgain()
        Reset()
        SaveConfig()
        ' Both flags are set only inside the handler. They stay False if Inicial never shows or
        ' the window never becomes hidden.
        Dim hiddenAndRunning = False, shownAgain = False
        RunUi(AddressOf EntryPoint.Main,
              Sub(f)
                  If f.Text = "Credenciais" Then Click(f, "Cancel")
                  If TypeOf f Is Inicial Then
                      ' iconsystray and its DoubleClick handler are non-public instance members of
                      ' Inicial, so reflection with these flags reaches them.
                      Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                      ' Were the start to end, the window would be closed: without its handler, the test then fails, not the runner.
                      RemoveClosingHandler(f)
                      Dim tray = CType(GetType(Inicial).GetProperty("iconsystray", flags).GetValue(f), NotifyIcon)
                      ' The handler is invoked directly with the tray as sender, as a user's
                      ' double-click on the icon would call it.
                      GetType(Inicial).GetMethod("iconsystray_DoubleClick", flags).Invoke(f, {tray, EventArgs.Empty})
                      ' The action runs only after f is no longer visible. Reaching it proves the
                      ' start went on with the window hidden.
                      AwaitThen(Function() Not f.Visible,
                                Sub()
                                    hiddenAndRunning = True
                                    ' The Abrir item is found by its text in the tray's context
                                    ' menu, and First throws if no item has that text.
                                    tray.ContextMenuStrip.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Abrir").PerformClick()
                                    shownAgain = f.Visible
                                    ' With its closing handler removed, this Close ends the run
                                    ' from the test itself.
                                    f.Close()
                                End Sub)
                  End If
              End Sub)
        Assert.True(hiddenAndRunning, "the start ended when the main window was hidden")
        Assert.True(shownAgain)
    End Sub

End Class
