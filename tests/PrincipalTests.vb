Imports System.IO
Imports System.Reflection

''' <summary>
''' Tests that drive the launcher through its real forms against a live MySQL database. Each test
''' logs in through frmLogin and closes the main window it gets, because Entrar finds that window
''' among the open forms.
''' </summary>
Public Class PrincipalTests

    ''' <summary>
    ''' Folder of the launcher program. The tests write db_update.txt and mysql.cfg here and start
    ''' Launcher.exe from it.
    ''' </summary>
    Private Shared ReadOnly PastaPrograma As String = Launcher.My.MyProject.Application.Info.DirectoryPath
    ''' <summary>
    ''' Temporary folder that holds the fake module executable and the script it runs.
    ''' </summary>
    Private Shared ReadOnly Modulos As String = Path.Combine(Path.GetTempPath, "launcher-modulos")

    ' Entra pelo frmLogin, como o usuário faz; devolve a janela principal aberta, ou Nothing.
    Private Shared Function Entrar(login As String, senha As String, Optional mensagens As List(Of String) = Nothing) As frmPrincipal
        Dim janela As New frmLogin
        janela.Show()
        janela.txtLogin.Text = login
        janela.txtSenha.Text = senha
        ' ResponderDialogos runs the click and returns the message texts shown meanwhile, which
        ' the tests compare with the program's messages.
        Dim textos = ResponderDialogos(Sub() janela.btEntrar.PerformClick())
        If mensagens IsNot Nothing Then mensagens.AddRange(textos)
        janela.Close()
        ' The result is whatever frmPrincipal is open, so a main window left open by an earlier
        ' call would be returned too.
        Return Application.OpenForms.OfType(Of frmPrincipal).FirstOrDefault
    End Function

    ''' <summary>
    ''' Opens a connection, asserts that each statement succeeds (the SQL becomes the failure text),
    ''' then disconnects.
    ''' </summary>
    Private Shared Sub Preparar(ParamArray sqls() As String)
        Apoio.Conectar()
        For Each sql As String In sqls
            Assert.True(Executar(sql), sql)
        Next
        Desconectar()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query returns no rows.
    ''' Assigning to the function name lets Desconectar run before returning.
    ''' </summary>
    Private Shared Function Valor(sql As String) As Object
        Dim rs As New ADODB.Recordset
        Apoio.Conectar()
        Assert.True(Consultar(sql, rs), sql)
        Valor = If(rs.EOF, Nothing, rs.Fields(0).Value)
        Desconectar()
    End Function

    ''' <summary>
    ''' Polls every 50 ms for up to 15 s, pumping messages so the form's events and timers keep
    ''' running. The final call decides the result, so a condition met right at the deadline still
    ''' passes.
    ''' </summary>
    Private Shared Function Esperar(condicao As Func(Of Boolean)) As Boolean
        Dim limite = Date.Now.AddSeconds(15)
        Do Until condicao() OrElse Date.Now > limite
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return condicao()
    End Function

    ''' <summary>
    ''' Selects only the named item and raises the protected OnDoubleClick by reflection, since
    ''' ListView offers no public way to fire it. First throws if the name is not listed.
    ''' </summary>
    Private Shared Function DuploClique(lista As ListView, nome As String) As List(Of String)
        Dim item = lista.Items.Cast(Of ListViewItem).First(Function(i) i.Text = nome)
        lista.SelectedItems.Clear()
        item.Selected = True
        Return ResponderDialogos(Sub() lista.GetType.GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lista, {EventArgs.Empty}))
    End Function

    <Fact>
    Public Sub Login_RecusaSenhaErrada_EntraComACerta_RegistraOAcesso_EAplicaODbUpdate()
        ' Clears the stored version, the test table and the last access, so every block in the
        ' file runs from scratch and the access check reflects this login.
        Preparar("DELETE FROM `configuracao` WHERE `parametro` = 'sistema.launcher.versaoBancoDados'",
                 "DROP TABLE IF EXISTS `teste_db_update`", "UPDATE `usuarios` SET `ultimo_acesso` = NULL WHERE `login` = 'admin'")
        ' Blocks run as "--- BEG # n" … "--- END", with "/" separating the statements inside a
        ' block.
        Dim arquivo = Path.Combine(PastaPrograma, "db_update.txt")
        ' Um bloco que termina em "/" também fica registrado, e não roda de novo no próximo login.
        File.WriteAllLines(arquivo, {"--- BEG # 0001", "CREATE TABLE `teste_db_update` (`id` INT)", "/", "INSERT INTO `teste_db_update` VALUES (7)", "--- END",
                                     "--- BEG # 0002", "INSERT INTO `teste_db_update` VALUES (8)", "/", "--- END"})
        Try
            Dim mensagens As New List(Of String)
            ' A wrong password yields no main window and exactly one message.
            Assert.Null(Entrar("admin", "errada", mensagens))
            Assert.Equal({"Login ou senha inválidos!"}, mensagens)

            ' Um bloco cuja última instrução falha não fica registrado.
            File.AppendAllLines(arquivo, {"--- BEG # 0003", "INSERT INTO `teste_db_update` VALUES (100)", "/", "INSERT INTO `teste_nao_existe` VALUES (1)", "--- END"})
            Dim principal = Entrar("admin", "admin")
            Assert.NotNull(principal)
            Assert.Matches("^(Bom dia|Boa tarde|Boa noite), Administrador$", principal.lblSaudacao.Text)
            principal.Close()
            ' Version 2 means blocks 1 and 2 were recorded, while block 3 was not because its last
            ' statement fails.
            Assert.Equal("2", Valor("SELECT `valor` FROM `configuracao` WHERE `parametro` = 'sistema.launcher.versaoBancoDados'"))

            ' Uma instrução do meio que falha para o bloco: as seguintes não rodam e ele não fica registrado.
            File.WriteAllLines(arquivo, {"--- BEG # 0003", "INSERT INTO `teste_nao_existe` VALUES (1)", "/", "INSERT INTO `teste_db_update` VALUES (1000)", "--- END"})
            ' Calls UpdateDatabase directly with a connection open, as login does. Its error
            ' dialog is answered but not checked.
            Apoio.Conectar()
            ResponderDialogos(Sub() UpdateDatabase())
            Desconectar()
        Finally
            File.Delete(arquivo)
        End Try
        ' Block 1 inserts 7, block 2 inserts 8, and the first block 3 inserts 100 before failing;
        ' the rewritten block 3 never reaches 1000. So 7+8+100 = 115.
        Assert.Equal(115, CInt(Valor("SELECT SUM(`id`) FROM `teste_db_update`")))
        Assert.Equal("2", Valor("SELECT `valor` FROM `configuracao` WHERE `parametro` = 'sistema.launcher.versaoBancoDados'"))
        ' Login stamps ultimo_acesso, so it must be less than a minute old.
        Assert.True(CInt(Valor("SELECT TIMESTAMPDIFF(SECOND, `ultimo_acesso`, NOW()) FROM `usuarios` WHERE `login` = 'admin'")) < 60)
    End Sub

    <Fact>
    Public Sub Login_SemConexao_AvisaENaoAbreAJanelaPrincipal()
        Dim cfg = Path.Combine(PastaPrograma, "mysql.cfg")
        Dim original = File.ReadAllText(cfg)
        ' Prepends 1 to the port value, for example 3306 becomes 13306, so the connection fails.
        File.WriteAllText(cfg, original.Replace("porta=", "porta=1"))
        Try
            Dim mensagens As New List(Of String)
            Assert.Null(Entrar("admin", "admin", mensagens))
            Assert.Equal({"Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !"}, mensagens)
        Finally
            File.WriteAllText(cfg, original)
            ' Restores the file and reloads the settings so later tests connect normally.
            CarregarConfiguracaoMySql()
        End Try
    End Sub

    <Fact>
    Public Sub ListaOsSistemasDeCadaSessao_SoOsDoUsuario_ComIconeELogo_ELembraAJanela()
        ' An 8×8 PNG serves as the icon of each test system and as the company logo.
        Dim icone = New MemoryStream
        Dim figura As New Bitmap(8, 8)
        figura.Save(icone, Imaging.ImageFormat.Png)
        Apoio.Conectar()
        ' Ids 81 to 87 belong to this test.
        Executar("DELETE FROM `sistemas` WHERE `id` BETWEEN 81 AND 87")
        For sessao = 1 To 6
            ' One system per session 1 to 6, with id 80 + session and the icon.
            Assert.True(Executar("INSERT INTO `sistemas` (`id`, `nome`, `caminho_exe`, `icone`, `sessao`) VALUES (?, ?, ?, ?, ?)", 80 + sessao, "Sessao" & sessao, "/nada/Sessao" & sessao & ".exe", icone.ToArray, sessao))
        Next
        ' Outro1 is in session 1, has no icon and is not granted to limitado.
        Executar("INSERT INTO `sistemas` (`id`, `nome`, `caminho_exe`, `sessao`) VALUES (87, 'Outro1', '/nada/Outro1.exe', 1)")
        Executar("REPLACE INTO `empresa` (`sigla`, `logotipo`) VALUES ('AAA', ?)", icone.ToArray)
        Executar("DELETE FROM `usuarios` WHERE `login` = 'limitado'")
        ' The password is stored through Crypt, so this user logs in with "x".
        Executar("INSERT INTO `usuarios` (`nome`, `login`, `senha`) VALUES ('Limitado', 'limitado', ?)", Crypt("x"))
        Executar("DELETE FROM `usuarios_empresas` WHERE `id_sistema` BETWEEN 81 AND 87")
        ' The cross join grants limitado systems 81 to 86 only.
        Executar("INSERT INTO `usuarios_empresas` (`id_usuario`, `empresa`, `id_sistema`) SELECT `usuarios`.`id`, 'emp', `sistemas`.`id` FROM `usuarios`, `sistemas` WHERE `login` = 'limitado' AND `sistemas`.`id` BETWEEN 81 AND 86")
        Desconectar()

        Dim principal = Entrar("admin", "admin")
        ' Lists are ordered by session, so session n is at index n − 1.
        Dim listas = {principal.lvSistemas, principal.lvSistemasAdmin, principal.lvSistemasCom, principal.lvSistemasAtendimento, principal.lvSistemasDepto, principal.lvSistemasContabil}
        For sessao = 1 To 6
            Dim nome = "Sessao" & sessao
            Assert.Contains(nome, listas(sessao - 1).Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ' Each icon is keyed by the system name.
            Assert.True(listas(sessao - 1).LargeImageList.Images.ContainsKey(nome), nome)
        Next
        ' PictureBox2 must show the company logo.
        Assert.NotNull(principal.PictureBox2.Image)
        ' Only in Normal state do these bounds become the window placement that the next login
        ' reopens with.
        principal.WindowState = FormWindowState.Normal
        principal.SetBounds(40, 30, 900, 600)
        principal.Close()

        principal = Entrar("admin", "admin")
        Assert.Equal(New Rectangle(40, 30, 900, 600), principal.Bounds)
        principal.Close()

        ' Um usuário limitado vê só os seus, também num servidor que exige o GROUP BY completo.
        Dim modo As String = Valor("SELECT @@GLOBAL.sql_mode")
        Preparar("SET GLOBAL sql_mode = 'ONLY_FULL_GROUP_BY," & modo & "'")
        Try
            principal = Entrar("limitado", "x")
        Finally
            Preparar("SET GLOBAL sql_mode = '" & modo & "'")
        End Try
        listas = {principal.lvSistemas, principal.lvSistemasAdmin, principal.lvSistemasCom, principal.lvSistemasAtendimento, principal.lvSistemasDepto, principal.lvSistemasContabil}
        For sessao = 1 To 6
            Assert.Contains("Sessao" & sessao, listas(sessao - 1).Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Next
        Assert.DoesNotContain("Outro1", principal.lvSistemas.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        principal.Close()
    End Sub

    <Fact>
    Public Sub DuploClique_IniciaOSistema_StatusAcompanhaOProcesso_ERecusaQuandoNaoPode()
        Dim exe = Path.Combine(Modulos, "ModuloTeste", "ModuloTeste.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(exe))
        ' Mono dá o nome mono-sgen a todo programa .NET; um bash com o nome do módulo é achado pelo nome,
        ' como no Windows: lê o BASH_ENV, espera e sai, sem abrir os argumentos.
        File.Copy("/bin/bash", exe, True)
        ' Bash sources BASH_ENV before anything else, so the fake module sleeps 30 s and exits.
        File.WriteAllText(Path.Combine(Modulos, "espera.sh"), "sleep 30; exit" & vbLf)
        Environment.SetEnvironmentVariable("BASH_ENV", Path.Combine(Modulos, "espera.sh"))
        Preparar("DELETE FROM `sistemas` WHERE `id` IN (91, 92)",
                 "INSERT INTO `sistemas` (`id`, `nome`, `descricao`, `caminho_exe`, `sessao`) VALUES (91, 'ModuloTeste', 'Modulo de teste', '" & exe & "', 2), (92, 'ModuloAusente', 'Ausente', '/nada/ModuloAusente.exe', 2)")
        Dim principal = Entrar("admin", "admin")
        Dim lista = principal.lvSistemasAdmin
        Dim item = lista.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ModuloTeste")
        Try
            ' The first launch shows no message.
            Assert.Empty(DuploClique(lista, "ModuloTeste"))
            ' Cleared once launched so later child processes do not inherit it; the running module
            ' keeps its own copy.
            Environment.SetEnvironmentVariable("BASH_ENV", Nothing)
            Assert.True(Esperar(Function() Process.GetProcessesByName("ModuloTeste").Any))
            ' /proc cmdline separates arguments with NUL; turning them into spaces lets the path
            ' and the /u: and /s: arguments be matched as one string.
            Dim linha = File.ReadAllText("/proc/" & Process.GetProcessesByName("ModuloTeste").First.Id & "/cmdline").Replace(ChrW(0), " ")
            Assert.Contains(exe & " /u:admin /s:admin", linha)

            ' Resetting the status column shows that it is updated to "Executando" while the
            ' process lives.
            item.SubItems(2).Text = "Atualizado"
            Assert.True(Esperar(Function() item.SubItems(2).Text = "Executando"))
            ' A second double-click on a running module is refused.
            Assert.Equal({"Este módulo já está em execução!"}, DuploClique(lista, "ModuloTeste"))
        Finally
            Environment.SetEnvironmentVariable("BASH_ENV", Nothing)
            ' Killing every ModuloTeste process must bring the status back to "Atualizado".
            For Each processo In Process.GetProcessesByName("ModuloTeste")
                processo.Kill()
            Next
        End Try
        Assert.True(Esperar(Function() item.SubItems(2).Text = "Atualizado"))

        ' A status showing update progress also blocks launching.
        item.SubItems(2).Text = "Atualizando módulo (50%)"
        Assert.Equal({"Este módulo está sendo atualizado!" & vbNewLine & vbNewLine & "Aguarde o fim do processo de atualização."}, DuploClique(lista, "ModuloTeste"))
        ' The missing path is quoted in the message.
        Assert.Equal({"O caminho ""/nada/ModuloAusente.exe"" não existe!"}, DuploClique(lista, "ModuloAusente"))
        principal.Close()
    End Sub

    <Fact>
    Public Sub BotaoDeVisao_AlternaASeisListas()
        Dim principal = Entrar("admin", "admin")
        Dim listas = {principal.lvSistemas, principal.lvSistemasAdmin, principal.lvSistemasCom, principal.lvSistemasAtendimento, principal.lvSistemasDepto, principal.lvSistemasContabil}
        For Each lista In listas
            lista.View = View.Tile
        Next
        principal.ToolStripMenuItem1.PerformClick()
        Assert.All(listas, Sub(l) Assert.Equal(View.LargeIcon, l.View))
        principal.ToolStripMenuItem1.PerformClick()
        Assert.All(listas, Sub(l) Assert.Equal(View.Details, l.View))
        principal.Close()
    End Sub

    <Fact>
    Public Sub Sair_EncerraOPrograma()
        ' Removes the saved main-window placement so the started program does not reopen with
        ' bounds stored by earlier tests.
        Preparar("DELETE FROM `configuracao` WHERE `parametro` LIKE 'sistema.launcher.mainWindow%'")
        ' As janelas fechadas pelos testes anteriores só saem da tela quando este processo trata as suas mensagens.
        Application.DoEvents()
        ' A separate program started from its own folder, so it reads the same mysql.cfg.
        Dim programa = Process.Start(New ProcessStartInfo("mono", "Launcher.exe") With {.WorkingDirectory = PastaPrograma, .UseShellExecute = False})
        Try
            ' Cada chamada do xdotool tem seu limite: uma janela que não aparece falha o teste em vez de pará-lo.
            ' As janelas são procuradas só no processo iniciado.
            Dim xdotool = Function(argumentos As String) As Boolean
                              ' Returns True only when xdotool exits with 0 within 30 s; otherwise
                              ' it is killed.
                              Dim p = Process.Start(New ProcessStartInfo("xdotool", argumentos) With {.UseShellExecute = False})
                              If p.WaitForExit(30000) Then Return p.ExitCode = 0
                              p.Kill()
                              Return False
                          End Function
            ' Waits for the visible login window of that process, focuses it and types the login
            ' into the focused field.
            Assert.True(xdotool("search --sync --onlyvisible --pid " & programa.Id & " --name ""Launcher - Login"" windowfocus --sync sleep 2 type --delay 100 admin"), "login")
            ' Tab moves to the password; the keys are sent one by one and Return submits.
            Assert.True(xdotool("key --delay 100 Tab a d m i n Return"), "senha")
            ' Up to three rounds of clicking at two points in the "DDSystem" window. The xdotool
            ' result is ignored, because only the program's exit counts.
            For tentativa = 1 To 3
                xdotool("search --sync --onlyvisible --pid " & programa.Id & " --name ""^DDSystem"" sleep 2 mousemove --window %1 55 14 click 1 sleep 1 mousemove --window %1 63 88 click 1")
                If programa.WaitForExit(5000) Then Exit For
            Next
            ' The program must end within 10 more seconds with exit code 0.
            Assert.True(programa.WaitForExit(10000), "o programa não terminou")
            Assert.Equal(0, programa.ExitCode)
        Finally
            ' A program still running is killed so it does not outlive the test.
            If Not programa.HasExited Then programa.Kill()
        End Try
    End Sub

End Class
