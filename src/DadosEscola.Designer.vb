<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DadosEscola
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
        Me.chkAvisos = New System.Windows.Forms.CheckBox()
        Me.txtEmailResp = New System.Windows.Forms.TextBox()
        Me.btnSeguinte = New System.Windows.Forms.Button()
        Me.txtEscolaImpressaoPro = New System.Windows.Forms.TextBox()
        Me.txtEscolaImpressao = New System.Windows.Forms.TextBox()
        Me.txtEmailEscola = New System.Windows.Forms.TextBox()
        Me.txtNIF = New System.Windows.Forms.TextBox()
        Me.txtCodCliente = New System.Windows.Forms.TextBox()
        Me.txtNomeEscola = New System.Windows.Forms.TextBox()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Dim Panel1 As System.Windows.Forms.Panel
        Dim GroupBox2 As System.Windows.Forms.GroupBox
        Dim Label9 As System.Windows.Forms.Label
        Dim Label8 As System.Windows.Forms.Label
        Dim GroupBox1 As System.Windows.Forms.GroupBox
        Dim Label12 As System.Windows.Forms.Label
        Dim Label11 As System.Windows.Forms.Label
        Dim Label6 As System.Windows.Forms.Label
        Dim Label10 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Panel1 = New System.Windows.Forms.Panel()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        Label9 = New System.Windows.Forms.Label()
        Label8 = New System.Windows.Forms.Label()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        Label12 = New System.Windows.Forms.Label()
        Label11 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        TableLayoutPanel1.SuspendLayout()
        Panel1.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        TableLayoutPanel1.ColumnCount = 3
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        TableLayoutPanel1.Controls.Add(Panel1, 1, 2)
        TableLayoutPanel1.Controls.Add(Me.lblDescricao, 1, 0)
        TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 3
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.Size = New System.Drawing.Size(624, 400)
        TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Panel1.Controls.Add(GroupBox2)
        Panel1.Controls.Add(Me.btnSeguinte)
        Panel1.Controls.Add(GroupBox1)
        Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Panel1.Location = New System.Drawing.Point(8, 48)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(608, 349)
        Panel1.TabIndex = 0
        '
        'GroupBox2
        '
        GroupBox2.Controls.Add(Me.chkAvisos)
        GroupBox2.Controls.Add(Label9)
        GroupBox2.Controls.Add(Me.txtEmailResp)
        GroupBox2.Controls.Add(Label8)
        GroupBox2.Location = New System.Drawing.Point(3, 221)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(509, 94)
        GroupBox2.TabIndex = 0
        GroupBox2.TabStop = False
        GroupBox2.Text = "Responsável"
        '
        'chkAvisos
        '
        Me.chkAvisos.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAvisos.Checked = True
        Me.chkAvisos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAvisos.Location = New System.Drawing.Point(11, 58)
        Me.chkAvisos.Name = "chkAvisos"
        Me.chkAvisos.Size = New System.Drawing.Size(112, 24)
        Me.chkAvisos.TabIndex = 8
        Me.chkAvisos.Text = "Receber avisos"
        Me.chkAvisos.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Label9.Location = New System.Drawing.Point(171, 49)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(315, 33)
        Label9.TabIndex = 0
        Label9.Text = "* (vírgula e/ou ponto e vírgula entre vários e-mails)"
        Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailResp
        '
        Me.txtEmailResp.Location = New System.Drawing.Point(72, 26)
        Me.txtEmailResp.Name = "txtEmailResp"
        Me.txtEmailResp.Size = New System.Drawing.Size(414, 20)
        Me.txtEmailResp.TabIndex = 7
        '
        'Label8
        '
        Label8.Location = New System.Drawing.Point(13, 24)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(48, 23)
        Label8.TabIndex = 0
        Label8.Text = "Email"
        Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSeguinte
        '
        Me.btnSeguinte.Location = New System.Drawing.Point(533, 3)
        Me.btnSeguinte.Name = "btnSeguinte"
        Me.btnSeguinte.Size = New System.Drawing.Size(75, 23)
        Me.btnSeguinte.TabIndex = 9
        Me.btnSeguinte.Text = "Seguinte >>"
        Me.btnSeguinte.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        GroupBox1.Controls.Add(Label12)
        GroupBox1.Controls.Add(Label11)
        GroupBox1.Controls.Add(Me.txtEscolaImpressaoPro)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Me.txtEscolaImpressao)
        GroupBox1.Controls.Add(Label10)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(Me.txtEmailEscola)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(Me.txtNIF)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(Me.txtCodCliente)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Me.txtNomeEscola)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New System.Drawing.Point(3, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(509, 212)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Escola"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Location = New System.Drawing.Point(492, 26)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(11, 13)
        Label12.TabIndex = 0
        Label12.Text = "*"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Location = New System.Drawing.Point(492, 86)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(11, 13)
        Label11.TabIndex = 0
        Label11.Text = "*"
        '
        'txtEscolaImpressaoPro
        '
        Me.txtEscolaImpressaoPro.Location = New System.Drawing.Point(74, 83)
        Me.txtEscolaImpressaoPro.Name = "txtEscolaImpressaoPro"
        Me.txtEscolaImpressaoPro.Size = New System.Drawing.Size(412, 20)
        Me.txtEscolaImpressaoPro.TabIndex = 3
        '
        'Label6
        '
        Label6.Location = New System.Drawing.Point(9, 81)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(62, 35)
        Label6.TabIndex = 0
        Label6.Text = "Nome Imp. Profissional"
        Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEscolaImpressao
        '
        Me.txtEscolaImpressao.Location = New System.Drawing.Point(74, 52)
        Me.txtEscolaImpressao.Name = "txtEscolaImpressao"
        Me.txtEscolaImpressao.Size = New System.Drawing.Size(412, 20)
        Me.txtEscolaImpressao.TabIndex = 2
        '
        'Label10
        '
        Label10.Location = New System.Drawing.Point(9, 50)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(59, 23)
        Label10.TabIndex = 0
        Label10.Text = "Nome Imp."
        Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(236, 152)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(11, 13)
        Label7.TabIndex = 0
        Label7.Text = "*"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(492, 55)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(11, 13)
        Label5.TabIndex = 0
        Label5.Text = "*"
        '
        'txtEmailEscola
        '
        Me.txtEmailEscola.Location = New System.Drawing.Point(74, 180)
        Me.txtEmailEscola.Name = "txtEmailEscola"
        Me.txtEmailEscola.Size = New System.Drawing.Size(222, 20)
        Me.txtEmailEscola.TabIndex = 6
        '
        'Label4
        '
        Label4.Location = New System.Drawing.Point(9, 178)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(52, 23)
        Label4.TabIndex = 0
        Label4.Text = "Email"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNIF
        '
        Me.txtNIF.Location = New System.Drawing.Point(74, 149)
        Me.txtNIF.MaxLength = 9
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.Size = New System.Drawing.Size(163, 20)
        Me.txtNIF.TabIndex = 5
        '
        'Label3
        '
        Label3.Location = New System.Drawing.Point(9, 147)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(52, 23)
        Label3.TabIndex = 0
        Label3.Text = "NIF"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodCliente
        '
        Me.txtCodCliente.Location = New System.Drawing.Point(74, 119)
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.Size = New System.Drawing.Size(100, 20)
        Me.txtCodCliente.TabIndex = 4
        '
        'Label2
        '
        Label2.Location = New System.Drawing.Point(9, 117)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(57, 23)
        Label2.TabIndex = 0
        Label2.Text = "Cliente"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNomeEscola
        '
        Me.txtNomeEscola.Location = New System.Drawing.Point(74, 23)
        Me.txtNomeEscola.Name = "txtNomeEscola"
        Me.txtNomeEscola.Size = New System.Drawing.Size(412, 20)
        Me.txtNomeEscola.TabIndex = 1
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(9, 21)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(59, 23)
        Label1.TabIndex = 0
        Label1.Text = "Nome:"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescricao
        '
        Me.lblDescricao.AutoSize = True
        Me.lblDescricao.Location = New System.Drawing.Point(8, 5)
        Me.lblDescricao.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(45, 13)
        Me.lblDescricao.TabIndex = 0
        Me.lblDescricao.Text = "Label10"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DadosEscola
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "DadosEscola"
        Me.Size = New System.Drawing.Size(624, 400)
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        Panel1.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtNomeEscola As System.Windows.Forms.TextBox
    Friend WithEvents txtNIF As System.Windows.Forms.TextBox
    Friend WithEvents txtCodCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailEscola As System.Windows.Forms.TextBox
    Friend WithEvents btnSeguinte As System.Windows.Forms.Button
    Friend WithEvents txtEmailResp As System.Windows.Forms.TextBox
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents chkAvisos As System.Windows.Forms.CheckBox
    Friend WithEvents txtEscolaImpressao As System.Windows.Forms.TextBox
    Friend WithEvents txtEscolaImpressaoPro As System.Windows.Forms.TextBox

End Class
