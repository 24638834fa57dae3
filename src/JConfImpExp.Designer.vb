<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfImpExp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JConfImpExp))
        Me.txtDe = New System.Windows.Forms.TextBox()
        Me.txtPara = New System.Windows.Forms.TextBox()
        Me.btnDe = New System.Windows.Forms.Button()
        Me.btnPara = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblEstado = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(12, 9)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(40, 23)
        Label1.TabIndex = 0
        Label1.Text = "De:"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Label2.Location = New System.Drawing.Point(12, 41)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(40, 23)
        Label2.TabIndex = 1
        Label2.Text = "Para:"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDe
        '
        Me.txtDe.Location = New System.Drawing.Point(58, 11)
        Me.txtDe.Name = "txtDe"
        Me.txtDe.ReadOnly = True
        Me.txtDe.Size = New System.Drawing.Size(326, 20)
        Me.txtDe.TabIndex = 2
        '
        'txtPara
        '
        Me.txtPara.Location = New System.Drawing.Point(58, 43)
        Me.txtPara.Name = "txtPara"
        Me.txtPara.ReadOnly = True
        Me.txtPara.Size = New System.Drawing.Size(326, 20)
        Me.txtPara.TabIndex = 3
        '
        'btnDe
        '
        Me.btnDe.Location = New System.Drawing.Point(398, 9)
        Me.btnDe.Name = "btnDe"
        Me.btnDe.Size = New System.Drawing.Size(27, 23)
        Me.btnDe.TabIndex = 4
        Me.btnDe.Text = "..."
        Me.btnDe.UseVisualStyleBackColor = True
        '
        'btnPara
        '
        Me.btnPara.Location = New System.Drawing.Point(398, 41)
        Me.btnPara.Name = "btnPara"
        Me.btnPara.Size = New System.Drawing.Size(27, 23)
        Me.btnPara.TabIndex = 5
        Me.btnPara.Text = "..."
        Me.btnPara.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "xml"
        Me.OpenFileDialog1.FileName = "configs.xml"
        Me.OpenFileDialog1.Filter = "xml files|*.xml"
        Me.OpenFileDialog1.Title = "Configuração"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(309, 72)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblEstado
        '
        Me.lblEstado.Location = New System.Drawing.Point(12, 72)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(291, 23)
        Me.lblEstado.TabIndex = 7
        Me.lblEstado.Text = "."
        Me.lblEstado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Indique a pasta onde deseja guardar o ficheiro das configurações"
        '
        'JConfImpExp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 101)
        Me.Controls.Add(Me.lblEstado)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnPara)
        Me.Controls.Add(Me.btnDe)
        Me.Controls.Add(Me.txtPara)
        Me.Controls.Add(Me.txtDe)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Global.My.Resources.Resources.favicon
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "JConfImpExp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração (Imp./Exp.)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDe As System.Windows.Forms.TextBox
    Friend WithEvents txtPara As System.Windows.Forms.TextBox
    Friend WithEvents btnDe As System.Windows.Forms.Button
    Friend WithEvents btnPara As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblEstado As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

End Class
