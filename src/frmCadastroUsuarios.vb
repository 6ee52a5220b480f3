''' <summary>
''' Windows Forms screen for creating, editing and deleting user records in a MySQL database reached
''' through ADODB, along with each user's per-system access rows that tie the user to a menu profile
''' and a set of company schemas. Each action builds SQL text and passes it to Consultar or
''' Executar, which use the connection opened by Conectar in Load and closed by Desconectar on
''' FormClosed. Access rows are kept in the lvAcessos list: CarregaAcesso fills it when a user is
''' loaded, btAdAcesso and btRemoveAcesso change it, and GravarPermissoes rewrites the user's stored
''' rows from it after a save. Combo items are written as a two-digit id, a dot and a space, and
''' several methods read the id back from the first two or four characters of that text.
''' </summary>
Public Class frmCadastroUsuarios

    ''' <summary>
    ''' Points at the lvAcessos row most recently added by btAdAcesso or CarregaAcesso, which then
    ''' append its sub-items: system text, profile text and the semicolon-terminated company list.
    ''' </summary>
    Dim lv_acessos As ListViewItem = New ListViewItem
    ''' <summary>
    ''' True while btAdAcesso removes and adds rows in lvAcessos, so lvAcessos_SelectedIndexChanged
    ''' returns at once instead of reloading the combos and company checks in the middle of the
    ''' edit.
    ''' </summary>
    Dim addingAccess As Boolean = False

    ''' <summary>
    ''' Win32 SetWindowTheme from uxtheme.dll; Load passes "explorer" and Nothing to give the
    ''' company ListView the Explorer visual style.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("uxtheme.dll", _
    CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Public Shared Function SetWindowTheme( _
                ByVal hWnd As System.IntPtr, _
                ByVal textSubAppName As String, _
                ByVal textSubIdList As String) As Int32
    End Function

    Private Sub botaoNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botaoNovo.Click
        'Limpando todos os campos
        LimparCampos(Me)
    End Sub

    Private Sub botaoSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botaoSalvar.Click
        SalvarUsuario()
    End Sub

    Private Sub botaoExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botaoExcluir.Click
        ExcluirUsuario()
    End Sub

    Private Sub botaoProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botaoProcurar.Click
        ' Passes this form and the method name LocalizarUsuario, which is Public, together with an
        ' empty third argument.
        PesquisarUsuario(Me, "LocalizarUsuario", "")
    End Sub

    Private Sub botaoFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botaoFechar.Click
        'Trazer o formulário pai para frente e fecha o formulário filho
        If Owner IsNot Nothing Then
            Owner.BringToFront()
        End If
        Me.Close()
    End Sub

    Private Sub LimparCampos(ByVal pControles As System.Windows.Forms.Control)
        ' ctrl is untyped, so the SelectedIndex and Clear calls below are late bound and are
        ' reached only after the TypeOf checks.
        Dim ctrl
        ' Recurses into every child control so text boxes and combos inside group boxes are also
        ' cleared. The lines after the loop run again at each level of recursion, not only once at
        ' the top call.
        For Each ctrl In pControles.Controls
            Select Case True
                Case TypeOf ctrl Is ComboBox
                    ctrl.SelectedIndex = -1
                Case TypeOf ctrl Is TextBox
                    ctrl.Clear()
            End Select
            LimparCampos(ctrl)
        Next
        ' txtLogin is disabled when an existing user is loaded, so clearing re-enables it to allow
        ' a new login to be typed.
        txtLogin.Enabled = True
        lvAcessos.Items.Clear()
        txtNomeCompleto.Select()
        txtNomeCompleto.SelectAll()
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value stays inside a single-quoted MySQL
    ''' literal; for example O'Neil becomes O''Neil and a\b becomes a\\b. Nothing becomes an empty
    ''' string.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Validates the fields in a fixed order and stops at the first failure, focusing the bad
    ''' field. An empty txtCodigoUsuario means an insert; otherwise the shown id is updated. In both
    ''' cases GravarPermissoes then rewrites the access rows and the form is cleared.
    ''' </summary>
    Private Sub SalvarUsuario()
        Dim mySql As String = ""

        'Verificando se os dados foram corretamente digitados
        If Trim(txtNomeCompleto.Text) = "" Then
            ShowCenteredMessageBox.ShowMsgBox(Me, "Por favor, digite o nome do usuário!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNomeCompleto.Select()
            Exit Sub
        Else
            If Trim(txtLogin.Text) = "" Then
                ShowCenteredMessageBox.ShowMsgBox(Me, "Por favor, digite o login do usuário!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtLogin.Select()
                Exit Sub
            Else
                If Trim(txtSenha.Text) = "" Then
                    ShowCenteredMessageBox.ShowMsgBox(Me, "Por favor, digite a senha do usuário!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtSenha.Select()
                    Exit Sub
                Else
                    If Trim(txtConfirmacaoSenha.Text) = "" Then
                        ShowCenteredMessageBox.ShowMsgBox(Me, "Por favor, digite a confirmação de senha do usuário!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtConfirmacaoSenha.Select()
                        Exit Sub
                    Else
                        ' The comparison is exact and untrimmed, and on a mismatch both boxes are
                        ' emptied so the user types them again.
                        If txtSenha.Text <> txtConfirmacaoSenha.Text Then
                            ShowCenteredMessageBox.ShowMsgBox(Me, "A senha digitada é diferente da confirmação de senha!" + vbCrLf + vbCrLf + "Por favor, tente novamente.", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            txtSenha.Clear()
                            txtConfirmacaoSenha.Clear()
                            txtSenha.Select()
                            Exit Sub
                        Else
                            If cbPerfilMenus.SelectedIndex = -1 Then
                                ShowCenteredMessageBox.ShowMsgBox(Me, "Por favor, selecione um perfil de acesso!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Me.cbPerfilMenus.Select()
                                Me.cbPerfilMenus.DroppedDown = True
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Adição/Edição de dados
        If Len(Trim(txtCodigoUsuario.Text)) = 0 Then

            'Verificando se já existe alguma usuário com o mesmo login
            Dim rs As ADODB.Recordset = New ADODB.Recordset
            ' Logins must be unique, so an insert stops here when any row already has the typed
            ' login.
            mySql = "SELECT * "
            mySql = mySql & "FROM `" & mySqlDataBase & "`.`usuarios` "
            mySql = mySql & "WHERE `login` = '" & EscaparSql(txtLogin.Text) & "' "
            Consultar(mySql, rs)
            If rs.RecordCount > 0 Then
                MsgBox("O login digitado já existe." & vbCrLf & vbCrLf & "Por favor, selecione um login diferente.", MsgBoxStyle.Exclamation)
                txtLogin.SelectAll()
                Exit Sub
            End If

            'Adicionando o usuario
            mySql = "INSERT INTO `" & mySqlDataBase & "`.`usuarios` SET "
            mySql = mySql & "`nome` = '" & EscaparSql(txtNomeCompleto.Text) & "', "
            mySql = mySql & "`login` = '" & EscaparSql(txtLogin.Text) & "', "
            ' The password is stored as the output of Crypt; LocalizarUsuario applies the same
            ' Crypt call to the stored value when filling the password boxes.
            mySql = mySql & "`senha` = '" & EscaparSql(Crypt(txtSenha.Text)) & "', "
            ' Profile items are formatted "NN. description" by ListarPerfis, so the first two
            ' characters are the id; "03. Vendas" gives 03, written unquoted as a number.
            mySql = mySql & "`perfil_menu` = " & Strings.Left(cbPerfilMenus.Text, 2) & ", "
            ' The Boolean is concatenated as its text True or False, which MySQL reads as 1 or 0.
            mySql = mySql & "`administrador` = " & chkAdmin.Checked & " "
            ' If the insert fails, the method stops before looking up an id, so no permissions are
            ' written and the form keeps its data.
            If Not Executar(mySql) Then Exit Sub

            ' Obtendo o ultimo valor gerado (Id)
            Dim rsLastId As ADODB.Recordset = New ADODB.Recordset
            ' LAST_INSERT_ID returns the id generated by the insert just run on this connection;
            ' selecting it FROM usuarios repeats that value on every row, and the first row is
            ' read.
            mySql = "SELECT LAST_INSERT_ID() AS `ultimoId` "
            mySql = mySql & "FROM `" & mySqlDataBase & "`.`usuarios` "
            Consultar(mySql, rsLastId)
            If rsLastId.RecordCount > 0 Then
                GravarPermissoes(rsLastId.Fields("ultimoId").Value)
            End If
            rsLastId = Nothing
            rs = Nothing
        Else
            'Somente o administrador altera outro usuário
            If usuario.tipoAcesso <> TipoAcesso.Administrador And Val(txtCodigoUsuario.Text) <> usuario.id Then
                ShowCenteredMessageBox.ShowMsgBox(Me, "Você não tem permissão para alterar este usuário!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            'Atualizando os dados do usuario
            mySql = "UPDATE `" & mySqlDataBase & "`.`usuarios` SET "
            mySql &= "`nome` = '" & EscaparSql(txtNomeCompleto.Text) & "', "
            mySql &= "`senha` = '" & EscaparSql(Crypt(txtSenha.Text)) & "', "
            mySql &= "`perfil_menu` = " & Strings.Left(cbPerfilMenus.SelectedItem, 2) & ", "
            mySql &= "`administrador` = " & chkAdmin.Checked & " "
            mySql &= "WHERE `id` = " & txtCodigoUsuario.Text & " "
            Executar(mySql)
            ' The id text is converted to Integer implicitly for GravarPermissoes.
            GravarPermissoes(txtCodigoUsuario.Text)
        End If
        LimparCampos(Me)
    End Sub

    Private Sub ExcluirUsuario()
        Dim mySql As String = ""
        If txtCodigoUsuario.Text <> "" Then
            ' Same rule as in SalvarUsuario: a non-administrator can delete only their own record.
            If usuario.tipoAcesso <> TipoAcesso.Administrador And Val(txtCodigoUsuario.Text) <> usuario.id Then
                ShowCenteredMessageBox.ShowMsgBox(Me, "Você não tem permissão para excluir este usuário!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MsgBox("Tem certeza de que deseja excluir o usuário `" & txtLogin.Text & "`?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                mySql = "DELETE "
                mySql = mySql & "FROM `" & mySqlDataBase & "`.`usuarios` "
                mySql = mySql & "WHERE `id` = " & txtCodigoUsuario.Text & " "
                ' The form is cleared only after a successful delete, so on failure the data stays
                ' visible.
                If Executar(mySql) Then
                    MsgBox("Usuário excluído com sucesso!", MsgBoxStyle.Information)
                    LimparCampos(Me)
                Else
                    MsgBox("Ocorreu um erro ao excluir o usuário!", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads one user by id into the fields and sets which controls are editable. The controls are
    ''' enabled first so that a previous read-only lookup does not carry over. If the query fails or
    ''' finds no row, the form is cleared.
    ''' </summary>
    Public Sub LocalizarUsuario(ByVal codigo As Integer)
        Dim mySql As String
        Dim rsUsuario As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        chkAdmin.Enabled = True
        gbPermissoes.Enabled = True
        botaoSalvar.Enabled = True
        botaoExcluir.Enabled = True

        'Lendo usuário
        mySql = "SELECT * "
        mySql = mySql & "FROM `" & mySqlDataBase & "`.`usuarios` "
        mySql = mySql & "WHERE `id` = " & codigo & " "
        If Consultar(mySql, rsUsuario) Then
            If rsUsuario.RecordCount > 0 Then
                'Preencher os campos com os dados encontrados no DB
                txtLogin.Enabled = False
                txtCodigoUsuario.Text = rsUsuario.Fields("id").Value.ToString
                chkAdmin.Checked = rsUsuario.Fields("administrador").Value
                txtNomeCompleto.Text = rsUsuario.Fields("nome").Value.ToString
                txtLogin.Text = rsUsuario.Fields("login").Value.ToString
                ' Both password boxes get the Crypt result of the stored value, so saving without
                ' retyping passes the confirmation check.
                txtSenha.Text = Crypt(rsUsuario.Fields("senha").Value.ToString)
                txtConfirmacaoSenha.Text = Crypt(rsUsuario.Fields("senha").Value.ToString)
                ' Rebuilds the "NN. " prefix of the stored profile, for example 3 becomes "03. ",
                ' and selects the matching item; FindString returns -1 when none matches, which
                ' leaves no profile selected.
                cbPerfilMenus.SelectedIndex = cbPerfilMenus.FindString(Format(rsUsuario.Fields("perfil_menu").Value, "00") & ". ")
                txtUltimoAcesso.Text = rsUsuario.Fields("ultimo_acesso").Value.ToString

                ' Administrators can edit everything. A user viewing their own record can change
                ' admin flag, profile and permissions only if the record is already flagged admin.
                ' Any other record is read-only, with Save and Delete disabled.
                If usuario.tipoAcesso = TipoAcesso.Administrador Then
                    chkAdmin.Enabled = True
                    cbPerfilMenus.Enabled = True
                    gbPermissoes.Enabled = True
                Else
                    If codigo = usuario.id Then
                        chkAdmin.Enabled = chkAdmin.Checked
                        cbPerfilMenus.Enabled = chkAdmin.Checked
                        gbPermissoes.Enabled = chkAdmin.Checked
                    Else
                        chkAdmin.Enabled = False
                        cbPerfilMenus.Enabled = False
                        gbPermissoes.Enabled = False
                        botaoSalvar.Enabled = False
                        botaoExcluir.Enabled = False
                    End If
                End If


                'Pegando cada acesso a empresa/permissao e colocando cada um em uma linha
                CarregaAcesso()
            Else
                LimparCampos(Me)
            End If

        Else
            LimparCampos(Me)
        End If
        rsUsuario = Nothing
        txtCodigoUsuario.Select()
        txtCodigoUsuario.SelectAll()
    End Sub

    ''' <summary>
    ''' Reloads the system combo as "NN. name" items ordered by name. Clearing the items also drops
    ''' the current selection. The company list is cleared only when at least one system is
    ''' returned.
    ''' </summary>
    Private Sub ListarSistemas()
        Dim mySql As String = ""
        Dim rsSistemas As New ADODB.Recordset

        cmbSistemas.Items.Clear()

        mySql = "SELECT `id`, `nome` "
        mySql = mySql & "FROM `" & mySqlDataBase & "`.`sistemas` "
        mySql = mySql & "ORDER BY `nome` "

        If Consultar(mySql, rsSistemas) Then
            If rsSistemas.RecordCount > 0 Then
                While Not rsSistemas.EOF
                    cmbSistemas.Items.Add(Format(rsSistemas.Fields("id").Value, "00") & ". " & rsSistemas.Fields("nome").Value.ToString)
                    rsSistemas.MoveNext()
                End While
                lvEmpresas.Items.Clear()
            End If
        End If

        rsSistemas = Nothing

    End Sub


    ''' <summary>
    ''' Lists the database schemas whose names start with the selected system's table prefix and
    ''' shows each with the prefix removed, in upper case. A prefix of "erp_" and a schema
    ''' "erp_loja1" give "LOJA1".
    ''' </summary>
    Private Sub ListarEmpresas()
        If cmbSistemas.SelectedIndex >= 0 Then
            Dim mySql As String = ""
            ' The first two characters of the selected system item are its id, for example "07"
            ' from "07. Estoque", converted to Integer for getPrefixoTabela.
            Dim prefixo As String = getPrefixoTabela(Strings.Left(cmbSistemas.SelectedItem, 2))

            Dim rsEmpresas As New ADODB.Recordset
            lvEmpresas.Items.Clear()

            mySql = "SELECT `schema_name` "
            mySql = mySql & "FROM `information_schema`.`SCHEMATA` "
            ' When getPrefixoTabela returns an empty string, LEFT(name, 0) = '' holds for every
            ' schema, so all schemas are listed.
            mySql = mySql & "WHERE LEFT(`SCHEMA_NAME`, " & Len(prefixo) & ") = '" & prefixo & "' "
            mySql = mySql & "ORDER BY `SCHEMA_NAME` "
            If Consultar(mySql, rsEmpresas) Then
                If rsEmpresas.RecordCount > 0 Then
                    While Not rsEmpresas.EOF
                        lvEmpresas.Items.Add(UCase(Mid(rsEmpresas.Fields("schema_name").Value.ToString, Len(prefixo) + 1)))
                        rsEmpresas.MoveNext()
                    End While
                End If
            End If
            rsEmpresas = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Replaces all stored access rows for the user with the contents of lvAcessos: one delete,
    ''' then one insert per system row and company. The row's Text is the system id and sub-item 2
    ''' holds the profile text, whose first two characters are its id.
    ''' </summary>
    Private Sub GravarPermissoes(ByVal id_usuario As Integer)
        Dim mySql As String = ""
        'Apagando as permissões antigas daquele usuário
        mySql = "DELETE "
        mySql = mySql & "FROM `" & mySqlDataBase & "`.`usuarios_empresas` "
        mySql = mySql & "WHERE `id_usuario` = " & id_usuario & " "
        Executar(mySql)
        ' Gravando as permissões
        For Each lvAcesso As ListViewItem In lvAcessos.Items
            ' Company lists always end with ";", so Split leaves an empty last element; "A;B;"
            ' gives {"A","B",""} with Count 3, and the loop runs 0 to 1, skipping the empty one.
            Dim empresas() As String = Split(lvAcesso.SubItems(3).Text, ";")
            For searchLoop As Integer = 0 To empresas.Count() - 2
                mySql = "INSERT INTO `" & mySqlDataBase & "`.`usuarios_empresas` SET "
                mySql = mySql & "`id_usuario` = " & id_usuario & ", "
                mySql = mySql & "`empresa` = '" & empresas(searchLoop) & "', "
                mySql = mySql & "`id_sistema` = '" & lvAcesso.Text & "', "
                mySql = mySql & "`id_permissao` = " & Strings.Left(lvAcesso.SubItems(2).Text, 2)
                Executar(mySql)
            Next
        Next
    End Sub


    ''' <summary>
    ''' These GotFocus handlers select the whole text so that typing replaces the old value.
    ''' </summary>
    Private Sub txtNomeCompleto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNomeCompleto.GotFocus
        txtNomeCompleto.SelectAll()
    End Sub


    Private Sub txtLogin_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogin.GotFocus
        txtLogin.SelectAll()
    End Sub


    Private Sub txtSenha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSenha.GotFocus
        txtSenha.SelectAll()
    End Sub


    Private Sub txtConfirmacaoSenha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirmacaoSenha.GotFocus
        txtConfirmacaoSenha.SelectAll()
    End Sub

    Private Sub txtUltimoAcesso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUltimoAcesso.GotFocus
        txtUltimoAcesso.SelectAll()
    End Sub

    ''' <summary>
    ''' Closes the database connection opened in Load before disposing the form.
    ''' </summary>
    Private Sub frmCadastroUsuarios_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Desconectar()
        MyBase.Dispose()
    End Sub

    Private Sub frmCadastroUsuarios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Abrindo conexão com o Banco de Dados
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            'Habilitando o estilo explorer para ListView de empresas
            SetWindowTheme(lvEmpresas.Handle, "explorer", Nothing)
            'Listando os perfis
            ListarPerfis()
            'Listando os sistemas
            ListarSistemas()
        Else
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Fills the profile combo as "NN. description" ordered by id; that two-digit prefix is what
    ''' SalvarUsuario, btAdAcesso and the FindString lookups read back. The old items are cleared
    ''' only when rows are returned, so an empty result keeps the previous list.
    ''' </summary>
    Private Sub ListarPerfis()
        Dim mySql As String = "SELECT * FROM `" & mySqlDataBase & "`.`permissao_menu` ORDER BY `id_permissao` "
        Dim rsPerfilMenus As New ADODB.Recordset
        If Consultar(mySql, rsPerfilMenus) Then
            If rsPerfilMenus.RecordCount > 0 Then
                cbPerfilMenus.Items.Clear()
                While Not rsPerfilMenus.EOF
                    cbPerfilMenus.Items.Add(Format(rsPerfilMenus.Fields("id_permissao").Value, "00") & ". " & rsPerfilMenus.Fields("descricao").Value.ToString)
                    rsPerfilMenus.MoveNext()
                End While
            End If
        End If
        rsPerfilMenus = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the company list for the chosen system, then checks each company the loaded user
    ''' already has stored for that system, matching the stored empresa against the item text.
    ''' </summary>
    Private Sub cmbSistemas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSistemas.SelectedIndexChanged
        Dim mySql As String = ""
        Dim rsUsuarioEmpresa As New ADODB.Recordset

        'Listar as empresas do sistema, conforme sistema selecionado
        ListarEmpresas()

        If cmbSistemas.SelectedIndex > -1 Then
            'Marcando as empresas já selecionadas conforme está no DB
            mySql = "SELECT `empresa`, `permissao` "
            mySql = mySql & "FROM `" & mySqlDataBase & "`.`usuarios_empresas` "
            mySql = mySql & "WHERE `id_usuario` = " & txtCodigoUsuario.Text & " "
            mySql = mySql & "AND `sistema` = " & Strings.Left(cmbSistemas.SelectedItem, 2) & " "
            mySql = mySql & "ORDER BY `empresa` "
            If Consultar(mySql, rsUsuarioEmpresa) Then
                If rsUsuarioEmpresa.RecordCount > 0 Then
                    While Not rsUsuarioEmpresa.EOF
                        For listIndex As Integer = 0 To lvEmpresas.Items.Count - 1
                            ' Each stored row is compared with every listed company, so duplicate
                            ' company texts would all be set.
                            If lvEmpresas.Items.Item(listIndex).Text = rsUsuarioEmpresa.Fields("empresa").Value Then
                                lvEmpresas.Items.Item(listIndex).Checked = rsUsuarioEmpresa.Fields("permissao").Value
                            End If
                        Next listIndex

                        rsUsuarioEmpresa.MoveNext()
                    End While
                End If
            End If
            rsUsuarioEmpresa = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Looks up the table prefix of a system by id, returning an empty string when the query fails
    ''' or finds no row.
    ''' </summary>
    Private Function getPrefixoTabela(ByVal id_empresa As Integer) As String
        Dim mySql As String
        Dim rsPrefixo As New ADODB.Recordset

        mySql = "SELECT `prefixo_tabelas` FROM `" & mySqlDataBase & "`.`sistemas` WHERE `id` = " & id_empresa & " "
        If Consultar(mySql, rsPrefixo) Then
            If rsPrefixo.RecordCount > 0 Then
                Return rsPrefixo.Fields("prefixo_tabelas").Value.ToString
            Else
                Return ""
            End If
        Else
            Return ""
        End If

    End Function


    Private Sub txtCodigoUsuario_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCodigoUsuario.KeyPress
        ' Enter with a non-empty code runs the lookup; the text is converted to Integer implicitly
        ' for LocalizarUsuario.
        If e.KeyChar = vbCr And Not String.IsNullOrEmpty(txtCodigoUsuario.Text) Then
            LocalizarUsuario(txtCodigoUsuario.Text)
        End If
        SomenteInteger(e.KeyChar)
    End Sub

    Private Sub btAtualizaSistemas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizaSistemas.Click
        ListarSistemas()

    End Sub

    ''' <summary>
    ''' Adds or replaces the lvAcessos row for the selected system, with the chosen profile and the
    ''' checked companies. Only a user who holds the Administrador profile on that system, or whose
    ''' login is "admin", may do this. Nothing is saved to the database until SalvarUsuario runs.
    ''' </summary>
    Private Sub btAdAcesso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdAcesso.Click
        addingAccess = True
        Dim mySql As String = ""
        Dim rs As New ADODB.Recordset
        Dim empresas As String = ""

        mySql = "SELECT * "
        mySql = mySql & " from `" & mySqlDataBase & "`.usuarios_empresas, `" & mySqlDataBase & "`.permissao_menu"
        ' Checks the logged-in user, not the user being edited, for an access row with the
        ' Administrador profile on the selected system.
        mySql = mySql & " WHERE usuarios_empresas.id_sistema = " & Strings.Left(cmbSistemas.Text, 2)
        mySql = mySql & " AND usuarios_empresas.id_usuario = " & usuario.id
        mySql = mySql & " AND usuarios_empresas.id_permissao = permissao_menu.id_permissao"
        mySql = mySql & " AND permissao_menu.descricao = 'Administrador'"

        If Consultar(mySql, rs) Then
            If rs.RecordCount = 0 And Not usuario.login = "admin" Then
                ' Mid from position 5 skips the "NN. " prefix, so "07. Estoque" shows as Estoque.
                MsgBox("Você deve ser o administrador do sistema '" & Mid(cmbSistemas.Text, 5, cmbSistemas.Text.Length) & "'" & vbCrLf & " para permitir acesso",
                                vbExclamation, "Atenção!")
                txtLogin.SelectAll()
                addingAccess = False
                Exit Sub
            End If
        End If
        rs = Nothing

        If Trim(cmbSistemas.Text) = "" Then
            MsgBox("É necessário informar o sistema.", MsgBoxStyle.Exclamation)
            cmbSistemas.Select()
            addingAccess = False
            Exit Sub
        Else
            ' Val reads the leading digits of the profile text, so "03. Vendas" gives 3 and an
            ' empty combo gives 0.
            If Val(cbPerfilMenus.Text) <= 0 Then
                MsgBox("A necessário informar o perfil do menu.", MsgBoxStyle.Exclamation)
                cbPerfilMenus.Select()
                cbPerfilMenus.DroppedDown = True
                addingAccess = False
                Exit Sub
            Else
                'O acesso já listado para o sistema só sai depois de passar pelas verificações
                For searchLoop As Integer = 0 To lvAcessos.Items.Count - 1
                    If Strings.Left(lvAcessos.Items.Item(searchLoop).SubItems(1).Text, 4) = Strings.Left(cmbSistemas.SelectedItem, 4) Then
                        lvAcessos.Items.Item(searchLoop).Remove()
                        Exit For
                    End If
                Next
                ' Column layout is Text = system id, then system text, profile text and the
                ' semicolon-terminated company list; CarregaAcesso builds the same layout and
                ' GravarPermissoes and lvAcessos_SelectedIndexChanged read it back.
                lv_acessos = lvAcessos.Items.Add(Strings.Left(cmbSistemas.Text, 2))
                lv_acessos.SubItems.Add(cmbSistemas.Text)
                lv_acessos.SubItems.Add(cbPerfilMenus.Text)

                For searchLoop As Integer = 0 To lvEmpresas.Items.Count - 1
                    If lvEmpresas.Items.Item(searchLoop).Checked Then
                        empresas = empresas & lvEmpresas.Items.Item(searchLoop).Text & ";"
                    End If
                Next
                lv_acessos.SubItems.Add(empresas)
                ' Reloading the systems empties the combo's selection, leaving the form ready for
                ' the next system.
                btAtualizaSistemas.PerformClick()
                addingAccess = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike adding, removal deletes the stored rows for that user and system at once, and the
    ''' list row is removed only when the delete succeeds.
    ''' </summary>
    Private Sub btRemoveAcesso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveAcesso.Click
        For Each lvAcesso As ListViewItem In lvAcessos.SelectedItems
            Dim mySql As String = ""
            'Apagando as permissões antigas daquele usuário
            mySql = "DELETE "
            mySql = mySql & " FROM `" & mySqlDataBase & "`.`usuarios_empresas` "
            mySql = mySql & " WHERE `id_usuario` = " & txtCodigoUsuario.Text
            mySql = mySql & " AND `id_sistema` = " & lvAcesso.SubItems(0).Text

            If Executar(mySql) Then
                lvAcesso.Remove()
            End If
        Next

    End Sub

    Private Sub btAtualizaPerfis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizaPerfis.Click
        ListarPerfis()

    End Sub

    ''' <summary>
    ''' With exactly one row selected, loads its system, profile and company checks into the
    ''' editors; otherwise the system and company selections are cleared.
    ''' </summary>
    Private Sub lvAcessos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvAcessos.SelectedIndexChanged
        If addingAccess Then
            Exit Sub
        End If

        If lvAcessos.SelectedItems.Count = 1 Then
            ' Setting the system index also runs cmbSistemas_SelectedIndexChanged, which checks
            ' companies from the database. The ListarEmpresas call below then rebuilds the list
            ' and checks only the companies held by the row.
            cmbSistemas.SelectedIndex = cmbSistemas.FindString(Strings.Left(lvAcessos.SelectedItems.Item(0).SubItems.Item(1).Text, 4))
            cbPerfilMenus.SelectedIndex = cbPerfilMenus.FindString(Strings.Left(lvAcessos.SelectedItems.Item(0).SubItems.Item(2).Text, 4))
            ListarEmpresas()
            Dim empresas() As String = Split(lvAcessos.SelectedItems.Item(0).SubItems.Item(3).Text, ";")
            For Each lvEmpresa As ListViewItem In lvEmpresas.Items
                For Each empresa As String In empresas
                    If lvEmpresa.SubItems(0).Text = empresa Then
                        lvEmpresa.Checked = True
                    End If
                Next
            Next
        Else
            cmbSistemas.SelectedIndex = -1
            lvEmpresas.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lvAcessos from the stored rows of the loaded user, producing one row per system
    ''' with the company names joined by ";". Rows come sorted by user and system, so a change in
    ''' that key closes the previous group. One extra pass after EOF flushes the last group.
    ''' </summary>
    Private Sub CarregaAcesso()

        Dim mySql As String = ""
        Dim rs As New ADODB.Recordset
        Dim empresas As String = ""
        Dim grupoAnterior As Integer = 0
        Dim grupoAtual As String = ""
        Dim registrosLidos As Integer = 0
        Dim sistInit As Integer = 0
        Dim permInit As Integer = 0
        Dim sistName As String = ""
        Dim permName As String = ""
        Dim haRegistro As Boolean = True

        mySql = "SELECT `usuarios_empresas`.`id_usuario`, `usuarios_empresas`.`empresa`, `usuarios_empresas`.`id_sistema`,"
        mySql = mySql & " `permissao_menu`.`descricao`, `permissao_menu`.`id_permissao`, `sistemas`.nome"
        mySql = mySql & " FROM `" & mySqlDataBase & "`.`usuarios_empresas`, `" & mySqlDataBase & "`.`sistemas`, `" & mySqlDataBase & "`.`permissao_menu` "
        mySql = mySql & " WHERE `usuarios_empresas`.`id_usuario` = " & txtCodigoUsuario.Text
        mySql = mySql & " and `usuarios_empresas`.`id_sistema` = `sistemas`.`id`"
        mySql = mySql & " and `usuarios_empresas`.`id_permissao` = `permissao_menu`.`id_permissao`"
        mySql = mySql & " ORDER BY `usuarios_empresas`.`id_usuario`, `usuarios_empresas`.`id_sistema` "

        lvAcessos.Items.Clear()
        If Consultar(mySql, rs) Then
            If rs.RecordCount > 0 Then

                While haRegistro = True

                    If rs.EOF Then
                        haRegistro = False
                    End If

                    If haRegistro = True Then
                        ' The key is user id and system id joined as text; user 5 with system 1
                        ' gives "51", assigned to the Integer grupoAnterior below as 51.
                        grupoAtual = rs.Fields("id_usuario").Value & rs.Fields("id_sistema").Value
                    End If

                    ' With rows (system 1, A), (1, B), (2, C), the third row triggers a row "1 /
                    ' 01. name / NN. profile / A;B;", and the post-EOF pass writes the row for
                    ' system 2 with "C;".
                    If (grupoAtual <> grupoAnterior And registrosLidos > 0) Or haRegistro = False Then
                        lv_acessos = lvAcessos.Items.Add(sistInit)
                        lv_acessos.SubItems.Add(Format(sistInit, "00") & ". " & sistName)
                        lv_acessos.SubItems.Add(Format(permInit, "00") & ". " & permName)
                        lv_acessos.SubItems.Add(empresas)
                        empresas = ""
                    End If

                    If haRegistro = True Then
                        grupoAnterior = grupoAtual

                        ' These values are kept from the latest row, so a group's profile and
                        ' names come from its last row read.
                        sistInit = rs.Fields("id_sistema").Value
                        permInit = rs.Fields("id_permissao").Value
                        sistName = rs.Fields("nome").Value
                        permName = rs.Fields("descricao").Value
                        empresas = empresas & rs.Fields("empresa").Value & ";"

                        registrosLidos += 1
                        rs.MoveNext()
                    End If

                End While

            End If
        End If
        rs = Nothing


    End Sub

    ''' <summary>
    ''' Checks every listed company; these checks are read only when btAdAcesso builds the company
    ''' list.
    ''' </summary>
    Private Sub lbSelAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbSelAll.LinkClicked
        For Each itm As ListViewItem In Me.lvEmpresas.Items
            itm.Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every listed company, which leaves an empty company list if an access row is added
    ''' next.
    ''' </summary>
    Private Sub lbSelNone_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbSelNone.LinkClicked
        For Each itm As ListViewItem In Me.lvEmpresas.Items
            itm.Checked = False
        Next
    End Sub

End Class
