Imports GalmelioMais.Core
Imports GalmelioMais.Core.Extensions
Imports GalmelioMais.Core.Shared
Imports GalmelioMais.Core.Extensions.Windows.Controls
Imports GalmelioMais.Core.Extensions.Data
Imports GalmelioMais.Core.Extensions.Mass
Imports Services
Imports Services.MyXML

Public Class Inicial

    Private Sub Inicial_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Cursor = Cursors.WaitCursor
        Dim v = My.Application.Info.Version

        lblVersao.Text = My.Application.Info.Copyright & " v" &
                    v.Major & "." &
                    v.Minor


        iconsystray.ShowBallon("A iniciar...", 5000)


        ' Reuses the start-menu handler so the panel already holds the start screen before the
        ' remaining work runs.
        MenuInicio_Click(sender, e)

        ' Reset failed update count
        MyXML.AppStateHelper.ResetFailedUpdateCount()

        CleanBadDemoAlunos()

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reads every D_LicencaWeb row and collects the keys of licences whose state is Limited. Those
    ''' rows are deleted only if at least one licence in the table is Invalid. Any exception is
    ''' swallowed, so startup continues even if the database is unreachable.
    ''' </summary>
    Private Sub CleanBadDemoAlunos()
        Try

            Dim con = MSSQL.ConnectionString.GetToAppItem()(AppItem.GalmelioAlunos)

            Dim dtLicencas = SQL.Q(con, "select * from D_LicencaWeb")

            Dim tempListDeleteCandidates = New List(Of Integer)

            Dim tempHasInvalids As Boolean = False

            For Each dr As DataRow In dtLicencas.Rows

                ' Rows without a usable key fall back to 0, so a key of 0 can end up in the delete
                ' list.
                Dim pk = dr.Try("Pk_LicencaWeb", CInt(0))
                Dim licenca = dr.Try("Licenca")

                Dim l = New LicenseWeb(licenca)

                If l.LicenseState = LicenseWeb.State.Limited Then tempListDeleteCandidates.Add(pk)

                ' The flag stops being re-evaluated once true, so one Invalid licence anywhere in
                ' the table is enough to allow the deletions.
                If Not tempHasInvalids Then tempHasInvalids = New LicenseWeb(licenca).LicenseState = LicenseWeb.State.Invalid

            Next

            ' If no licence is Invalid, nothing is deleted, even when Limited licences were found.
            If Not tempHasInvalids Then Return

            For Each pk As Integer In tempListDeleteCandidates

                SQL.X(BdItem.Log, $"delete D_LicencaWeb where Pk_LicencaWeb = {pk}", SQL.EmptyParam)

            Next

        Catch

        End Try

    End Sub

#Region "Menu Aplicações"

    Private Sub MenuAplicacoes_Click(sender As Object, e As EventArgs) Handles SubMenuAplicacoes.Click
        Cursor = Cursors.WaitCursor

        Dim ctrl As New Configuracao(False) With {.Dock = DockStyle.Fill}

        ' The configuration control reports its save result through this event, and
        ' AlteracoesGravadas turns it into a tray balloon.
        AddHandler ctrl.ConfiguracoesAlteradas, AddressOf AlteracoesGravadas

        ' The form is populated first and the data set after, the same order used for the school
        ' data control.
        ctrl.PopulateForm()
        ctrl.SetData()

        AddControl(ctrl)

        Cursor = Cursors.Default
    End Sub

#End Region

#Region "Menu Dados Escola"

    Private Sub MenuDadosEscola_Click(sender As Object, e As EventArgs) Handles SubMenuDadosEscola.Click

        Cursor = Cursors.WaitCursor

        Dim ctl As New ConfigurarEscola() With {.Dock = DockStyle.Fill}

        AddHandler ctl.SeguinteClicked, AddressOf AlteracoesGravadas

        ctl.PopulateForm()
        ctl.SetData()

        AddControl(ctl)

        Cursor = Cursors.Default

    End Sub

#End Region

#Region "Menu Inicio"

    Private Sub MenuInicio_Click(sender As Object, e As EventArgs) Handles MenuInicio.Click

        Cursor = Cursors.WaitCursor

        Dim ctl As New MenuInicio() With {.Dock = DockStyle.Fill}

        AddControl(ctl)

        Cursor = Cursors.Default

    End Sub
#End Region

#Region "Menu Actualizações"

    ''' <summary>
    ''' Compares the version published by the web updater with the running assembly and offers to
    ''' update when the published one is higher. Beta releases are skipped unless the configuration
    ''' allows beta downloads.
    ''' </summary>
    Private Sub SubMenuProcurarActualizacoes_Click(sender As System.Object, e As System.EventArgs) Handles SubMenuProcurarActualizacoes.Click

        Cursor = Cursors.WaitCursor

        Try
            Dim web = (New MyXML.WebUpdater).Load()

            Dim wv = Utils.GetVersion(web.Assembly)

            Dim v = My.Application.Info.Version
            Dim thisVersion = (
                            v.Major & "." &
                            v.Minor & "." &
                            v.Build & "." &
                            v.Revision)

            Dim mV = Utils.GetVersion(thisVersion)

            Dim configs = (New MyXML.Config.Configs).Load()

            iconsystray.ShowBallon("Versão disponível: " & web.Assembly, 5000)

            If wv > mV Then
                If web.Beta Then
                    ' The colon-chained statements reset the cursor before the early Return,
                    ' because the reset at the end of the method is never reached on this path.
                    If Not configs.DownloadBetasVersion Then AlreadyHaveNewVersion(thisVersion) : Cursor = Cursors.Default : Return
                End If
                MyMsg.YN("Versão atual: " & thisVersion &
                         vbCrLf & "Versão disponível: " & web.Assembly &
                         vbCrLf & vbCrLf & "Deseja atualizar?", "Galmelio Atualizador - Atualização", AddressOf UpdateMe)
            Else
                AlreadyHaveNewVersion(thisVersion)
            End If
        Catch ex As Exception
            Services.Log.Write(ex)
            MyMsg.W(ex)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub AlreadyHaveNewVersion(myVersion As String)
        MyMsg.W("Já tem a versão mais recente instalada." & vbCrLf & "v" & myVersion, "Galmelio Atualizador")
    End Sub

    ''' <summary>
    ''' Passed to MyMsg.YN as the action for the confirm answer. It downloads the updater next to
    ''' the application, records a manual update, starts the updater and ends this process.
    ''' </summary>
    Private Shared Sub UpdateMe()

        Dim tmpPath = IO.Path.Combine(C.Config.AppPath, "AutoUpdate.exe")

        Dim tmpUpdater = New WebFileDownloader()

        ' Apaga se existir
        IO.File.Delete(tmpPath)
        ' IO.File.Delete does not throw when the file is absent, so the download always writes to
        ' a path that has just been cleared.
        tmpUpdater.DownloadByUpdater("AutoUpdate.exe", tmpPath)

        ' Set that we are now going to update the app
        AppStateHelper.SetIsBeenUpdated(AutoUpdaterCalled.Manual)

        ' Reset failed update count
        AppStateHelper.ResetFailedUpdateCount()

        ' End terminates the application immediately after launching the updater, so no form
        ' events or cleanup run afterwards.
        Process.Start(tmpPath)
        End

    End Sub

#End Region

#Region "Menu Ficheiro - Submenu Configurações"

    Private Sub SubSubMenuExportar_Click(sender As System.Object, e As System.EventArgs) Handles SubSubMenuExportar.Click
        ConfImpExp(False)
    End Sub

    Private Sub SubSubMenuImportar_Click(sender As Object, e As EventArgs) Handles SubSubMenuImportar.Click
        ConfImpExp(True)
    End Sub

    ''' <summary>
    ''' The same dialog handles both directions; the flag must be set before _PopulateForm so the
    ''' form is built for import or export.
    ''' </summary>
    Private Sub ConfImpExp(importacao As Boolean)
        Dim j As New JConfImpExp

        j._Importacao = importacao
        j._PopulateForm()

        j.ShowDialog()

    End Sub

#End Region

    ' Mensagem usada após gravar as definições
    Private Sub AlteracoesGravadas(comSucesso As Boolean)

        If comSucesso Then
            iconsystray.ShowBallon("Configurações gravadas com sucesso.", 5)
        Else
            iconsystray.ShowBallon("Ocorreu um erro ao gravar as configurações.", 5)
        End If

    End Sub

    ''' <summary>
    ''' Every menu swaps the content panel through this method, so only one screen is ever hosted at
    ''' a time.
    ''' </summary>
    Private Sub AddControl(cntr As Control)

        ' Controls.Clear removes children without disposing them, so they are disposed first to
        ' release the previous screen's resources.
        pnl.DisposeChildren()

        pnl.Controls.Clear()
        pnl.Controls.Add(cntr)

    End Sub

#Region "Configurar Aplicações"
    Private Sub SubMenuBaseDados_Click(sender As System.Object, e As System.EventArgs) Handles SubMenuBaseDados.Click
        AddControl(New MenuCopiasSeguranca() With {.Dock = DockStyle.Fill})
    End Sub
#End Region


#Region "Configurar Tarefas"
    Private Sub MenuTarefas_Click(sender As Object, e As EventArgs) Handles MenuTarefas.Click
        ' The scheduler dialog is modal and is disposed when it closes.
        Using ts As New TaskSchedulesManagement()
            ts.ShowDialog()
        End Using
    End Sub
#End Region

#Region "Icon Widget Menu"
    Private Sub iconsystray_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles iconsystray.DoubleClick

        ' Double-click toggles between hidden and restored. A maximized window matches neither
        ' branch and is left as it is.
        If WindowState = FormWindowState.Minimized Then
            ShowMe()
        ElseIf WindowState = FormWindowState.Normal Then
            HideMe()
        End If

    End Sub

    Private Sub Inicial_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseApp()
    End Sub

    ''' <summary>
    ''' Hiding and then minimizing leaves the form in the Minimized state, which is what the next
    ''' tray double-click tests to restore it.
    ''' </summary>
    Private Sub HideMe()
        Hide()
        WindowState = FormWindowState.Minimized
    End Sub

    Private Sub ShowMe()
        Show()
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub IconMenuAbrir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IconMenuAbrir.Click
        ShowMe()
    End Sub

    Private Sub IconMenuSair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IconMenuSair.Click
        CloseApp()
    End Sub


    ''' <summary>
    ''' Every exit path, including closing the form, ends up here.
    ''' </summary>
    Private Sub CloseApp()
        ' The icon is hidden before disposal so it does not linger in the notification area after
        ' End stops the process.
        iconsystray.Visible = False
        iconsystray.Dispose()
        End
    End Sub
#End Region
    Private Sub lblVersao_Click(sender As System.Object, e As System.EventArgs) Handles lblVersao.Click
        Dim downloader As New WebFileDownloader
        Dim logFile = downloader.GetURLUpdaterFolder("log.txt")
        ' An empty result means there is no log location to open, so nothing is started.
        If logFile = "" Then
            Return
        End If

        Process.Start(logFile)

    End Sub

#Region "Serviço"

    Private Sub SubMenuInstalar_Click(sender As Object, e As EventArgs) Handles SubMenuInstalar.Click
        Try
            If Instance.Installed() Then
                MyMsg.W("O serviço já se encontra instalado.")
                Return
            End If

            ' Installation completes through the callback, which reports the outcome.
            Instance.Install(AddressOf ServiceInstalled)
        Catch ex As Exception
            Log.Write(ex, "Instalar servico manualmente")
            MyMsg.W(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the installed state again instead of assuming success, so the message reflects the
    ''' real result.
    ''' </summary>
    Private Sub ServiceInstalled()
        If Instance.Installed() Then
            MyMsg.W("Serviço instalado com sucesso")
        Else
            MyMsg.W("Por algum motivo o serviço não foi instalado." & vbCrLf &
                    "Se persistir, por favor, contacte a administração.")
        End If

    End Sub

    Private Sub SubMenuDesinstalar_Click(sender As Object, e As EventArgs) Handles SubMenuDesinstalar.Click
        Try
            If Instance.Installed() Then
                Instance.Uninstall(AddressOf ServiceUninstalled)
                Return
            End If
            MyMsg.W("O serviço já não se encontra no sistema")
        Catch ex As Exception
            Log.Write(ex, "Desinstalar servico manualmente")
            MyMsg.W(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ServiceInstalled: finding the service still installed is reported as a failure.
    ''' </summary>
    Private Sub ServiceUninstalled()
        If Instance.Installed() Then
            MyMsg.W("Por algum motivo o serviço não foi desinstalado." & vbCrLf &
                    "Se persistir, por favor, contacte a administração.")
        Else
            MyMsg.W("Serviço desinstalado com sucesso")
        End If


    End Sub

#End Region

End Class
