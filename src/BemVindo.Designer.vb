<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BemVindo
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
        Me.lblSeguinte = New System.Windows.Forms.Label()
        Me.lblImport = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblSeguinte
        '
        Me.lblSeguinte.BackColor = System.Drawing.Color.Transparent
        Me.lblSeguinte.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSeguinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeguinte.ForeColor = System.Drawing.Color.Navy
        Me.lblSeguinte.Location = New System.Drawing.Point(448, 47)
        Me.lblSeguinte.Name = "lblSeguinte"
        Me.lblSeguinte.Size = New System.Drawing.Size(100, 23)
        Me.lblSeguinte.TabIndex = 1
        Me.lblSeguinte.Text = "Seguinte >>"
        Me.lblSeguinte.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblImport
        '
        Me.lblImport.BackColor = System.Drawing.Color.Transparent
        Me.lblImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImport.ForeColor = System.Drawing.Color.Navy
        Me.lblImport.Location = New System.Drawing.Point(228, 47)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(194, 23)
        Me.lblImport.TabIndex = 2
        Me.lblImport.Text = "Importar Configuração"
        Me.lblImport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BemVindo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.My.Resources.Resources.Inovar
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Controls.Add(Me.lblImport)
        Me.Controls.Add(Me.lblSeguinte)
        Me.DoubleBuffered = True
        Me.Name = "BemVindo"
        Me.Size = New System.Drawing.Size(624, 394)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSeguinte As System.Windows.Forms.Label
    Friend WithEvents lblImport As System.Windows.Forms.Label

End Class
