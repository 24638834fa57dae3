Imports Services.MyXML.Config

''' <summary>The main window's settings screens, import and export, and the service menu.</summary>
Public Class SettingsTests

    ''' <summary>Opens the main window as the program does, runs scenario on it, then closes it.</summary>
    Friend Shared Function OnMain(scenario As Action(Of Inicial), Optional onOther As Action(Of Form) = Nothing) As List(Of String)
        ' ShowDialog blocks RunUi's thread in a modal loop; each new window reaches this handler
        ' once: the main window gets the scenario and is then closed without its closing handler,
        ' which ends ShowDialog and so RunUi's work, while other windows go to onOther.
        Return RunUi(Sub() Call New Inicial().ShowDialog(),
                     Sub(f)
                         If TypeOf f Is Inicial Then
                             scenario(CType(f, Inicial))
                             ' Without this close ShowDialog never returns and RunUi times out
                             ' after two minutes.
                             CloseMain(CType(f, Inicial))
                         ElseIf onOther IsNot Nothing Then
                             onOther(f)
                         End If
                     End Sub)
    End Function

    ''' <summary>
    ''' Walks the menu one level per text, e.g. Opções then Aplicações; Single throws if a level
    ''' lacks the text or has it twice, and an empty path leaves item Nothing.
    ''' </summary>
    Friend Shared Sub Menu(f As Form, ParamArray path As String())
        Dim items = All(f).OfType(Of MenuStrip)().Single().Items
        Dim item As ToolStripMenuItem = Nothing
        For Each name In path
            item = items.OfType(Of ToolStripMenuItem)().Single(Function(i) i.Text = name)
            items = item.DropDownItems
        Next
        item.PerformClick()
    End Sub

    Friend Shared Function Balloon() As String
        ' The most recent BalloonWindow among the open forms; throws if none is open.
        Return Application.OpenForms.Cast(Of Form)().Last(Function(x) x.GetType().Name = "BalloonWindow").Text
    End Function

    <Fact>
    Public Sub ExportCopiesTheConfigurationToTheChosenFolder()
        Reset()
        SaveConfig()
        ' Reset deletes tmp, so the export folder is new each run.
        Dim target = Path.Combine(AppDir, "tmp", "export")
        Directory.CreateDirectory(target)
        Dim seen = OnMain(Sub(f) Menu(f, "Ficheiro", "Configurações", "Exportar"),
                          Sub(f)
                              Dim j = TryCast(f, JConfImpExp)
                              If j IsNot Nothing Then
                                  j.FolderBrowserDialog1.SelectedPath = target
                                  ' The window's OK waits until the chosen folder shows in
                                  ' txtPara, which happens only after the picker has closed.
                                  AwaitThen(Function() j.txtPara.Text <> "", Sub()
                                                                                  Click(j.btnOK)
                                                                                  j.Close()
                                                                              End Sub)
                              End If
                              ' The folder picker is answered with OK whichever window opened it.
                              If f.Text = "Browse For Folder" Then Click(f, "OK")
                          End Sub)
        Assert.Equal(File.ReadAllText(Services.C.Config.ConfPath), File.ReadAllText(Path.Combine(target, "configs.xml")))
    End Sub

    ''' <summary>Writes an importable file (school "Escola Importada") and one without Pathes.</summary>
    Friend Shared Function ImportFiles() As String()
        Directory.CreateDirectory(Path.Combine(AppDir, "tmp"))
        Dim good = Path.Combine(AppDir, "tmp", "import.xml"), bad = Path.Combine(AppDir, "tmp", "bad.xml")
        Dim doc = Xml.Linq.XDocument.Parse(File.ReadAllText(Services.C.Config.ConfPath))
        doc.Root.Element("Escola").Element("Nome").Value = "Escola Importada"
        doc.Save(good)
        ' good was saved before this removal, so only bad lacks Pathes; both carry the new school
        ' name.
        doc.Root.Element("Pathes").Remove()
        doc.Save(bad)
        Return {good, bad}
    End Function

    ''' <summary>
    ''' Answers the import: each time the picker opens it is cancelled and the file is typed into the
    ''' "De" box instead, bad first, then, as the picker reopens, good; each is confirmed with OK.
    ''' </summary>
    Friend Shared Sub ImportBadThenGood(f As Form, good As String, bad As String)
        Dim j = Application.OpenForms.OfType(Of JConfImpExp)().LastOrDefault(Function(x) x.Visible)
        If f.GetType().Name = "DialogForm" Then
            ' The picker's title becomes Selecione um ficheiro válido. when it reopens after a
            ' refused file, so its first opening gets bad and its second good; where both are one
            ' file, one pass ends the import.
            Dim file = If(f.Text = "Selecione um ficheiro válido.", good, bad)
            Click(f, "Cancel")
            ' Typing waits until the cancelled picker is hidden, at a later timer tick.
            AwaitThen(Function() Not f.Visible, Sub()
                                                    j.txtDe.Text = file
                                                    Click(j.btnOK)
                                                    ' After the bad file the import window stays open
                                                    ' for the picker to reopen.
                                                    If file = good Then j.Close()
                                                End Sub)
        End If
    End Sub

    <Fact>
    Public Sub ImportReplacesTheConfigurationKeepingTheOldOneAndRefusesAFileWithoutPathes()
        Reset()
        SaveConfig()
        Dim old = File.ReadAllText(Services.C.Config.ConfPath)
        Dim files = ImportFiles()
        Dim seen = OnMain(Sub(f) Menu(f, "Ficheiro", "Configurações", "Importar"), Sub(f) ImportBadThenGood(f, files(0), files(1)))
        Assert.Contains("Selecione um ficheiro válido.", seen)
        ' Before replacing the file, the import keeps the previous one as configs.old.xml.
        Assert.Equal(old, File.ReadAllText(Path.Combine(AppDir, "configs.old.xml")))
        Assert.Equal("Escola Importada", New Escola().Load().Nome)

        ' The backup, then the configuration file itself, as the source.
        Dim backup = Path.Combine(AppDir, "configs.old.xml"), imported = File.ReadAllText(Services.C.Config.ConfPath)
        OnMain(Sub(f) Menu(f, "Ficheiro", "Configurações", "Importar"), Sub(f) ImportBadThenGood(f, backup, backup))
        ' Importing the backup swaps the two: the configuration is old again and the backup holds
        ' what was imported.
        Assert.Equal({old, imported}, {File.ReadAllText(Services.C.Config.ConfPath), File.ReadAllText(backup)})
        OnMain(Sub(f) Menu(f, "Ficheiro", "Configurações", "Importar"), Sub(f) ImportBadThenGood(f, Services.C.Config.ConfPath, Services.C.Config.ConfPath))
        ' Importing the configuration onto itself first copies it to the backup, so both now hold
        ' old.
        Assert.Equal({old, old}, {File.ReadAllText(Services.C.Config.ConfPath), File.ReadAllText(backup)})
    End Sub

    <Fact>
    Public Sub ClearingAPanelDisposesEachOfItsControls()
        Dim pnl As New Panel
        Dim children As Control() = {New Label, New Label, New Label}
        pnl.Controls.AddRange(children)
        pnl.DisposeChildren()
        Assert.All(children, Sub(c) Assert.True(c.IsDisposed))
    End Sub

    <Fact>
    Public Sub SchoolDataShowsTheSavedDataAndSavesTheEdits()
        Reset()
        SaveConfig()
        Dim shown As String = Nothing, tip As String = Nothing
        OnMain(Sub(f)
                   Menu(f, "Opções", "Dados Escola")
                   Dim escola = All(f).OfType(Of ConfigurarEscola)().Single()
                   shown = escola.txtNIF.Text
                   escola.txtNomeEscola.Text = "Escola Nova"
                   ' btnSeguinte saves the edit, and the balloon shown then carries the
                   ' confirmation.
                   Click(escola.btnSeguinte)
                   tip = Balloon()
               End Sub)
        Assert.Equal("123456789", shown)
        Assert.Equal("Escola Nova", New Escola().Load().Nome)
        Assert.Equal("Configurações gravadas com sucesso.", tip)
    End Sub

    <Fact>
    Public Sub ApplicationsShowsAndSavesTheSettingsAndReinstallsTheServiceWhenItsNameOrAPathChanges()
        Reset()
        ' Frequency 1 is expected to enable the path and day boxes; choosing 3 below disables them
        ' and the hour box.
        SaveConfig(frequencia:=1)
        Dim cfg = New Configs().Load()
        cfg.Caminho = "/tmp/pacotes"
        cfg.EnableMultiService = True
        cfg.Save()
        Services.Instance.Install(Nothing)
        Dim servicesFile = Path.Combine(AppDir, "services.txt")
        Dim before As String() = Nothing
        OnMain(Sub(f)
                   Menu(f, "Opções", "Aplicações")
                   Dim conf = All(f).OfType(Of Configuracao)().Single()
                   Dim servico = All(conf).Single(Function(c) c.Name = "txtServico")
                   ' Indexes: 0 frequency, 1 package path, 2 service name, 3 the only app row with
                   ' a path, 4 and 5 whether the path and day boxes are enabled.
                   before = {CStr(conf.cmbUpdates.SelectedValue), conf.txtPathUpdates.Text, servico.Text, conf.GetAppsContainer().Single(Function(c) c.Path <> "").Path,
                             CStr(conf.txtPathUpdates.Enabled), CStr(conf.cmbDias.Enabled)}
                   conf.cmbUpdates.SelectedValue = 3
                   ' Or evaluates all three, so any one still enabled fails the test.
                   Assert.False(conf.txtPathUpdates.Enabled Or conf.cmbDias.Enabled Or conf.cmbHoras.Enabled)
                   servico.Text = "NovoServico"
                   Click(f, "Gravar")
               End Sub)
        Assert.Equal({"1", "/tmp/pacotes", "InovarUpdater", StandInApp, "True", "True"}, before)
        Assert.Equal(3, New Configs().Load().Frequencia)
        ' services.txt holds a single running line: the old service is gone and the new one points
        ' at AppDir joined straight to the exe's name.
        Assert.Equal("NovoServico|RUNNING|" & AppDir & "InovarUpdater.Service.exe", File.ReadAllText(servicesFile).Trim())

        ' Marked stopped so that RUNNING afterwards shows the path change brought the service up
        ' again.
        File.WriteAllText(servicesFile, File.ReadAllText(servicesFile).Replace("RUNNING", "STOPPED"))
        Dim other = Path.Combine(AppDir, "apps", "Outra")
        Directory.CreateDirectory(other)
        OnMain(Sub(f)
                   Menu(f, "Opções", "Aplicações")
                   Dim caminho = All(f).OfType(Of Configuracao)().Single().GetAppsContainer().Single(Function(c) c.Path <> "")
                   All(caminho).OfType(Of TextBox)().Single().Text = other
                   Click(f, "Gravar")
               End Sub)
        Assert.Equal(other, New Pathes().Load().GalmelioAlunos)
        ' The service keeps its new name and is running again.
        Assert.StartsWith("NovoServico|RUNNING|", File.ReadAllText(servicesFile))
    End Sub

    <Fact>
    Public Sub TheServiceMenuInstallsAndUninstallsWithAMessageForEachCase()
        Reset()
        SaveConfig()
        ' Each item is clicked twice, so the second install and the second uninstall find the work
        ' already done.
        Dim seen = OnMain(Sub(f)
                              Menu(f, "Ajuda", "Serviço", "Instalar")
                              Menu(f, "Ajuda", "Serviço", "Instalar")
                              Menu(f, "Ajuda", "Serviço", "Desinstalar")
                              Menu(f, "Ajuda", "Serviço", "Desinstalar")
                          End Sub)
        Assert.Equal({"Serviço instalado com sucesso", "O serviço já se encontra instalado.",
                      "Serviço desinstalado com sucesso", "O serviço já não se encontra no sistema"},
                     seen.Where(Function(x) x.Contains("erviço")))
    End Sub

End Class
