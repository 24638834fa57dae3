Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Install
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Install))
        Me.fpnl = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblBemVindo = New System.Windows.Forms.Label()
        Me.lblDados = New System.Windows.Forms.Label()
        Me.lblInstalacao = New System.Windows.Forms.Label()
        Me.lblConcluido = New System.Windows.Forms.Label()
        Me.pnl = New System.Windows.Forms.Panel()
        Me.BemVindo1 = New BemVindo()
        Me.fpnl.SuspendLayout()
        Me.pnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'fpnl
        '
        Me.fpnl.Controls.Add(Me.lblBemVindo)
        Me.fpnl.Controls.Add(Me.lblDados)
        Me.fpnl.Controls.Add(Me.lblInstalacao)
        Me.fpnl.Controls.Add(Me.lblConcluido)
        Me.fpnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.fpnl.Location = New System.Drawing.Point(0, 0)
        Me.fpnl.Name = "fpnl"
        Me.fpnl.Size = New System.Drawing.Size(664, 38)
        Me.fpnl.TabIndex = 0
        '
        'lblBemVindo
        '
        Me.lblBemVindo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBemVindo.Location = New System.Drawing.Point(0, 0)
        Me.lblBemVindo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBemVindo.Name = "lblBemVindo"
        Me.lblBemVindo.Size = New System.Drawing.Size(100, 35)
        Me.lblBemVindo.TabIndex = 0
        Me.lblBemVindo.Text = "Bem-Vindo"
        Me.lblBemVindo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDados
        '
        Me.lblDados.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDados.Enabled = False
        Me.lblDados.Location = New System.Drawing.Point(103, 0)
        Me.lblDados.Name = "lblDados"
        Me.lblDados.Size = New System.Drawing.Size(100, 35)
        Me.lblDados.TabIndex = 4
        Me.lblDados.Text = "Dados"
        Me.lblDados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInstalacao
        '
        Me.lblInstalacao.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstalacao.Enabled = False
        Me.lblInstalacao.Location = New System.Drawing.Point(209, 0)
        Me.lblInstalacao.Name = "lblInstalacao"
        Me.lblInstalacao.Size = New System.Drawing.Size(100, 35)
        Me.lblInstalacao.TabIndex = 2
        Me.lblInstalacao.Text = "Instalação"
        Me.lblInstalacao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblConcluido
        '
        Me.lblConcluido.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConcluido.Enabled = False
        Me.lblConcluido.Location = New System.Drawing.Point(315, 0)
        Me.lblConcluido.Name = "lblConcluido"
        Me.lblConcluido.Size = New System.Drawing.Size(100, 35)
        Me.lblConcluido.TabIndex = 3
        Me.lblConcluido.Text = "Concluido"
        Me.lblConcluido.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl
        '
        Me.pnl.Controls.Add(Me.BemVindo1)
        Me.pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl.Location = New System.Drawing.Point(0, 38)
        Me.pnl.Name = "pnl"
        Me.pnl.Size = New System.Drawing.Size(664, 406)
        Me.pnl.TabIndex = 1
        '
        'BemVindo1
        '
        Me.BemVindo1.BackgroundImage = CType(resources.GetObject("BemVindo1.BackgroundImage"), System.Drawing.Image)
        Me.BemVindo1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BemVindo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BemVindo1.Location = New System.Drawing.Point(0, 0)
        Me.BemVindo1.Name = "BemVindo1"
        Me.BemVindo1.Size = New System.Drawing.Size(664, 406)
        Me.BemVindo1.TabIndex = 0
        '
        'Install
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 444)
        Me.Controls.Add(Me.pnl)
        Me.Controls.Add(Me.fpnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Global.My.Resources.Resources.favicon
        Me.MaximizeBox = False
        Me.Name = "Install"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração da primeira utilização - Inovar Atualizador"
        Me.fpnl.ResumeLayout(False)
        Me.pnl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fpnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblBemVindo As System.Windows.Forms.Label
    Friend WithEvents lblInstalacao As System.Windows.Forms.Label
    Friend WithEvents lblConcluido As System.Windows.Forms.Label
    Friend WithEvents pnl As System.Windows.Forms.Panel
    Friend WithEvents lblDados As System.Windows.Forms.Label
    Friend WithEvents BemVindo1 As BemVindo
End Class
