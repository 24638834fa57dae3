Imports System.IO
Imports System.Xml.Linq
Imports GalmelioMais.Core
Imports GalmelioMais.Core.Extensions
Imports GalmelioMais.Core.Extensions.Collections
Imports Services
Imports Services.MyXML
Imports Services.MyXML.Config
Imports Services.MyXML.Web

Public Class DetalhesAplicacao

#Region "Vars"

    Dim _appDLLFile As String
    Dim _filesize As Integer
    Dim _pathtosavenewfile As String
    Dim _auto As Boolean
    Dim _candownload As Boolean
    Dim _wasupdated As Boolean
    Dim _thisApp As [Shared].AppItem
    Dim _policy As AppHelper.Policy
    Private _hasNewVersion As Boolean
    Private WithEvents _Downloader As Services.WebFileDownloader
    Dim _downloadedtime As Date
    Dim _downloadedsize As Int64 = 0
    Dim _vel As Int64 = 0
    ''' <summary>Se a aplicação tiver tarefas (inserts/updates/deletes) a decorrer.. esta variável é usada para nos manter informados (caso o utilizador esteja a atualizar versões</summary>
    Private Shared _hasTasksWorking As New Dictionary(Of [Shared].AppItem, Boolean)

#End Region

#Region "Props"

    Public ReadOnly Property HasNewVersion As Boolean
        Get
            Return _hasNewVersion
        End Get
    End Property

#End Region

#Region "Public Methods"

    Public Sub PopulateForm(app As [Shared].AppItem, path As String)
        _policy = New AppHelper.Policy(app)

        Dim appInfo = AppManifest.Get(app, path).App
        _appDLLFile = appInfo.MainFile
        _thisApp = app
        gbNomeApp.Text = app.GetDescription
        txtPath.Text = path

        If GetIfSetWarning() Then
            _hasNewVersion = False
            Return
        End If

        Dim image = MyResources.GetAppImage(app)
        If Not image Is Nothing Then pbApp.Image = image

        If _hasTasksWorking.Try(app, False) Then WarningASyncTasksAreRunnig()
        Try
            RefreshStatus()
        Catch ex As Exception
            SetErrorMessage(ex.Message)
            _hasNewVersion = False
        End Try
    End Sub

    ''' <summary>Permite obter a aplicação</summary>
    Public Function GetApp() As [Shared].AppItem
        Return _thisApp
    End Function

    ''' <summary>Devolve a pasta definida do software</summary>
    Public Function GetAppPath() As String
        Return txtPath.Text
    End Function

#End Region

#Region "Privates"

    ''' <summary>Define o aviso em caso de algo não estar OK</summary>
    Private Function GetIfSetWarning() As Boolean
        Dim list As New List(Of Func(Of String))
        Dim warningmessage As String = ""

        ' ****** Adicionar aqui tantas verificações para sinalizar que algo não está OK
        list.Add(AddressOf BuildWarningToIfThisAppHasOKSignature)
        list.Add(AddressOf BuildWarningIfWebConfigIsDamage)
        ' *****

        ' Itera sobre as verificações até que uma sinalize
        For Each x In list
            warningmessage = x.Invoke()
            If warningmessage <> "" Then Exit For
        Next

        If warningmessage = "" Then Return False

        SetErrorMessage(warningmessage)
        Return True
    End Function

    ''' <summary>Verifica se o ficheiro da versão principal existe</summary>
    Private Function BuildWarningToIfThisAppHasOKSignature() As String
        If Not File.Exists(_appDLLFile) Then Return "O ficheiro principal da aplicação não existe."
        Return ""
    End Function

    ''' <summary>Confirma a integridade do ficheiro web.config</summary>
    Private Function BuildWarningIfWebConfigIsDamage() As String
        Dim pathConfig = Path.Combine(txtPath.Text, "Web.config")
        If Not File.Exists(pathConfig) Then Return "O ficheiro web.config não existe."

        Try
            Dim xdoc = XDocument.Load(pathConfig)
        Catch ex As Exception
            Return ex.Message
        End Try

        Return ""
    End Function

    ''' <summary>Mostra a mensagem de erro no lugar da versão da aplicação</summary>
    Private Sub SetErrorMessage(message As String)
        lblVersao.Text = message
        lblVersao.ForeColor = Color.Red
    End Sub

    ''' <summary>Depois de o form ter sido precisado, chama-se este método para que se consiga preencher a informação necessária</summary>
    Sub RefreshStatus()
        ' ----------- Versão aplicável                     
        Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(_appDLLFile)
        lblVersao.Text = "{0}.{1} r{2} ({3})".FormatWith(versionInfo.FileMajorPart, GetPartVersion(versionInfo.FileMinorPart), versionInfo.FilePrivatePart, New FileInfo(_appDLLFile).LastWriteTime)

        ' ----------- Versão aplicável (base de dados)
        Dim versiondo = Services.Version.GetVersion(_thisApp)
        lblVersaoBD.Text = "{0} ({1})".FormatWith(versiondo.Version, versiondo.CreatedOn)


        ' ----------- Próxima versão online    
        Dim versionweb = Web.Load(_thisApp)
        lblVersaoOnLine.Text = "{0} ({1})".FormatWith(versionweb.Assembly, versionweb.Day)

        ' ----------- Licença da nova versão
        PreencheLicenca()

        Me._hasNewVersion = _policy.CanBeTransferedForOlderVersionInstalled()
        If _policy.CanBeTransferedForLowNumberOfFiles() Then
            Me._hasNewVersion = True
            Me._candownload = True
        End If
        btnTransferir.Visible = Me._hasNewVersion
        btnTransferir.Enabled = Me._candownload
    End Sub

    ''' <summary>Visualiza a informação pertinente do licenciamento.. Também pode pedir uma força de verificação (caso tenha sido feita uma acção intrusiva no licenciamento.. aí, vale a pena dar uma força)</summary>
    Private Sub PreencheLicenca()
        If _policy.CanBeTransferedForOkLicence() Then
            Dim escola = New Escola().Load()
            Dim candownloadlic As String = escola.NomeImpressao
            If GetApp() = [Shared].AppItem.GalmelioProfissional Then candownloadlic = escola.NomeImpressaoProfissional
            lblLincenca.Text = candownloadlic
            lblLincenca.ForeColor = Color.Black
            btnLincenca.Visible = False
            _candownload = True
        Else
            lblLincenca.Text = _policy.KOLicenceReason
            lblLincenca.ForeColor = Color.Red
            btnLincenca.Visible = True
            _candownload = False
        End If
    End Sub

#End Region

#Region "Events"

    Private Sub btnForceLic_Click(sender As Object, e As EventArgs) Handles btnForceLic.Click
        Working_Show("A pedir estado da licença")
        PreencheLicenca()
        btnTransferir.Enabled = _candownload
        Working_SetItDone()
    End Sub

    Private Sub btnLincenca_Click(sender As Object, e As EventArgs) Handles btnLincenca.Click
        Dim x As New JPedidoLicenciamento
        x._AppName = _thisApp.GetDescription
        x._Licenca = _policy.LicenseWebStatus
        x._Majorappversionfile = _policy.GetLocalMajorVersion
        x._Version = Split(lblVersao.Text, " (")(0)
        AddHandler x.PedidoFeito, AddressOf PedidoFeito
        x.PopulateForm()
        x.ShowDialog()
    End Sub

    Private Sub PedidoFeito()
        PreencheLicenca()
    End Sub

    Private Sub btnTransferir_Click(sender As Object, e As EventArgs) Handles btnTransferir.Click
        If Not My.Computer.Network.IsAvailable Then MyMsg.W("Verifique a sua ligação à Internet antes de continuar") : Exit Sub

        Cursor = Cursors.WaitCursor

        Dim versionweb = Web.Load(_thisApp)
        Dim path As String = C.Config.TmpPath & _thisApp.GetName & "\"
        _pathtosavenewfile = path & System.IO.Path.GetFileName(versionweb.File)

        If Not Directory.Exists(path) Then Directory.CreateDirectory(path)
        If File.Exists(_pathtosavenewfile) Then File.Delete(_pathtosavenewfile)

        Loading("Nova versão '" & gbNomeApp.Text & "'", "A fazer download da nova versão", 1)
        WarningASyncTasksAreRunnig()
        _Downloader = New WebFileDownloader()
        Dim url = _Downloader.GetURLRootFolder(_thisApp.GetName() & "/" & versionweb.File)
        _Downloader.Download(url, _pathtosavenewfile)


        Cursor = Cursors.Default
    End Sub

    Private Sub _Downloader_Complete() Handles _Downloader.Complete
        _Downloader = Nothing

        Dim w As New WarningUs

        ' criar nova instancia do updater
        Dim u As New Services.Update()
        AddHandler u.ActionChanged, AddressOf ShowActionDescription
        If Not u.Start(_thisApp, _pathtosavenewfile) Then
            CleanWarningAboutASyncTasks()
            Return
        End If

        _wasupdated = True
        CleanWarningAboutASyncTasks()
        RefreshStatus()
        Loading("Sucesso", True)

        If Not _auto Then
            w.UpdatedApps(New [Shared].AppItem() {_thisApp})
            MyMsg.W("Atualização concluída", "Inovar Atualizador")
        End If
    End Sub

    ''' <summary>Aviso que algumas operações estão a ser efectuadas para esta aplicação</summary>
    Private Sub WarningASyncTasksAreRunnig()
        _hasTasksWorking(_thisApp) = True
        Try
            pbLoading.Image = My.Resources.Loading
            pbLoading.Visible = True
            pbLoading.Update()
        Catch
        End Try
    End Sub
    Private Sub CleanWarningAboutASyncTasks()
        _hasTasksWorking(_thisApp) = False
        Try
            pbLoading.Image = Nothing
            pbLoading.Visible = True
            pbLoading.Update()
        Catch
        End Try
    End Sub

    ''' <summary>Serve para actualizar o dialogo de server a decorrer.. para que o utilizador não se sinta perdido!</summary>
    Private Sub ShowActionDescription(action As String, raise As Services.Update.RaiseType)
        If raise = Services.Update.RaiseType.Erro Then
            Erro()
        Else
            Loading(action, False)
        End If
    End Sub
    Private Sub Erro()
        Loading_Close()
        MyMsg.W("Não foi possível instalar a nova versão." & vbNewLine & "Pedimos desculpa pelo incómodo, mas terá de o fazer manualmente." & vbNewLine & "O ficheiro descarregado encontra-se em: '" & _pathtosavenewfile & "'.")
    End Sub

    Private Sub _Downloader_SizeObtained(iFileSize As Long) Handles _Downloader.SizeObtained
        ' após se saber o tamanhp do ficheiro já se pode alterar a janela de loading
        _filesize = Convert.ToInt32(iFileSize)
        Dim text = "A fazer download da nova versão"
        Loading("Nova versão '" & gbNomeApp.Text & "'", text, _filesize + 1)
    End Sub

    ''' <summary>O download falhou, é apresentada uma mensagem de erro</summary>
    Private Sub _Downloader_DownloadFailed(ex As Exception) Handles _Downloader.DownloadFailed
        Loading_Close()
        CleanWarningAboutASyncTasks()
        Log.Write(ex)
        MyMsg.W("Não foi possível transferir o ficheiro." & vbNewLine & "Por favor tente mais tarde." & vbNewLine & vbNewLine & "Caso o erro continue, selecione Ajuda->Erros->Reportar.")
        _Downloader = Nothing
    End Sub

    ''' <summary>Evento que ocorre quando o download da nova versão muda</summary>
    Private Sub _Downloader_AmountDownloadedChanged(iNewProgress As Long) Handles _Downloader.AmountDownloadedChanged
        Application.DoEvents()

        Dim moment = Now
        If _downloadedtime = Nothing Then _downloadedtime = moment
        Dim seconds As Int64 = DateDiff(DateInterval.Second, _downloadedtime, moment)

        If seconds > 0 Then
            _vel = (iNewProgress - _downloadedsize) / seconds
            _downloadedtime = moment
            _downloadedsize = iNewProgress
        End If

        Loading_SetValue(Services.Utils.FormatFileSize(iNewProgress) & " de  " & Services.Utils.FormatFileSize(_filesize) & " descarregado(s) a " & Services.Utils.FormatFileSize(_vel) & "/s.", Convert.ToInt32(iNewProgress))
    End Sub

#End Region

#Region "Update"
    ''' <summary>Entrada automática para actualização.. E se está tudo certo.. faz a update.. Devolve se foi actualizado ou não</summary>
    Public Function Transfere() As Boolean
        If Not _candownload Then Return False
        _auto = True
        _wasupdated = False
        btnTransferir.PerformClick()
        _auto = False
        Return _wasupdated
    End Function
#End Region

#Region "Click for View in Browser"

    Private Sub pbApp_Click(sender As Object, e As EventArgs) Handles pbApp.Click
        Dim versionweb = Web.Load(_thisApp)
        If versionweb.Log = "" Then
            MyMsg.W("Ainda não está disponível o histórico de atualizações da aplicação")
        Else
            Process.Start(versionweb.Log)
        End If
    End Sub

    Private Sub txtPath_Click(sender As Object, e As EventArgs) Handles txtPath.Click
        Dim path = txtPath.Text
        Process.Start(path)
    End Sub

#End Region

End Class
