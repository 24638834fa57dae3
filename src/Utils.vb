''' <summary>
''' Keeps one shared progress window and one shared status dialog for the whole application. Loading
''' replaces any open progress window, and the other Loading calls do nothing while none is open.
''' Working_Show shows the status dialog modally on its own thread; a one-second timer offers a
''' manual close after a minute and closes it once Working_SetItDone is called. Also turns dotted
''' version texts into comparable numbers.
''' </summary>
Public Class Utils

    Private Shared jLoading As JLoading
    Private Shared jWorking As JWorking
    Private Shared workingDone As Boolean
    Private Shared startTime As DateTime
    Private Shared timer As New Timer

    Public Shared Sub Loading(titulo As String, descricao As String, max As Integer)
        If jLoading IsNot Nothing Then
            jLoading.Close()
            jLoading.Dispose()
        End If
        jLoading = New JLoading(titulo, descricao, max)
        jLoading.Show()
    End Sub

    Public Shared Sub Loading(descricao As String, increment As Boolean)
        If jLoading Is Nothing Then Return
        jLoading.Incrementing(descricao, increment)
    End Sub

    Public Shared Sub Loading_SetValue(descricao As String, value As Integer)
        If jLoading Is Nothing Then Return
        jLoading.SetValue(descricao, value)
    End Sub

    Public Shared Sub Loading_IncrementManual(descricao As String, sum_value As Integer)
        If jLoading Is Nothing Then Return
        jLoading.SetValueIncrementing(descricao, sum_value)
    End Sub

    Public Shared Sub Loading_Close()
        If jLoading Is Nothing Then Return
        jLoading.Close()
        jLoading.Dispose()
        jLoading = Nothing
    End Sub

    Public Shared Sub Working_Show(estado As String)
        ' Only one status dialog at a time: an earlier one is closed first.
        If jWorking IsNot Nothing Then Working_Close(Nothing, Nothing)
        workingDone = False
        startTime = Now

        ' The dialog runs on its own thread, so ShowDialog does not block the caller.
        Dim tWorking As New System.Threading.Thread(New System.Threading.ParameterizedThreadStart(AddressOf Working_Start))
        tWorking.Start(estado)
        ' Returns once the worker has tracked its dialog (or ended), so that a later call closes it.
        System.Threading.SpinWait.SpinUntil(Function() System.Threading.Volatile.Read(jWorking) IsNot Nothing OrElse Not tWorking.IsAlive)

    End Sub

    Public Shared Sub Working_SetItDone()
        workingDone = True
    End Sub

    Private Shared Sub Working_Start(args As Object)
        timer.Interval = 1000
        ' The shared timer keeps a single handler across calls.
        RemoveHandler timer.Tick, AddressOf Working_CheckIfDone
        AddHandler timer.Tick, AddressOf Working_CheckIfDone
        timer.Enabled = True
        ' jWorking is set before ShowDialog, which is the moment Working_Show waits for.
        jWorking = New JWorking(args.ToString)
        AddHandler jWorking.FormClosed, AddressOf Working_Close
        ' Without an interactive session the dialog is created but never shown, and the thread
        ' ends.
        If Environment.UserInteractive Then
            jWorking.ShowDialog()
        End If
    End Sub


    Private Shared Sub Working_CheckIfDone(sender As Object, e As EventArgs)
        ' After more than a minute the user is offered the close button; the dialog itself stays
        ' until done.
        If DateDiff(DateInterval.Minute, startTime, Now) > 1 Then
            jWorking.LetUserToCloseMe()
        End If

        If workingDone = False Then Return
        Working_Close(Nothing, Nothing)
    End Sub

    Private Shared Sub Working_Close(sender As Object, e As EventArgs)
        ' Reached from both the timer and the dialog's FormClosed; clearing jWorking makes any
        ' later call return early after stopping the timer.
        timer.Enabled = False
        workingDone = False
        If jWorking Is Nothing Then Return
        jWorking.CloseMe()
        jWorking = Nothing
    End Sub

    Public Shared Function GetPartVersion(version As Integer) As String
        ' For example, 7 gives "007"; values above 999 keep all their digits.
        Return version.ToString.PadLeft(3, "0"c)
    End Function

    ''' <summary>
    ''' A dotted version as one number: each part padded to three digits, so "1.2.3" gives 1002003.
    ''' A blank text gives 0.
    ''' </summary>
    Public Shared Function GetVersion(version As String) As Long
        If String.IsNullOrWhiteSpace(version) Then Return 0
        ' Each part must parse as an integer or CInt throws; "10.0.1" gives "010000001", that is
        ' 10000001.
        Return CLng(String.Join("", version.Trim.Split("."c).Select(Function(part) GetPartVersion(CInt(part)))))
    End Function
End Class
