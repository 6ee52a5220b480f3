Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é necessário para o Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique com o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Me.menuPrincipal = New System.Windows.Forms.MenuStrip()
        Me.MenuCadastros = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCadastrosUsuariosPermissoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCadastrosPermissoesMenus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuCadastrosSair = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConfiguracoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConfiguracoesParametros = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConfiguracoesMySql = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConfiguracoesSistemas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuConfiguracoesVisualizarSenhasUsuarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btAtualizarLista = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAjuda = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAjudaVerificarAtualizacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuAjudaSolicitarAssistenciaRemota = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuManutencao = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarupdatedatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaçãoTabelaExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportaçãoTabelaExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarExcelSQLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCheckUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.timerBlinkText = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ColorDialog2 = New System.Windows.Forms.ColorDialog()
        Me.ColorDialog3 = New System.Windows.Forms.ColorDialog()
        Me.ColorDialog4 = New System.Windows.Forms.ColorDialog()
        Me.ColorDialog5 = New System.Windows.Forms.ColorDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSaudacao = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lvsAtualizados = New System.Windows.Forms.ListView()
        Me.lvSistemasContabil = New Launcher.ListViewDoubleBuffered()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvSistemasDepto = New Launcher.ListViewDoubleBuffered()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvSistemasCom = New Launcher.ListViewDoubleBuffered()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvSistemasAtendimento = New Launcher.ListViewDoubleBuffered()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvSistemasAdmin = New Launcher.ListViewDoubleBuffered()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvSistemas = New Launcher.ListViewDoubleBuffered()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pBarArquivo = New Launcher.ProgressBarEx()
        Me.pBarGeral = New Launcher.ProgressBarEx()
        Me.menuPrincipal.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pBarArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pBarGeral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'menuPrincipal
        '
        Me.menuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCadastros, Me.MenuConfiguracoes, Me.ToolStripMenuItem1, Me.btAtualizarLista, Me.MenuAjuda, Me.MenuManutencao})
        Me.menuPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.menuPrincipal.Name = "menuPrincipal"
        Me.menuPrincipal.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.menuPrincipal.Size = New System.Drawing.Size(1370, 24)
        Me.menuPrincipal.TabIndex = 1
        Me.menuPrincipal.Text = "MenuStrip1"
        '
        'MenuCadastros
        '
        Me.MenuCadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCadastrosUsuariosPermissoes, Me.MenuCadastrosPermissoesMenus, Me.ToolStripSeparator2, Me.MenuCadastrosSair})
        Me.MenuCadastros.Name = "MenuCadastros"
        Me.MenuCadastros.Size = New System.Drawing.Size(71, 20)
        Me.MenuCadastros.Text = "Cadastros"
        '
        'MenuCadastrosUsuariosPermissoes
        '
        Me.MenuCadastrosUsuariosPermissoes.Name = "MenuCadastrosUsuariosPermissoes"
        Me.MenuCadastrosUsuariosPermissoes.Size = New System.Drawing.Size(199, 22)
        Me.MenuCadastrosUsuariosPermissoes.Text = "Usuários e permissões..."
        '
        'MenuCadastrosPermissoesMenus
        '
        Me.MenuCadastrosPermissoesMenus.Name = "MenuCadastrosPermissoesMenus"
        Me.MenuCadastrosPermissoesMenus.Size = New System.Drawing.Size(199, 22)
        Me.MenuCadastrosPermissoesMenus.Text = "Permissões de menus..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        'MenuCadastrosSair
        '
        Me.MenuCadastrosSair.Name = "MenuCadastrosSair"
        Me.MenuCadastrosSair.Size = New System.Drawing.Size(199, 22)
        Me.MenuCadastrosSair.Text = "Sair"
        '
        'MenuConfiguracoes
        '
        Me.MenuConfiguracoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuConfiguracoesParametros, Me.MenuConfiguracoesMySql, Me.MenuConfiguracoesSistemas, Me.ToolStripSeparator1, Me.MenuConfiguracoesVisualizarSenhasUsuarios})
        Me.MenuConfiguracoes.Name = "MenuConfiguracoes"
        Me.MenuConfiguracoes.Size = New System.Drawing.Size(96, 20)
        Me.MenuConfiguracoes.Text = "Configurações"
        '
        'MenuConfiguracoesParametros
        '
        Me.MenuConfiguracoesParametros.Name = "MenuConfiguracoesParametros"
        Me.MenuConfiguracoesParametros.Size = New System.Drawing.Size(234, 22)
        Me.MenuConfiguracoesParametros.Text = "Parâmetros..."
        '
        'MenuConfiguracoesMySql
        '
        Me.MenuConfiguracoesMySql.Name = "MenuConfiguracoesMySql"
        Me.MenuConfiguracoesMySql.Size = New System.Drawing.Size(234, 22)
        Me.MenuConfiguracoesMySql.Text = "MySQL..."
        '
        'MenuConfiguracoesSistemas
        '
        Me.MenuConfiguracoesSistemas.Name = "MenuConfiguracoesSistemas"
        Me.MenuConfiguracoesSistemas.Size = New System.Drawing.Size(234, 22)
        Me.MenuConfiguracoesSistemas.Text = "Sistemas..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(231, 6)
        '
        'MenuConfiguracoesVisualizarSenhasUsuarios
        '
        Me.MenuConfiguracoesVisualizarSenhasUsuarios.Enabled = False
        Me.MenuConfiguracoesVisualizarSenhasUsuarios.Name = "MenuConfiguracoesVisualizarSenhasUsuarios"
        Me.MenuConfiguracoesVisualizarSenhasUsuarios.Size = New System.Drawing.Size(234, 22)
        Me.MenuConfiguracoesVisualizarSenhasUsuarios.Text = "Visualizar senhas de usuários..."
        Me.MenuConfiguracoesVisualizarSenhasUsuarios.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(28, 20)
        '
        'btAtualizarLista
        '
        Me.btAtualizarLista.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btAtualizarLista.Image = CType(resources.GetObject("btAtualizarLista.Image"), System.Drawing.Image)
        Me.btAtualizarLista.Name = "btAtualizarLista"
        Me.btAtualizarLista.Size = New System.Drawing.Size(28, 20)
        '
        'MenuAjuda
        '
        Me.MenuAjuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAjudaVerificarAtualizacoes, Me.ToolStripSeparator3, Me.MenuAjudaSolicitarAssistenciaRemota})
        Me.MenuAjuda.Name = "MenuAjuda"
        Me.MenuAjuda.Size = New System.Drawing.Size(50, 20)
        Me.MenuAjuda.Text = "Ajuda"
        '
        'MenuAjudaVerificarAtualizacoes
        '
        Me.MenuAjudaVerificarAtualizacoes.Name = "MenuAjudaVerificarAtualizacoes"
        Me.MenuAjudaVerificarAtualizacoes.Size = New System.Drawing.Size(225, 22)
        Me.MenuAjudaVerificarAtualizacoes.Text = "Verificar atualizações..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(222, 6)
        '
        'MenuAjudaSolicitarAssistenciaRemota
        '
        Me.MenuAjudaSolicitarAssistenciaRemota.Name = "MenuAjudaSolicitarAssistenciaRemota"
        Me.MenuAjudaSolicitarAssistenciaRemota.Size = New System.Drawing.Size(225, 22)
        Me.MenuAjudaSolicitarAssistenciaRemota.Text = "Solicitar assistência remota..."
        '
        'MenuManutencao
        '
        Me.MenuManutencao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarupdatedatToolStripMenuItem, Me.ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem})
        Me.MenuManutencao.Name = "MenuManutencao"
        Me.MenuManutencao.Size = New System.Drawing.Size(117, 20)
        Me.MenuManutencao.Text = "<MANUTENÇÃO>"
        '
        'GerarupdatedatToolStripMenuItem
        '
        Me.GerarupdatedatToolStripMenuItem.Name = "GerarupdatedatToolStripMenuItem"
        Me.GerarupdatedatToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.GerarupdatedatToolStripMenuItem.Text = "Gerar `update.dat`..."
        '
        'ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem
        '
        Me.ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportaçãoTabelaExcelToolStripMenuItem, Me.ExportaçãoTabelaExcelToolStripMenuItem, Me.GerarExcelSQLToolStripMenuItem})
        Me.ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem.Image = CType(resources.GetObject("ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem.Name = "ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem"
        Me.ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ImportaçãoExportaçãoBancoDeDadosToolStripMenuItem.Text = "Importação/Exportação Banco de dados..."
        '
        'ImportaçãoTabelaExcelToolStripMenuItem
        '
        Me.ImportaçãoTabelaExcelToolStripMenuItem.Image = CType(resources.GetObject("ImportaçãoTabelaExcelToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportaçãoTabelaExcelToolStripMenuItem.Name = "ImportaçãoTabelaExcelToolStripMenuItem"
        Me.ImportaçãoTabelaExcelToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ImportaçãoTabelaExcelToolStripMenuItem.Text = "Importação Tabela Excel..."
        '
        'ExportaçãoTabelaExcelToolStripMenuItem
        '
        Me.ExportaçãoTabelaExcelToolStripMenuItem.Image = CType(resources.GetObject("ExportaçãoTabelaExcelToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportaçãoTabelaExcelToolStripMenuItem.Name = "ExportaçãoTabelaExcelToolStripMenuItem"
        Me.ExportaçãoTabelaExcelToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ExportaçãoTabelaExcelToolStripMenuItem.Text = "Exportação Tabela Excel..."
        '
        'GerarExcelSQLToolStripMenuItem
        '
        Me.GerarExcelSQLToolStripMenuItem.Image = CType(resources.GetObject("GerarExcelSQLToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GerarExcelSQLToolStripMenuItem.Name = "GerarExcelSQLToolStripMenuItem"
        Me.GerarExcelSQLToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.GerarExcelSQLToolStripMenuItem.Text = "Gerar Excel SQL..."
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Enabled = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 710)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1370, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusStrip1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel1.Image = CType(resources.GetObject("ToolStripStatusLabel1.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(271, 17)
        Me.ToolStripStatusLabel1.Text = "Atualização disponível! Clique para atualizar..."
        '
        'timerBlinkText
        '
        Me.timerBlinkText.Interval = 500
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button1.Enabled = False
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(287, 110)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(247, 61)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Controle Patrimonial"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Yellow
        Me.Button2.Enabled = False
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(550, 110)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(247, 61)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Administrativo"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.LimeGreen
        Me.Button3.Enabled = False
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(1076, 110)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(247, 61)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "Comercial"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Red
        Me.Button4.Enabled = False
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(813, 110)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(247, 61)
        Me.Button4.TabIndex = 16
        Me.Button4.Text = "Atendimento"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Red
        Me.Button5.Enabled = False
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(813, 320)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(247, 61)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "Departamento Técnico"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(325, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(685, 32)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "DDS - Transmitindo Conhecimentos, Energizando seu Dia !"
        '
        'lblSaudacao
        '
        Me.lblSaudacao.AutoSize = True
        Me.lblSaudacao.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaudacao.Location = New System.Drawing.Point(28, 71)
        Me.lblSaudacao.Name = "lblSaudacao"
        Me.lblSaudacao.Size = New System.Drawing.Size(55, 20)
        Me.lblSaudacao.TabIndex = 19
        Me.lblSaudacao.Text = "Label2"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.DarkOrchid
        Me.Button6.Enabled = False
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(24, 110)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(247, 61)
        Me.Button6.TabIndex = 21
        Me.Button6.Text = "Contabilidade"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.WhatsApp_Image_2022_03_22_at_09_55_42
        Me.PictureBox1.Location = New System.Drawing.Point(1154, 577)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 85)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 577)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(216, 85)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 23
        Me.PictureBox2.TabStop = False
        '
        'lvsAtualizados
        '
        Me.lvsAtualizados.BackColor = System.Drawing.SystemColors.Window
        Me.lvsAtualizados.Enabled = False
        Me.lvsAtualizados.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvsAtualizados.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvsAtualizados.FullRowSelect = True
        Me.lvsAtualizados.GridLines = True
        Me.lvsAtualizados.HideSelection = False
        Me.lvsAtualizados.LabelWrap = False
        Me.lvsAtualizados.Location = New System.Drawing.Point(1089, 377)
        Me.lvsAtualizados.Name = "lvsAtualizados"
        Me.lvsAtualizados.Size = New System.Drawing.Size(178, 189)
        Me.lvsAtualizados.TabIndex = 138
        Me.lvsAtualizados.UseCompatibleStateImageBehavior = False
        Me.lvsAtualizados.View = System.Windows.Forms.View.Details
        Me.lvsAtualizados.Visible = False
        '
        'lvSistemasContabil
        '
        Me.lvSistemasContabil.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvSistemasContabil.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6})
        Me.lvSistemasContabil.DBuffered = False
        Me.lvSistemasContabil.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSistemasContabil.FullRowSelect = True
        Me.lvSistemasContabil.HideSelection = False
        Me.lvSistemasContabil.Location = New System.Drawing.Point(24, 179)
        Me.lvSistemasContabil.MultiSelect = False
        Me.lvSistemasContabil.Name = "lvSistemasContabil"
        Me.lvSistemasContabil.Scrollable = False
        Me.lvSistemasContabil.ShowItemToolTips = True
        Me.lvSistemasContabil.Size = New System.Drawing.Size(257, 159)
        Me.lvSistemasContabil.TabIndex = 20
        Me.lvSistemasContabil.TileSize = New System.Drawing.Size(400, 70)
        Me.lvSistemasContabil.UseCompatibleStateImageBehavior = False
        Me.lvSistemasContabil.View = System.Windows.Forms.View.Tile
        '
        'lvSistemasDepto
        '
        Me.lvSistemasDepto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvSistemasDepto.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5})
        Me.lvSistemasDepto.DBuffered = False
        Me.lvSistemasDepto.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSistemasDepto.FullRowSelect = True
        Me.lvSistemasDepto.HideSelection = False
        Me.lvSistemasDepto.Location = New System.Drawing.Point(812, 395)
        Me.lvSistemasDepto.MultiSelect = False
        Me.lvSistemasDepto.Name = "lvSistemasDepto"
        Me.lvSistemasDepto.Scrollable = False
        Me.lvSistemasDepto.ShowItemToolTips = True
        Me.lvSistemasDepto.Size = New System.Drawing.Size(253, 200)
        Me.lvSistemasDepto.TabIndex = 12
        Me.lvSistemasDepto.TileSize = New System.Drawing.Size(400, 70)
        Me.lvSistemasDepto.UseCompatibleStateImageBehavior = False
        Me.lvSistemasDepto.View = System.Windows.Forms.View.Tile
        '
        'lvSistemasCom
        '
        Me.lvSistemasCom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvSistemasCom.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.lvSistemasCom.DBuffered = False
        Me.lvSistemasCom.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSistemasCom.FullRowSelect = True
        Me.lvSistemasCom.HideSelection = False
        Me.lvSistemasCom.Location = New System.Drawing.Point(1076, 181)
        Me.lvSistemasCom.MultiSelect = False
        Me.lvSistemasCom.Name = "lvSistemasCom"
        Me.lvSistemasCom.Scrollable = False
        Me.lvSistemasCom.ShowItemToolTips = True
        Me.lvSistemasCom.Size = New System.Drawing.Size(257, 178)
        Me.lvSistemasCom.TabIndex = 11
        Me.lvSistemasCom.TileSize = New System.Drawing.Size(400, 70)
        Me.lvSistemasCom.UseCompatibleStateImageBehavior = False
        Me.lvSistemasCom.View = System.Windows.Forms.View.Tile
        '
        'lvSistemasAtendimento
        '
        Me.lvSistemasAtendimento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvSistemasAtendimento.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.lvSistemasAtendimento.DBuffered = False
        Me.lvSistemasAtendimento.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSistemasAtendimento.FullRowSelect = True
        Me.lvSistemasAtendimento.HideSelection = False
        Me.lvSistemasAtendimento.Location = New System.Drawing.Point(812, 181)
        Me.lvSistemasAtendimento.MultiSelect = False
        Me.lvSistemasAtendimento.Name = "lvSistemasAtendimento"
        Me.lvSistemasAtendimento.Scrollable = False
        Me.lvSistemasAtendimento.ShowItemToolTips = True
        Me.lvSistemasAtendimento.Size = New System.Drawing.Size(257, 100)
        Me.lvSistemasAtendimento.TabIndex = 10
        Me.lvSistemasAtendimento.TileSize = New System.Drawing.Size(400, 70)
        Me.lvSistemasAtendimento.UseCompatibleStateImageBehavior = False
        Me.lvSistemasAtendimento.View = System.Windows.Forms.View.Tile
        '
        'lvSistemasAdmin
        '
        Me.lvSistemasAdmin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvSistemasAdmin.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lvSistemasAdmin.DBuffered = False
        Me.lvSistemasAdmin.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSistemasAdmin.FullRowSelect = True
        Me.lvSistemasAdmin.HideSelection = False
        Me.lvSistemasAdmin.Location = New System.Drawing.Point(550, 181)
        Me.lvSistemasAdmin.MultiSelect = False
        Me.lvSistemasAdmin.Name = "lvSistemasAdmin"
        Me.lvSistemasAdmin.Scrollable = False
        Me.lvSistemasAdmin.ShowItemToolTips = True
        Me.lvSistemasAdmin.Size = New System.Drawing.Size(253, 415)
        Me.lvSistemasAdmin.TabIndex = 9
        Me.lvSistemasAdmin.TileSize = New System.Drawing.Size(400, 70)
        Me.lvSistemasAdmin.UseCompatibleStateImageBehavior = False
        Me.lvSistemasAdmin.View = System.Windows.Forms.View.Tile
        '
        'lvSistemas
        '
        Me.lvSistemas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvSistemas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvSistemas.DBuffered = False
        Me.lvSistemas.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSistemas.FullRowSelect = True
        Me.lvSistemas.HideSelection = False
        Me.lvSistemas.Location = New System.Drawing.Point(287, 181)
        Me.lvSistemas.MultiSelect = False
        Me.lvSistemas.Name = "lvSistemas"
        Me.lvSistemas.Scrollable = False
        Me.lvSistemas.ShowItemToolTips = True
        Me.lvSistemas.Size = New System.Drawing.Size(257, 416)
        Me.lvSistemas.TabIndex = 8
        Me.lvSistemas.TileSize = New System.Drawing.Size(400, 70)
        Me.lvSistemas.UseCompatibleStateImageBehavior = False
        Me.lvSistemas.View = System.Windows.Forms.View.Tile
        '
        'pBarArquivo
        '
        Me.pBarArquivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarArquivo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pBarArquivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pBarArquivo.Enabled = False
        Me.pBarArquivo.Location = New System.Drawing.Point(137, -428)
        Me.pBarArquivo.Name = "pBarArquivo"
        Me.pBarArquivo.Size = New System.Drawing.Size(1056, 23)
        Me.pBarArquivo.TabIndex = 3
        Me.pBarArquivo.TabStop = False
        Me.pBarArquivo.Visible = False
        '
        'pBarGeral
        '
        Me.pBarGeral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarGeral.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pBarGeral.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pBarGeral.Enabled = False
        Me.pBarGeral.Location = New System.Drawing.Point(243, -428)
        Me.pBarGeral.Name = "pBarGeral"
        Me.pBarGeral.Size = New System.Drawing.Size(1056, 23)
        Me.pBarGeral.TabIndex = 2
        Me.pBarGeral.TabStop = False
        Me.pBarGeral.Visible = False
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1364, 749)
        Me.Controls.Add(Me.lvsAtualizados)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.lvSistemasContabil)
        Me.Controls.Add(Me.lblSaudacao)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lvSistemasDepto)
        Me.Controls.Add(Me.lvSistemasCom)
        Me.Controls.Add(Me.lvSistemasAtendimento)
        Me.Controls.Add(Me.lvSistemasAdmin)
        Me.Controls.Add(Me.lvSistemas)
        Me.Controls.Add(Me.pBarArquivo)
        Me.Controls.Add(Me.pBarGeral)
        Me.Controls.Add(Me.menuPrincipal)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuPrincipal
        Me.Name = "frmPrincipal"
        Me.Text = "DDSystem"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.menuPrincipal.ResumeLayout(False)
        Me.menuPrincipal.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBarArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBarGeral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
