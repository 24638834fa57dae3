Imports Services.MyXML.Config

''' <summary>The first-run wizard and the import of a configuration, from EntryPoint.Main.</summary>
Public Class WizardTests

    Private Shared Function Services() As String
        ' The wizard test looks in this text for the service name followed by "|RUNNING|". The
        ' failing-install test requires the file to be absent.
        Return File.ReadAllText(Path.Combine(AppDir, "services.txt"))
    End Function

    ''' <summary>
    ''' The default email is a valid one. Tests pass empty or malformed values to draw the
    ''' validation warnings.
    ''' </summary>
    Private Shared Sub SchoolData(dados As DadosEscola, nome As String, nif As String, Optional email As String = "diretor@escola.pt")
        dados.txtNomeEscola.Text = nome
        dados.txtNIF.Text = nif
        dados.txtEmailResp.Text = email
        Click(dados.btnSeguinte)
    End Sub

    <Fact>
    Public Sub TheWizardSavesEverythingInstallsTheServiceAndOpensTheMainWindow()
        Reset()
        Dim seen = RunUi(AddressOf EntryPoint.Main,
            Sub(f)
                If f.Text = "Credenciais" Then Click(f, "Cancel")
                If TypeOf f Is Install Then
                    ' The first Seguinte moves from the opening page to the school data page.
                    Click(f, "Seguinte >>")
                    SchoolData(All(f).OfType(Of DadosEscola)().Single(), "Escola Secundária Teste", "501234567")
                    Dim data = All(f).OfType(Of InstallData)().Single()
                    ' Every app container must fit inside its parent's height; the app's name is
                    ' the failure message.
                    Assert.All(data.GetAppsContainer(), Sub(c) Assert.True(c.Bottom <= c.Parent.Height, c.App.ToString()))
                    ' These selections, 2, 3 and 14, must come back from Configs as Frequencia,
                    ' Dias and Horas.
                    data.cmbUpdates.SelectedValue = 2
                    data.cmbDias.SelectedValue = 3
                    data.cmbHoras.SelectedValue = 14
                    ' Only GalmelioAlunos gets a path, and it is saved as that app's entry in
                    ' Pathes.
                    data.GetAppsContainer().Single(Function(c) c.App = GalmelioMais.Core.Shared.AppItem.GalmelioAlunos).Path = StandInApp
                    Click(f, "Seguinte >>")
                End If
                If TypeOf f Is Inicial Then CloseMain(f)
            End Sub)

        Assert.Contains("Galmelio Atualizador", seen)
        ' No visible loading window may remain once the installation has finished.
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(x) TypeOf x Is JLoading AndAlso x.Visible)
        Assert.Equal("Escola Secundária Teste", New Escola().Load().NomeImpressao)
        Dim cfg = New Configs().Load()
        Assert.Equal({2, 3, 14}, {cfg.Frequencia, cfg.Dias, cfg.Horas})
        Assert.Equal(StandInApp, New Pathes().Load().GalmelioAlunos)
        ' Global is needed here because this class's own Services function hides the namespace of
        ' the same name.
        Assert.Contains(Global.Services.Instance.Name() & "|RUNNING|", Services())
    End Sub

    <Fact>
    Public Sub BadSchoolDataGivesOneWarningAndNoPathStopsTheInstallation()
        Reset()
        Dim seen = RunUi(AddressOf EntryPoint.Main,
            Sub(f)
                If f.Text = "Credenciais" Then Click(f, "Cancel")
                If TypeOf f Is Install Then
                    Click(f, "Seguinte >>")
                    Dim dados = All(f).OfType(Of DadosEscola)().Single()
                    ' All three fields are invalid, which must give a single warning with one line
                    ' per field. The second call, with valid data, moves on.
                    SchoolData(dados, "", "abc", "")
                    SchoolData(dados, "Escola", "501234567")
                    Dim data = All(f).OfType(Of InstallData)().Single()
                    Click(f, "Seguinte >>")
                    ' A nonexistent path must produce the incorrect-path warning and stop the
                    ' installation.
                    data.GetAppsContainer().First().Path = "/nao/existe"
                    Click(f, "Seguinte >>")
                    f.Close()
                End If
            End Sub)
        ' Skip(2) drops the first two entries, the prompt's title and the wizard's title, as the
        ' first-run test shows they come first.
        Assert.Equal({"Nome da escola inválido." & vbNewLine & "NIF inválido." & vbNewLine & "Email do responsável inválido.",
                      "Tem que indicar pelo menos o caminho duma solução.",
                      "Há avisos de caminho(s) incorretos(s)"}, seen.Skip(2))
        ' No services.txt means the service was never installed.
        Assert.False(File.Exists(Path.Combine(AppDir, "services.txt")))
    End Sub

End Class
