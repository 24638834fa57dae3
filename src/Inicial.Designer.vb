<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Inicial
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
        Me.components = New System.ComponentModel.Container()
        Me.SubSubMenuImportar = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubSubMenuExportar = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubMenuDadosEscola = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubMenuAplicacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubMenuBaseDados = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubMenuInstalar = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubMenuDesinstalar = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblVersao = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.iconsystray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.iconmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.IconMenuAbrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconMenuSair = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuapp = New System.Windows.Forms.MenuStrip()
        Me.MenuVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuInicio = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTarefas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAjuda = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubMenuContactar = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubMenuProcurarActualizacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl = New System.Windows.Forms.Panel()
        Dim ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Dim MenuConfiguracoes As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Dim MenuOpcoes As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Dim SubMenuErros As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Dim ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Dim ServiçoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Dim ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.iconmenu.SuspendLayout()
        Me.menuapp.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMenuItem1
        '
        ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {MenuConfiguracoes})
        ToolStripMenuItem1.Name = "MenuFicheiro"
        ToolStripMenuItem1.Size = New System.Drawing.Size(56, 20)
        ToolStripMenuItem1.Text = "Ficheiro"
        '
        'MenuConfiguracoes
        '
        MenuConfiguracoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubSubMenuImportar, Me.SubSubMenuExportar})
        MenuConfiguracoes.Name = "SubMenuConfiguracoes"
        MenuConfiguracoes.Size = New System.Drawing.Size(143, 22)
        MenuConfiguracoes.Text = "Configurações"
        '
        'SubSubMenuImportar
        '
        Me.SubSubMenuImportar.Name = "SubSubMenuImportar"
        Me.SubSubMenuImportar.Size = New System.Drawing.Size(116, 22)
        Me.SubSubMenuImportar.Text = "Importar"
        '
        'SubSubMenuExportar
        '
        Me.SubSubMenuExportar.Name = "SubSubMenuExportar"
        Me.SubSubMenuExportar.Size = New System.Drawing.Size(116, 22)
        Me.SubSubMenuExportar.Text = "Exportar"
        '
        'MenuOpcoes
        '
        MenuOpcoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubMenuDadosEscola, Me.SubMenuAplicacoes, Me.SubMenuBaseDados})
        MenuOpcoes.Name = "MenuOpcoes"
        MenuOpcoes.Size = New System.Drawing.Size(55, 20)
        MenuOpcoes.Text = "Opções"
        '
        'SubMenuDadosEscola
        '
        Me.SubMenuDadosEscola.Name = "SubMenuDadosEscola"
        Me.SubMenuDadosEscola.Size = New System.Drawing.Size(152, 22)
        Me.SubMenuDadosEscola.Text = "Dados Escola"
        '
        'SubMenuAplicacoes
        '
        Me.SubMenuAplicacoes.Name = "SubMenuAplicacoes"
        Me.SubMenuAplicacoes.Size = New System.Drawing.Size(152, 22)
        Me.SubMenuAplicacoes.Text = "Aplicações"
        '
        'SubMenuBaseDados
        '
        Me.SubMenuBaseDados.Name = "SubMenuBaseDados"
        Me.SubMenuBaseDados.Size = New System.Drawing.Size(152, 22)
        Me.SubMenuBaseDados.Text = "Bases de Dados"
        '
        'SubMenuErros
        '
        SubMenuErros.Name = "SubMenuErros"
        SubMenuErros.Size = New System.Drawing.Size(178, 22)
        SubMenuErros.Text = "Erros"
        '
        'ToolStripSeparator3
        '
        ToolStripSeparator3.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New System.Drawing.Size(175, 6)
        '
        'ServiçoToolStripMenuItem
        '
        ServiçoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubMenuInstalar, Me.SubMenuDesinstalar})
        ServiçoToolStripMenuItem.Name = "ServiçoToolStripMenuItem"
        ServiçoToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        ServiçoToolStripMenuItem.Text = "Serviço"
        '
        'SubMenuInstalar
        '
        Me.SubMenuInstalar.Name = "SubMenuInstalar"
        Me.SubMenuInstalar.Size = New System.Drawing.Size(127, 22)
        Me.SubMenuInstalar.Text = "Instalar"
        '
        'SubMenuDesinstalar
        '
        Me.SubMenuDesinstalar.Name = "SubMenuDesinstalar"
        Me.SubMenuDesinstalar.Size = New System.Drawing.Size(127, 22)
        Me.SubMenuDesinstalar.Text = "Desinstalar"
        '
        'ToolStripSeparator4
        '
        ToolStripSeparator4.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New System.Drawing.Size(175, 6)
        '
        'lblVersao
        '
        Me.lblVersao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVersao.AutoSize = True
        Me.lblVersao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVersao.Location = New System.Drawing.Point(12, 423)
        Me.lblVersao.Name = "lblVersao"
        Me.lblVersao.Size = New System.Drawing.Size(90, 13)
        Me.lblVersao.TabIndex = 6
        Me.lblVersao.Text = "Galmelio + AZ 2012"
        Me.lblVersao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'iconsystray
        '
        Me.iconsystray.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.iconsystray.BalloonTipTitle = "Galmelio Atualizador"
        Me.iconsystray.ContextMenuStrip = Me.iconmenu
        Me.iconsystray.Icon = Global.My.Resources.Resources.favicon
        Me.iconsystray.Text = "Galmelio Atualizador"
        Me.iconsystray.Visible = True
        '
        'iconmenu
        '
        Me.iconmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IconMenuAbrir, Me.IconMenuSair})
        Me.iconmenu.Name = "ContextMenuStrip1"
        Me.iconmenu.Size = New System.Drawing.Size(98, 48)
        '
        'IconMenuAbrir
        '
        Me.IconMenuAbrir.Name = "IconMenuAbrir"
        Me.IconMenuAbrir.Size = New System.Drawing.Size(97, 22)
        Me.IconMenuAbrir.Text = "Abrir"
        '
        'IconMenuSair
        '
        Me.IconMenuSair.Name = "IconMenuSair"
        Me.IconMenuSair.Size = New System.Drawing.Size(97, 22)
        Me.IconMenuSair.Text = "Sair"
        '
        'menuapp
        '
        Me.menuapp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {ToolStripMenuItem1, Me.MenuVer, Me.MenuInicio, MenuOpcoes, Me.MenuTarefas, Me.MenuAjuda})
        Me.menuapp.Location = New System.Drawing.Point(0, 0)
        Me.menuapp.Name = "menuapp"
        Me.menuapp.Size = New System.Drawing.Size(664, 24)
        Me.menuapp.TabIndex = 7
        Me.menuapp.Text = "MenuStrip1"
        '
        'MenuVer
        '
        Me.MenuVer.Name = "MenuVer"
        Me.MenuVer.Size = New System.Drawing.Size(35, 20)
        Me.MenuVer.Text = "Ver"
        Me.MenuVer.Visible = False
        '
        'MenuInicio
        '
        Me.MenuInicio.Name = "MenuInicio"
        Me.MenuInicio.Size = New System.Drawing.Size(44, 20)
        Me.MenuInicio.Text = "Inicio"
        '
        'MenuTarefas
        '
        Me.MenuTarefas.Name = "MenuTarefas"
        Me.MenuTarefas.Size = New System.Drawing.Size(56, 20)
        Me.MenuTarefas.Text = "Tarefas"
        '
        'MenuAjuda
        '
        Me.MenuAjuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {SubMenuErros, Me.SubMenuContactar, ToolStripSeparator3, ServiçoToolStripMenuItem, ToolStripSeparator4, Me.SubMenuProcurarActualizacoes})
        Me.MenuAjuda.Name = "MenuAjuda"
        Me.MenuAjuda.Size = New System.Drawing.Size(47, 20)
        Me.MenuAjuda.Text = "Ajuda"
        '
        'SubMenuContactar
        '
        Me.SubMenuContactar.Name = "SubMenuContactar"
        Me.SubMenuContactar.Size = New System.Drawing.Size(178, 22)
        Me.SubMenuContactar.Text = "Contactar"
        '
        'SubMenuProcurarActualizacoes
        '
        Me.SubMenuProcurarActualizacoes.Name = "SubMenuProcurarActualizacoes"
        Me.SubMenuProcurarActualizacoes.Size = New System.Drawing.Size(178, 22)
        Me.SubMenuProcurarActualizacoes.Text = "Procurar Atualizações"
        '
        'pnl
        '
        Me.pnl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl.BackColor = System.Drawing.SystemColors.Control
        Me.pnl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnl.Location = New System.Drawing.Point(12, 27)
        Me.pnl.Name = "pnl"
        Me.pnl.Size = New System.Drawing.Size(640, 389)
        Me.pnl.TabIndex = 8
        '
        'Inicial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(664, 445)
        Me.Controls.Add(Me.pnl)
        Me.Controls.Add(Me.menuapp)
        Me.Controls.Add(Me.lblVersao)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Global.My.Resources.Resources.favicon
        Me.MainMenuStrip = Me.menuapp
        Me.MaximizeBox = False
        Me.Name = "Inicial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Galmelio Atualizador"
        Me.iconmenu.ResumeLayout(False)
        Me.menuapp.ResumeLayout(False)
        Me.menuapp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents iconsystray As System.Windows.Forms.NotifyIcon
    Private WithEvents iconmenu As System.Windows.Forms.ContextMenuStrip
    Private WithEvents IconMenuAbrir As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents IconMenuSair As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuapp As System.Windows.Forms.MenuStrip
    Private WithEvents SubSubMenuImportar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubSubMenuExportar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents pnl As System.Windows.Forms.Panel
    Private WithEvents lblVersao As System.Windows.Forms.Label
    Private WithEvents MenuVer As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuInicio As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuAjuda As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubMenuDadosEscola As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubMenuAplicacoes As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubMenuContactar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubMenuProcurarActualizacoes As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubMenuInstalar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubMenuDesinstalar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SubMenuBaseDados As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents MenuTarefas As System.Windows.Forms.ToolStripMenuItem
End Class
