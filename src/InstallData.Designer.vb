<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstallData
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
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Dim Panel1 As System.Windows.Forms.Panel
        Dim GroupBox2 As System.Windows.Forms.GroupBox
        Dim Panel3 As System.Windows.Forms.Panel
        Dim Label2 As System.Windows.Forms.Label
        Dim Panel2 As System.Windows.Forms.Panel
        Me.lblUpdateTaskFound = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.lblService = New System.Windows.Forms.Label()
        Me.btnUpdatePath = New System.Windows.Forms.Button()
        Me.cmbHoras = New System.Windows.Forms.ComboBox()
        Me.cmbUpdates = New System.Windows.Forms.ComboBox()
        Me.txtPathUpdates = New System.Windows.Forms.TextBox()
        Me.cmbDias = New System.Windows.Forms.ComboBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.pnlContainer = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Panel1 = New System.Windows.Forms.Panel()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        Panel3 = New System.Windows.Forms.Panel()
        Label2 = New System.Windows.Forms.Label()
        Panel2 = New System.Windows.Forms.Panel()
        TableLayoutPanel1.SuspendLayout()
        Panel1.SuspendLayout()
        GroupBox2.SuspendLayout()
        Panel3.SuspendLayout()
        Panel2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        TableLayoutPanel1.ColumnCount = 3
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 7.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 7.0!))
        TableLayoutPanel1.Controls.Add(Panel1, 1, 0)
        TableLayoutPanel1.Controls.Add(Panel3, 1, 1)
        TableLayoutPanel1.Controls.Add(Panel2, 1, 3)
        TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 4
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 154.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 6.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.Size = New System.Drawing.Size(833, 492)
        TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Panel1.Controls.Add(GroupBox2)
        Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Panel1.Location = New System.Drawing.Point(11, 4)
        Panel1.Margin = New System.Windows.Forms.Padding(4)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(811, 146)
        Panel1.TabIndex = 0
        '
        'GroupBox2
        '
        GroupBox2.Controls.Add(Me.lblUpdateTaskFound)
        GroupBox2.Controls.Add(Me.txtServico)
        GroupBox2.Controls.Add(Me.lblService)
        GroupBox2.Controls.Add(Me.btnUpdatePath)
        GroupBox2.Controls.Add(Me.cmbHoras)
        GroupBox2.Controls.Add(Me.cmbUpdates)
        GroupBox2.Controls.Add(Me.txtPathUpdates)
        GroupBox2.Controls.Add(Me.cmbDias)
        GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        GroupBox2.Location = New System.Drawing.Point(0, 0)
        GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        GroupBox2.Size = New System.Drawing.Size(811, 146)
        GroupBox2.TabIndex = 0
        GroupBox2.TabStop = False
        GroupBox2.Text = "Actualizações"
        '
        'lblUpdateTaskFound
        '
        Me.lblUpdateTaskFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateTaskFound.Location = New System.Drawing.Point(586, 105)
        Me.lblUpdateTaskFound.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUpdateTaskFound.Name = "lblUpdateTaskFound"
        Me.lblUpdateTaskFound.Size = New System.Drawing.Size(217, 29)
        Me.lblUpdateTaskFound.TabIndex = 7
        Me.lblUpdateTaskFound.Text = "Tarefa agendada encontrada"
        Me.lblUpdateTaskFound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtServico
        '
        Me.txtServico.Location = New System.Drawing.Point(79, 108)
        Me.txtServico.Margin = New System.Windows.Forms.Padding(4)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.ReadOnly = True
        Me.txtServico.Size = New System.Drawing.Size(499, 22)
        Me.txtServico.TabIndex = 6
        '
        'lblService
        '
        Me.lblService.Location = New System.Drawing.Point(13, 106)
        Me.lblService.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblService.Name = "lblService"
        Me.lblService.Size = New System.Drawing.Size(57, 28)
        Me.lblService.TabIndex = 5
        Me.lblService.Text = "Serviço"
        Me.lblService.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUpdatePath
        '
        Me.btnUpdatePath.Location = New System.Drawing.Point(752, 70)
        Me.btnUpdatePath.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUpdatePath.Name = "btnUpdatePath"
        Me.btnUpdatePath.Size = New System.Drawing.Size(41, 25)
        Me.btnUpdatePath.TabIndex = 4
        Me.btnUpdatePath.Text = "..."
        Me.btnUpdatePath.UseVisualStyleBackColor = True
        '
        'cmbHoras
        '
        Me.cmbHoras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHoras.FormattingEnabled = True
        Me.cmbHoras.ItemHeight = 16
        Me.cmbHoras.Location = New System.Drawing.Point(227, 69)
        Me.cmbHoras.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbHoras.Name = "cmbHoras"
        Me.cmbHoras.Size = New System.Drawing.Size(92, 24)
        Me.cmbHoras.TabIndex = 3
        Me.cmbHoras.Tag = "-1"
        '
        'cmbUpdates
        '
        Me.cmbUpdates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbUpdates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUpdates.FormattingEnabled = True
        Me.cmbUpdates.Location = New System.Drawing.Point(17, 30)
        Me.cmbUpdates.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbUpdates.Name = "cmbUpdates"
        Me.cmbUpdates.Size = New System.Drawing.Size(778, 24)
        Me.cmbUpdates.TabIndex = 1
        Me.cmbUpdates.Tag = "-1"
        '
        'txtPathUpdates
        '
        Me.txtPathUpdates.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtPathUpdates.Location = New System.Drawing.Point(343, 70)
        Me.txtPathUpdates.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPathUpdates.Name = "txtPathUpdates"
        Me.txtPathUpdates.ReadOnly = True
        Me.txtPathUpdates.Size = New System.Drawing.Size(392, 22)
        Me.txtPathUpdates.TabIndex = 0
        Me.txtPathUpdates.Text = "C:\Updates"
        '
        'cmbDias
        '
        Me.cmbDias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDias.FormattingEnabled = True
        Me.cmbDias.Location = New System.Drawing.Point(17, 69)
        Me.cmbDias.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbDias.Name = "cmbDias"
        Me.cmbDias.Size = New System.Drawing.Size(193, 24)
        Me.cmbDias.TabIndex = 2
        Me.cmbDias.Tag = "-1"
        '
        'Panel3
        '
        Panel3.Controls.Add(Label2)
        Panel3.Controls.Add(Me.btnNext)
        Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Panel3.Location = New System.Drawing.Point(11, 158)
        Panel3.Margin = New System.Windows.Forms.Padding(4)
        Panel3.Name = "Panel3"
        Panel3.Size = New System.Drawing.Size(811, 29)
        Panel3.TabIndex = 0
        '
        'Label2
        '
        Label2.Dock = System.Windows.Forms.DockStyle.Left
        Label2.Location = New System.Drawing.Point(0, 0)
        Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(707, 29)
        Label2.TabIndex = 0
        Label2.Text = "Indique apenas os caminhos das aplicações instaladas no servidor."
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext.Location = New System.Drawing.Point(711, 0)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(100, 29)
        Me.btnNext.TabIndex = 15
        Me.btnNext.Text = "Seguinte >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Panel2.AutoScroll = True
        Panel2.Controls.Add(Me.pnlContainer)
        Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Panel2.Location = New System.Drawing.Point(11, 201)
        Panel2.Margin = New System.Windows.Forms.Padding(4)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(811, 287)
        Panel2.TabIndex = 1
        '
        'pnlContainer
        '
        Me.pnlContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContainer.Location = New System.Drawing.Point(0, 0)
        Me.pnlContainer.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(811, 171)
        Me.pnlContainer.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'InstallData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(TableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "InstallData"
        Me.Size = New System.Drawing.Size(833, 492)
        TableLayoutPanel1.ResumeLayout(False)
        Panel1.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        Panel3.ResumeLayout(False)
        Panel2.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUpdatePath As System.Windows.Forms.Button
    Friend WithEvents cmbHoras As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUpdates As System.Windows.Forms.ComboBox
    Friend WithEvents txtPathUpdates As System.Windows.Forms.TextBox
    Friend WithEvents cmbDias As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Private WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents lblService As System.Windows.Forms.Label
    Private WithEvents btnNext As System.Windows.Forms.Button
    Private WithEvents pnlContainer As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblUpdateTaskFound As System.Windows.Forms.Label

End Class
