<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroPermissoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCadastroPermissoes))
        Me.gbPermissoes = New System.Windows.Forms.GroupBox()
        Me.btSalvarPermissoes = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbSistemas = New System.Windows.Forms.ComboBox()
        Me.chkExpandirTudo = New System.Windows.Forms.CheckBox()
        Me.chkSelecionarTodos = New System.Windows.Forms.CheckBox()
        Me.tvPermissoes = New System.Windows.Forms.TreeView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDescricaoPerfil = New System.Windows.Forms.TextBox()
        Me.btLocalizarPerfil = New System.Windows.Forms.Button()
        Me.txtIdPerfil = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btNovo = New System.Windows.Forms.ToolStripButton()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btExcluir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.txtIdPerfilPrincipal = New System.Windows.Forms.TextBox()
        Me.gbPermissoes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPermissoes
        '
        Me.gbPermissoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbPermissoes.Controls.Add(Me.btSalvarPermissoes)
        Me.gbPermissoes.Controls.Add(Me.Button1)
        Me.gbPermissoes.Controls.Add(Me.Label2)
        Me.gbPermissoes.Controls.Add(Me.cbSistemas)
        Me.gbPermissoes.Controls.Add(Me.chkExpandirTudo)
        Me.gbPermissoes.Controls.Add(Me.chkSelecionarTodos)
        Me.gbPermissoes.Controls.Add(Me.tvPermissoes)
        Me.gbPermissoes.Enabled = False
        Me.gbPermissoes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPermissoes.Location = New System.Drawing.Point(12, 118)
        Me.gbPermissoes.Name = "gbPermissoes"
        Me.gbPermissoes.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.gbPermissoes.Size = New System.Drawing.Size(460, 432)
        Me.gbPermissoes.TabIndex = 1
        Me.gbPermissoes.TabStop = False
        Me.gbPermissoes.Text = "Permissões"
        '
        'btSalvarPermissoes
        '
        Me.btSalvarPermissoes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSalvarPermissoes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSalvarPermissoes.Image = CType(resources.GetObject("btSalvarPermissoes.Image"), System.Drawing.Image)
        Me.btSalvarPermissoes.Location = New System.Drawing.Point(418, 397)
        Me.btSalvarPermissoes.Name = "btSalvarPermissoes"
        Me.btSalvarPermissoes.Size = New System.Drawing.Size(25, 25)
        Me.btSalvarPermissoes.TabIndex = 6
        Me.btSalvarPermissoes.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(417, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 2
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Módulo:"
        '
        'cbSistemas
        '
        Me.cbSistemas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSistemas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSistemas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSistemas.FormattingEnabled = True
        Me.cbSistemas.Location = New System.Drawing.Point(75, 22)
        Me.cbSistemas.Name = "cbSistemas"
        Me.cbSistemas.Size = New System.Drawing.Size(342, 23)
        Me.cbSistemas.TabIndex = 1
        '
        'chkExpandirTudo
        '
        Me.chkExpandirTudo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkExpandirTudo.AutoSize = True
        Me.chkExpandirTudo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExpandirTudo.Location = New System.Drawing.Point(150, 403)
        Me.chkExpandirTudo.Name = "chkExpandirTudo"
        Me.chkExpandirTudo.Size = New System.Drawing.Size(102, 19)
        Me.chkExpandirTudo.TabIndex = 5
        Me.chkExpandirTudo.Text = "Expandir Tudo"
        Me.chkExpandirTudo.UseVisualStyleBackColor = True
        '
        'chkSelecionarTodos
        '
        Me.chkSelecionarTodos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSelecionarTodos.AutoSize = True
        Me.chkSelecionarTodos.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelecionarTodos.Location = New System.Drawing.Point(18, 403)
        Me.chkSelecionarTodos.Name = "chkSelecionarTodos"
        Me.chkSelecionarTodos.Size = New System.Drawing.Size(114, 19)
        Me.chkSelecionarTodos.TabIndex = 4
        Me.chkSelecionarTodos.Text = "Selecionar Todos"
        Me.chkSelecionarTodos.UseVisualStyleBackColor = True
        '
        'tvPermissoes
        '
        Me.tvPermissoes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvPermissoes.CheckBoxes = True
        Me.tvPermissoes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvPermissoes.HideSelection = False
        Me.tvPermissoes.Location = New System.Drawing.Point(18, 51)
        Me.tvPermissoes.Name = "tvPermissoes"
        Me.tvPermissoes.Size = New System.Drawing.Size(424, 346)
        Me.tvPermissoes.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDescricaoPerfil)
        Me.GroupBox1.Controls.Add(Me.btLocalizarPerfil)
        Me.GroupBox1.Controls.Add(Me.txtIdPerfil)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(15, 3, 15, 7)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Perfil"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Perfil:"
        '
        'txtDescricaoPerfil
        '
        Me.txtDescricaoPerfil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricaoPerfil.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoPerfil.Location = New System.Drawing.Point(162, 22)
        Me.txtDescricaoPerfil.Name = "txtDescricaoPerfil"
        Me.txtDescricaoPerfil.Size = New System.Drawing.Size(280, 23)
        Me.txtDescricaoPerfil.TabIndex = 3
        '
        'btLocalizarPerfil
        '
        Me.btLocalizarPerfil.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLocalizarPerfil.Image = CType(resources.GetObject("btLocalizarPerfil.Image"), System.Drawing.Image)
        Me.btLocalizarPerfil.Location = New System.Drawing.Point(131, 21)
        Me.btLocalizarPerfil.Name = "btLocalizarPerfil"
        Me.btLocalizarPerfil.Size = New System.Drawing.Size(25, 25)
        Me.btLocalizarPerfil.TabIndex = 2
        Me.btLocalizarPerfil.UseVisualStyleBackColor = True
        '
        'txtIdPerfil
        '
        Me.txtIdPerfil.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdPerfil.Location = New System.Drawing.Point(75, 22)
        Me.txtIdPerfil.Name = "txtIdPerfil"
        Me.txtIdPerfil.Size = New System.Drawing.Size(50, 23)
        Me.txtIdPerfil.TabIndex = 1
        Me.txtIdPerfil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.ToolStripSeparator1, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(484, 54)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btNovo
        '
        Me.btNovo.Image = CType(resources.GetObject("btNovo.Image"), System.Drawing.Image)
        Me.btNovo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btNovo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNovo.Name = "btNovo"
        Me.btNovo.Size = New System.Drawing.Size(40, 51)
        Me.btNovo.Text = "Novo"
        Me.btNovo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btNovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btSalvar
        '
        Me.btSalvar.Image = CType(resources.GetObject("btSalvar.Image"), System.Drawing.Image)
        Me.btSalvar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(42, 51)
        Me.btSalvar.Text = "Salvar"
        Me.btSalvar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btExcluir
        '
        Me.btExcluir.Image = CType(resources.GetObject("btExcluir.Image"), System.Drawing.Image)
        Me.btExcluir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btExcluir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btExcluir.Name = "btExcluir"
        Me.btExcluir.Size = New System.Drawing.Size(46, 51)
        Me.btExcluir.Text = "Excluir"
        Me.btExcluir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btExcluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'btFechar
        '
        Me.btFechar.Image = CType(resources.GetObject("btFechar.Image"), System.Drawing.Image)
        Me.btFechar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btFechar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Size = New System.Drawing.Size(46, 51)
        Me.btFechar.Text = "Fechar"
        Me.btFechar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'txtIdPerfilPrincipal
        '
        Me.txtIdPerfilPrincipal.Enabled = False
        Me.txtIdPerfilPrincipal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdPerfilPrincipal.Location = New System.Drawing.Point(422, 12)
        Me.txtIdPerfilPrincipal.Name = "txtIdPerfilPrincipal"
        Me.txtIdPerfilPrincipal.Size = New System.Drawing.Size(50, 23)
        Me.txtIdPerfilPrincipal.TabIndex = 3
        Me.txtIdPerfilPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIdPerfilPrincipal.Visible = False
        '
        'frmCadastroPermissoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 562)
        Me.Controls.Add(Me.txtIdPerfilPrincipal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbPermissoes)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCadastroPermissoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Permissões"
        Me.gbPermissoes.ResumeLayout(False)
        Me.gbPermissoes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbPermissoes As System.Windows.Forms.GroupBox
    Friend WithEvents chkExpandirTudo As System.Windows.Forms.CheckBox
    Friend WithEvents chkSelecionarTodos As System.Windows.Forms.CheckBox
    Friend WithEvents tvPermissoes As System.Windows.Forms.TreeView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btLocalizarPerfil As System.Windows.Forms.Button
    Friend WithEvents txtIdPerfil As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescricaoPerfil As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbSistemas As System.Windows.Forms.ComboBox
    Friend WithEvents txtIdPerfilPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents btSalvarPermissoes As System.Windows.Forms.Button
End Class
