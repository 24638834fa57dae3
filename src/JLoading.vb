''' <summary>
''' Progress window with a fixed maximum set at construction. Callers advance it by one, set an
''' absolute value, or add an amount. Each of these updates the text, the percentage and the bar,
''' then repaints at once through React. When the value equals the maximum, React restores the
''' cursor and disposes the window.
''' </summary>
Public Class JLoading

    Private _max As Integer
    Private _value As Integer

    Public Sub New(ByVal titulo As String, ByVal descricao As String, ByVal max As Integer)
        InitializeComponent()
        ' Lets pending messages run before the wait cursor and texts are set.
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        Me.Text = titulo
        lblDescricao.Text = descricao
        lblPorcento.Text = "0 %"
        _max = max
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = max
        ProgressBar1.Value = 0
        Update()
    End Sub

    Public Sub Incrementing(ByVal descricao As String, ByVal increment As Boolean)
        ' With increment False, only the description and percentage are refreshed.
        If increment Then _value += 1
        lblDescricao.Text = descricao
        lblPorcento.Text = DaPercentagem() & " %"
        If increment Then ProgressBar1.Value = _value
        React()
    End Sub

    Public Sub SetValue(ByVal descricao As String, ByVal value As Integer)
        _value = value
        lblDescricao.Text = descricao
        lblPorcento.Text = DaPercentagem() & " %"
        ProgressBar1.Value = _value
        React()
    End Sub

    Public Sub SetValueIncrementing(ByVal descricao As String, ByVal value As Integer)
        _value += value
        lblDescricao.Text = descricao
        lblPorcento.Text = DaPercentagem() & " %"
        ProgressBar1.Value = _value
        React()
    End Sub

    Private Sub React()
        ' Controls are repainted directly, because the caller's work may keep the message loop
        ' from running.
        lblDescricao.Update()
        lblPorcento.Update()
        ProgressBar1.Update()
        Update()
        ' The window is removed only when the value equals _max exactly.
        If _value <> _max Then Exit Sub
        Cursor = Cursors.Default
        Close()
        Dispose()
    End Sub

    Private Function DaPercentagem() As Integer
        ' Math.Round rounds halves to even, so 1 of 8 gives 12.5, shown as 12.
        Return CInt(Math.Round(_value / _max * 100, 0))
    End Function

    Private Sub JLoading_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close request is cancelled, including the Close call in React, so the window goes
        ' away only through the Dispose call there.
        e.Cancel = True
    End Sub

End Class
