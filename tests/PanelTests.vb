''' <summary>The applications panel (MenuInicio and DetalhesAplicacao) and the updater's own update.</summary>
Public Class PanelTests

    ''' <summary>Opens the main window on the stand-in app, runs scenario on its panel, gives the messages.</summary>
    Private Shared Function OnPanel(scenario As Action(Of Inicial, DetalhesAplicacao), Optional onOther As Action(Of Form) = Nothing) As List(Of String)
        ' After SaveConfig only GalmelioAlunos has a path, so the window must hold exactly one
        ' DetalhesAplicacao; other windows go to onOther.
        Return SettingsTests.OnMain(Sub(f) scenario(f, All(f).OfType(Of DetalhesAplicacao)().Single()), onOther)
    End Function

    Private Shared Sub SiteFile(relative As String, text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(SiteOverrides, relative)))
        File.WriteAllText(Path.Combine(SiteOverrides, relative), text)
    End Sub

    <Fact>
    Public Sub ThePanelShowsTheVersionsTheLicenceAndTheImage()
        Reset()
        SaveConfig()
        Dim shown As String() = Nothing, hasNew As Boolean, image As Object = Nothing
        OnPanel(Sub(f, d)
                    ' Indexes: 0 local version, 1 database version, 2 online version, 3 licence
                    ' text, 4 its colour, 5 and 6 the download button's visibility and state.
                    shown = {Named(d, "lblVersao").Text, Named(d, "lblVersaoBD").Text, Named(d, "lblVersaoOnLine").Text, Named(d, "lblLincenca").Text,
                             Named(d, "lblLincenca").ForeColor.Name, Named(d, "btnTransferir").Visible.ToString(), Named(d, "btnTransferir").Enabled.ToString()}
                    hasNew = d.HasNewVersion
                    image = CType(Named(d, "pbApp"), PictureBox).Image
                End Sub)
        Assert.StartsWith("1.000 r0 (", shown(0))
        Assert.Equal({"n\a ()", "1.2.0.0 (2026-12-01)", "Não foi possível verificar a licença.", "Red", "True", "True"}, shown.Skip(1))
        Assert.True(hasNew)
        Assert.NotNull(image)
    End Sub

    <Fact>
    Public Sub TheDownloadButtonInstallsThePackageTellsTheServerAndShowsTheNewVersion()
        Reset()
        SaveConfig()
        Dim after As String = Nothing
        Dim seen = OnPanel(Sub(f, d)
                               ' The click runs the whole install; the completion message box it
                               ' opens is modal and is answered by RunUi's timer, so the click
                               ' returns.
                               Click(Named(d, "btnTransferir"))
                               after = Named(d, "lblVersao").Text
                           End Sub)
        Assert.Contains("Atualização concluída", seen)
        Assert.StartsWith("1.002 r0 (", after)
        ' The body is form-encoded, so the space in Escola Teste is sent as +.
        Assert.Contains("POST /updated nif=123456789&escola=Escola+Teste&apps=GalmelioAlunos", File.ReadAllLines(Record))
    End Sub

    <Fact>
    Public Sub UpdateAllUpdatesEachAppWithANewVersionAndTellsTheServerOnce()
        Reset()
        SaveConfig()
        Dim seen = OnPanel(Sub(f, d) Click(f, "Atualizar todas"))
        ' One completion message and, below, one report to the server for the whole batch, not one
        ' per app.
        Assert.Single(seen, "Atualização concluída")
        Assert.Equal(1, File.ReadAllLines(Record).Count(Function(x) x.StartsWith("POST /updated")))
        Assert.Equal("1.2.0.0", FileVersionInfo.GetVersionInfo(Path.Combine(StandInApp, "bin", "GalmelioAlunos.dll")).FileVersion)
    End Sub

    <Fact>
    Public Sub TheLicenceIsCheckedAgainAndItsRequestIsSentToTheServer()
        Reset()
        SaveConfig()
        Dim pedido As String = Nothing, reason As String = Nothing
        Dim seen = OnPanel(Sub(f, d)
                               Click(Named(d, "btnForceLic"))
                               reason = Named(d, "lblLincenca").Text
                               Click(Named(d, "btnLincenca"))
                           End Sub,
                           Sub(f)
                               ' Its single text box holds the request text; Enviar pedido sends
                               ' it, and the message box that follows is answered by RunUi.
                               If TypeOf f Is JPedidoLicenciamento Then
                                   pedido = All(f).OfType(Of TextBox)().Single().Text
                                   Click(f, "Enviar pedido")
                               End If
                           End Sub)
        Assert.Equal("Não foi possível verificar a licença.", reason)
        Assert.Contains("Escola: Escola Teste", pedido)
        Assert.Contains("Aplicação: Galmelio Alunos", pedido)
        Assert.Contains("O pedido de licenciamento foi enviado.", seen)
        ' The record line goes on with the rest of the body, so the file is searched for this
        ' prefix.
        Assert.Contains("POST /licenca Pedido de licenciamento", File.ReadAllText(Record))
    End Sub

    <Fact>
    Public Sub WithTheServerStoppedThereIsNoNewVersionAndNoChangeLog()
        ' No listener on the update server's port, so every request fails.
        Reset(serverUp:=False)
        SaveConfig()
        Dim online As String = Nothing, hasNew As Boolean = True
        Dim seen = OnPanel(Sub(f, d)
                               online = Named(d, "lblVersaoOnLine").Text
                               hasNew = d.HasNewVersion
                               Click(Named(d, "pbApp"))
                           End Sub)
        ' The label keeps its version (day) format with both parts empty.
        Assert.Equal(" ()", online)
        Assert.False(hasNew)
        Assert.Contains("Ainda não está disponível o histórico de atualizações da aplicação", seen)
    End Sub

    <Fact>
    Public Sub AMissingPackageGivesTheDownloadFailedMessage()
        Reset()
        SaveConfig()
        ' version.xml now points at missing.zip, which no root holds, so the server answers 404.
        SiteFile("GalmelioAlunos/version.xml", "<version><Assembly>1.2.0.0</Assembly><Day>2026-12-01</Day><File>missing.zip</File></version>")
        Dim seen = OnPanel(Sub(f, d) Click(Named(d, "btnTransferir")))
        Assert.Contains(seen, Function(x) x.StartsWith("Não foi possível transferir o ficheiro."))
        Assert.Equal("1.0.0.0", FileVersionInfo.GetVersionInfo(Path.Combine(StandInApp, "bin", "GalmelioAlunos.dll")).FileVersion)
    End Sub

    <Fact>
    Public Sub AnAppFolderWithoutItsMainFileSaysSo()
        Reset()
        SaveConfig()
        ' Reset laid out the DLL; removing it leaves the app folder without its main file.
        File.Delete(Path.Combine(StandInApp, "bin", "GalmelioAlunos.dll"))
        Dim shown As String = Nothing
        OnPanel(Sub(f, d) shown = Named(d, "lblVersao").Text)
        Assert.Equal("O ficheiro principal da aplicação não existe.", shown)
    End Sub

    <Fact>
    Public Sub LookingForUpdatesComparesTheUpdaterVersionsAndHonoursTheBetaSetting()
        Reset()
        SaveConfig()
        ' The first check reads the served updater.xml; each OnMain opens a new main window, whose
        ' messages are appended in order.
        Dim seen = SettingsTests.OnMain(Sub(f) SettingsTests.Menu(f, "Ajuda", "Procurar Atualizações"))
        SiteFile("updater/updater.xml", "<updater><Assembly>3.2.0.0</Assembly><Beta>true</Beta></updater>")
        seen.AddRange(SettingsTests.OnMain(Sub(f) SettingsTests.Menu(f, "Ajuda", "Procurar Atualizações")))
        SiteFile("updater/updater.xml", "<updater><Assembly>3.2.0.0</Assembly><Beta>false</Beta></updater>")
        seen.AddRange(SettingsTests.OnMain(Sub(f) SettingsTests.Menu(f, "Ajuda", "Procurar Atualizações")))
        Dim current = "Já tem a versão mais recente instalada." & vbCrLf & "v3.1.0.0"
        Assert.Equal({current, current, "Versão atual: 3.1.0.0" & vbCrLf & "Versão disponível: 3.2.0.0" & vbCrLf & vbCrLf & "Deseja atualizar?"},
                     seen.Where(Function(x) x.StartsWith("Já") OrElse x.StartsWith("Versão atual")))
        ' The offer has a No button, which RunUi clicks, so AutoUpdate.exe, deleted by Reset,
        ' stays absent.
        Assert.False(File.Exists(Path.Combine(AppDir, "AutoUpdate.exe")))
    End Sub

End Class
