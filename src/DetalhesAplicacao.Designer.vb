Imports Microsoft.VisualBasic.CompilerServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DetalhesAplicacao
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Label3 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Me.lblLincenca = New System.Windows.Forms.Label()
        Me.btnLincenca = New System.Windows.Forms.Button()
        Me.btnTransferir = New System.Windows.Forms.Button()
        Me.lblVersao = New System.Windows.Forms.Label()
        Me.pbApp = New System.Windows.Forms.PictureBox()
        Me.lblVersaoBD = New System.Windows.Forms.Label()
        Me.lblVersaoOnLine = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.btnForceLic = New System.Windows.Forms.Button()
        Me.gbNomeApp = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbLoading = New System.Windows.Forms.PictureBox()
        Label3 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        CType(Me.pbApp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNomeApp.SuspendLayout()
        CType(Me.pbLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Label3.Location = New System.Drawing.Point(10, 116)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(94, 28)
        Label3.TabIndex = 2
        Label3.Text = "Licença"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(10, 16)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(94, 25)
        Label1.TabIndex = 0
        Label1.Text = "Versão App."
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Label2.Location = New System.Drawing.Point(10, 66)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(94, 25)
        Label2.TabIndex = 1
        Label2.Text = "Versão Disponivel"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Label5.Location = New System.Drawing.Point(10, 41)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(94, 25)
        Label5.TabIndex = 9
        Label5.Text = "Versão B.D."
        Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Label4.Location = New System.Drawing.Point(10, 91)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(94, 25)
        Label4.TabIndex = 3
        Label4.Text = "Caminho"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLincenca
        '
        Me.lblLincenca.Location = New System.Drawing.Point(110, 116)
        Me.lblLincenca.Margin = New System.Windows.Forms.Padding(0)
        Me.lblLincenca.Name = "lblLincenca"
        Me.lblLincenca.Size = New System.Drawing.Size(286, 28)
        Me.lblLincenca.TabIndex = 0
        Me.lblLincenca.Text = "Estado desconhecido"
        Me.lblLincenca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLincenca
        '
        Me.btnLincenca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLincenca.Location = New System.Drawing.Point(401, 91)
        Me.btnLincenca.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLincenca.Name = "btnLincenca"
        Me.btnLincenca.Size = New System.Drawing.Size(40, 25)
        Me.btnLincenca.TabIndex = 7
        Me.btnLincenca.Text = "P.Lic."
        Me.ToolTip1.SetToolTip(Me.btnLincenca, "Pedido de Licenciamento")
        Me.btnLincenca.UseVisualStyleBackColor = True
        Me.btnLincenca.Visible = False
        '
        'btnTransferir
        '
        Me.btnTransferir.Location = New System.Drawing.Point(401, 66)
        Me.btnTransferir.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTransferir.Name = "btnTransferir"
        Me.btnTransferir.Size = New System.Drawing.Size(40, 25)
        Me.btnTransferir.TabIndex = 6
        Me.btnTransferir.Text = "T"
        Me.ToolTip1.SetToolTip(Me.btnTransferir, "Transferir")
        Me.btnTransferir.UseVisualStyleBackColor = True
        Me.btnTransferir.Visible = False
        '
        'lblVersao
        '
        Me.lblVersao.Location = New System.Drawing.Point(110, 16)
        Me.lblVersao.Name = "lblVersao"
        Me.lblVersao.Size = New System.Drawing.Size(286, 25)
        Me.lblVersao.TabIndex = 4
        Me.lblVersao.Text = "n\a (n\a)"
        Me.lblVersao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbApp
        '
        Me.pbApp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbApp.Location = New System.Drawing.Point(447, 18)
        Me.pbApp.Name = "pbApp"
        Me.pbApp.Size = New System.Drawing.Size(150, 115)
        Me.pbApp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbApp.TabIndex = 8
        Me.pbApp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbApp, "Clique para ver o histórico das versões")
        '
        'lblVersaoBD
        '
        Me.lblVersaoBD.Location = New System.Drawing.Point(110, 41)
        Me.lblVersaoBD.Name = "lblVersaoBD"
        Me.lblVersaoBD.Size = New System.Drawing.Size(286, 25)
        Me.lblVersaoBD.TabIndex = 10
        Me.lblVersaoBD.Text = "n\a (n\a)"
        Me.lblVersaoBD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersaoOnLine
        '
        Me.lblVersaoOnLine.Location = New System.Drawing.Point(110, 66)
        Me.lblVersaoOnLine.Name = "lblVersaoOnLine"
        Me.lblVersaoOnLine.Size = New System.Drawing.Size(286, 25)
        Me.lblVersaoOnLine.TabIndex = 5
        Me.lblVersaoOnLine.Text = "n\a (n\a)"
        Me.lblVersaoOnLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPath
        '
        Me.txtPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPath.Location = New System.Drawing.Point(113, 94)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(283, 20)
        Me.txtPath.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPath, "Abrir localização")
        '
        'btnForceLic
        '
        Me.btnForceLic.Location = New System.Drawing.Point(401, 118)
        Me.btnForceLic.Margin = New System.Windows.Forms.Padding(0)
        Me.btnForceLic.Name = "btnForceLic"
        Me.btnForceLic.Size = New System.Drawing.Size(40, 25)
        Me.btnForceLic.TabIndex = 11
        Me.btnForceLic.Text = "Lic."
        Me.ToolTip1.SetToolTip(Me.btnForceLic, "Verificar novamente o estado da licença")
        Me.btnForceLic.UseVisualStyleBackColor = True
        '
        'gbNomeApp
        '
        Me.gbNomeApp.Controls.Add(Me.pbLoading)
        Me.gbNomeApp.Controls.Add(Me.btnForceLic)
        Me.gbNomeApp.Controls.Add(Me.pbApp)
        Me.gbNomeApp.Controls.Add(Label1)
        Me.gbNomeApp.Controls.Add(Me.lblLincenca)
        Me.gbNomeApp.Controls.Add(Me.lblVersao)
        Me.gbNomeApp.Controls.Add(Label5)
        Me.gbNomeApp.Controls.Add(Label3)
        Me.gbNomeApp.Controls.Add(Me.lblVersaoBD)
        Me.gbNomeApp.Controls.Add(Label2)
        Me.gbNomeApp.Controls.Add(Me.btnLincenca)
        Me.gbNomeApp.Controls.Add(Me.lblVersaoOnLine)
        Me.gbNomeApp.Controls.Add(Me.txtPath)
        Me.gbNomeApp.Controls.Add(Me.btnTransferir)
        Me.gbNomeApp.Controls.Add(Label4)
        Me.gbNomeApp.Location = New System.Drawing.Point(0, 0)
        Me.gbNomeApp.Margin = New System.Windows.Forms.Padding(0)
        Me.gbNomeApp.Name = "gbNomeApp"
        Me.gbNomeApp.Size = New System.Drawing.Size(606, 147)
        Me.gbNomeApp.TabIndex = 0
        Me.gbNomeApp.TabStop = False
        Me.gbNomeApp.Text = "Nome App"
        '
        'pbLoading
        '
        Me.pbLoading.Location = New System.Drawing.Point(402, 16)
        Me.pbLoading.Name = "pbLoading"
        Me.pbLoading.Size = New System.Drawing.Size(30, 30)
        Me.pbLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLoading.TabIndex = 12
        Me.pbLoading.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbLoading, "Tarefas em execução. Por favor aguarde até que estas terminem para evitar ficheir" & _
                "os danificados.")
        Me.pbLoading.Visible = False
        '
        'DetalhesAplicacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbNomeApp)
        Me.Name = "DetalhesAplicacao"
        Me.Size = New System.Drawing.Size(607, 149)
        CType(Me.pbApp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNomeApp.ResumeLayout(False)
        Me.gbNomeApp.PerformLayout()
        CType(Me.pbLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents lblVersao As System.Windows.Forms.Label
    Private WithEvents pbApp As System.Windows.Forms.PictureBox
    Private WithEvents gbNomeApp As System.Windows.Forms.GroupBox
    Private WithEvents lblVersaoOnLine As System.Windows.Forms.Label
    Private WithEvents lblLincenca As System.Windows.Forms.Label
    Private WithEvents txtPath As System.Windows.Forms.TextBox
    Private WithEvents lblVersaoBD As System.Windows.Forms.Label
    Private WithEvents btnLincenca As System.Windows.Forms.Button
    Private WithEvents btnTransferir As System.Windows.Forms.Button
    Private WithEvents btnForceLic As System.Windows.Forms.Button
    Private WithEvents pbLoading As System.Windows.Forms.PictureBox
End Class
