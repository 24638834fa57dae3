Imports GalmelioMais.Core.Shared

''' <summary>The main window's home panel: one DetalhesAplicacao for each saved application path.</summary>
Public Class MenuInicio
    Inherits UserControl

    ''' <summary>
    ''' Panels run top-down with no wrapping, so they form one column and the list scrolls
    ''' vertically.
    ''' </summary>
    Private ReadOnly pnlApps As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False}
    Private WithEvents btnAtualizarTodas As New Button With {.Dock = DockStyle.Bottom, .Height = 30, .Text = "Atualizar todas", .Visible = False}

    Public Sub New()
        Controls.Add(pnlApps)
        Controls.Add(btnAtualizarTodas)
    End Sub

    ''' <summary>
    ''' Each saved path gets its own panel. The panel joins the list before PopulateForm fills it.
    ''' The button shows only if at least one panel reports a new version.
    ''' </summary>
    Private Sub MenuInicio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each saved In New Services.MyXML.Config.Pathes().LoadAsList()
            Dim detalhes As New DetalhesAplicacao
            pnlApps.Controls.Add(detalhes)
            detalhes.PopulateForm(saved.App, saved.AppPath)
        Next
        btnAtualizarTodas.Visible = Panels().Any(Function(x) x.HasNewVersion)
    End Sub

    ''' <summary>
    ''' Panels are read anew from the list on each call, so every HasNewVersion check sees their
    ''' current state.
    ''' </summary>
    Private Function Panels() As List(Of DetalhesAplicacao)
        Return pnlApps.Controls.OfType(Of DetalhesAplicacao)().ToList()
    End Function

    ''' <summary>Updates every application that has a new version, then tells the update server once.</summary>
    Private Sub btnAtualizarTodas_Click(sender As Object, e As EventArgs) Handles btnAtualizarTodas.Click
        ' Only apps whose Transfere returned True are collected. If none did, the update server is
        ' not told, no message shows and the button stays as it was.
        Dim updated As New List(Of AppItem)
        For Each detalhes In Panels().Where(Function(x) x.HasNewVersion)
            If detalhes.Transfere() Then updated.Add(detalhes.GetApp())
        Next
        If updated.Count = 0 Then Return
        Call New Services.WarningUs().UpdatedApps(updated.ToArray())
        MyMsg.W("Atualização concluída", "Inovar Atualizador")
        ' The check runs again after the updates, so the button hides once no panel still reports
        ' a new version.
        btnAtualizarTodas.Visible = Panels().Any(Function(x) x.HasNewVersion)
    End Sub

End Class
