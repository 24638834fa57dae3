<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JLoading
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblPorcento = New System.Windows.Forms.Label()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 91)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(358, 23)
        Me.ProgressBar1.TabIndex = 0
        Me.ProgressBar1.UseWaitCursor = True
        '
        'lblPorcento
        '
        Me.lblPorcento.AutoSize = True
        Me.lblPorcento.BackColor = System.Drawing.Color.Transparent
        Me.lblPorcento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPorcento.ForeColor = System.Drawing.Color.Black
        Me.lblPorcento.Location = New System.Drawing.Point(12, 9)
        Me.lblPorcento.Name = "lblPorcento"
        Me.lblPorcento.Size = New System.Drawing.Size(41, 16)
        Me.lblPorcento.TabIndex = 1
        Me.lblPorcento.Text = "100%"
        Me.lblPorcento.UseWaitCursor = True
        '
        'lblDescricao
        '
        Me.lblDescricao.BackColor = System.Drawing.Color.Transparent
        Me.lblDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricao.ForeColor = System.Drawing.Color.Black
        Me.lblDescricao.Location = New System.Drawing.Point(12, 39)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(364, 44)
        Me.lblDescricao.TabIndex = 2
        Me.lblDescricao.Text = "A Fazer"
        Me.lblDescricao.UseWaitCursor = True
        '
        'JLoading
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(388, 127)
        Me.Controls.Add(Me.lblDescricao)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblPorcento)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = Global.My.Resources.Resources.favicon
        Me.MaximizeBox = False
        Me.Name = "JLoading"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loading"
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPorcento As System.Windows.Forms.Label
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
End Class
