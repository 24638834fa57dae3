Public Class Install

    ''' <summary>
    ''' Welcome step's "next" handler: moves the step highlight from the welcome label to the data
    ''' label and loads the school-data form, whose SeguinteClicked event leads to DadosInstall.
    ''' </summary>
    Private Sub BemVindo1__SeguinteClicked() Handles BemVindo1._SeguinteClicked
        lblBemVindo.Visible = False
        lblDados.Enabled = True

        ClearPnl()
        Dim dados = New DadosEscola() With {.Dock = DockStyle.Fill}
        AddHandler dados.SeguinteClicked, AddressOf DadosInstall
        dados.PopulateForm()
        pnl.Controls.Add(dados)
    End Sub

    ''' <summary>
    ''' Second step: loads the install-data form, whose ConfiguracoesAlteradas event finishes the
    ''' wizard through ConcluiInstall with imported left False.
    ''' </summary>
    Private Sub DadosInstall(savedWithSuccess As Boolean)
        lblDados.Visible = False
        lblInstalacao.Enabled = True

        ClearPnl()
        Dim dados = New InstallData(True) With {.Dock = DockStyle.Fill}
        AddHandler dados.ConfiguracoesAlteradas, AddressOf ConcluiInstall
        dados.PopulateForm()

        pnl.Controls.Add(dados)
    End Sub

    ''' <summary>
    ''' This completion path skips both form steps and passes True to ConcluiInstall.
    ''' </summary>
    Private Sub BemVindo1__Concluido() Handles BemVindo1._Concluido
        ConcluiInstall(True)
    End Sub

    Private Sub ConcluiInstall(Optional imported As Boolean = False)
        Me.Cursor = Cursors.WaitCursor
        Utils.Loading("A carregar informações", True)
        lblInstalacao.Visible = False
        lblConcluido.Enabled = True

        Utils.Loading("A instalar o serviço (2/3)", True)
        ' When imported is True, the service gets a fresh GUID name before it is installed.
        If imported Then Services.Instance.SetName(System.Guid.NewGuid.ToString)
        Services.Instance.Install(Nothing)
        Utils.Loading("OK (3/3)", True)

        EndConfiguration()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub EndConfiguration()
        ' Inicial is opened before this form is closed and disposed.
        ClearPnl()

        Dim i = New Inicial()
        i.Show()
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub ClearPnl()
        ' Child controls are disposed first, then removed from the panel.
        pnl.DisposeChildren()
        pnl.Controls.Clear()
    End Sub

End Class
