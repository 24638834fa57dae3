Imports GalmelioMais.Core.Extensions

''' <summary>
''' One application's installation folder, as InstallData shows it: two a row in its 225-pixel rows.
''' </summary>
Public Class CaminhoAplicacao
    Inherits UserControl

    Private ReadOnly gbApp As New GroupBox With {.Dock = DockStyle.Fill}
    Private ReadOnly txtPath As New TextBox With {.Location = New Point(10, 30), .Width = 240}
    Private WithEvents btnPath As New Button With {.Location = New Point(255, 28), .Size = New Size(40, 24), .Text = "..."}
    Private ReadOnly lblAviso As New Label With {.Location = New Point(10, 60), .Size = New Size(285, 40), .ForeColor = Color.Red}
    Private ReadOnly FolderBrowserDialog1 As New FolderBrowserDialog
    Private _app As GalmelioMais.Core.Shared.AppItem
    Private _loadedPath As String = ""

    Public Sub New()
        Size = New Size(305, 219)
        gbApp.Controls.AddRange({txtPath, btnPath, lblAviso})
        Controls.Add(gbApp)
    End Sub

    Public Property App As GalmelioMais.Core.Shared.AppItem
        Get
            Return _app
        End Get
        Set(value As GalmelioMais.Core.Shared.AppItem)
            _app = value
            gbApp.Text = value.GetDescription()
        End Set
    End Property

    ''' <summary>Setting it records the loaded path, which IsDirty compares with.</summary>
    Public Property Path As String
        Get
            Return txtPath.Text.Trim()
        End Get
        Set(value As String)
            txtPath.Text = value
            _loadedPath = value
        End Set
    End Property

    ''' <summary>True when the path was changed since it was set.</summary>
    Public ReadOnly Property IsDirty As Boolean
        Get
            Return Path <> _loadedPath.Trim()
        End Get
    End Property

    ''' <summary>A blank path or an existing folder; otherwise the warning shows under the box.</summary>
    Public Function IsValid() As Boolean
        Dim ok = Path = "" OrElse IO.Directory.Exists(Path)
        lblAviso.Text = If(ok, "", "A pasta indicada não existe.")
        Return ok
    End Function

    Private Sub btnPath_Click(sender As Object, e As EventArgs) Handles btnPath.Click
        FolderBrowserDialog1.Description = "Indique a pasta de instalação de " & gbApp.Text & "."
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then txtPath.Text = FolderBrowserDialog1.SelectedPath
    End Sub

End Class
