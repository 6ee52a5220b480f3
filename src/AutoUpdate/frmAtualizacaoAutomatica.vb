Imports System.IO

Namespace Global.AutoUpdate

    ''' <summary>
    ''' Form that updates this program itself; ExecutarAtualizacao does all the work and closes the
    ''' form at the end, whatever the outcome.
    ''' </summary>
    Public Class frmAtualizacaoAutomatica

        ''' <summary>
        ''' Baixa em UPDATE\&lt;assembly&gt;\ os arquivos do update.dat do servidor mais novos que os do programa,
        ''' grava o update.bat que os copia para a pasta do programa (como o dos módulos) e o inicia.
        ''' </summary>
        Public Sub ExecutarAtualizacao()
            Try
                Dim pastaPrograma As String = Launcher.My.Application.Info.DirectoryPath
                ' The staging folder is per assembly, under this program's own folder.
                Dim pastaUpdate As String = pastaPrograma & "\UPDATE\" & strAssemblyName
                ' The server folder for this assembly, ending in "/" so relative file names can be
                ' appended.
                Dim caminho As String = Launcher.modPrincipal.caminhoAutoUpdate & strAssemblyName & "/"
                Dim arquivo As String = "update.dat"

                lblMensagem.Text = "Verificando os arquivos..."
                ' Refresh draws the message now, because the downloads below run on the UI thread
                ' and would otherwise block painting.
                Me.Refresh()
                ' The staging folder is removed first, so it holds only what this run downloads.
                If Directory.Exists(pastaUpdate) Then Directory.Delete(pastaUpdate, True)
                Dim erro As String = Launcher.modPrincipal.DownloadFile(caminho & arquivo, pastaUpdate & "\" & arquivo, Nothing, Nothing, Nothing, False, "", "", "")
                If erro = "" Then
                    Dim novos As List(Of String) = ArquivosNovos(File.ReadAllLines(pastaUpdate & "\" & arquivo), pastaPrograma)
                    File.Delete(pastaUpdate & "\" & arquivo)
                    pBarGeral.Maximum = novos.Count
                    ' The loop reuses arquivo, so after a failed download it still names the file
                    ' that failed, and the error message below shows that name; if the update.dat
                    ' download itself failed, it is still "update.dat".
                    For Each arquivo In novos
                        lblMensagem.Text = "Baixando `" & arquivo & "`..."
                        ' Backslashes become slashes for the server path, e.g. bin\a.dll is
                        ' fetched as <caminho>bin/a.dll; the first failure ends the loop and no
                        ' script is written.
                        erro = Launcher.modPrincipal.DownloadFile(caminho & Replace(arquivo, "\", "/"), pastaUpdate & "\" & arquivo, pBarArquivo, Nothing, Nothing, False, "", "", "")
                        If erro <> "" Then Exit For
                        pBarGeral.PerformStep()
                    Next
                    If erro = "" And novos.Count = 0 Then
                        MsgBox("O sistema já está atualizado!", vbInformation)
                    ElseIf erro = "" Then
                        Dim bat As String = "chcp 1252" & vbCrLf & vbCrLf
                        bat &= "@ECHO OFF" & vbCrLf & vbCrLf
                        bat &= ":loop" & vbCrLf
                        ' The :loop kills this user's copies of the program and repeats while
                        ' TASKLIST piped to FIND still finds one (ERRORLEVEL 0), so copying starts
                        ' only after every copy has exited.
                        bat &= "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & strAssemblyName & ".exe" & vbCrLf
                        bat &= "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & strAssemblyName & ".exe"" 2>NUL | FIND /I /N """ & strAssemblyName & ".exe"">NUL" & vbCrLf
                        bat &= "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbCrLf & vbCrLf
                        bat &= ":copia" & vbCrLf
                        For Each arquivo In novos
                            ' Folders are created now because COPY does not create a missing
                            ' destination directory.
                            Launcher.modPrincipal.CriarPastas(pastaPrograma & "\" & arquivo)
                            bat &= "COPY """ & pastaUpdate & "\" & arquivo & """ """ & pastaPrograma & "\" & arquivo & """" & vbCrLf
                        Next
                        File.WriteAllText(pastaUpdate & "\update.bat", bat, System.Text.Encoding.Default)
                        lblMensagem.Text = "Atualizando..."
                        ' Shell does not wait, so the script's kill loop ends this program after
                        ' the form closes.
                        Shell(pastaUpdate & "\update.bat", AppWinStyle.NormalFocus)
                    End If
                End If
                If erro <> "" Then
                    MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbCrLf & vbCrLf & erro & vbCrLf & vbCrLf & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                End If
            Catch ex As Exception
                MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Me.Close()
        End Sub

    End Class

End Namespace
