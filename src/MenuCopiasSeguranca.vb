' Edits SQL Server backup settings through a view model built over a backup Manager: the local
' backup path, network share credentials, SA credentials and a per-database schedule. On load,
' each section is filled from the view model, and its save button writes back through the matching
' Set method. Credential saves test access first when a user or password is typed, and persist
' nothing if the test fails. A successful SA check also re-reads the local backup path.
Imports GalmelioMais.Core
Imports GalmelioMais.Core.Extensions

Public Class MenuCopiasSeguranca
    Private VM As MenuCopiasSegurancaVM
    Private Sub MenuCopiasSeguranca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' VM must exist before the Fill calls, since each of them reads from it.
        VM = New MenuCopiasSegurancaVM(New Services.MSSQL.Backup.Manager)
        FillLocalPath()
        FillNetworkPath()
        FillSACredencials()
        FillSchedule()
    End Sub

#Region "Local Backup Path"
    'BAK = Backup path
    Private Sub FillLocalPath()
        Dim LocalBackupPath = VM.GetBackupPath()
        ' An empty path shows the SA section title inside angle brackets as a placeholder instead
        ' of a blank box.
        If LocalBackupPath = "" Then
            Me.txtPathBAK.Text = "<{0}>".FormatWith(Me.lblTitleSA.Text)
        Else
            Me.txtPathBAK.Text = LocalBackupPath
        End If
    End Sub
#End Region

#Region "UNC Path Credentials"
    Private Sub FillNetworkPath()
        Dim data = VM.GetNetworkData()
        Me.txtDominioBAK.Text = data.Domain
        Me.txtUserBAK.Text = data.User
        Me.txtPassBAK.Text = data.Pass
    End Sub

    Private Sub btnSaveBAK_Click(sender As Object, e As EventArgs) Handles btnSaveBAK.Click
        Me.Cursor = Cursors.WaitCursor
        Me.btnSaveBAK.Enabled = False
        Dim ok As Boolean = True
        ' The test runs only when the user or password has non-whitespace text; the domain alone
        ' never triggers it. Blank credentials are saved untested.
        If Me.txtUserBAK.Text.Trim <> "" OrElse Me.txtPassBAK.Text.Trim <> "" Then
            ok = CanAccessToUNC()
        End If
        If ok Then
            VM.SetNetworkData(Me.txtDominioBAK.Text, Me.txtUserBAK.Text, Me.txtPassBAK.Text)
        Else
            ' Appends the view model's Exception text to explain why the check failed.
            MyMsg.W("Só são permitidas credênciais válidas." & vbCrLf & VM.Exception)
        End If
        Me.btnSaveBAK.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnTestBAK_Click(sender As Object, e As EventArgs) Handles btnTestBAK.Click
        Me.Cursor = Cursors.WaitCursor
        Me.btnTestBAK.Enabled = False
        If CanAccessToUNC() Then MyMsg.W("Credênciais válidas.") Else MyMsg.W(VM.Exception)
        Me.btnTestBAK.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Function CanAccessToUNC() As Boolean
        Return VM.CanAccessTo(Me.txtDominioBAK.Text, Me.txtUserBAK.Text, Me.txtPassBAK.Text)
    End Function

#End Region

#Region "SA Credentials"
    Private Sub FillSACredencials()
        Dim data = VM.GetSACredencials
        Me.txtUserSA.Text = data.User
        Me.txtPassSA.Text = data.Pass
    End Sub

    Private Function CanAccessTOSA() As Boolean
        ' After a successful check, FillLocalPath runs again so the path box shows what the view
        ' model now returns.
        If VM.GetIfSACredencialsAreOK(Me.txtUserSA.Text, Me.txtPassSA.Text) Then
            FillLocalPath()
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub btnTestSA_Click(sender As Object, e As EventArgs) Handles btnTestSA.Click
        Me.Cursor = Cursors.WaitCursor
        Me.btnTestSA.Enabled = False
        If CanAccessTOSA() Then MyMsg.W("Credênciais válidas.") Else MyMsg.W("Credênciais inválidas.")
        Me.btnTestSA.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnSaveSA_Click(sender As Object, e As EventArgs) Handles btnSaveSA.Click
        Me.Cursor = Cursors.WaitCursor
        Me.btnSaveSA.Enabled = False
        Dim ok As Boolean = True
        ' Same rule as the network save: blank user and password skip the test and are saved as
        ' they are.
        If Me.txtUserSA.Text.Trim <> "" OrElse Me.txtPassSA.Text.Trim <> "" Then
            ok = CanAccessTOSA()
        End If
        If ok Then
            VM.SetSACredencials(Me.txtUserSA.Text, Me.txtPassSA.Text)
        Else
            MyMsg.W("Só são permitidas credênciais válidas.")
        End If
        Me.btnSaveSA.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Schedule"
    Private Sub FillSchedule()
        Me.btnSaveSchedule.Enabled = True
        Dim schedule = VM.GetScheduleBDsToBackup
        FillScheduleDG(schedule.BDs)
        FillScheduleHours()
        ' Must follow FillScheduleHours, because that sets a default of 3 which the stored hour
        ' then overrides.
        Me.cmbHorasSchedule.SelectedValue = schedule.Hour
    End Sub

    Private Sub FillScheduleDG(items As IEnumerable(Of Services.MSSQL.DTO.SCHEDULE.ItemBD))
        Me.DGSchedule.Rows.Clear()
        Me.DGSchedule.Update()
        Dim r As Integer
        ' Names that are blank after trimming are skipped. Each row's Tag keeps its DTO so the
        ' save handler can update it.
        For Each bd In items.Where(Function(x) x.BDName.Trim <> "")
            r = Me.DGSchedule.Rows.Add(bd.BDName, bd.DaysInterval)
            Me.DGSchedule.Rows(r).Tag = bd
        Next
    End Sub

    Private Sub FillScheduleHours()
        Dim S As New Services.Service
        Dim tableHours = S.PreencheHoras()
        ' Removes the first row with a negative pk. First throws if no such row exists, so the
        ' table must contain one. AcceptChanges commits the removal before binding.
        Dim rows = tableHours.Select("pk < 0")
        tableHours.Rows.Remove(rows.First)
        tableHours.AcceptChanges()
        Me.cmbHorasSchedule.DataSource = tableHours
        Me.cmbHorasSchedule.DisplayMember = "value"
        Me.cmbHorasSchedule.ValueMember = "pk"
        Me.cmbHorasSchedule.SelectedValue = 3
    End Sub


    Private Sub btnSaveSchedule_Click(sender As Object, e As EventArgs) Handles btnSaveSchedule.Click
        Me.btnSaveSchedule.Enabled = False
        Dim Data As New List(Of Services.MSSQL.DTO.SCHEDULE.ItemBD)

        For Each DGRw As DataGridViewRow In Me.DGSchedule.Rows
            ' Reuses the DTO stored in Tag and changes its DaysInterval in place.
            Dim item As Services.MSSQL.DTO.SCHEDULE.ItemBD = DGRw.Tag
            Dim DaysInterval As Integer = 0
            Dim Value = DGRw.Cells(Me.dgtDias.Index).Value
            ' A non-numeric or empty cell becomes 0, so "7" gives 7 and "abc" gives 0.
            If IsNumeric(Value) Then
                DaysInterval = CInt(Value)
            End If

            item.DaysInterval = DaysInterval

            Data.Add(item)
        Next


        ' SelectedValue is the pk of the chosen hour row, not its displayed text.
        VM.SetScheduleBdsToBackup(New Services.MSSQL.DTO.SCHEDULE.Backup With {.Hour = Me.cmbHorasSchedule.SelectedValue, .BDs = Data})
        Me.btnSaveSchedule.Enabled = True
    End Sub


#End Region


End Class
