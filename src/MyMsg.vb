''' <summary>
''' Static wrappers over MessageBox: W overloads show an OK box and YN overloads a Yes/No question.
''' Each fills in a default title, icon or callback and funnels into one full overload, which runs
''' the matching callback only when that button was chosen and the callback is not Nothing.
''' </summary>
Public Class MyMsg

    Public Shared Sub W(body As String)
        W(body, "AVISO")
    End Sub

    Public Shared Sub W(body As String, ok As Action)
        W(body, "AVISO", MessageBoxIcon.Information, ok)
    End Sub

    ''' <summary>
    ''' The exception only selects this overload and is not shown; the box gets the error title and
    ''' icon with no callback.
    ''' </summary>
    Public Shared Sub W(body As String, ex As Exception)
        W(body, "ERRO", MessageBoxIcon.Error, Nothing)
    End Sub

    Public Shared Sub W(ex As Exception)
        ' Embeds the exception message in a fixed retry text, then goes through the error overload
        ' above.
        W($"Foi retornado o seguinte erro: '{ex.Message}'.{vbNewLine}Por favor tente mais tarde.{vbNewLine}{vbNewLine}Caso o erro continue, selecione Ajuda->Erros->Reportar.", ex)
    End Sub

    Public Shared Sub W(body As String, subject As String)
        W(body, subject, MessageBoxIcon.Information, Nothing)
    End Sub

    Public Shared Sub W(body As String, icon As MessageBoxIcon)
        W(body, "AVISO", icon, Nothing)
    End Sub

    Public Shared Sub W(body As String, subject As String, icon As MessageBoxIcon, ok As Action)
        Dim result = MessageBox.Show(body, subject, MessageBoxButtons.OK, icon)
        If result = DialogResult.OK AndAlso ok IsNot Nothing Then
            ok()
        End If
    End Sub
    ''' <summary>
    ''' Shortcut with the default title and no callback for No.
    ''' </summary>
    Public Shared Sub YN(body As String, yes As Action)
        YN(body, "AVISO", yes)
    End Sub
    Public Shared Sub YN(body As String, subject As String, yes As Action)
        YN(body, subject, yes, Nothing)
    End Sub

    Public Shared Sub YN(body As String, subject As String, yes As Action, no As Action)
        Dim result = MessageBox.Show(body, subject, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes AndAlso yes IsNot Nothing Then yes.Invoke()
        If result = DialogResult.No AndAlso no IsNot Nothing Then no.Invoke()
    End Sub

    ''' <summary>
    ''' Shortcuts with no callback for No; the parameter goes only to the Yes callback.
    ''' </summary>
    Public Shared Sub YN(body As String, yes As Action(Of Object), yesparam As Object)
        YN(body, "AVISO", yes, yesparam, Nothing, Nothing)
    End Sub

    Public Shared Sub YN(body As String, subject As String, yes As Action(Of Object), yesparam As Object)
        YN(body, subject, yes, yesparam, Nothing, Nothing)
    End Sub

    Public Shared Sub YN(body As String, yes As Action(Of Object), yesparam As Object, no As Action(Of Object), noparam As Object)
        YN(body, "AVISO", yes, yesparam, no, noparam)
    End Sub

    ''' <summary>
    ''' Each parameter object is handed, as given, to the callback for its own button.
    ''' </summary>
    Public Shared Sub YN(body As String, subject As String, yes As Action(Of Object), yesparam As Object, no As Action(Of Object), noparam As Object)
        Dim result = MessageBox.Show(body, subject, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes AndAlso yes IsNot Nothing Then yes.Invoke(yesparam)
        If result = DialogResult.No AndAlso no IsNot Nothing Then no.Invoke(noparam)
    End Sub
End Class
