Imports System.IO
Imports System.Threading

Namespace Global.AutoUpdate

    ''' <summary>
    ''' Atualização automática do próprio programa: o servidor (caminhoAutoUpdate) guarda, em &lt;assembly&gt;/update.dat,
    ''' uma linha "caminho relativo;versão a.b.c.d;data UTC" por arquivo do programa.
    ''' </summary>
    Public Module modPrincipal

        Public Enum TipoUpdate
            Programa
        End Enum

        Public strAssemblyName As String = ""
        Public strNomeSistema As String = ""
        Public intIdEmpresa As Integer
        Public intIdUsuario As Integer

        Public threadAutoUpdate As Thread
        ''' <summary>"S" há atualização, "N" não há, "E" erro (em strMensagemErro); "" enquanto verifica.</summary>
        Public strAtualizacaoDisponivel As String = ""
        Public strMensagemErro As String = ""
        Public bolVerificacaoInicial As Boolean

        Private strCaminhoVerificacao As String = ""
        Private strPastaVerificacao As String = ""

        ''' <summary>
        ''' Verifica em segundo plano se o update.dat de strAssemblyName lista arquivo mais novo que os do programa.
        ''' O endereço do servidor e a pasta do programa são lidos aqui, na thread de quem chama (a conexão ao banco
        ''' é dela, e My.Application é um objeto por thread).
        ''' </summary>
        Public Sub IniciaVerificacao(ByVal informar As String, ByVal tipo As TipoUpdate)
            strCaminhoVerificacao = Launcher.modPrincipal.caminhoAutoUpdate
            strPastaVerificacao = Launcher.My.Application.Info.DirectoryPath
            strMensagemErro = ""
            threadAutoUpdate = New Thread(AddressOf VerificaAtualizacao)
            threadAutoUpdate.IsBackground = True
            threadAutoUpdate.Start()
        End Sub

        Private Sub VerificaAtualizacao()
            Try
                Dim arquivoTemporario As String = Path.GetTempFileName()
                Dim erro As String = Launcher.modPrincipal.DownloadFile(strCaminhoVerificacao & strAssemblyName & "/update.dat", arquivoTemporario, Nothing, Nothing, Nothing, False, "", "", "")
                If erro <> "" Then
                    File.Delete(arquivoTemporario)
                    strMensagemErro = erro
                    strAtualizacaoDisponivel = "E"
                    Exit Sub
                End If
                Dim novos As List(Of String) = ArquivosNovos(File.ReadAllLines(arquivoTemporario), strPastaVerificacao)
                File.Delete(arquivoTemporario)
                strAtualizacaoDisponivel = IIf(novos.Count > 0, "S", "N")
            Catch ex As Exception
                strMensagemErro = ex.Message
                strAtualizacaoDisponivel = "E"
            End Try
        End Sub

        ''' <summary>
        ''' Arquivos das linhas de um update.dat que faltam na pasta ou são mais novos que os dela:
        ''' pela versão, ou pela data quando a versão é 0.0.0.0. Caminhos que saem da pasta são ignorados.
        ''' </summary>
        Friend Function ArquivosNovos(ByVal linhas() As String, ByVal pasta As String) As List(Of String)
            Dim base As String = Path.GetFullPath(pasta & "\").TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar
            Dim novos As New List(Of String)
            For Each linha As String In linhas
                If Trim(linha) = "" Then Continue For
                Dim partes() As String = linha.Split(";"c)
                Dim local As String = pasta & "\" & partes(0)
                If Not Path.GetFullPath(local).StartsWith(base, StringComparison.OrdinalIgnoreCase) Then Continue For
                If Not File.Exists(local) Then
                    novos.Add(partes(0))
                ElseIf partes(1) = "0.0.0.0" Then
                    If CDate(partes(2)) > File.GetLastWriteTimeUtc(local) Then novos.Add(partes(0))
                Else
                    Dim versao As FileVersionInfo = FileVersionInfo.GetVersionInfo(local)
                    If New Version(partes(1)) > New Version(versao.FileMajorPart, versao.FileMinorPart, versao.FileBuildPart, versao.FilePrivatePart) Then novos.Add(partes(0))
                End If
            Next
            Return novos
        End Function

        ''' <summary>
        ''' Grava o update.dat da pasta (a do programa quando vazia), com os arquivos abaixo dela
        ''' menos os nomes de arquivosIgnorados ("a;b"), o mysql.cfg e a pasta UPDATE, que são desta máquina.
        ''' A data vai em formato ISO, que CDate lê em qualquer cultura.
        ''' </summary>
        Public Sub MontaUpdateDat(ByVal arquivosIgnorados As String, ByVal pasta As String)
            Try
                If pasta = "" Then pasta = Launcher.My.Application.Info.DirectoryPath
                Dim ignorados() As String = (arquivosIgnorados & ";mysql.cfg").ToLower.Split(";"c)
                Dim linhas As New List(Of String)
                For Each arquivo As String In Directory.GetFiles(pasta, "*", SearchOption.AllDirectories)
                    If ignorados.Contains(Path.GetFileName(arquivo).ToLower) OrElse arquivo.StartsWith(Path.Combine(pasta, "UPDATE") & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim versao As FileVersionInfo = FileVersionInfo.GetVersionInfo(arquivo)
                    linhas.Add(arquivo.Substring(pasta.Length + 1).Replace("/", "\") & ";" &
                               versao.FileMajorPart & "." & versao.FileMinorPart & "." & versao.FileBuildPart & "." & versao.FilePrivatePart & ";" &
                               File.GetLastWriteTimeUtc(arquivo).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture))
                Next
                File.WriteAllLines(pasta & "\update.dat", linhas)
                MsgBox("Arquivo `update.dat` gerado em " & pasta & "!", MsgBoxStyle.Information)
            Catch ex As Exception
                MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: MontaUpdateDat", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

    End Module

End Namespace
