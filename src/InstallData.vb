' Collects one folder path per application item, the update schedule and an optional service name,
' then writes them to the XML configuration. The constructor builds one CaminhoAplicacao per
' AppItem. In edit mode it also reads the stored configs to decide whether the service name can be
' changed. PopulateForm fills the status label and the three schedule combos. btnNext validates
' the input, copies the paths into _hLoadedData and then saves. It raises ConfiguracoesAlteradas
' with the outcome.
Imports System.IO
Imports GalmelioMais.Core
Imports GalmelioMais.Core.Extensions
Imports GalmelioMais.Core.Extensions.Collections

Partial Class InstallData

    Public Sub New()
        ' The parameterless constructor uses edit mode, which loads the existing configs.
        Me.New(False)
    End Sub

    Sub New(ByVal install As Boolean)
        InitializeComponent()
        _install = install
        ' The path containers are built before the configs are read. In install mode _multiService
        ' stays False and txtServico keeps its designer ReadOnly setting.
        InitializeAppsContainer()
        If Not install Then
            Dim configs As Services.MyXML.Config.Configs = New Services.MyXML.Config.Configs().Load()
            _multiService = configs.EnableMultiService
            txtServico.ReadOnly = Not _multiService
        End If
    End Sub
    ''' <summary>
    ''' Maps each AppItem to its path. UpdatePathes fills it from the panel, and SaveXML reads it.
    ''' </summary>
    Public _hLoadedData As New Dictionary(Of [Shared].AppItem, String)
    Private _install As Boolean


#Region " Eventos "
    Public Event ConfiguracoesAlteradas(ByVal comSucesso As Boolean)
#End Region


#Region "SubRoutines - Functions"
    Private Sub InitializeAppsContainer()
        ' Every AppItem except Inject gets a path container.
        Dim all = Array.FindAll(CType([Enum].GetValues(GetType([Shared].AppItem)), [Shared].AppItem()),
                    Function(x) Not x.IsIn([Shared].AppItem.Inject))


        Dim rows As Integer
        For Each item As [Shared].AppItem In all
            Dim caminho As New CaminhoAplicacao()
            caminho.App = item
            pnlContainer.Controls.Add(caminho)
        Next
        ' The layout holds two containers per row, and a half row rounds up. For example, 7 items
        ' give 3.5, which becomes 4 rows and a height of 900.
        rows = CInt(Math.Round(all.Count() / 2, 0, MidpointRounding.AwayFromZero))

        pnlContainer.Height = (rows * 225)
    End Sub
    Private _s As Services.Service
    Private _multiService As Boolean = False
    Public Sub PopulateForm()
        Me.Cursor = Cursors.WaitCursor
        ' The label assumes the task is found and is overwritten only when the check fails.
        lblUpdateTaskFound.Text = "Tarefa agendada registada"
        lblUpdateTaskFound.ForeColor = Color.DarkGreen
        If Not UpdaterScheduledTaskManager.TaskIsRegistered() Then
            lblUpdateTaskFound.Text = "Tarefa agendada em falta"
            lblUpdateTaskFound.ForeColor = Color.Red
        End If

        ' _s exists only while the three fill calls run. The Preenche methods below depend on it
        ' and must not be called outside PopulateForm.
        _s = New Services.Service()
        Me.PreencheCmbUpdates()
        Me.PreencheCmbDias()
        Me.PreencheCmbHoras()
        _s = Nothing

        Me.Cursor = Cursors.Default
    End Sub
    Public Sub SetServiceName(ByVal service As String)
        txtServico.Text = service
    End Sub
    Private Sub PreencheCmbUpdates()
        cmbUpdates.DataSource = _s.PreencheFrequencia()
        cmbUpdates.DisplayMember = "value"
        cmbUpdates.ValueMember = "pk"
        ' Preselects the row whose pk is 0.
        cmbUpdates.SelectedValue = 0
    End Sub

    Private Sub PreencheCmbDias()
        cmbDias.DataSource = _s.PreencheDias()
        cmbDias.DisplayMember = "value"
        cmbDias.ValueMember = "pk"
        cmbDias.SelectedValue = 0
    End Sub

    Private Sub PreencheCmbHoras()
        cmbHoras.DataSource = _s.PreencheHoras()
        cmbHoras.DisplayMember = "value"
        cmbHoras.ValueMember = "pk"
        ' Preselects the row whose pk is 3.
        cmbHoras.SelectedValue = 3
    End Sub

    Private Sub cmbUpdates_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUpdates.SelectedValueChanged
        If (cmbUpdates.SelectedItem Is Nothing) Then
            Return
        Else
            ' This event can fire while the DataSource is being bound, when SelectedValue may not
            ' be a number yet, so those calls are ignored.
            If Not IsNumeric(cmbUpdates.SelectedValue) Then Return

            Dim _current As Integer = CInt(cmbUpdates.SelectedValue)

            ' The update folder can be edited only in mode 1. Day and hour are disabled only in
            ' mode 3, so every other mode keeps the schedule editable.
            btnUpdatePath.Enabled = (_current = 1) '1 - automaticamente
            txtPathUpdates.Enabled = (_current = 1) '1 - automaticamente
            cmbDias.Enabled = (_current <> 3) '3 - manualmente
            cmbHoras.Enabled = (_current <> 3) '3 - manualmente
        End If
    End Sub


    Private Sub btnUpdatePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdatePath.Click
        FolderBrowserDialog1.Description = "Indique a pasta onde vão ser guardados os ficheiros das novas versões." & ControlChars.NewLine & "Garanta que a pasta tem permissões de escrita."
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            ' The separator is appended, so the stored folder always ends with one.
            txtPathUpdates.Text = FolderBrowserDialog1.SelectedPath & IO.Path.DirectorySeparatorChar
        End If
    End Sub

    Private Function ValidPaths() As Boolean
        Dim containers = GetAppsContainer()

        ' A single invalid container stops the save, and one warning covers all of them.
        If containers.Exists(Function(x) Not x.IsValid()) Then
            MyMsg.W("Há avisos de caminho(s) incorretos(s)")
            Return False 'não continua
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only the panel's direct children are scanned, in control order.
    ''' </summary>
    Public Function GetAppsContainer() As List(Of CaminhoAplicacao)
        Dim filtered As New List(Of CaminhoAplicacao)

        For Each ctl As Control In pnlContainer.Controls
            If TypeOf ctl Is CaminhoAplicacao Then
                filtered.Add(CType(ctl, CaminhoAplicacao))
            End If
        Next

        Return filtered
    End Function

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Clears markers from an earlier attempt before validating again.
        ErrorProvider1.Clear()

        If Not ValidPaths() Then
            Return
        End If

        ' At least one container must have a non-blank path.
        If Not GetAppsContainer().Exists(Function(x) Not x.Path.NullOrWhiteSpace) Then
            MyMsg.W("Tem que indicar pelo menos o caminho duma solução.", "Sem aplicações")
            Return
        End If

        If Not ValidServiceName() Then
            Return
        Else
            Me.Cursor = Cursors.WaitCursor

            ' This must run before SaveXML, which reads the paths from _hLoadedData rather than
            ' from the controls.
            Me.UpdatePathes()

            Dim success As Boolean = True
            ' In install mode the SaveXML result is not checked, so success stays True.
            If _install Then
                Utils.Loading("Instalação", "A concluir instalação (1/4)", 3)
                SaveXML()
                Services.Instance.SetName(txtServico.Text)
            Else
                Me.RefreshServiceIfNeedTo()
                success = SaveXML()
            End If

            RaiseEvent ConfiguracoesAlteradas(success)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Function ValidServiceName() As Boolean
        ' With multi-service off, the name is neither cleaned nor checked.
        If Not _multiService Then
            Return True
        End If

        ' Characters that are invalid in file names are silently removed, and the cleaned text is
        ' written back to the box. For example, "a/b" becomes "ab".
        Dim invalidChars = System.IO.Path.GetInvalidFileNameChars()
        Dim chars = (From c As Char In txtServico.Text.ToCharArray()
                     Where Not invalidChars.Contains(c))
        txtServico.Text = String.Join("", chars)

        If Services.Instance.BelongToOther(txtServico.Text) Then
            MyMsg.W("O nome do serviço é inválido.")
            Return False
        End If
        Return True
    End Function

    Private Sub RefreshServiceIfNeedTo()
        ' A renamed service is only renamed. The method returns early, so a reinstall is skipped
        ' even when paths changed.
        If Not (Services.Instance.Name() = txtServico.Text) Then
            Services.Instance.SetName(txtServico.Text, Nothing)
            Return
        End If

        Dim tm = GetAppsContainer()

        ' If any container reports changes, the service is uninstalled and installed again so it
        ' picks up the new paths.
        If tm.Exists(Function(x) x.IsDirty) Then
            ' force reset
            Services.Instance.Uninstall(Nothing)
            Services.Instance.Install(Nothing)
        End If
    End Sub

    Private Sub UpdatePathes()
        For Each ic In GetAppsContainer()
            _hLoadedData(ic.App) = ic.Path
        Next
    End Sub

    Private Function SaveXML() As Boolean
        Dim MyConfigs As New Services.MyXML.Config.Configs()
        ' The loaded object replaces the new one, so stored fields not set here are kept on Save.
        MyConfigs = MyConfigs.Load()

        MyConfigs.Caminho = txtPathUpdates.Text
        MyConfigs.Dias = CInt(cmbDias.SelectedValue)
        MyConfigs.Horas = CInt(cmbHoras.SelectedValue)
        MyConfigs.Frequencia = CInt(cmbUpdates.SelectedValue)
        MyConfigs.Save()

        Dim MyPathes As New Services.MyXML.Config.Pathes()
        ' AppItems missing from the dictionary are saved as an empty string.
        MyPathes.GalmelioProfissional = _hLoadedData.Try([Shared].AppItem.GalmelioProfissional, "")
        MyPathes.GalmelioAlunos = _hLoadedData.Try([Shared].AppItem.GalmelioAlunos, "")
        MyPathes.ConsultaAlunos = _hLoadedData.Try([Shared].AppItem.ConsultaAlunos, "")
        MyPathes.GalmelioPessoal = _hLoadedData.Try([Shared].AppItem.GalmelioPessoal, "")
        MyPathes.GalmelioPessoal_RH = _hLoadedData.Try([Shared].AppItem.GalmelioPessoal_RH, "")
        MyPathes.CadernetaAluno = _hLoadedData.Try([Shared].AppItem.CadernetaAluno, "")
        MyPathes.GalmelioASE = _hLoadedData.Try([Shared].AppItem.GalmelioASE, "")
        MyPathes.GalmelioEFA = _hLoadedData.Try([Shared].AppItem.GalmelioEFA, "")
        MyPathes.GalmelioFModulares = _hLoadedData.Try([Shared].AppItem.GalmelioFModulares, "")
        MyPathes.GalmelioFSE = _hLoadedData.Try([Shared].AppItem.GalmelioFSE, "")
        MyPathes.GalmelioCIBE = _hLoadedData.Try([Shared].AppItem.GalmelioCIBE, "")
        MyPathes.GalmelioContabilidade = _hLoadedData.Try([Shared].AppItem.GalmelioContabilidade, "")
        MyPathes.GalmelioRecorrente = _hLoadedData.Try([Shared].AppItem.GalmelioRecorrente, "")
        MyPathes.GalmelioProfij = _hLoadedData.Try([Shared].AppItem.GalmelioProfij, "")
        MyPathes.GalmelioCorreio = _hLoadedData.Try([Shared].AppItem.GalmelioCorreio, "")
        MyPathes.GalmelioInventario = _hLoadedData.Try([Shared].AppItem.GalmelioInventario, "")
        MyPathes.ConsultaAlunos_v2 = _hLoadedData.Try([Shared].AppItem.ConsultaAlunos_v2, "")
        MyPathes.GalmelioPAA = _hLoadedData.Try([Shared].AppItem.GalmelioPAA, "")
        MyPathes.Save()

        ' The save counts as a success only when both objects report an empty Erro.
        Return (MyConfigs.Erro = "") AndAlso (MyPathes.Erro = "")
    End Function

    ''' <summary>
    ''' Lets the caller relabel the button, since the same screen serves both install and edit.
    ''' </summary>
    Public Sub SetTextToSubmitButton(txt As String)
        Me.btnNext.Text = txt
    End Sub
#End Region

End Class
