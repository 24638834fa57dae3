Imports Services.MyXML.Config

''' <summary>The background run (TimerTick), the periodic tasks screen and the hourly task's label.</summary>
Public Class TaskTests

    Private Shared ReadOnly Property MainDll As String
        Get
            Return Path.Combine(StandInApp, "bin", "GalmelioAlunos.dll")
        End Get
    End Property

    Private Shared Function TaskLog() As String()
        Dim f = Path.Combine(StandInApp, "task.log")
        ' With no log file this returns an empty array. A missing task run then fails the test at
        ' Single() instead of raising a file error.
        Return If(File.Exists(f), File.ReadAllLines(f), {})
    End Function

    ''' <summary>
    ''' Schedule loads the saved Configs, overwrites four fields and saves them again. For example,
    ''' Schedule(1, caminho:=folder) leaves Frequencia 1, Dias 0, Horas -1 and Caminho folder.
    ''' </summary>
    Private Shared Sub Schedule(frequencia As Integer, Optional hour As Integer = -1, Optional caminho As String = "")
        Dim cfg = New Configs().Load()
        cfg.Frequencia = frequencia
        cfg.Dias = 0
        cfg.Horas = hour
        cfg.Caminho = caminho
        cfg.Save()
    End Sub

    <Fact>
    Public Sub ForceInstallsTheNewVersionRunsTheDueTasksAndCallsTheUrls()
        Reset()
        SaveConfig()
        ' The schedule value pairs 1 with the current hour, so at 14:05 it reads "1;14" and the
        ' task counts as due in this run.
        Call New Services.TaskSchedulesFileDictionary().PersistDictionary(New Dictionary(Of String, String) From {{"SchoolApp.LinhaTask", "1;" & Now.Hour}})
        ' The first URL is served by the update server. The second points at port 1 on loopback
        ' and fails, and that failure must be logged rather than stop the run.
        Services.TaskUrlsFile.Persist(New List(Of String) From {Services.C.Config.UpdateServer & "ping", "http://127.0.0.1:1/falha"})
        Call New Services.TimerTick().Work(True)
        Assert.Equal("1.2.0.0", FileVersionInfo.GetVersionInfo(MainDll).FileVersion)
        Dim requests = File.ReadAllLines(Record)
        ' The forced run must report the installed app to the server as a form-encoded POST
        ' carrying the school's NIF and name.
        Assert.Contains("POST /updated nif=123456789&escola=Escola+Teste&apps=GalmelioAlunos", requests)
        Assert.Contains("GET /ping", requests)
        ' The due task ran once, writing a single line that ends in " 2".
        Assert.EndsWith(" 2", TaskLog().Single())
        Assert.Contains("Url http://127.0.0.1:1/falha", File.ReadAllText(Path.Combine(AppDir, "log.txt")))
    End Sub

    <Fact>
    Public Sub TheScheduledRunFollowsTheSavedFrequencyDayAndHour()
        Reset()
        SaveConfig()
        Dim folder = Path.Combine(AppDir, "tmp", "pacotes")
        ' With frequency 1, the package is only downloaded into the given folder, and the
        ' installed version stays 1.0.0.0.
        Schedule(1, caminho:=folder)
        Call New Services.TimerTick().Work(False)
        Assert.True(File.Exists(Path.Combine(folder, "GalmelioAlunos.zip")))
        Assert.Equal("1.0.0.0", FileVersionInfo.GetVersionInfo(MainDll).FileVersion)

        ' With frequency 2, nothing is downloaded into the app; only the new-version notice is
        ' written to log.txt.
        Schedule(2)
        Call New Services.TimerTick().Work(False)
        Assert.Contains("Nova versão 1.2.0.0 disponível para GalmelioAlunos.", File.ReadAllText(Path.Combine(AppDir, "log.txt")))

        ' With frequency 0, an hour other than the current one is not due. The Mod 24 keeps the
        ' value in range, so 23 becomes 0.
        Schedule(0, hour:=(Now.Hour + 1) Mod 24)
        Call New Services.TimerTick().Work(False)
        Assert.Equal("1.0.0.0", FileVersionInfo.GetVersionInfo(MainDll).FileVersion)

        ' With the same frequency at the current hour, the run installs 1.2.0.0.
        Schedule(0, hour:=Now.Hour)
        Call New Services.TimerTick().Work(False)
        Assert.Equal("1.2.0.0", FileVersionInfo.GetVersionInfo(MainDll).FileVersion)
    End Sub

    ''' <summary>Opens the tasks screen as the Tarefas menu does and runs scenario on it.</summary>
    Private Shared Function OnTasks(scenario As Action(Of TaskSchedulesManagement)) As List(Of String)
        Return RunUi(Sub()
                         ' The dialog is shown modally inside Using, so it is disposed once
                         ' ShowDialog returns. The scenario runs only for the
                         ' TaskSchedulesManagement form.
                         Using ts As New TaskSchedulesManagement()
                             ts.ShowDialog()
                         End Using
                     End Sub,
                     Sub(f)
                         If TypeOf f Is TaskSchedulesManagement Then scenario(CType(f, TaskSchedulesManagement))
                     End Sub)
    End Function

    <Fact>
    Public Sub TheTasksScreenListsRunsAndSavesTasksAndKeepsOnlyValidUrls()
        Reset()
        SaveConfig()
        Services.TaskUrlsFile.Persist(New List(Of String) From {"http://escola.pt/a"})
        Dim row As String() = Nothing, urls As String = Nothing
        Dim seen = OnTasks(Sub(ts)
                               ' Each grid row is read as its task name and its schedule, joined
                               ' by "|", from cells 1 and 2.
                               row = ts.dgvTasks.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value) & "|" & CStr(r.Cells(2).Value)).ToArray()
                               urls = ts.txtUrls.Text
                               ' A content click on row 0, column 0 runs that row's task, as the
                               ' message asserted below confirms.
                               ts.dgvTasks_CellContentClick(ts.dgvTasks, New DataGridViewCellEventArgs(0, 0))
                               ts.dgvTasks.Rows(0).Cells(2).Value = "8;14"
                               ' Of these three lines, the middle one has no scheme and must be
                               ' dropped when saved; the other two are kept in order.
                               ts.txtUrls.Text = "http://escola.pt/a" & vbCrLf & "escola.pt/sem-protocolo" & vbCrLf & "https://escola.pt/b"
                               Click(ts.btnGravar)
                           End Sub)
        Assert.Equal({"(Galmelio Alunos) Registo de linha|1"}, row)
        ' The loaded URL list is shown one per line, each followed by a newline.
        Assert.Equal("http://escola.pt/a" & vbNewLine, urls)
        Assert.Contains("A tarefa 'Registo de linha' foi executada.", seen)
        Assert.EndsWith(" 2", TaskLog().Single())
        Assert.Equal("8;14", New Services.TaskSchedulesFileDictionary().LoadDictionary()("SchoolApp.LinhaTask"))
        Assert.Equal({"http://escola.pt/a", "https://escola.pt/b"}, Services.TaskUrlsFile.Load())
    End Sub

    <Fact>
    Public Sub ABadOrClearedScheduleSavesNothingAndKeepsTheWindowOpenAndAFailingTaskShowsItsError()
        Reset()
        SaveConfig()
        ' A directory named task.log makes the task's write to that path fail, so running it must
        ' show its error.
        Directory.CreateDirectory(Path.Combine(StandInApp, "task.log"))
        Dim openAfterBad As New List(Of Boolean)
        Dim seen = OnTasks(Sub(ts)
                               ts.dgvTasks_CellContentClick(ts.dgvTasks, New DataGridViewCellEventArgs(0, 0))
                               ts.txtUrls.Text = "https://escola.pt/b"
                               ' On .NET a cell that the user clears holds DBNull.
                               For Each bad In {"8;x", CObj(DBNull.Value)}
                                   ts.dgvTasks.Rows(0).Cells(2).Value = bad
                                   Click(ts.btnGravar)
                                   ' True only when the window stays open and no URL list was
                                   ' saved, so a bad schedule also holds back the URLs.
                                   openAfterBad.Add(ts.Visible AndAlso Services.TaskUrlsFile.Load().Count = 0)
                               Next
                               ' A single number is a valid schedule, so this save stores both "9"
                               ' and the URL.
                               ts.dgvTasks.Rows(0).Cells(2).Value = "9"
                               Click(ts.btnGravar)
                           End Sub)
        Assert.Contains(seen, Function(x) x.StartsWith("Erro ao executar a tarefa 'Registo de linha'."))
        Assert.Equal(2, seen.Where(Function(x) x = "Escalonamento inválido: SchoolApp.LinhaTask.").Count())
        Assert.Equal({True, True}, openAfterBad)
        Assert.Equal("9", New Services.TaskSchedulesFileDictionary().LoadDictionary()("SchoolApp.LinhaTask"))
        Assert.Equal({"https://escola.pt/b"}, Services.TaskUrlsFile.Load())
    End Sub

    <Fact>
    Public Sub TheHourlyTaskLabelSaysItIsMissingUnlessHosted()
        Reset()
        Dim labels As New List(Of String)
        ' A new InstallData is built on each pass, so PopulateForm picks up the HostedByGalmelio
        ' value set just before it.
        For Each hosted In {"false", "true"}
            SetAppSetting("HostedByGalmelio", hosted)
            Dim data As New InstallData(True)
            data.PopulateForm()
            labels.Add(data.lblUpdateTaskFound.Text)
        Next
        Assert.Equal({"Tarefa agendada em falta", "Tarefa agendada registada"}, labels)
    End Sub

End Class
