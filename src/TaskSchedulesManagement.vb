' Shows each installed task in a grid with its stored schedule, runs a chosen task on demand, and
' edits a list of task URLs in a text box. Each grid row keeps its task Type in Tag, which links
' the grid to on-demand runs and to saving. Saving writes the schedules first, then the URLs, and
' closes the window only after both succeed.
Imports GalmelioMais.Core
Imports GalmelioMais.Core.Extensions

Public Class TaskSchedulesManagement

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Carrega na grelha todas as tarefas instaladas.
        Dim dictOptions = New Services.TaskSchedulesFileDictionary().LoadDictionary()
        ' Each tuple pairs an application with a task type. A temporary instance is created only
        ' to read Application and TaskName, and a row is added only when Application matches the
        ' paired one.
        For Each tp In Services.TaskUtilities.LoadInstalledTasks()

            Dim myApp = tp.Item1
            Dim myType = tp.Item2

            Dim task = TryCast(Activator.CreateInstance(myType), GalmelioMais.Core.Shared.ITaskGalmelio)
            If task.Application = myApp Then

                ' Stored schedules are keyed by the type's full name, and a task with no stored
                ' entry starts at "1".
                Dim existingSchedule = If(dictOptions.ContainsKey(myType.FullName), dictOptions(myType.FullName), "1")
                dgvTasks.Rows.Add("Executar", "({0}) {1}".FormatWith(Enums.GetDescription(myApp), task.TaskName), existingSchedule)

                ' The newly added row is the last one, so its Tag can be set here.
                Dim newRow = dgvTasks.Rows(dgvTasks.Rows.Count - 1)
                newRow.Tag = myType ' Guarda a task associada a esta linha.

            End If

            task.TryDispose()
            task = Nothing

        Next

        LoadTarefasUrl()

    End Sub

#Region "CopiaSombra"

    Public Sub dgvTasks_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTasks.CellContentClick

        ' Header clicks give RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Return
        If Not dgvTasks.Columns(e.ColumnIndex) Is colExecuteTask Then
            Return
        End If

        Dim row = dgvTasks.Rows(e.RowIndex)
        Dim taskType As Type = TryCast(row.Tag, Type)
        ' A new instance is created for each click and disposed afterwards, so no task state
        ' carries over between runs.
        Dim task As [Shared].ITaskGalmelio = TryCast(Activator.CreateInstance(taskType), [Shared].ITaskGalmelio)

        If task Is Nothing Then Return

        Dim dicToRefresh As Dictionary(Of [Shared].BdItem, String) = Services.MSSQL.ConnectionString.GetToBdItem()
        Dim msg As String
        Try
            ' Connections must be set before Run.
            task.SetupDataConnections(dicToRefresh)
            task.Run()
            msg = "A tarefa '{0}' foi executada.".FormatWith(task.TaskName)
            MyMsg.W(msg)
        Catch ex As Exception
            ' Failures are reported with message and stack trace instead of being rethrown, so the
            ' form stays usable.
            msg = "Erro ao executar a tarefa '{0}'. {1}{2}{1}{3} ".FormatWith(task.TaskName, vbNewLine, ex.Message, ex.StackTrace)
            MyMsg.W(msg)
        End Try

        task.TryDispose()
        task = Nothing

    End Sub

#End Region

#Region "Tarefas de Urls"

    Private Sub LoadTarefasUrl()

        Dim urls = Services.TaskUrlsFile.Load()
        ' URLs are shown sorted, each followed by a new line and appended to the box's current
        ' text.
        urls.Sort()

        For Each u In urls
            txtUrls.Text += u + vbNewLine
        Next

    End Sub

    ''' <summary>
    ''' Grava as tarefas de ambos os separadores: Urls e copia-sombra
    ''' </summary>
    Private Sub btnGravar_Click(sender As System.Object, e As System.EventArgs) Handles btnGravar.Click
        ' Schedules are checked and saved first; if any is invalid, URLs are not saved and the
        ' form stays open.
        If Not GravarTarefasShadowCopy() Then Return
        GravarTarefasUrl()
        Close()
    End Sub

#End Region

#Region "Methods"

#Region "Production & Consumption"

    Private Function GravarTarefasShadowCopy() As Boolean

        Dim scheduleDictionary = New Dictionary(Of String, String)

        ' Valida e acumula o dicionário
        For Each xRow As DataGridViewRow In dgvTasks.Rows

            ' Finds the task in the row
            Dim taskType As Type = TryCast(xRow.Tag, Type)
            ' Rows without a task Type in Tag are skipped.
            If taskType Is Nothing Then Continue For
            Dim fullyQualifiedName As String = taskType.FullName

            ' A cleared cell holds Nothing or DBNull, which gives "", an invalid schedule.
            Dim schedule As String = Convert.ToString(xRow.Cells(colHoras.Name).Value)
            ' One invalid schedule stops the whole save and nothing is persisted, so the window
            ' stays open with the edits.
            If BadSchedule(schedule) Then
                MyMsg.W("Escalonamento inválido: {0}.".FormatWith(fullyQualifiedName))
                Return False
            End If

            ' Item assignment overwrites rather than throwing if two rows share a full name.
            scheduleDictionary.Item(fullyQualifiedName) = schedule

        Next

        Call New Services.TaskSchedulesFileDictionary().PersistDictionary(scheduleDictionary)
        Return True

    End Function

    Private Sub GravarTarefasUrl()

        ' Splitting on CR and LF with RemoveEmptyEntries drops blank lines, so "a" CRLF CRLF "b"
        ' gives {"a", "b"}.
        Dim splitText = txtUrls.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).ToList()
        Services.TaskUrlsFile.Persist(splitText)

    End Sub

    Private Function BadSchedule(ByVal schedule As String) As Boolean

        ' A schedule is a list of tokens split on ";". "1;5" passes when both tokens pass
        ' IsInteger, while "1;x" is rejected because of "x".
        Dim tokens = schedule.Split(";")
        For Each t In tokens
            If Not t.IsInteger() Then
                Return True
            End If
        Next

        Return False

    End Function

#End Region

#End Region

End Class
