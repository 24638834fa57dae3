<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuCopiasSeguranca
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
        Dim Label2 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim Label6 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim gbSA As System.Windows.Forms.GroupBox
        Dim gbBAK As System.Windows.Forms.GroupBox
        Dim gbSchedule As System.Windows.Forms.GroupBox
        Dim Label8 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnTestSA = New System.Windows.Forms.Button()
        Me.btnSaveSA = New System.Windows.Forms.Button()
        Me.lblTitleSA = New System.Windows.Forms.Label()
        Me.txtUserSA = New System.Windows.Forms.TextBox()
        Me.txtPassSA = New System.Windows.Forms.TextBox()
        Me.btnTestBAK = New System.Windows.Forms.Button()
        Me.txtDominioBAK = New System.Windows.Forms.TextBox()
        Me.txtUserBAK = New System.Windows.Forms.TextBox()
        Me.btnSaveBAK = New System.Windows.Forms.Button()
        Me.txtPathBAK = New System.Windows.Forms.TextBox()
        Me.txtPassBAK = New System.Windows.Forms.TextBox()
        Me.btnSaveSchedule = New System.Windows.Forms.Button()
        Me.cmbHorasSchedule = New System.Windows.Forms.ComboBox()
        Me.DGSchedule = New System.Windows.Forms.DataGridView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dgtBD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgtDias = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Label2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        gbSA = New System.Windows.Forms.GroupBox()
        gbBAK = New System.Windows.Forms.GroupBox()
        gbSchedule = New System.Windows.Forms.GroupBox()
        Label8 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        gbSA.SuspendLayout()
        gbBAK.SuspendLayout()
        gbSchedule.SuspendLayout()
        CType(Me.DGSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Label2.Location = New System.Drawing.Point(15, 169)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(101, 23)
        Label2.TabIndex = 3
        Label2.Text = "Password"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(15, 102)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(101, 23)
        Label1.TabIndex = 1
        Label1.Text = "Domínio (Opcional)"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Label3.Location = New System.Drawing.Point(12, 20)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(331, 37)
        Label3.TabIndex = 3
        Label3.Text = "Caminho em que o SQL Server coloca cópias de segurança." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Forneça credênciais q" & _
            "ue permitam ao Updater aceder a essa pasta."
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Label4.Location = New System.Drawing.Point(12, 135)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(104, 23)
        Label4.TabIndex = 7
        Label4.Text = "Utilizador"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Label6.Location = New System.Drawing.Point(15, 62)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(86, 23)
        Label6.TabIndex = 12
        Label6.Text = "Utilizador"
        Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Label7.Location = New System.Drawing.Point(15, 90)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(86, 23)
        Label7.TabIndex = 11
        Label7.Text = "Password"
        Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbSA
        '
        gbSA.Controls.Add(Me.btnTestSA)
        gbSA.Controls.Add(Me.btnSaveSA)
        gbSA.Controls.Add(Me.lblTitleSA)
        gbSA.Controls.Add(Label6)
        gbSA.Controls.Add(Label7)
        gbSA.Controls.Add(Me.txtUserSA)
        gbSA.Controls.Add(Me.txtPassSA)
        gbSA.Location = New System.Drawing.Point(3, 3)
        gbSA.Name = "gbSA"
        gbSA.Size = New System.Drawing.Size(359, 128)
        gbSA.TabIndex = 13
        gbSA.TabStop = False
        gbSA.Text = "Credênciais SQL Server - SA"
        '
        'btnTestSA
        '
        Me.btnTestSA.Location = New System.Drawing.Point(268, 62)
        Me.btnTestSA.Name = "btnTestSA"
        Me.btnTestSA.Size = New System.Drawing.Size(75, 23)
        Me.btnTestSA.TabIndex = 14
        Me.btnTestSA.Text = "Testar"
        Me.btnTestSA.UseVisualStyleBackColor = True
        '
        'btnSaveSA
        '
        Me.btnSaveSA.Location = New System.Drawing.Point(268, 92)
        Me.btnSaveSA.Name = "btnSaveSA"
        Me.btnSaveSA.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveSA.TabIndex = 14
        Me.btnSaveSA.Text = "Gravar"
        Me.btnSaveSA.UseVisualStyleBackColor = True
        '
        'lblTitleSA
        '
        Me.lblTitleSA.Location = New System.Drawing.Point(12, 16)
        Me.lblTitleSA.Name = "lblTitleSA"
        Me.lblTitleSA.Size = New System.Drawing.Size(331, 40)
        Me.lblTitleSA.TabIndex = 8
        Me.lblTitleSA.Text = "Forneça credênciais que permitam ao Updater aceder à base de dados master."
        Me.lblTitleSA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUserSA
        '
        Me.txtUserSA.Location = New System.Drawing.Point(107, 65)
        Me.txtUserSA.Name = "txtUserSA"
        Me.txtUserSA.Size = New System.Drawing.Size(152, 20)
        Me.txtUserSA.TabIndex = 9
        '
        'txtPassSA
        '
        Me.txtPassSA.Location = New System.Drawing.Point(107, 92)
        Me.txtPassSA.Name = "txtPassSA"
        Me.txtPassSA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassSA.Size = New System.Drawing.Size(152, 20)
        Me.txtPassSA.TabIndex = 10
        '
        'gbBAK
        '
        gbBAK.Controls.Add(Me.btnTestBAK)
        gbBAK.Controls.Add(Label1)
        gbBAK.Controls.Add(Label4)
        gbBAK.Controls.Add(Me.txtDominioBAK)
        gbBAK.Controls.Add(Me.txtUserBAK)
        gbBAK.Controls.Add(Me.btnSaveBAK)
        gbBAK.Controls.Add(Label2)
        gbBAK.Controls.Add(Me.txtPathBAK)
        gbBAK.Controls.Add(Label3)
        gbBAK.Controls.Add(Me.txtPassBAK)
        gbBAK.Location = New System.Drawing.Point(3, 142)
        gbBAK.Name = "gbBAK"
        gbBAK.Size = New System.Drawing.Size(359, 203)
        gbBAK.TabIndex = 14
        gbBAK.TabStop = False
        '
        'btnTestBAK
        '
        Me.btnTestBAK.Location = New System.Drawing.Point(268, 118)
        Me.btnTestBAK.Name = "btnTestBAK"
        Me.btnTestBAK.Size = New System.Drawing.Size(75, 23)
        Me.btnTestBAK.TabIndex = 4
        Me.btnTestBAK.Text = "Testar"
        Me.btnTestBAK.UseVisualStyleBackColor = True
        '
        'txtDominioBAK
        '
        Me.txtDominioBAK.Location = New System.Drawing.Point(122, 104)
        Me.txtDominioBAK.Name = "txtDominioBAK"
        Me.txtDominioBAK.Size = New System.Drawing.Size(137, 20)
        Me.txtDominioBAK.TabIndex = 1
        '
        'txtUserBAK
        '
        Me.txtUserBAK.Location = New System.Drawing.Point(122, 138)
        Me.txtUserBAK.Name = "txtUserBAK"
        Me.txtUserBAK.Size = New System.Drawing.Size(137, 20)
        Me.txtUserBAK.TabIndex = 2
        '
        'btnSaveBAK
        '
        Me.btnSaveBAK.Location = New System.Drawing.Point(268, 156)
        Me.btnSaveBAK.Name = "btnSaveBAK"
        Me.btnSaveBAK.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveBAK.TabIndex = 5
        Me.btnSaveBAK.Text = "Gravar"
        Me.btnSaveBAK.UseVisualStyleBackColor = True
        '
        'txtPathBAK
        '
        Me.txtPathBAK.Location = New System.Drawing.Point(15, 69)
        Me.txtPathBAK.Name = "txtPathBAK"
        Me.txtPathBAK.ReadOnly = True
        Me.txtPathBAK.Size = New System.Drawing.Size(328, 20)
        Me.txtPathBAK.TabIndex = 4
        '
        'txtPassBAK
        '
        Me.txtPassBAK.Location = New System.Drawing.Point(122, 171)
        Me.txtPassBAK.Name = "txtPassBAK"
        Me.txtPassBAK.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassBAK.Size = New System.Drawing.Size(137, 20)
        Me.txtPassBAK.TabIndex = 3
        '
        'gbSchedule
        '
        gbSchedule.Controls.Add(Label8)
        gbSchedule.Controls.Add(Me.btnSaveSchedule)
        gbSchedule.Controls.Add(Label5)
        gbSchedule.Controls.Add(Me.cmbHorasSchedule)
        gbSchedule.Controls.Add(Me.DGSchedule)
        gbSchedule.Location = New System.Drawing.Point(368, 3)
        gbSchedule.Name = "gbSchedule"
        gbSchedule.Size = New System.Drawing.Size(269, 342)
        gbSchedule.TabIndex = 15
        gbSchedule.TabStop = False
        gbSchedule.Text = "Calendário - Cópias de Segurança"
        '
        'Label8
        '
        Label8.Location = New System.Drawing.Point(8, 18)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(253, 31)
        Label8.TabIndex = 4
        Label8.Text = "0 dias = Apenas quando há atualizações das aplicações (ignora a configuração das " & _
            "Horas)"
        Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSaveSchedule
        '
        Me.btnSaveSchedule.Location = New System.Drawing.Point(186, 308)
        Me.btnSaveSchedule.Name = "btnSaveSchedule"
        Me.btnSaveSchedule.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveSchedule.TabIndex = 3
        Me.btnSaveSchedule.Text = "Gravar"
        Me.btnSaveSchedule.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Label5.Location = New System.Drawing.Point(11, 307)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(42, 23)
        Label5.TabIndex = 2
        Label5.Text = "Horas"
        Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbHorasSchedule
        '
        Me.cmbHorasSchedule.FormattingEnabled = True
        Me.cmbHorasSchedule.Location = New System.Drawing.Point(59, 309)
        Me.cmbHorasSchedule.Name = "cmbHorasSchedule"
        Me.cmbHorasSchedule.Size = New System.Drawing.Size(73, 21)
        Me.cmbHorasSchedule.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbHorasSchedule, "As horas só terão efeito nas base de dados que estiveram com a frequência maior q" & _
                "ue 0 dias.")
        '
        'DGSchedule
        '
        Me.DGSchedule.AllowUserToAddRows = False
        Me.DGSchedule.AllowUserToDeleteRows = False
        Me.DGSchedule.AllowUserToOrderColumns = True
        Me.DGSchedule.AllowUserToResizeColumns = False
        Me.DGSchedule.AllowUserToResizeRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGSchedule.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGSchedule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGSchedule.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgtBD, Me.dgtDias, Me.Column1})
        Me.DGSchedule.Location = New System.Drawing.Point(6, 55)
        Me.DGSchedule.Name = "DGSchedule"
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGSchedule.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGSchedule.RowHeadersVisible = False
        Me.DGSchedule.Size = New System.Drawing.Size(257, 242)
        Me.DGSchedule.TabIndex = 0
        '
        'dgtBD
        '
        Me.dgtBD.HeaderText = "Base de dados"
        Me.dgtBD.Name = "dgtBD"
        Me.dgtBD.ReadOnly = True
        Me.dgtBD.Width = 160
        '
        'dgtDias
        '
        Me.dgtDias.HeaderText = "Frequência em X dia(s)"
        Me.dgtDias.Name = "dgtDias"
        Me.dgtDias.Width = 75
        '
        'Column1
        '
        Me.Column1.HeaderText = " "
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.Width = 18
        '
        'MenuCopiasSeguranca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(gbSchedule)
        Me.Controls.Add(gbBAK)
        Me.Controls.Add(gbSA)
        Me.Name = "MenuCopiasSeguranca"
        Me.Size = New System.Drawing.Size(640, 389)
        gbSA.ResumeLayout(False)
        gbSA.PerformLayout()
        gbBAK.ResumeLayout(False)
        gbBAK.PerformLayout()
        gbSchedule.ResumeLayout(False)
        CType(Me.DGSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents txtDominioBAK As System.Windows.Forms.TextBox
    Private WithEvents txtPassBAK As System.Windows.Forms.TextBox
    Private WithEvents btnTestBAK As System.Windows.Forms.Button
    Private WithEvents btnSaveBAK As System.Windows.Forms.Button
    Private WithEvents txtPathBAK As System.Windows.Forms.TextBox
    Private WithEvents txtUserBAK As System.Windows.Forms.TextBox
    Private WithEvents txtUserSA As System.Windows.Forms.TextBox
    Private WithEvents txtPassSA As System.Windows.Forms.TextBox
    Private WithEvents btnTestSA As System.Windows.Forms.Button
    Private WithEvents btnSaveSA As System.Windows.Forms.Button
    Private WithEvents lblTitleSA As System.Windows.Forms.Label
    Private WithEvents DGSchedule As System.Windows.Forms.DataGridView
    Private WithEvents cmbHorasSchedule As System.Windows.Forms.ComboBox
    Private WithEvents btnSaveSchedule As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dgtBD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDias As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
