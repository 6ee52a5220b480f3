Imports System.Reflection

''' <summary>
''' Each test seeds rows with Preparar, opens a real form, and acts on it through its buttons and
''' protected event methods. It then checks both the form's fields and the stored rows. Every test
''' ends in a Finally that closes the form and removes its rows with the same helper.
''' </summary>
Public Class CadastrosTests

    ' Os eventos protegidos (OnKeyPress, OnKeyDown, OnCellDoubleClick) passam pelo Handles do formulário como o usuário.
    Private Shared Sub Evento(controle As Control, metodo As String, args As EventArgs)
        ' GetMethod with NonPublic Or Instance finds the protected On... method on the control's
        ' runtime type. Invoke passes the single EventArgs, so the control raises its event and
        ' the form's handlers run as they would for real input.
        controle.GetType.GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(controle, New Object() {args})
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing. It opens no connection of its own,
    ''' and every call in this class happens while a form under test is open.
    ''' </summary>
    Private Shared Function Valor(sql As String) As Object
        Dim rs As New ADODB.Recordset
        ' AndAlso keeps EOF from being read after a failed query. The EOF test turns an empty
        ' result into Nothing, which is what Assert.Null expects after a deletion.
        If Consultar(sql, rs) AndAlso Not rs.EOF Then Return rs.Fields(0).Value
        Return Nothing
    End Function

    ' Grava os dados do teste com uma conexão própria, fechada antes de o formulário abrir a sua. Os códigos de
    ' sistema e perfil vão com dois dígitos nas listas do programa: a numeração volta logo após o maior código.
    Private Shared Sub Preparar(ParamArray sqls() As String)
        Apoio.Conectar()
        ' Concat places the two AUTO_INCREMENT resets after the caller's statements. They
        ' therefore also run in each Finally cleanup, after the test rows are gone.
        For Each sql As String In sqls.Concat({"ALTER TABLE sistemas AUTO_INCREMENT = 1", "ALTER TABLE permissao_menu AUTO_INCREMENT = 1"})
            ' The SQL text is the assertion message, so a failing statement shows up by name in
            ' the test output.
            Assert.True(Executar(sql), sql)
        Next
        ' The seeding connection is closed here, before any form is shown.
        Desconectar()
        ' Every call resets the global session to an administrator with id 0. A test that switches
        ' to a limited user therefore leaves the next test in the same starting state.
        usuario.id = 0
        usuario.login = "admin"
        usuario.tipoAcesso = TipoAcesso.Administrador
    End Sub

    Private Shared Function Pesquisa() As frmPesquisaSimples
        ' Returns Nothing when no search window is open. The user search test relies on this to
        ' check that Enter closed the window.
        Return Application.OpenForms.OfType(Of frmPesquisaSimples).FirstOrDefault
    End Function

    <Fact>
    Public Sub Usuarios_ObrigatoriosSalvarLocalizarEditarAcessosExcluir()
        ' The fixed code 94 makes the seeded system and profile findable by the "94. " prefix. The
        ' prefix tst14_ links system 94 to the two databases created here. User teste14b gets
        ' profile 94 but no access rows.
        Preparar("DELETE FROM usuarios WHERE login LIKE 'teste14%'", "DELETE FROM usuarios_empresas WHERE id_sistema = 94",
                 "INSERT INTO usuarios (nome, login, senha, perfil_menu) VALUES ('Sem acesso 14', 'teste14b', '" & Crypt("abc") & "', 94)",
                 "REPLACE INTO permissao_menu (id_permissao, descricao) VALUES (94, 'Perfil 14')",
                 "REPLACE INTO sistemas (id, nome, prefixo_tabelas) VALUES (94, 'Sistema 14', 'tst14_')",
                 "CREATE DATABASE IF NOT EXISTS tst14_emp1", "CREATE DATABASE IF NOT EXISTS tst14_emp2")
        Dim frm As New frmCadastroUsuarios
        frm.Show()
        Try
            ' Each click fills one more field than the previous one, so each produces the next
            ' validation message. Six clicks give six texts, in the order name, login, password,
            ' confirmation, mismatch, profile.
            Dim textos = Apoio.ResponderDialogos(
                Sub()
                    frm.botaoSalvar.PerformClick()
                    frm.txtNomeCompleto.Text = "Teste 14"
                    frm.botaoSalvar.PerformClick()
                    frm.txtLogin.Text = "teste14"
                    frm.botaoSalvar.PerformClick()
                    frm.txtSenha.Text = "abc"
                    frm.botaoSalvar.PerformClick()
                    frm.txtConfirmacaoSenha.Text = "abd"
                    frm.botaoSalvar.PerformClick()
                    frm.txtSenha.Text = "abc"
                    frm.txtConfirmacaoSenha.Text = "abc"
                    frm.botaoSalvar.PerformClick()
                End Sub)
            ' The sixth message shows the form checks passwords before it checks the profile.
            Assert.Equal({"Por favor, digite o nome do usuário!", "Por favor, digite o login do usuário!",
                          "Por favor, digite a senha do usuário!", "Por favor, digite a confirmação de senha do usuário!",
                          "A senha digitada é diferente da confirmação de senha!" & vbCrLf & vbCrLf & "Por favor, tente novamente.",
                          "Por favor, selecione um perfil de acesso!"}, textos)
            ' FindString matches by prefix, so the seeded profile is chosen whatever its
            ' description.
            frm.cbPerfilMenus.SelectedIndex = frm.cbPerfilMenus.FindString("94. ")
            frm.botaoSalvar.PerformClick()
            ' The code is read back from the table because the insert generates it.
            Dim id As Integer = Valor("SELECT `id` FROM `usuarios` WHERE `login` = 'teste14'")
            ' The stored password must equal Crypt of the typed text, not the text itself.
            Assert.Equal(Crypt("abc"), Valor("SELECT `senha` FROM `usuarios` WHERE `id` = " & id))

            ' Código + Enter traz o usuário; editado, ganha acesso ao sistema com as duas empresas.
            frm.txtCodigoUsuario.Text = id
            ' ChrW(13) sent through OnKeyPress is the Enter that loads the user whose code was
            ' typed.
            Evento(frm.txtCodigoUsuario, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.Equal("teste14", frm.txtLogin.Text)
            ' Loading fills the confirmation field with the readable password, "abc".
            Assert.Equal("abc", frm.txtConfirmacaoSenha.Text)
            frm.txtNomeCompleto.Text = "Teste 14 editado"
            frm.cmbSistemas.SelectedIndex = frm.cmbSistemas.FindString("94. ")
            ' Choosing system 94 lists its company databases, which the form shows as EMP1 and
            ' EMP2.
            Assert.Equal({"EMP1", "EMP2"}, frm.lvEmpresas.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            For Each item As ListViewItem In frm.lvEmpresas.Items
                item.Checked = True
            Next
            ' The access with both checked companies must be added to the list before the save
            ' writes it.
            frm.btAdAcesso.PerformClick()
            frm.botaoSalvar.PerformClick()
            Assert.Equal("Teste 14 editado", Valor("SELECT `nome` FROM `usuarios` WHERE `id` = " & id))

            ' Localizado de novo, as empresas gravadas voltam marcadas ao escolher o sistema.
            frm.txtCodigoUsuario.Text = id
            Evento(frm.txtCodigoUsuario, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            ' Sub-item 3 of the access row joins the company names with ";" and ends with one,
            ' giving "EMP1;EMP2;".
            Assert.Equal("EMP1;EMP2;", frm.lvAcessos.Items(0).SubItems(3).Text)
            frm.cmbSistemas.SelectedIndex = frm.cmbSistemas.FindString("94. ")
            Assert.Equal(2, frm.lvEmpresas.CheckedItems.Count)

            ' Um acesso recusado (sem perfil) não tira da lista o acesso já dado ao sistema.
            frm.cbPerfilMenus.SelectedIndex = -1
            ' With no profile chosen, the add is refused with exactly one message. The count of 1
            ' on the next line shows the existing row stays.
            Assert.Equal({"A necessário informar o perfil do menu."}, Apoio.ResponderDialogos(Sub() frm.btAdAcesso.PerformClick()))
            Assert.Equal(1, frm.lvAcessos.Items.Count)

            ' Um usuário sem acessos, localizado depois, mostra a lista vazia.
            Dim idSemAcesso As Integer = Valor("SELECT `id` FROM `usuarios` WHERE `login` = 'teste14b'")
            ' The user is loaded the same way, by code plus Enter.
            frm.txtCodigoUsuario.Text = idSemAcesso
            Evento(frm.txtCodigoUsuario, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.Empty(frm.lvAcessos.Items)

            ' Sem ser administrador, com o próprio cadastro aberto, não se grava nem exclui outro código digitado.
            usuario.id = idSemAcesso
            usuario.tipoAcesso = TipoAcesso.Limitado
            ' Here the logged-in limited user opens their own record.
            frm.txtCodigoUsuario.Text = idSemAcesso
            Evento(frm.txtCodigoUsuario, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            ' Typing another code without Enter leaves the own record loaded. Save and delete must
            ' still refuse, and the name check afterwards proves nothing was written.
            frm.txtCodigoUsuario.Text = id
            Assert.Equal({"Você não tem permissão para alterar este usuário!", "Você não tem permissão para excluir este usuário!"},
                         Apoio.ResponderDialogos(Sub()
                                                     frm.botaoSalvar.PerformClick()
                                                     frm.botaoExcluir.PerformClick()
                                                 End Sub))
            Assert.Equal("Teste 14 editado", Valor("SELECT `nome` FROM `usuarios` WHERE `id` = " & id))
            usuario.id = 0
            usuario.tipoAcesso = TipoAcesso.Administrador

            ' Um usuário novo que o banco recusa (login longo demais) não grava acessos em outro usuário.
            frm.botaoNovo.PerformClick()
            frm.txtNomeCompleto.Text = "Longo 14"
            ' The login is "teste14" plus 50 characters, 57 in all, which the database refuses.
            frm.txtLogin.Text = "teste14" & New String("x"c, 50)
            frm.txtSenha.Text = "abc"
            frm.txtConfirmacaoSenha.Text = "abc"
            frm.cbPerfilMenus.SelectedIndex = frm.cbPerfilMenus.FindString("94. ")
            ' The failed insert produces exactly one message.
            Assert.Single(Apoio.ResponderDialogos(Sub() frm.botaoSalvar.PerformClick()))
            ' The earlier user still has exactly its two access rows, so the failed insert did not
            ' write accesses under that user's code.
            Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM `usuarios_empresas` WHERE `id_usuario` = " & id)))

            frm.txtCodigoUsuario.Text = id
            Evento(frm.txtCodigoUsuario, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            ' Deletion asks first, answered Yes, and the success message is answered OK. Only the
            ' last text is checked.
            textos = Apoio.ResponderDialogos(Sub() frm.botaoExcluir.PerformClick(), DialogResult.Yes, DialogResult.OK)
            Assert.Equal("Usuário excluído com sucesso!", textos.Last)
            Assert.Null(Valor("SELECT `id` FROM `usuarios` WHERE `id` = " & id))
        Finally
            frm.Close()
            ' The cleanup drops both databases and deletes the seeded rows even when an assertion
            ' failed. The AUTO_INCREMENT resets then follow.
            Preparar("DELETE FROM usuarios WHERE login LIKE 'teste14%'", "DELETE FROM usuarios_empresas WHERE id_sistema = 94",
                     "DELETE FROM permissao_menu WHERE id_permissao = 94", "DELETE FROM sistemas WHERE id = 94",
                     "DROP DATABASE IF EXISTS tst14_emp1", "DROP DATABASE IF EXISTS tst14_emp2")
        End Try
    End Sub

    <Fact>
    Public Sub Perfis_CriarProcurarMarcarArvoreRecarregarExcluir()
        ' In menu_sistema, id_parent -1 marks a root and other rows point to their parent's
        ' id_children. Here Cadastros > Clientes > Novo forms one branch and Relatórios is a
        ' separate root.
        Preparar("REPLACE INTO sistemas (id, nome) VALUES (95, 'Sistema 15')", "DELETE FROM menu_sistema WHERE id_sistema = 95",
                 "INSERT INTO menu_sistema (id_sistema, id_parent, id_children, name, text) VALUES " &
                 "(95, -1, 1, 'mnuCadastros', 'Cadastros'), (95, 1, 2, 'mnuClientes', 'Clientes'), " &
                 "(95, 2, 3, 'mnuClientesNovo', 'Novo'), (95, -1, 4, 'mnuRelatorios', 'Relatórios')")
        Dim frm As New frmCadastroPermissoes
        frm.Show()
        Dim id As Integer
        Try
            ' Um número digitado no código de um perfil novo não impede que o código gerado fique gravado.
            frm.btNovo.PerformClick()
            ' The typed 7 must not become the stored code.
            frm.txtIdPerfil.Text = "7"
            frm.txtDescricaoPerfil.Text = "Perfil 15"
            frm.btSalvar.PerformClick()
            ' The second save of the same profile must update rather than insert, so the
            ' description is counted once.
            frm.btSalvar.PerformClick()
            Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM `permissao_menu` WHERE `descricao` = 'Perfil 15'")))
            ' The text holds the generated code, converted to Integer here.
            id = frm.txtIdPerfil.Text
            frm.btNovo.PerformClick()

            ' Código digitado sem Enter não carrega a árvore; texto com Enter não acha perfil.
            frm.txtIdPerfil.Text = id
            ' Choosing the system while the code was never confirmed with Enter must leave the
            ' tree empty.
            frm.cbSistemas.SelectedIndex = frm.cbSistemas.FindString("95 - ")
            Assert.Empty(frm.tvPermissoes.Nodes)
            frm.txtIdPerfil.Text = "abc"
            ' OnKeyDown with Enter on non-numeric text finds no profile, and the field is cleared.
            Evento(frm.txtIdPerfil, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("", frm.txtIdPerfil.Text)

            ' Procurar: duplo clique na linha do perfil.
            frm.btLocalizarPerfil.PerformClick()
            Pesquisa.txtPesquisa.Text = "Perfil 15"
            ' Cell (0, 0) is the first column of the only row left by the description filter.
            Evento(Pesquisa.dgvPesquisa, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
            ' The chosen code appears padded to five digits; code 12, for example, becomes
            ' "00012".
            Assert.Equal(Format(id, "00000"), frm.txtIdPerfil.Text)

            ' Marcar o pai marca os filhos; as marcas voltam com o perfil.
            frm.cbSistemas.SelectedIndex = frm.cbSistemas.FindString("95 - ")
            ' Nodes are keyed by menu name, so Nodes("mnuCadastros") reaches the root directly.
            frm.tvPermissoes.Nodes("mnuCadastros").Checked = True
            Assert.Equal({"Perfil gravado com sucesso!"}, Apoio.ResponderDialogos(Sub() frm.btSalvarPermissoes.PerformClick()))
            frm.txtIdPerfil.Text = id
            Evento(frm.txtIdPerfil, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            frm.cbSistemas.SelectedIndex = frm.cbSistemas.FindString("95 - ")
            Dim cadastros As TreeNode = frm.tvPermissoes.Nodes("mnuCadastros")
            ' Checking the root must have checked the child and grandchild. Their marks must
            ' survive saving and reloading the profile.
            Assert.True(cadastros.Checked And cadastros.Nodes(0).Checked And cadastros.Nodes(0).Nodes(0).Checked)
            Assert.False(frm.tvPermissoes.Nodes("mnuRelatorios").Checked)

            Dim textos = Apoio.ResponderDialogos(Sub() frm.btExcluir.PerformClick(), DialogResult.Yes, DialogResult.OK)
            Assert.Equal("Perfil excluído com sucesso!", textos.Last)
            ' Deleting the profile also removes its permission detail rows.
            Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM `permissao_menu_det` WHERE `id_permissao` = " & id)))
            Assert.Null(Valor("SELECT `id_permissao` FROM `permissao_menu` WHERE `id_permissao` = " & id))
        Finally
            frm.Close()
            Preparar("DELETE FROM menu_sistema WHERE id_sistema = 95", "DELETE FROM sistemas WHERE id = 95",
                     "DELETE FROM permissao_menu WHERE descricao = 'Perfil 15'", "DELETE FROM permissao_menu_det WHERE id_sistema = 95")
        End Try
    End Sub

    <Fact>
    Public Sub Sistemas_CriarComSessaoEIconeLocalizarEditar()
        Preparar("DELETE FROM sistemas WHERE nome LIKE 'Sistema 16%'")
        Dim frm As New frmCadastroSistemas
        frm.Show()
        Try
            frm.txtNomeSistema.Text = "Sistema 16"
            ' Index 2 is the third session, which reloads as "3 - Comercial".
            frm.cmbSessao.SelectedIndex = 2
            ' A blank 24x16 bitmap, so the size check after reopening proves the image was stored
            ' and read back.
            frm.pbLogotipo.Image = New Bitmap(24, 16)
            Assert.Equal({"Dados gravados com sucesso!"}, Apoio.ResponderDialogos(Sub() frm.btSalvar.PerformClick()))
            Dim id As String = frm.txtId.Text
            Assert.Equal({"Em construção!"}, Apoio.ResponderDialogos(Sub() frm.btExcluir.PerformClick()))
            ' A new form instance ensures the values checked next come from the database, not from
            ' the old instance's fields.
            frm.Close()

            ' Reaberto, código + Enter traz a sessão e o ícone; a edição grava.
            frm = New frmCadastroSistemas
            frm.Show()
            ' A code plus Enter loads the system, as on the users form.
            frm.txtId.Text = id
            Evento(frm.txtId, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.Equal("3 - Comercial", frm.cmbSessao.Text)
            ' Only the size is compared, since the pixels are all blank.
            Assert.Equal(New Size(24, 16), frm.pbLogotipo.Image.Size)
            frm.txtNomeSistema.Text = "Sistema 16 editado"
            Apoio.ResponderDialogos(Sub() frm.btSalvar.PerformClick())
            Assert.Equal("Sistema 16 editado", Valor("SELECT `nome` FROM `sistemas` WHERE `id` = " & id))
        Finally
            frm.Close()
            Preparar("DELETE FROM sistemas WHERE nome LIKE 'Sistema 16%'")
        End Try
    End Sub

    <Fact>
    Public Sub Senhas_ListaUsuariosComSenhaDecifrada()
        ' With no Preparar call, the MySQL settings must be loaded here before the form queries.
        CarregarConfiguracaoMySql()
        Dim frm As New frmSenhaUsuarios
        Try
            frm.Show()
            ' Column 2 holds the login and column 3 the decrypted password. First throws if the
            ' admin row is missing.
            Dim admin = frm.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(2).Text = "admin")
            Assert.Equal("admin", admin.SubItems(3).Text)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Pesquisa_FiltraAoDigitarERetornaALinha()
        Preparar("DELETE FROM usuarios WHERE login LIKE 'teste20%'",
                 "INSERT INTO usuarios (nome, login) VALUES ('O''Brien 20', 'teste20a'), ('Outro 20', 'teste20b')")
        Dim frm As New frmCadastroUsuarios
        frm.Show()
        Try
            frm.botaoProcurar.PerformClick()
            Assert.Equal("Pesquisar Usuário", Pesquisa.Text)
            Pesquisa.txtPesquisa.Text = "teste20"
            ' The grid refilters on each text change; both teste20 logins match.
            Assert.Equal(2, Pesquisa.dgvPesquisa.Rows.Count)
            Pesquisa.txtPesquisa.Text = "O'Brien"
            Assert.Equal(1, Pesquisa.dgvPesquisa.Rows.Count)
            ' Enter na grade escolhe a linha, preenche o formulário e fecha a pesquisa.
            Evento(Pesquisa.dgvPesquisa, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("teste20a", frm.txtLogin.Text)
            ' After Enter, no search window remains open.
            Assert.Null(Pesquisa)
        Finally
            frm.Close()
            Preparar("DELETE FROM usuarios WHERE login LIKE 'teste20%'")
        End Try
    End Sub

End Class
