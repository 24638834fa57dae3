Partial Class TaskSchedulesManagement
    Inherits System.Windows.Forms.Form

    'Form reemite Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaskSchedulesManagement))
        Me.dgvTasks = New System.Windows.Forms.DataGridView()
        Me.colExecuteTask = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colTaskName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHoras = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnGravar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUrls = New System.Windows.Forms.TextBox()
        CType(Me.dgvTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvTasks
        '
        Me.dgvTasks.AllowUserToAddRows = False
        Me.dgvTasks.AllowUserToDeleteRows = False
        Me.dgvTasks.AllowUserToResizeRows = False
        Me.dgvTasks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTasks.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colExecuteTask, Me.colTaskName, Me.colHoras})
        Me.dgvTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTasks.Location = New System.Drawing.Point(3, 3)
        Me.dgvTasks.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgvTasks.Name = "dgvTasks"
        Me.dgvTasks.RowHeadersVisible = False
        Me.dgvTasks.Size = New System.Drawing.Size(765, 314)
        Me.dgvTasks.TabIndex = 0
        '
        'colExecuteTask
        '
        Me.colExecuteTask.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colExecuteTask.Frozen = True
        Me.colExecuteTask.HeaderText = ""
        Me.colExecuteTask.Name = "colExecuteTask"
        Me.colExecuteTask.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colExecuteTask.Text = "Executar"
        Me.colExecuteTask.Width = 5
        '
        'colTaskName
        '
        Me.colTaskName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTaskName.Frozen = True
        Me.colTaskName.HeaderText = "Tarefa"
        Me.colTaskName.Name = "colTaskName"
        Me.colTaskName.ReadOnly = True
        Me.colTaskName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTaskName.Width = 79
        '
        'colHoras
        '
        Me.colHoras.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colHoras.HeaderText = "Horas de Execução, separar com ;"
        Me.colHoras.Name = "colHoras"
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGravar.Location = New System.Drawing.Point(684, 368)
        Me.btnGravar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(100, 28)
        Me.btnGravar.TabIndex = 1
        Me.btnGravar.Text = "Gravar"
        Me.btnGravar.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(779, 349)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgvTasks)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(771, 320)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tarefas Shadow Copy (a descontinuar)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtUrls)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(771, 320)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tarefas HTTP"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(498, 34)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Adicione abaixo or url's que o sistema deve invocar de hora em hora." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Introduza um por linh" & _
    "a e inclua o protocolo. Url's inválidos serão descartados." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtUrls
        '
        Me.txtUrls.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUrls.Location = New System.Drawing.Point(6, 49)
        Me.txtUrls.Multiline = True
        Me.txtUrls.Name = "txtUrls"
        Me.txtUrls.Size = New System.Drawing.Size(759, 265)
        Me.txtUrls.TabIndex = 1
        '
        'TaskSchedulesManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 406)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnGravar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MinimumSize = New System.Drawing.Size(527, 235)
        Me.Name = "TaskSchedulesManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração de tarefas periódicas"
        CType(Me.dgvTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvTasks As System.Windows.Forms.DataGridView
    Friend WithEvents btnGravar As System.Windows.Forms.Button
    Private colExecuteTask As System.Windows.Forms.DataGridViewButtonColumn
    Private colTaskName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private colHoras As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtUrls As System.Windows.Forms.TextBox
End Class
