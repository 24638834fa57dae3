Imports Services.MSSQL

''' <summary>The database backups screen and the backups on SQL Server, which here run to their error paths.</summary>
Public Class DatabaseTests

    ''' <summary>Opens Opções → Bases de Dados in the main window and runs scenario on the screen.</summary>
    Private Shared Function OnScreen(scenario As Action(Of MenuCopiasSeguranca)) As List(Of String)
        ' OnMain shows the main window modally on RunUi's thread and closes it after the scenario;
        ' the menu click must leave exactly one MenuCopiasSeguranca under the window, or Single
        ' throws and RunUi reports the failure.
        Return SettingsTests.OnMain(Sub(f)
                                        SettingsTests.Menu(f, "Opções", "Bases de Dados")
                                        scenario(All(f).OfType(Of MenuCopiasSeguranca)().Single())
                                    End Sub)
    End Function

    Private Shared Function Grid(screen As MenuCopiasSeguranca) As DataGridView
        ' Named searches at any depth; the cast throws if the control is not a grid.
        Return CType(Named(screen, "DGSchedule"), DataGridView)
    End Function

    <Fact>
    Public Sub TheScreenShowsTheSavedCredentialsAndEveryDatabaseWithItsInterval()
        ' Reset deletes backups.xml among the rest, so nothing saved by an earlier test shows up.
        Reset()
        SaveConfig()
        Dim manager As New Backup.Manager
        ' Saved through the manager before the screen opens, so the screen must read them back
        ' from storage.
        manager.SetUNCCredencials("escola", "backup", "segredo")
        manager.SetScheduleBdsToBackup(New DTO.SCHEDULE.Backup With {.Hour = 5, .BDs = New List(Of DTO.SCHEDULE.ItemBD) From {New DTO.SCHEDULE.ItemBD With {.BDName = "GalmelioAlunos", .DaysInterval = 7}}})
        Dim shown As String() = Nothing, rows As String() = Nothing, hour As Object = Nothing
        OnScreen(Sub(s)
                     ' Indexes: 0 backup path, 1 SA title, 2 domain, 3 share user, 4 share
                     ' password, 5 SA user.
                     shown = {Named(s, "txtPathBAK").Text, Named(s, "lblTitleSA").Text, Named(s, "txtDominioBAK").Text, Named(s, "txtUserBAK").Text, Named(s, "txtPassBAK").Text, Named(s, "txtUserSA").Text}
                     rows = Grid(s).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToArray()
                     hour = CType(Named(s, "cmbHorasSchedule"), ComboBox).SelectedValue
                 End Sub)
        ' The path box holds the SA title in angle brackets: a title X is expected as <X>.
        Assert.Equal("<" & shown(1) & ">", shown(0))
        Assert.Equal({"escola", "backup", "segredo", ""}, shown.Skip(2))
        ' Both databases are listed as name=interval; GalmelioLog, absent from the schedule, shows
        ' 0.
        Assert.Equal({"GalmelioAlunos=7", "GalmelioLog=0"}, rows)
        ' hour is an Object, so this passes only if the combo's value is the Integer 5.
        Assert.Equal(5, hour)
        ' The password shows on screen yet must not be stored as plain text.
        Assert.DoesNotContain("segredo", File.ReadAllText(Path.Combine(AppDir, "backups.xml")))
    End Sub

    <Fact>
    Public Sub SaCredentialsAreTestedOnTheServersAndOnlyBlankOrValidOnesAreSaved()
        Reset()
        SaveConfig()
        ' Both tests, sa with a blank password and then with x, are expected to fail, and the save
        ' after them to be refused; the blank pair at the end is saved.
        Dim seen = OnScreen(Sub(s)
                                Named(s, "txtUserSA").Text = "sa"
                                Click(Named(s, "btnTestSA"))
                                Named(s, "txtPassSA").Text = "x"
                                Click(Named(s, "btnTestSA"))
                                Click(Named(s, "btnSaveSA"))
                                Named(s, "txtUserSA").Text = ""
                                Named(s, "txtPassSA").Text = ""
                                Click(Named(s, "btnSaveSA"))
                            End Sub)
        ' The filter catches both capitalisations: exactly three messages, in this order, none for
        ' the blank save.
        Assert.Equal({"Credênciais inválidas.", "Credênciais inválidas.", "Só são permitidas credênciais válidas."}, seen.Where(Function(x) x.Contains("redênciais")))
        Assert.Contains("Ligação a 127.0.0.1", File.ReadAllText(Path.Combine(AppDir, "log.txt")))
        Assert.Equal("", New Backup.Manager().GetSACredencials().User)
        Assert.Contains("<SA ", File.ReadAllText(Path.Combine(AppDir, "backups.xml")))
    End Sub

    <Fact>
    Public Sub ShareCredentialsShowTheShareErrorAndBlankOnesSave()
        Reset()
        SaveConfig()
        Dim seen = OnScreen(Sub(s)
                                Named(s, "txtUserBAK").Text = "backup"
                                Click(Named(s, "btnTestBAK"))
                                Click(Named(s, "btnSaveBAK"))
                                Named(s, "txtUserBAK").Text = ""
                                Click(Named(s, "btnSaveBAK"))
                            End Sub)
        ' Testing the share is expected to fail with an error naming mpr.dll, the Windows library
        ' behind network share connections.
        Assert.Contains(seen, Function(x) x.Contains("mpr.dll"))
        Assert.Contains(seen, Function(x) x.StartsWith("Só são permitidas credênciais válidas."))
        ' Only the blank save went through, and it still writes a UNC element.
        Assert.Equal("", New Backup.Manager().GetUNCCredencials().User)
        Assert.Contains("<UNC ", File.ReadAllText(Path.Combine(AppDir, "backups.xml")))
    End Sub

    <Fact>
    Public Sub TheScheduleSavesEachIntervalAndTheHourAndShowsThemAgain()
        Reset()
        SaveConfig()
        OnScreen(Sub(s)
                     ' Row 1 gets a non-number, which after reloading shows 0, so that text is not
                     ' kept.
                     Grid(s).Rows(0).Cells(1).Value = "3"
                     Grid(s).Rows(1).Cells(1).Value = "abc"
                     CType(Named(s, "cmbHorasSchedule"), ComboBox).SelectedValue = 14
                     Click(Named(s, "btnSaveSchedule"))
                 End Sub)
        Dim rows As String() = Nothing
        ' A second window reads the schedule afresh, so these rows come from what was saved.
        OnScreen(Sub(s) rows = Grid(s).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToArray())
        Assert.Equal({"GalmelioAlunos=3", "GalmelioLog=0"}, rows)
        Assert.Equal(14, New Backup.Manager().GetScheduleBDsToBackup().Hour)
    End Sub

    <Fact>
    Public Sub BackupsRunBeforeAnInstallWithSaCredentialsAndAtTheScheduledHour()
        Reset()
        SaveConfig()
        Dim manager As New Backup.Manager
        manager.SetSACredencials("sa", "x")
        ' GalmelioLog is scheduled for the current hour with a one-day interval, which the log
        ' check below expects the single Work call to act on.
        manager.SetScheduleBdsToBackup(New DTO.SCHEDULE.Backup With {.Hour = Now.Hour, .BDs = New List(Of DTO.SCHEDULE.ItemBD) From {New DTO.SCHEDULE.ItemBD With {.BDName = "GalmelioLog", .DaysInterval = 1}}})
        Assert.False(New Services.Update().Start(GalmelioMais.Core.Shared.AppItem.GalmelioAlunos, Path.Combine(Root, "build", "site", "GalmelioAlunos", "GalmelioAlunos.zip")))
        Assert.Equal("1.0.0.0", FileVersionInfo.GetVersionInfo(Path.Combine(StandInApp, "bin", "GalmelioAlunos.dll")).FileVersion)
        ' Call is needed to run a method on a New expression as a statement.
        Call New Services.TimerTick().Work(False)
        Dim log = File.ReadAllText(Path.Combine(AppDir, "log.txt"))
        Assert.Contains("Atualizar GalmelioAlunos", log)
        Assert.Contains("Cópia de segurança de GalmelioLog", log)
    End Sub

End Class
