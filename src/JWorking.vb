''' <summary>
''' Status dialog showing the given text; its close button appears only after LetUserToCloseMe, and
''' CloseMe closes and disposes it, swallowing errors.
''' </summary>
Public Class JWorking

    Public Sub New(ByVal estado As String)
        InitializeComponent()
        lblEstado.Text = estado
    End Sub

    Public Sub CloseMe()
        Try
            Me.Close()
            Me.Dispose()
        Catch
        End Try
    End Sub

    Public Sub LetUserToCloseMe()
        btnClose.Visible = True
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        CloseMe()
    End Sub
End Class
