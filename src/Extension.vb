Imports GalmelioMais.Core.Shared

Public Class MyResources
    ''' <summary>
    ''' Compares the value in order against each listed AppItem and returns the matching bitmap from
    ''' the project resources. ConsultaAlunos and ConsultaAlunos_v2 map to different images.
    ''' </summary>
    Public Shared Function GetAppImage(app As AppItem) As Bitmap
        If app = AppItem.GalmelioProfissional Then
            Return My.Resources.splash_profissional
        ElseIf app = AppItem.GalmelioAlunos Then
            Return My.Resources.splash_alunos
        ElseIf app = AppItem.ConsultaAlunos Then
            Return My.Resources.ConsultaAlunos
        ElseIf app = AppItem.GalmelioPessoal Then
            Return My.Resources.splash_pessoal
        ElseIf app = AppItem.GalmelioPessoal_RH Then
            Return My.Resources.splash_pessoalrh
        ElseIf app = AppItem.CadernetaAluno Then
            Return My.Resources.CadernetaAluno
        ElseIf app = AppItem.GalmelioASE Then
            Return My.Resources.splash_ase
        ElseIf app = AppItem.GalmelioEFA Then
            Return My.Resources.splash_efa
        ElseIf app = AppItem.GalmelioFModulares Then
            Return My.Resources.InovarFModulares
        ElseIf app = AppItem.GalmelioFSE Then
            Return My.Resources.splash_fse
        ElseIf app = AppItem.GalmelioCIBE Then
            Return My.Resources.InovarCIBE
        ElseIf app = AppItem.GalmelioContabilidade Then
            Return My.Resources.splash_contabilidade
        ElseIf app = AppItem.GalmelioRecorrente Then
            Return My.Resources.splash_recorrente
        ElseIf app = AppItem.GalmelioProfij Then
            Return My.Resources.InovarProfij
        ElseIf app = AppItem.GalmelioCorreio Then
            Return My.Resources.splash_correio
        ElseIf app = AppItem.GalmelioInventario Then
            Return My.Resources.splash_inventario
        ElseIf app = AppItem.ConsultaAlunos_v2 Then
            Return My.Resources.splash_consulta
        ElseIf app = AppItem.GalmelioPAA Then
            Return My.Resources.splash_paa
        End If
        ' Any AppItem value not listed above ends here, so callers get Nothing and must handle a
        ' missing image.
        Return Nothing
    End Function
End Class

Public Module Extension
    ''' <summary>
    ''' Ex: Me.NotifyIcon1.ShowBallon("msg", 5)
    ''' </summary>
    ''' <param name="ntf"></param>
    ''' <param name="txt"></param>
    ''' <param name="timeOut"></param>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub ShowBallon(ntf As NotifyIcon, txt As String, timeOut As Integer)
        ' The text is set before the call so the balloon shows the new message.
        ntf.BalloonTipText = txt
        ' timeOut is given in seconds and ShowBalloonTip takes milliseconds, so the example value
        ' 5 becomes 5000.
        ntf.ShowBalloonTip(timeOut * 1000)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DisposeChildren(cntr As Control)
        ' An exception from any child's Dispose is swallowed and ends the loop at that point, so
        ' the children after it stay undisposed.
        Try
            ' A copy, as each disposed child leaves cntr.Controls.
            For Each ctl As Control In cntr.Controls.Cast(Of Control)().ToList()
                ' Recursion goes depth-first, so each subtree is emptied before its own root
                ' control is disposed.
                If ctl.HasChildren Then
                    ctl.DisposeChildren()
                End If
                ctl.Dispose()
                ctl = Nothing
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module
