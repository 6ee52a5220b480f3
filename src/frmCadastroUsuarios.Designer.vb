<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroUsuarios
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer. 
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCadastroUsuarios))
        Me.tsPrincipal = New System.Windows.Forms.ToolStrip
        Me.botaoNovo = New System.Windows.Forms.ToolStripButton
        Me.botaoSalvar = New System.Windows.Forms.ToolStripButton
        Me.botaoExcluir = New System.Windows.Forms.ToolStripButton
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator
        Me.botaoProcurar = New System.Windows.Forms.ToolStripButton
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator
        Me.botaoFechar = New System.Windows.Forms.ToolStripButton
        Me.gbDadosUsuario = New System.Windows.Forms.GroupBox
        Me.chkAdmin = New System.Windows.Forms.CheckBox
        Me.labelCodigo = New System.Windows.Forms.Label
        Me.txtCodigoUsuario = New System.Windows.Forms.TextBox
        Me.labelUltimoAcesso = New System.Windows.Forms.Label
        Me.txtUltimoAcesso = New System.Windows.Forms.TextBox
        Me.txtConfirmacaoSenha = New System.Windows.Forms.TextBox
        Me.txtNomeCompleto = New System.Windows.Forms.TextBox
        Me.btAtualizaPerfis = New System.Windows.Forms.Button
        Me.txtSenha = New System.Windows.Forms.TextBox
        Me.labelSenha = New System.Windows.Forms.Label
        Me.labelNomeCompleto = New System.Windows.Forms.Label
        Me.labelPerfilMenus = New System.Windows.Forms.Label
        Me.txtLogin = New System.Windows.Forms.TextBox
        Me.labelConfirmacaoSenha = New System.Windows.Forms.Label
        Me.labelLogin = New System.Windows.Forms.Label
        Me.cbPerfilMenus = New System.Windows.Forms.ComboBox
        Me.lvEmpresas = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.gbPermissoes = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbSelNone = New System.Windows.Forms.LinkLabel
        Me.lbSelAll = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lvAcessos = New System.Windows.Forms.ListView
        Me.clIdSistema = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clSistema = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clPerfil = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clEmpresas = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btRemoveAcesso = New System.Windows.Forms.Button
        Me.btAdAcesso = New System.Windows.Forms.Button
        Me.btAtualizaSistemas = New System.Windows.Forms.Button
        Me.labelEmpresas = New System.Windows.Forms.Label
        Me.cmbSistemas = New System.Windows.Forms.ComboBox
        Me.labelSistema = New System.Windows.Forms.Label
        Me.tsPrincipal.SuspendLayout()
        Me.gbDadosUsuario.SuspendLayout()
        Me.gbPermissoes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsPrincipal
        '
        Me.tsPrincipal.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.botaoNovo, Me.botaoSalvar, Me.botaoExcluir, Me.separador1, Me.botaoProcurar, Me.separador2, Me.botaoFechar})
        Me.tsPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tsPrincipal.Name = "tsPrincipal"
        Me.tsPrincipal.Size = New System.Drawing.Size(514, 54)
        Me.tsPrincipal.TabIndex = 2
        Me.tsPrincipal.Text = "ToolStrip1"
        '
        'botaoNovo
        '
        Me.botaoNovo.Image = CType(resources.GetObject("botaoNovo.Image"), System.Drawing.Image)
        Me.botaoNovo.ImageTransparentColor = System.Drawing.Color.Silver
        Me.botaoNovo.Name = "botaoNovo"
        Me.botaoNovo.Size = New System.Drawing.Size(40, 51)
        Me.botaoNovo.Text = "Novo"
        Me.botaoNovo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.botaoNovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'botaoSalvar
        '
        Me.botaoSalvar.Image = CType(resources.GetObject("botaoSalvar.Image"), System.Drawing.Image)
        Me.botaoSalvar.ImageTransparentColor = System.Drawing.Color.Silver
        Me.botaoSalvar.Name = "botaoSalvar"
        Me.botaoSalvar.Size = New System.Drawing.Size(42, 51)
        Me.botaoSalvar.Text = "Salvar"
        Me.botaoSalvar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.botaoSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'botaoExcluir
        '
        Me.botaoExcluir.Image = CType(resources.GetObject("botaoExcluir.Image"), System.Drawing.Image)
        Me.botaoExcluir.ImageTransparentColor = System.Drawing.Color.Silver
        Me.botaoExcluir.Name = "botaoExcluir"
        Me.botaoExcluir.Size = New System.Drawing.Size(46, 51)
        Me.botaoExcluir.Text = "Excluir"
        Me.botaoExcluir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.botaoExcluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 54)
        '
        'botaoProcurar
        '
        Me.botaoProcurar.Image = CType(resources.GetObject("botaoProcurar.Image"), System.Drawing.Image)
        Me.botaoProcurar.ImageTransparentColor = System.Drawing.Color.Silver
        Me.botaoProcurar.Name = "botaoProcurar"
        Me.botaoProcurar.Size = New System.Drawing.Size(56, 51)
        Me.botaoProcurar.Text = "Procurar"
        Me.botaoProcurar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.botaoProcurar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 54)
        '
        'botaoFechar
        '
        Me.botaoFechar.Image = CType(resources.GetObject("botaoFechar.Image"), System.Drawing.Image)
        Me.botaoFechar.ImageTransparentColor = System.Drawing.Color.Silver
        Me.botaoFechar.Name = "botaoFechar"
        Me.botaoFechar.Size = New System.Drawing.Size(46, 51)
        Me.botaoFechar.Text = "Fechar"
        Me.botaoFechar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.botaoFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'gbDadosUsuario
        '
        Me.gbDadosUsuario.Controls.Add(Me.chkAdmin)
        Me.gbDadosUsuario.Controls.Add(Me.labelCodigo)
        Me.gbDadosUsuario.Controls.Add(Me.txtCodigoUsuario)
        Me.gbDadosUsuario.Controls.Add(Me.labelUltimoAcesso)
        Me.gbDadosUsuario.Controls.Add(Me.txtUltimoAcesso)
        Me.gbDadosUsuario.Controls.Add(Me.txtConfirmacaoSenha)
        Me.gbDadosUsuario.Controls.Add(Me.txtNomeCompleto)
        Me.gbDadosUsuario.Controls.Add(Me.btAtualizaPerfis)
        Me.gbDadosUsuario.Controls.Add(Me.txtSenha)
        Me.gbDadosUsuario.Controls.Add(Me.labelSenha)
        Me.gbDadosUsuario.Controls.Add(Me.labelNomeCompleto)
        Me.gbDadosUsuario.Controls.Add(Me.labelPerfilMenus)
        Me.gbDadosUsuario.Controls.Add(Me.txtLogin)
        Me.gbDadosUsuario.Controls.Add(Me.labelConfirmacaoSenha)
        Me.gbDadosUsuario.Controls.Add(Me.labelLogin)
        Me.gbDadosUsuario.Controls.Add(Me.cbPerfilMenus)
        Me.gbDadosUsuario.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDadosUsuario.Location = New System.Drawing.Point(12, 57)
        Me.gbDadosUsuario.Name = "gbDadosUsuario"
        Me.gbDadosUsuario.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.gbDadosUsuario.Size = New System.Drawing.Size(490, 200)
        Me.gbDadosUsuario.TabIndex = 0
        Me.gbDadosUsuario.TabStop = False
        Me.gbDadosUsuario.Text = "Dados do Usuário"
        '
        'chkAdmin
        '
        Me.chkAdmin.AutoSize = True
        Me.chkAdmin.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdmin.Location = New System.Drawing.Point(370, 24)
        Me.chkAdmin.Name = "chkAdmin"
        Me.chkAdmin.Size = New System.Drawing.Size(102, 19)
        Me.chkAdmin.TabIndex = 2
        Me.chkAdmin.Text = "Administrador"
        Me.chkAdmin.UseVisualStyleBackColor = True
        '
        'labelCodigo
        '
        Me.labelCodigo.AutoSize = True
        Me.labelCodigo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCodigo.Location = New System.Drawing.Point(67, 25)
        Me.labelCodigo.Name = "labelCodigo"
        Me.labelCodigo.Size = New System.Drawing.Size(49, 15)
        Me.labelCodigo.TabIndex = 0
        Me.labelCodigo.Text = "Código:"
        '
        'txtCodigoUsuario
        '
        Me.txtCodigoUsuario.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoUsuario.Location = New System.Drawing.Point(122, 22)
        Me.txtCodigoUsuario.Name = "txtCodigoUsuario"
        Me.txtCodigoUsuario.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoUsuario.TabIndex = 1
        Me.txtCodigoUsuario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelUltimoAcesso
        '
        Me.labelUltimoAcesso.AutoSize = True
        Me.labelUltimoAcesso.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelUltimoAcesso.Location = New System.Drawing.Point(30, 170)
        Me.labelUltimoAcesso.Name = "labelUltimoAcesso"
        Me.labelUltimoAcesso.Size = New System.Drawing.Size(86, 15)
        Me.labelUltimoAcesso.TabIndex = 14
        Me.labelUltimoAcesso.Text = "Último Acesso:"
        '
        'txtUltimoAcesso
        '
        Me.txtUltimoAcesso.Enabled = False
        Me.txtUltimoAcesso.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUltimoAcesso.Location = New System.Drawing.Point(122, 167)
        Me.txtUltimoAcesso.Name = "txtUltimoAcesso"
        Me.txtUltimoAcesso.Size = New System.Drawing.Size(124, 23)
        Me.txtUltimoAcesso.TabIndex = 15
        '
        'txtConfirmacaoSenha
        '
        Me.txtConfirmacaoSenha.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirmacaoSenha.Location = New System.Drawing.Point(348, 109)
        Me.txtConfirmacaoSenha.Name = "txtConfirmacaoSenha"
        Me.txtConfirmacaoSenha.Size = New System.Drawing.Size(124, 23)
        Me.txtConfirmacaoSenha.TabIndex = 10
        Me.txtConfirmacaoSenha.UseSystemPasswordChar = True
        '
        'txtNomeCompleto
        '
        Me.txtNomeCompleto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeCompleto.Location = New System.Drawing.Point(122, 51)
        Me.txtNomeCompleto.Name = "txtNomeCompleto"
        Me.txtNomeCompleto.Size = New System.Drawing.Size(350, 23)
        Me.txtNomeCompleto.TabIndex = 4
        '
        'btAtualizaPerfis
        '
        Me.btAtualizaPerfis.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAtualizaPerfis.Image = CType(resources.GetObject("btAtualizaPerfis.Image"), System.Drawing.Image)
        Me.btAtualizaPerfis.Location = New System.Drawing.Point(448, 137)
        Me.btAtualizaPerfis.Name = "btAtualizaPerfis"
        Me.btAtualizaPerfis.Size = New System.Drawing.Size(25, 25)
        Me.btAtualizaPerfis.TabIndex = 13
        Me.btAtualizaPerfis.UseVisualStyleBackColor = True
        '
        'txtSenha
        '
        Me.txtSenha.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSenha.Location = New System.Drawing.Point(122, 109)
        Me.txtSenha.Name = "txtSenha"
        Me.txtSenha.Size = New System.Drawing.Size(124, 23)
        Me.txtSenha.TabIndex = 8
        Me.txtSenha.UseSystemPasswordChar = True
        '
        'labelSenha
        '
        Me.labelSenha.AutoSize = True
        Me.labelSenha.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSenha.Location = New System.Drawing.Point(74, 112)
        Me.labelSenha.Name = "labelSenha"
        Me.labelSenha.Size = New System.Drawing.Size(42, 15)
        Me.labelSenha.TabIndex = 7
        Me.labelSenha.Text = "Senha:"
        Me.labelSenha.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelNomeCompleto
        '
        Me.labelNomeCompleto.AutoSize = True
        Me.labelNomeCompleto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNomeCompleto.Location = New System.Drawing.Point(17, 54)
        Me.labelNomeCompleto.Name = "labelNomeCompleto"
        Me.labelNomeCompleto.Size = New System.Drawing.Size(99, 15)
        Me.labelNomeCompleto.TabIndex = 3
        Me.labelNomeCompleto.Text = "Nome Completo:"
        Me.labelNomeCompleto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelPerfilMenus
        '
        Me.labelPerfilMenus.AutoSize = True
        Me.labelPerfilMenus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelPerfilMenus.Location = New System.Drawing.Point(23, 141)
        Me.labelPerfilMenus.Name = "labelPerfilMenus"
        Me.labelPerfilMenus.Size = New System.Drawing.Size(93, 15)
        Me.labelPerfilMenus.TabIndex = 11
        Me.labelPerfilMenus.Text = "Perfil de Acesso:"
        '
        'txtLogin
        '
        Me.txtLogin.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogin.Location = New System.Drawing.Point(122, 80)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(350, 23)
        Me.txtLogin.TabIndex = 6
        '
        'labelConfirmacaoSenha
        '
        Me.labelConfirmacaoSenha.AutoSize = True
        Me.labelConfirmacaoSenha.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelConfirmacaoSenha.Location = New System.Drawing.Point(263, 112)
        Me.labelConfirmacaoSenha.Name = "labelConfirmacaoSenha"
        Me.labelConfirmacaoSenha.Size = New System.Drawing.Size(79, 15)
        Me.labelConfirmacaoSenha.TabIndex = 9
        Me.labelConfirmacaoSenha.Text = "Confirmação:"
        Me.labelConfirmacaoSenha.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelLogin
        '
        Me.labelLogin.AutoSize = True
        Me.labelLogin.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelLogin.Location = New System.Drawing.Point(76, 83)
        Me.labelLogin.Name = "labelLogin"
        Me.labelLogin.Size = New System.Drawing.Size(40, 15)
        Me.labelLogin.TabIndex = 5
        Me.labelLogin.Text = "Login:"
        Me.labelLogin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbPerfilMenus
        '
        Me.cbPerfilMenus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPerfilMenus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPerfilMenus.FormattingEnabled = True
        Me.cbPerfilMenus.Location = New System.Drawing.Point(122, 138)
        Me.cbPerfilMenus.Name = "cbPerfilMenus"
        Me.cbPerfilMenus.Size = New System.Drawing.Size(326, 23)
        Me.cbPerfilMenus.TabIndex = 12
        '
        'lvEmpresas
        '
        Me.lvEmpresas.CheckBoxes = True
        Me.lvEmpresas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvEmpresas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvEmpresas.FullRowSelect = True
        Me.lvEmpresas.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvEmpresas.HideSelection = False
        Me.lvEmpresas.Location = New System.Drawing.Point(122, 50)
        Me.lvEmpresas.MultiSelect = False
        Me.lvEmpresas.Name = "lvEmpresas"
        Me.lvEmpresas.Size = New System.Drawing.Size(350, 80)
        Me.lvEmpresas.TabIndex = 4
        Me.lvEmpresas.UseCompatibleStateImageBehavior = False
        Me.lvEmpresas.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 304
        '
        'gbPermissoes
        '
        Me.gbPermissoes.Controls.Add(Me.Label1)
        Me.gbPermissoes.Controls.Add(Me.lbSelNone)
        Me.gbPermissoes.Controls.Add(Me.lbSelAll)
        Me.gbPermissoes.Controls.Add(Me.GroupBox1)
        Me.gbPermissoes.Controls.Add(Me.lvEmpresas)
        Me.gbPermissoes.Controls.Add(Me.btRemoveAcesso)
        Me.gbPermissoes.Controls.Add(Me.btAdAcesso)
        Me.gbPermissoes.Controls.Add(Me.btAtualizaSistemas)
        Me.gbPermissoes.Controls.Add(Me.labelEmpresas)
        Me.gbPermissoes.Controls.Add(Me.cmbSistemas)
        Me.gbPermissoes.Controls.Add(Me.labelSistema)
        Me.gbPermissoes.Enabled = False
        Me.gbPermissoes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPermissoes.Location = New System.Drawing.Point(12, 263)
        Me.gbPermissoes.Name = "gbPermissoes"
        Me.gbPermissoes.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.gbPermissoes.Size = New System.Drawing.Size(490, 320)
        Me.gbPermissoes.TabIndex = 1
        Me.gbPermissoes.TabStop = False
        Me.gbPermissoes.Text = "Permissões"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(119, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Selecionar:"
        '
        'lbSelNone
        '
        Me.lbSelNone.AutoSize = True
        Me.lbSelNone.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSelNone.Location = New System.Drawing.Point(232, 133)
        Me.lbSelNone.Name = "lbSelNone"
        Me.lbSelNone.Size = New System.Drawing.Size(60, 15)
        Me.lbSelNone.TabIndex = 7
        Me.lbSelNone.TabStop = True
        Me.lbSelNone.Text = "Nenhuma"
        '
        'lbSelAll
        '
        Me.lbSelAll.AutoSize = True
        Me.lbSelAll.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSelAll.Location = New System.Drawing.Point(189, 133)
        Me.lbSelAll.Name = "lbSelAll"
        Me.lbSelAll.Size = New System.Drawing.Size(37, 15)
        Me.lbSelAll.TabIndex = 6
        Me.lbSelAll.TabStop = True
        Me.lbSelAll.Text = "Todas"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lvAcessos)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(18, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.GroupBox1.Size = New System.Drawing.Size(454, 150)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Acessos"
        '
        'lvAcessos
        '
        Me.lvAcessos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvAcessos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clIdSistema, Me.clSistema, Me.clPerfil, Me.clEmpresas})
        Me.lvAcessos.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvAcessos.FullRowSelect = True
        Me.lvAcessos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvAcessos.HideSelection = False
        Me.lvAcessos.Location = New System.Drawing.Point(18, 22)
        Me.lvAcessos.MultiSelect = False
        Me.lvAcessos.Name = "lvAcessos"
        Me.lvAcessos.Size = New System.Drawing.Size(418, 118)
        Me.lvAcessos.TabIndex = 0
        Me.lvAcessos.UseCompatibleStateImageBehavior = False
        Me.lvAcessos.View = System.Windows.Forms.View.Details
        '
        'clIdSistema
        '
        Me.clIdSistema.DisplayIndex = 3
        Me.clIdSistema.Text = "Id"
        Me.clIdSistema.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.clIdSistema.Width = 0
        '
        'clSistema
        '
        Me.clSistema.DisplayIndex = 0
        Me.clSistema.Text = "Módulo"
        Me.clSistema.Width = 200
        '
        'clPerfil
        '
        Me.clPerfil.DisplayIndex = 1
        Me.clPerfil.Text = "Perfil"
        Me.clPerfil.Width = 190
        '
        'clEmpresas
        '
        Me.clEmpresas.DisplayIndex = 2
        Me.clEmpresas.Text = "Empresas"
        Me.clEmpresas.Width = 0
        '
        'btRemoveAcesso
        '
        Me.btRemoveAcesso.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRemoveAcesso.Image = CType(resources.GetObject("btRemoveAcesso.Image"), System.Drawing.Image)
        Me.btRemoveAcesso.Location = New System.Drawing.Point(449, 130)
        Me.btRemoveAcesso.Name = "btRemoveAcesso"
        Me.btRemoveAcesso.Size = New System.Drawing.Size(24, 24)
        Me.btRemoveAcesso.TabIndex = 9
        Me.btRemoveAcesso.TabStop = False
        Me.btRemoveAcesso.UseVisualStyleBackColor = True
        '
        'btAdAcesso
        '
        Me.btAdAcesso.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdAcesso.Image = CType(resources.GetObject("btAdAcesso.Image"), System.Drawing.Image)
        Me.btAdAcesso.Location = New System.Drawing.Point(426, 130)
        Me.btAdAcesso.Name = "btAdAcesso"
        Me.btAdAcesso.Size = New System.Drawing.Size(24, 24)
        Me.btAdAcesso.TabIndex = 8
        Me.btAdAcesso.UseVisualStyleBackColor = True
        '
        'btAtualizaSistemas
        '
        Me.btAtualizaSistemas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAtualizaSistemas.Image = CType(resources.GetObject("btAtualizaSistemas.Image"), System.Drawing.Image)
        Me.btAtualizaSistemas.Location = New System.Drawing.Point(448, 20)
        Me.btAtualizaSistemas.Name = "btAtualizaSistemas"
        Me.btAtualizaSistemas.Size = New System.Drawing.Size(25, 25)
        Me.btAtualizaSistemas.TabIndex = 2
        Me.btAtualizaSistemas.UseVisualStyleBackColor = True
        '
        'labelEmpresas
        '
        Me.labelEmpresas.AutoSize = True
        Me.labelEmpresas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEmpresas.Location = New System.Drawing.Point(56, 54)
        Me.labelEmpresas.Name = "labelEmpresas"
        Me.labelEmpresas.Size = New System.Drawing.Size(60, 15)
        Me.labelEmpresas.TabIndex = 3
        Me.labelEmpresas.Text = "Empresas:"
        '
        'cmbSistemas
        '
        Me.cmbSistemas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSistemas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSistemas.FormattingEnabled = True
        Me.cmbSistemas.Location = New System.Drawing.Point(122, 21)
        Me.cmbSistemas.Name = "cmbSistemas"
        Me.cmbSistemas.Size = New System.Drawing.Size(326, 23)
        Me.cmbSistemas.TabIndex = 1
        '
        'labelSistema
        '
        Me.labelSistema.AutoSize = True
        Me.labelSistema.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSistema.Location = New System.Drawing.Point(64, 25)
        Me.labelSistema.Name = "labelSistema"
        Me.labelSistema.Size = New System.Drawing.Size(52, 15)
        Me.labelSistema.TabIndex = 0
        Me.labelSistema.Text = "Módulo:"
        '
        'frmCadastroUsuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 595)
        Me.Controls.Add(Me.gbPermissoes)
        Me.Controls.Add(Me.gbDadosUsuario)
        Me.Controls.Add(Me.tsPrincipal)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmCadastroUsuarios"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Usuários e Permissões"
        Me.tsPrincipal.ResumeLayout(False)
        Me.tsPrincipal.PerformLayout()
        Me.gbDadosUsuario.ResumeLayout(False)
        Me.gbDadosUsuario.PerformLayout()
        Me.gbPermissoes.ResumeLayout(False)
        Me.gbPermissoes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsPrincipal As System.Windows.Forms.ToolStrip
    Friend WithEvents botaoNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents botaoSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents botaoExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents botaoProcurar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents botaoFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents gbDadosUsuario As System.Windows.Forms.GroupBox
    Friend WithEvents txtNomeCompleto As System.Windows.Forms.TextBox
    Friend WithEvents txtSenha As System.Windows.Forms.TextBox
    Friend WithEvents labelSenha As System.Windows.Forms.Label
    Friend WithEvents labelNomeCompleto As System.Windows.Forms.Label
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents labelConfirmacaoSenha As System.Windows.Forms.Label
    Friend WithEvents labelLogin As System.Windows.Forms.Label
    Friend WithEvents labelUltimoAcesso As System.Windows.Forms.Label
    Friend WithEvents txtUltimoAcesso As System.Windows.Forms.TextBox
    Friend WithEvents txtConfirmacaoSenha As System.Windows.Forms.TextBox
    Friend WithEvents lvEmpresas As System.Windows.Forms.ListView
    Friend WithEvents cbPerfilMenus As System.Windows.Forms.ComboBox
    Friend WithEvents labelPerfilMenus As System.Windows.Forms.Label
    Friend WithEvents gbPermissoes As System.Windows.Forms.GroupBox
    Friend WithEvents labelEmpresas As System.Windows.Forms.Label
    Friend WithEvents cmbSistemas As System.Windows.Forms.ComboBox
    Friend WithEvents labelSistema As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents labelCodigo As System.Windows.Forms.Label
    Friend WithEvents txtCodigoUsuario As System.Windows.Forms.TextBox
    Friend WithEvents btAtualizaSistemas As System.Windows.Forms.Button
    Friend WithEvents btAtualizaPerfis As System.Windows.Forms.Button
    Friend WithEvents btRemoveAcesso As System.Windows.Forms.Button
    Friend WithEvents btAdAcesso As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvAcessos As System.Windows.Forms.ListView
    Friend WithEvents clSistema As System.Windows.Forms.ColumnHeader
    Friend WithEvents clPerfil As System.Windows.Forms.ColumnHeader
    Friend WithEvents clEmpresas As System.Windows.Forms.ColumnHeader
    Friend WithEvents clIdSistema As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSelNone As System.Windows.Forms.LinkLabel
    Friend WithEvents lbSelAll As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAdmin As System.Windows.Forms.CheckBox
End Class
