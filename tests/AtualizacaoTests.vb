Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' Atualizações (jobs 6 a 10) contra um servidor de atualizações local: python3 -m http.server numa porta livre.
Public Class AtualizacaoTests
    Implements IDisposable

    ''' <summary>
    ''' Launcher's own folder: these tests create and remove UPDATE, novo, gerar-teste, update.dat
    ''' and downloaded files right there, so they change the program folder while they run.
    ''' </summary>
    Private Shared ReadOnly PastaPrograma As String = Launcher.My.MyProject.Application.Info.DirectoryPath
    ''' <summary>
    ''' CodeBase rather than Location, so the folder is where Tests.exe and Launcher.exe really sit
    ''' even if the assembly runs from a shadow copy; both files are copied from here.
    ''' </summary>
    Private Shared ReadOnly PastaTestes As String = Path.GetDirectoryName(New Uri(GetType(AtualizacaoTests).Assembly.CodeBase).LocalPath)
    ''' <summary>
    ''' A fresh folder per instance, served as the root of the local update server and deleted in
    ''' Dispose.
    ''' </summary>
    Private ReadOnly raiz As String = Path.Combine(Path.GetTempPath, "atualizacao-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly porta As Integer = PortaLivre()
    Private servidor As Process
    Private principal As frmPrincipal

    ' CheckUpdate procura no servidor a pasta do entry assembly; no AppDomain dos testes ele passa a ser este.
    Private Const NomePrograma As String = "Tests"

    ''' <summary>
    ''' Runs once per AppDomain, before any test builds a frmPrincipal: executing this assembly
    ''' (whose Main does nothing) makes it the entry assembly, so CheckUpdate asks the server for
    ''' the NomePrograma folder.
    ''' </summary>
    Shared Sub New()
        AppDomain.CurrentDomain.ExecuteAssembly(GetType(AtualizacaoTests).Assembly.Location)
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test gets its own port, served folder
    ''' and server. The update URL is written to configuracao with its trailing slash before the
    ''' program reads it at login.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(raiz)
        Apoio.Conectar()
        SetConfig("sistema.launcher.caminhoAutoUpdate", "http://127.0.0.1:" & porta & "/", "")
        Desconectar()
        ' http.server logs each request to stderr; redirecting it and reading it asynchronously
        ' keeps a full pipe from stalling the server.
        servidor = Process.Start(New ProcessStartInfo("python3", "-m http.server " & porta & " --bind 127.0.0.1 --directory " & raiz) With {.UseShellExecute = False, .RedirectStandardError = True})
        servidor.BeginErrorReadLine()
        ' Polls the port every 100 ms until a TCP connect succeeds; after 10 s the last
        ' SocketException is thrown, failing the test before it starts.
        Dim limite = Date.Now.AddSeconds(10)
        Do
            Try
                Using New TcpClient("127.0.0.1", porta)
                End Using
                Exit Do
            Catch ex As SocketException
                If Date.Now > limite Then Throw
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A test may already have killed the server, hence the HasExited check.
        If principal IsNot Nothing Then principal.Close()
        If Not servidor.HasExited Then servidor.Kill()
        Directory.Delete(raiz, True)
        For Each pasta In {"UPDATE", "novo", "gerar-teste"}
            If Directory.Exists(Path.Combine(PastaPrograma, pasta)) Then Directory.Delete(Path.Combine(PastaPrograma, pasta), True)
        Next
        File.Delete(Path.Combine(PastaPrograma, "atualizacao-teste.exe"))
        File.Delete(Path.Combine(PastaPrograma, "update.dat"))
        Apoio.Conectar()
        ' Ids 71 to 77 are the rows the first test inserts: 71 and 72, plus 71 + sessao for sessao
        ' 2 to 6, which gives 73 to 77.
        Executar("DELETE FROM `sistemas` WHERE `id` BETWEEN 71 AND 77")
        ' The trailing % matches proxyStatus, proxyHost and proxyPort set by the remote-assistance
        ' test, besides the URL set in the constructor.
        Executar("DELETE FROM `configuracao` WHERE `parametro` LIKE 'sistema.launcher.caminhoAutoUpdate' OR `parametro` LIKE 'sistema.launcher.proxy%'")
        Desconectar()
    End Sub

    Private Shared Function PortaLivre() As Integer
        ' Port 0 lets the OS pick a free port; its number is read back and the listener stopped,
        ' leaving the port unused.
        Dim escuta As New TcpListener(IPAddress.Loopback, 0)
        escuta.Start()
        PortaLivre = CType(escuta.LocalEndpoint, IPEndPoint).Port
        escuta.Stop()
    End Function

    Private Sub Servir(caminho As String, conteudo As String)
        ' The relative path under raiz is also the URL path the server answers, e.g.
        ' "atuteste/update.dat".
        Dim arquivo = Path.Combine(raiz, caminho)
        Directory.CreateDirectory(Path.GetDirectoryName(arquivo))
        File.WriteAllText(arquivo, conteudo)
    End Sub

    ' Entra como admin pelo frmLogin e espera a verificação de atualização do início terminar.
    Private Sub Entrar()
        Dim login As New frmLogin
        login.Show()
        login.txtLogin.Text = "admin"
        login.txtSenha.Text = "admin"
        ' Any message box raised during login is answered OK.
        ResponderDialogos(Sub() login.btEntrar.PerformClick())
        login.Close()
        ' Login opens the main window itself, so it is found among the open forms.
        principal = Application.OpenForms.OfType(Of frmPrincipal).First
        Esperar(Function() Not principal.TimerCheckUpdate.Enabled)
    End Sub

    Private Shared Sub Esperar(condicao As Func(Of Boolean))
        Dim limite = Date.Now.AddSeconds(15)
        Do Until condicao() OrElse Date.Now > limite
            ' DoEvents keeps the message loop running on this thread, so WinForms timers (the
            ' form's and ResponderDialogos') still tick while waiting; after 15 s it returns
            ' without failing, leaving the check to the caller's asserts.
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ' Ajuda > Verificar atualizações; o TimerCheckUpdate da janela dá a resposta.
    Private Function VerificarAtualizacoes(resposta As DialogResult) As List(Of String)
        Return ResponderDialogos(Sub()
                                     ' The click only starts the timer, so the wait stays inside
                                     ' the action to keep dialogs answered until the check ends.
                                     principal.MenuAjudaVerificarAtualizacoes.PerformClick()
                                     Esperar(Function() Not principal.TimerCheckUpdate.Enabled)
                                 End Sub, resposta)
    End Function

    <Fact>
    Public Sub AtualizarModulos_BaixaONovoEOQueFalta_GravaUpdateBat_E404SemUpdateDat()
        Dim modulo = Path.Combine(raiz, "modulos", "AtuTeste")
        Directory.CreateDirectory(modulo)
        File.WriteAllText(Path.Combine(modulo, "a.txt"), "velho")
        ' a.txt dated 2020 is older than the server's 2021 entry, so it is downloaded; c.txt keeps
        ' today's date, newer than 2021, so it is not.
        File.SetLastWriteTimeUtc(Path.Combine(modulo, "a.txt"), #1/1/2020#)
        File.WriteAllText(Path.Combine(modulo, "c.txt"), "local")
        ' v.exe local tem a versão deste assembly, 1.9.0.0: 1.10.0.0 é mais nova. Uma linha sem nome é ignorada.
        File.Copy(Path.Combine(PastaTestes, "Tests.exe"), Path.Combine(modulo, "v.exe"))
        Servir("atuteste/update.dat", ";0.0.0.0;2021-01-01 00:00:00" & vbCrLf & "a.txt;0.0.0.0;2021-01-01 00:00:00" & vbCrLf & "sub\b.txt;0.0.0.0;2021-01-01 00:00:00" & vbCrLf & "c.txt;0.0.0.0;2021-01-01 00:00:00" & vbCrLf & "v.exe;1.10.0.0;2000-01-01 00:00:00" & vbCrLf)
        Servir("atuteste/v.exe", "v")
        Servir("atuteste/a.txt", "novo")
        Servir("atuteste/sub/b.txt", "b")
        Servir("atuteste/c.txt", "servidor")
        Apoio.Conectar()
        Executar("DELETE FROM `sistemas` WHERE `id` BETWEEN 71 AND 77")
        ' caminho_exe points into the module folder, so that folder becomes the COPY target;
        ' AtuSem has nothing served, which gives the 404.
        Executar("INSERT INTO `sistemas` (`id`, `nome`, `descricao`, `caminho_exe`, `sessao`) VALUES (71, 'AtuTeste', 'Com update - Geral', ?, 1), (72, 'AtuSem', 'Sem update - Geral', '/nada/AtuSem.exe', 1)", Path.Combine(modulo, "AtuTeste.exe"))
        For sessao = 2 To 6
            Executar("INSERT INTO `sistemas` (`id`, `nome`, `caminho_exe`, `sessao`) VALUES (?, 'AtuSessao', '/nada/AtuSessao.exe', ?)", 71 + sessao, sessao)
        Next
        Desconectar()
        Entrar()

        ' Sem cmd, o Shell do update.bat falha com a sua mensagem depois de baixar e gravar.
        ResponderDialogos(Sub() principal.btAtualizarLista.PerformClick())

        ' The download folder and the served path are the module name in lower case, as "atuteste"
        ' for AtuTeste.
        Dim pasta = Path.Combine(PastaPrograma, "UPDATE", "atuteste")
        Assert.Equal({"a.txt", "sub/b.txt", "update.bat", "v.exe"}, Directory.GetFiles(pasta, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(pasta.Length + 1)).OrderBy(Function(f) f))
        Assert.Equal("novo", File.ReadAllText(Path.Combine(pasta, "a.txt")))
        Dim copias = File.ReadAllLines(Path.Combine(pasta, "update.bat")).Where(Function(l) l.StartsWith("COPY ")).ToList
        ' One COPY per downloaded file: a.txt, sub\b.txt and v.exe.
        Assert.Equal(3, copias.Count)
        Assert.Contains(copias, Function(l) l.EndsWith("""" & Path.Combine(modulo, "sub", "b.txt") & """"))
        Dim sem = principal.lvSistemas.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "AtuSem")
        ' The third column of the list holds each module's update status.
        Assert.Equal("Erro 404: update.dat", sem.SubItems(2).Text)

        ' Uma atualização que termina sem erro devolve True, em cada sessão.
        Dim atualizacoes As Func(Of Boolean)() = {Function() principal.ExecutarAtualizacao("vazio", modulo, 0, ""),
                                                  Function() principal.ExecutarAtualizacao_Administrativo("vazio", modulo, 0, ""),
                                                  Function() principal.ExecutarAtualizacao_Comercial("vazio", modulo, 0, ""),
                                                  Function() principal.ExecutarAtualizacao_Atendimento("vazio", modulo, 0, ""),
                                                  Function() principal.ExecutarAtualizacao_DeptoTecnico("vazio", modulo, 0, ""),
                                                  Function() principal.ExecutarAtualizacao_Contabil("vazio", modulo, 0, "")}
        For Each atualizar In atualizacoes
            ' An empty update.dat is rewritten before every call, so each one starts from an empty
            ' list whatever the previous call left.
            Directory.CreateDirectory(Path.Combine(PastaPrograma, "UPDATE", "vazio"))
            File.WriteAllText(Path.Combine(PastaPrograma, "UPDATE", "vazio", "update.dat"), "")
            Assert.True(atualizar())
        Next
    End Sub

    <Fact>
    Public Sub VerificarAtualizacoes_JaAtualizado_OfereceQuandoHaNovo_EMostraOErroSemServidor()
        Entrar()
        ' Um arquivo do programa com versão 1.0.0.0: a data só vale quando a versão é 0.0.0.0.
        Dim local = Path.Combine(PastaPrograma, "atualizacao-teste.exe")
        File.Copy(Path.Combine(PastaTestes, "Launcher.exe"), local, True)
        Servir(NomePrograma & "/update.dat", "atualizacao-teste.exe;0.9.0.0;2999-01-01 00:00:00" & vbCrLf)
        Assert.Equal({"O sistema já está atualizado!"}, VerificarAtualizacoes(DialogResult.OK))

        Servir(NomePrograma & "/update.dat", "atualizacao-teste.exe;1.0.0.10;2000-01-01 00:00:00" & vbCrLf)
        Assert.Equal({"Existem atualizações disponíveis!" & vbCrLf & vbCrLf & "Deseja atualizar agora?"}, VerificarAtualizacoes(DialogResult.No))

        servidor.Kill()
        servidor.WaitForExit()
        ' With the server gone the message is a heading, a blank line, then the error detail,
        ' which must not be empty.
        Dim erro = VerificarAtualizacoes(DialogResult.OK).Single.Split({vbCrLf & vbCrLf}, StringSplitOptions.None)
        Assert.Equal("Ocorreu um erro ao verificar se existem atualizações disponíveis!", erro(0))
        Assert.NotEmpty(erro(1))
    End Sub

    <Fact>
    Public Sub AtualizacaoNoInicio_MostraAFaixa_QueBaixaOsArquivosNovosDoLauncher()
        Dim nome = NomePrograma
        ' The entry names a file not in the program folder yet, so the check at login finds it
        ' missing and shows the status strip.
        Servir(nome & "/update.dat", "novo\leiame.txt;0.0.0.0;2000-01-01 00:00:00" & vbCrLf)
        Servir(nome & "/novo/leiame.txt", "leia")
        Entrar()
        Assert.True(principal.StatusStrip1.Visible)

        Dim textos = ResponderDialogos(Sub() principal.ToolStripStatusLabel1.PerformClick())

        Dim pasta = Path.Combine(PastaPrograma, "UPDATE", nome)
        Assert.Equal({"novo/leiame.txt", "update.bat"}, Directory.GetFiles(pasta, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(pasta.Length + 1)).OrderBy(Function(f) f))
        Assert.Contains("COPY """ & PastaPrograma & "\UPDATE\" & nome & "\novo\leiame.txt"" """ & PastaPrograma & "\novo\leiame.txt""", File.ReadAllText(Path.Combine(pasta, "update.bat")))
        ' The click starts ExecutarAtualizacao, and the only message raised ends with that
        ' routine's name.
        Assert.EndsWith(" - Rotina: ExecutarAtualizacao", textos.Single)
    End Sub

    <Fact>
    Public Sub GerarUpdateDat_PeloMenu_ListaVersaoEDataUtc_SemOsArquivosDestaMaquina()
        Dim pasta = Path.Combine(PastaPrograma, "gerar-teste")
        Directory.CreateDirectory(pasta)
        File.WriteAllText(Path.Combine(pasta, "x.txt"), "x")
        ' The 500 ms are there so the assert shows the list carries whole seconds of the UTC write
        ' time: 14:07:09.
        File.SetLastWriteTimeUtc(Path.Combine(pasta, "x.txt"), New Date(2024, 3, 5, 14, 7, 9, 500))
        Directory.CreateDirectory(Path.Combine(PastaPrograma, "UPDATE", "modulo"))
        ' A file under UPDATE must not show up in the generated list.
        File.WriteAllText(Path.Combine(PastaPrograma, "UPDATE", "modulo", "update.bat"), "")
        Entrar()

        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' Written under en-US and read back under pt-BR: a culture-dependent date such as 3/5/2024
        ' would read back as 3 May and fail the assert.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            ResponderDialogos(Sub() principal.GerarupdatedatToolStripMenuItem.PerformClick())
            Dim linhas = File.ReadAllLines(Path.Combine(PastaPrograma, "update.dat"))
            Assert.Contains(linhas, Function(l) l.StartsWith("Launcher.exe;1.0.0.0;"))
            Assert.DoesNotContain(linhas, Function(l) l.StartsWith("mysql.cfg;") OrElse l.StartsWith("UPDATE\") OrElse l.StartsWith("update.dat;"))
            Dim x = linhas.Single(Function(l) l.StartsWith("gerar-teste\x.txt;0.0.0.0;"))
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
            Assert.Equal(New Date(2024, 3, 5, 14, 7, 9), CDate(x.Split(";"c)(2)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    <Fact>
    Public Sub AssistenciaRemota_SemServidorAvisa_PeloProxyBaixaEIniciaOTeamViewerQS()
        Dim nome = "TeamViewerQS_pt-QS_CONFIG_ID"
        Dim substituto = Path.GetFullPath(Path.Combine(PastaTestes, "..", "..", "..", "stubs", "TeamViewerQS", "bin", "Debug", nome & ".exe"))
        ' With a proxy set, the request carries the full URL; http.server turns it into a path,
        ' dropping the empty part after "http:", so the file is served from this folder.
        Dim destino = Path.Combine(raiz, "http:", "www.vendor.example", "update", "TeamViewerQS", nome & ".exe")
        Directory.CreateDirectory(Path.GetDirectoryName(destino))
        File.Copy(substituto, destino)
        Apoio.Conectar()
        SetConfig("sistema.launcher.proxyStatus", "1", "")
        SetConfig("sistema.launcher.proxyHost", "127.0.0.1", "")
        ' A fresh free port with nothing listening, so the download through the proxy fails.
        SetConfig("sistema.launcher.proxyPort", CStr(PortaLivre()), "")
        Desconectar()
        Entrar()
        Dim baixado = Path.Combine(PastaPrograma, nome & ".exe")

        Dim textos = ResponderDialogos(Sub() principal.MenuAjudaSolicitarAssistenciaRemota.PerformClick(), DialogResult.Yes)
        ' The first dialog is answered Yes; the second reports the failure, and no file is left
        ' behind.
        Assert.Equal(2, textos.Count)
        Assert.StartsWith("Ocorreu um erro ao iniciar a assistência remota!", textos(1))
        Assert.False(File.Exists(baixado))

        Apoio.Conectar()
        ' Now the proxy is the local server, which serves the file placed above.
        SetConfig("sistema.launcher.proxyPort", CStr(porta), "")
        Desconectar()
        Try
            textos = ResponderDialogos(Sub() principal.MenuAjudaSolicitarAssistenciaRemota.PerformClick(), DialogResult.Yes)
            Assert.Single(textos)
            Assert.Equal(File.ReadAllBytes(substituto), File.ReadAllBytes(baixado))
            ' Shell o iniciou com mono: acha-o pela linha de comando, que tem o caminho baixado.
            Dim iniciados = Function() Process.GetProcesses().Where(Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(PastaPrograma & "\" & nome)).ToList
            ' Waits up to 15 s for the process to appear; the kill below leaves no window open
            ' after the test.
            Esperar(Function() iniciados().Count > 0)
            Assert.NotEmpty(iniciados())
            For Each processo In iniciados()
                processo.Kill()
            Next
        Finally
            ' Runs even when an assert fails, so the downloaded file never stays in the program
            ' folder.
            File.Delete(baixado)
        End Try
    End Sub

End Class
