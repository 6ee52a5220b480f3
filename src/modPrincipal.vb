Imports System.IO

Module modPrincipal

    Public Const nomeSistema As String = "Launcher"

    Public mySqlHostName As String = ""
    Public mySqlPort As Integer = 3306
    Public mySqlDataBase As String = "nss"
    Public mySqlUserName As String = ""
    Public mySqlPassWord As String = ""

    Public Enum TipoAcesso
        Limitado = 0
        Administrador = 1
    End Enum

    Public Class DadosUsuario
        Public id As Integer
        Public nome As String = ""
        Public login As String = ""
        Public senha As String = ""
        Public tipoAcesso As TipoAcesso = TipoAcesso.Limitado
    End Class

    Public usuario As New DadosUsuario

    ''' <summary>
    ''' Arquivo, na pasta do sistema, com os dados de conexão ao MySQL (uma linha "chave=valor" por dado).
    ''' </summary>
    Public ReadOnly Property ArquivoConfiguracaoMySql As String
        Get
            Return My.Application.Info.DirectoryPath & "\mysql.cfg"
        End Get
    End Property

    Public Sub CarregarConfiguracaoMySql()
        Try
            If Not File.Exists(ArquivoConfiguracaoMySql) Then Exit Sub
            For Each linha As String In File.ReadAllLines(ArquivoConfiguracaoMySql)
                Dim pos As Integer = linha.IndexOf("=")
                If pos < 0 Then Continue For
                Dim valor As String = linha.Substring(pos + 1).Trim
                Select Case linha.Substring(0, pos).Trim.ToLower
                    Case "host" : mySqlHostName = valor
                    Case "porta" : mySqlPort = Val(valor)
                    Case "banco" : mySqlDataBase = valor
                    Case "usuario" : mySqlUserName = valor
                    Case "senha" : mySqlPassWord = valor
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: CarregarConfiguracaoMySql", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub GravarConfiguracaoMySql()
        File.WriteAllLines(ArquivoConfiguracaoMySql, New String() {"host=" & mySqlHostName, "porta=" & mySqlPort, "banco=" & mySqlDataBase, "usuario=" & mySqlUserName, "senha=" & mySqlPassWord})
    End Sub

    ''' <summary>
    ''' Codifica as senhas gravadas no banco: cada caractere visível (! a ~) gira 47 posições
    ''' entre os 94 visíveis, os demais ficam como estão. Aplicada duas vezes devolve o texto original.
    ''' </summary>
    Public Function Crypt(ByVal texto As String) As String
        Dim resultado As New System.Text.StringBuilder
        For Each c As Char In texto
            Dim codigo As Integer = AscW(c)
            If codigo >= 33 And codigo <= 126 Then codigo = 33 + ((codigo - 33 + 47) Mod 94)
            resultado.Append(ChrW(codigo))
        Next
        Return resultado.ToString
    End Function

    Public Function SetStringMySql(ByVal texto As String) As String
        If texto Is Nothing Then Return ""
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

    Public Sub SomenteInteger(ByRef KeyChar As Char)
        If Not Char.IsDigit(KeyChar) And Not Char.IsControl(KeyChar) Then KeyChar = Nothing
    End Sub

    Public Sub CriarPastas(ByVal caminho As String)
        Dim pasta As String = Path.GetDirectoryName(caminho)
        If pasta <> "" AndAlso Not Directory.Exists(pasta) Then Directory.CreateDirectory(pasta)
    End Sub

    Public Function GetConfig(ByVal parametro As String) As String
        Dim rs As New ADODB.Recordset
        If Consultar("SELECT `valor` FROM `configuracao` WHERE `parametro` = ?", rs, parametro) AndAlso Not rs.EOF Then
            Return rs.Fields("valor").Value.ToString
        End If
        Return ""
    End Function

    Public Sub SetConfig(ByVal parametro As String, ByVal valor As String, ByVal descricao As String)
        Executar("INSERT INTO `configuracao` (`parametro`, `valor`, `descricao`) VALUES (?, ?, ?) ON DUPLICATE KEY UPDATE `valor` = VALUES(`valor`), `descricao` = IF(VALUES(`descricao`) = '', `descricao`, VALUES(`descricao`))", parametro, valor, descricao)
    End Sub

    ''' <summary>
    ''' Lê um parâmetro de `configuracao` também quando a conexão está fechada (os menus de Ajuda rodam assim):
    ''' então abre a conexão só para a leitura; aberta, ela fica como está.
    ''' </summary>
    Private Function LerConfigAtualizacao(ByVal parametro As String) As String
        Dim rs As New ADODB.Recordset
        If Consultar("SELECT 1", rs) Then Return GetConfig(parametro)
        If Not Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then Return ""
        LerConfigAtualizacao = GetConfig(parametro)
        Desconectar()
    End Function

    ''' <summary>
    ''' Endereço base do servidor de atualizações: caminhoAutoUpdate &amp; modulo &amp; "/update.dat".
    ''' </summary>
    Public ReadOnly Property caminhoAutoUpdate As String
        Get
            Return LerConfigAtualizacao("sistema.launcher.caminhoAutoUpdate")
        End Get
    End Property

    Public Function GetProxyStatus() As Boolean
        Return LerConfigAtualizacao("sistema.launcher.proxyStatus") = "1"
    End Function

    Public Function GetProxyHost() As String
        Return LerConfigAtualizacao("sistema.launcher.proxyHost")
    End Function

    Public Function GetProxyPort() As String
        Return LerConfigAtualizacao("sistema.launcher.proxyPort")
    End Function

    Public Function GetProxyUser() As String
        Return LerConfigAtualizacao("sistema.launcher.proxyUser")
    End Function

    Public Function GetProxyPass() As String
        Return LerConfigAtualizacao("sistema.launcher.proxyPass")
    End Function

    ''' <summary>
    ''' Baixa url em destino, criando as pastas. Devolve "" quando baixou, senão a mensagem do erro
    ''' (a de um arquivo que falta no servidor contém "404"). Mostra o progresso na barra e nos labels recebidos.
    ''' </summary>
    Public Function DownloadFile(ByVal url As String, ByVal destino As String, ByVal barra As ProgressBarEx, ByVal label1 As Label, ByVal label2 As Label, ByVal usarProxy As Boolean, ByVal proxyHostPorta As String, ByVal proxyUsuario As String, ByVal proxySenha As String) As String
        Try
            Dim requisicao As Net.WebRequest = Net.WebRequest.Create(url)
            requisicao.Proxy = Nothing
            If usarProxy Then
                requisicao.Proxy = New Net.WebProxy(proxyHostPorta)
                If proxyUsuario <> "" Then requisicao.Proxy.Credentials = New Net.NetworkCredential(proxyUsuario, proxySenha)
            End If
            Using resposta As Net.WebResponse = requisicao.GetResponse(), origem As Stream = resposta.GetResponseStream()
                CriarPastas(destino)
                Using arquivo As New FileStream(destino, FileMode.Create)
                    Dim buffer(8191) As Byte
                    Dim lidos As Integer = origem.Read(buffer, 0, buffer.Length)
                    Dim total As Long = 0
                    Dim mostrado As Date = Date.MinValue
                    If barra IsNot Nothing Then
                        barra.Minimum = 0
                        barra.Maximum = Math.Max(resposta.ContentLength, 0)
                        barra.Value = 0
                    End If
                    If label1 IsNot Nothing Then label1.Text = "Baixando " & Path.GetFileName(destino) & "..."
                    Do While lidos > 0
                        arquivo.Write(buffer, 0, lidos)
                        total += lidos
                        lidos = origem.Read(buffer, 0, buffer.Length)
                        ' O progresso é redesenhado a cada 100 ms e no fim, não a cada bloco.
                        If (barra IsNot Nothing OrElse label2 IsNot Nothing) AndAlso (lidos = 0 OrElse Date.Now > mostrado.AddMilliseconds(100)) Then
                            If barra IsNot Nothing Then barra.Value = total
                            If label2 IsNot Nothing Then label2.Text = Format(total / 1024, "#,##0") & " KB de " & Format(resposta.ContentLength / 1024, "#,##0") & " KB"
                            Application.DoEvents()
                            mostrado = Date.Now
                        End If
                    Loop
                End Using
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Valor do campo (ou expressão, como COUNT(*)) na primeira linha de tabela (banco.tabela),
    ''' filtrada pelo critério quando há um; sem linha, devolve o valor padrão.
    ''' </summary>
    Public Function GetValorCampoTabela(ByVal campo As String, ByVal tabela As String, ByVal criterio As String, ByVal valorPadrao As Object) As Object
        Dim rs As New ADODB.Recordset
        If Consultar("SELECT " & campo & " FROM " & tabela & IIf(criterio = "", "", " WHERE " & criterio), rs) AndAlso Not rs.EOF Then
            Return rs.Fields(0).Value
        End If
        Return valorPadrao
    End Function

    Public Function RetirarCaracter(ByVal texto As String, ByVal caracter As String) As String
        Return Replace(texto, caracter, "")
    End Function

End Module
