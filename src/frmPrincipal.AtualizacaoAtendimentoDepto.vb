Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports adodb

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Public Function ExecutarAtualizacao_Atendimento(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try

            ' Column 2 of the row holds the status text: it is rewritten as each file arrives and
            ' set to "Atualizado" at the end.
            lvSistemasAtendimento.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"

            Dim erro As String = ""

            ' ReadAllLines throws if the manifest is absent, and the Catch at the end then reports
            ' it.
            Dim arquivos() As String = System.IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            ' Keeps blank lines, so the blank terminator survives and still stops both loops. Also
            ' keeps lines whose first field CaminhoDentroDaPasta accepts against the update
            ' folder. Any other line is dropped here, so it is neither counted nor downloaded.
            arquivos = Array.FindAll(arquivos, Function(linha) Trim(linha) = "" OrElse CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, linha.Split(";"c)(0)))

            ' The manifest is removed as soon as it is in memory, before any download, so a run
            ' that fails later cannot reread it from this folder.
            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim itens() As String
            Dim arquivo As String = ""
            Dim ver() As String
            Dim dt As DateTime
            Dim qtdArquivos As Integer = 0

            ' The first pass only counts the due files, so the overall bar gets its Maximum before
            ' any transfer. Its decision tree must match the second pass exactly, or the
            ' percentage will not end at 100.
            For Each arq As String In arquivos

                'Se a linha estiver vazia, pode sair. O arquivo acabou. Este END é apenas um reforço. O arquivo sempre termina com uma linha branca.
                If Trim(arq) = "" Then
                    ' A blank line ends processing even when more lines follow it.
                    Exit For
                Else

                    itens = arq.Split(";")

                    arquivo = itens(0)

                    ' The first four dot-separated parts are indexed below, so a version with
                    ' fewer parts throws IndexOutOfRangeException and the whole update ends in the
                    ' Catch.
                    ver = itens(1).Split(".")

                    ' The date text goes through VB's implicit String-to-Date conversion, which
                    ' follows the current culture; text that does not parse throws into the Catch.
                    dt = itens(2)

                    If File.Exists(systemPath & "\" & arquivo) Then
                        If ver(0) = "0" And ver(1) = "0" And ver(2) = "0" And ver(3) = "0" Then
                            If dt >= File.GetLastWriteTimeUtc(systemPath & "\" & arquivo) Then
                                qtdArquivos += 1
                            End If
                        Else
                            If New Version(itens(1)) > New Version(GetFileVersion(systemPath & "\" & arquivo)) Then
                                qtdArquivos += 1
                            End If
                        End If
                    Else
                        ' A file absent under systemPath is always due.
                        qtdArquivos += 1
                    End If

                End If

            Next

            '-------------------------------------------------------------------------

            pBarGeral.Minimum = 0
            ' With nothing due, Maximum stays 0. PerformStep is only reached after a download, so
            ' the percentage division below never runs against a zero Maximum.
            pBarGeral.Maximum = qtdArquivos
            pBarGeral.Value = pBarGeral.Minimum

            ' The second pass repeats the same tests and downloads each due file. The first failed
            ' download ends the method: files fetched before it stay in the update folder, and no
            ' batch is written.
            For Each arq As String In arquivos

                'Se a linha estiver vazia, pode sair. O arquivo acabou. Este END é apenas um reforço. O arquivo sempre termina com uma linha branca.
                If Trim(arq) = "" Then
                    Exit For
                Else

                    itens = arq.Split(";")

                    arquivo = itens(0)

                    ver = itens(1).Split(".")

                    dt = itens(2)

                    If File.Exists(systemPath & "\" & arquivo) Then
                        If ver(0) = "0" And ver(1) = "0" And ver(2) = "0" And ver(3) = "0" Then
                            If dt >= File.GetLastWriteTimeUtc(systemPath & "\" & arquivo) Then
                                ' caminhoAutoUpdate is joined directly to the assembly name, so it
                                ' must end with a slash. For example, with assembly Vendas,
                                ' bin\a.dll is fetched from <caminhoAutoUpdate>Vendas/bin/a.dll
                                ' and saved as UPDATE\Vendas\bin\a.dll.
                                Dim sourcePath As String = caminhoAutoUpdate & assembly & "/" & Replace(arquivo, "\", "/")
                                Dim destinationPath As String = My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & arquivo

                                ' The returned text is empty on success; any other text is treated
                                ' as a failure below.
                                erro = DownloadFile(sourcePath, destinationPath, pBarArquivo, Nothing, Nothing, False, "", "", "")

                                ' The bar advances before the error check, so a failed download
                                ' still moves it.
                                pBarGeral.PerformStep()

                                ' The percentage is Value divided by Maximum, rounded. With Step
                                ' at 1 and 3 of 4 files done, this gives Math.Round(0.75 * 100, 0)
                                ' = 75.
                                lvSistemasAtendimento.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"

                                If erro <> "" Then
                                    ' Only error text containing "404" fills mensagem, with the
                                    ' relative path, so the caller can tell a missing server file
                                    ' from other failures. Other errors leave mensagem as it was.
                                    If erro.Contains("404") Then
                                        mensagem = "Erro 404: " & arquivo
                                    End If

                                    MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & erro & vbNewLine & vbNewLine & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                    ' Returning here skips the batch step, so nothing already
                                    ' downloaded reaches systemPath.
                                    Return False
                                End If

                            End If
                        Else
                            ' This is the same version test as the counting pass; changing one
                            ' without the other breaks the bar's Maximum.
                            If New Version(itens(1)) > New Version(GetFileVersion(systemPath & "\" & arquivo)) Then
                                Dim sourcePath As String = caminhoAutoUpdate & assembly & "/" & Replace(arquivo, "\", "/")
                                Dim destinationPath As String = My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & arquivo

                                erro = DownloadFile(sourcePath, destinationPath, pBarArquivo, Nothing, Nothing, False, "", "", "")

                                pBarGeral.PerformStep()

                                lvSistemasAtendimento.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"

                                If erro <> "" Then
                                    If erro.Contains("404") Then
                                        mensagem = "Erro 404: " & arquivo
                                    End If

                                    MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & erro & vbNewLine & vbNewLine & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                    Return False
                                End If

                            End If
                        End If
                    Else
                        ' A missing local file is fetched without any test, matching the
                        ' unconditional count in the first pass.
                        Dim sourcePath As String = caminhoAutoUpdate & assembly & "/" & Replace(arquivo, "\", "/")
                        Dim destinationPath As String = My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & arquivo

                        erro = DownloadFile(sourcePath, destinationPath, pBarArquivo, Nothing, Nothing, False, "", "", "")

                        pBarGeral.PerformStep()

                        lvSistemasAtendimento.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"

                        If erro <> "" Then
                            If erro.Contains("404") Then
                                mensagem = "Erro 404: " & arquivo
                            End If

                            MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & erro & vbNewLine & vbNewLine & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                            Return False
                        End If

                    End If

                End If

            Next

            '-------------------------------------------------------------------------

            Dim arquivosUpdate() As String = Nothing
            Dim arquivoBAT As String = ""
            Dim shortPath As New System.Text.StringBuilder(255)
            Dim caminhoFinal As String

            ' ReDim to -1 leaves an empty array rather than Nothing, so Count is 0 if
            ' ListarArquivosPasta adds no entries.
            ReDim arquivosUpdate(-1)

            ' The entries are used below as full paths that start with the update folder.
            ListarArquivosPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, arquivosUpdate)

            ' When the folder lists nothing, no batch is created, yet the row is still marked
            ' "Atualizado" and True is returned.
            If arquivosUpdate.Count > 0 Then

                '------------------------------criando arquivo BAT----------------------------------------

                arquivoBAT = "chcp 1252" & vbNewLine & vbNewLine
                ' The chcp line comes before ECHO OFF, so it is echoed when the batch starts.
                arquivoBAT = arquivoBAT & "@ECHO OFF" & vbNewLine & vbNewLine
                arquivoBAT = arquivoBAT & ":loop" & vbNewLine
                ' The batch kills <assembly>.exe for the current Windows user, then checks
                ' TASKLIST through FIND. FIND sets ERRORLEVEL to 0 on a match, so the batch
                ' returns to :loop until the process is gone, and only then reaches the COPY
                ' lines. Windows refuses to overwrite a running executable.
                arquivoBAT = arquivoBAT & "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbNewLine
                arquivoBAT = arquivoBAT & "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbNewLine
                arquivoBAT = arquivoBAT & "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbNewLine & vbNewLine
                arquivoBAT = arquivoBAT & ":copia" & vbNewLine

                For Each arq As String In arquivosUpdate

                    ' The destination is the listed path with the update-folder prefix removed and
                    ' systemPath put in front. For example, <app>\UPDATE\Vendas\bin\a.dll with
                    ' systemPath C:\Sis becomes C:\Sis\bin\a.dll.
                    caminhoFinal = systemPath & Replace(arq, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")

                    ' CriarPastas is called here, in this process and before the batch exists,
                    ' once for each destination path.
                    Call CriarPastas(caminhoFinal)

                    ' GetShortPathName writes the 8.3 form of the source folder into shortPath,
                    ' bounded by its capacity of 255, and the COPY source is built from that form.
                    GetShortPathName(Path.GetDirectoryName(arq), shortPath, shortPath.Capacity)

                    arquivoBAT = arquivoBAT & "COPY """ & shortPath.ToString & "\" & Path.GetFileName(arq) & """ """ & caminhoFinal & """" & vbNewLine

                Next

                GetShortPathName(My.Application.Info.DirectoryPath, shortPath, shortPath.Capacity)

                ' Encoding.Default writes the batch in the system ANSI code page rather than
                ' UTF-8, so accented destination paths come out as single bytes.
                System.IO.File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", arquivoBAT, System.Text.Encoding.Default)

                '-------------------------------------------FIM------------------------------------------

                Call Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus)

            End If

            ' Shell starts the batch without waiting. "Atualizado" and True therefore come back
            ' while the batch may still be waiting for the module to exit.
            lvSistemasAtendimento.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            Return True

        Catch ex As Exception
            ' Err.Description holds the caught exception's message. With no Return in this branch,
            ' the Boolean function yields its default, False.
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao_Atendimento", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same manifest, download and batch steps as the Atendimento routine, but reports
    ''' progress in lvSistemasDepto and names itself in its error message.
    ''' </summary>
    Public Function ExecutarAtualizacao_DeptoTecnico(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try

            lvSistemasDepto.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"

            Dim erro As String = ""

            Dim arquivos() As String = System.IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            ' The filter and the blank-line terminator behave exactly as in the Atendimento
            ' routine.
            arquivos = Array.FindAll(arquivos, Function(linha) Trim(linha) = "" OrElse CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, linha.Split(";"c)(0)))

            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim itens() As String
            Dim arquivo As String = ""
            Dim ver() As String
            Dim dt As DateTime
            Dim qtdArquivos As Integer = 0

            For Each arq As String In arquivos

                'Se a linha estiver vazia, pode sair. O arquivo acabou. Este END é apenas um reforço. O arquivo sempre termina com uma linha branca.
                If Trim(arq) = "" Then
                    Exit For
                Else

                    itens = arq.Split(";")

                    arquivo = itens(0)

                    ver = itens(1).Split(".")

                    dt = itens(2)

                    If File.Exists(systemPath & "\" & arquivo) Then
                        ' A four-zero version means a date comparison against the UTC write time,
                        ' not a version comparison.
                        If ver(0) = "0" And ver(1) = "0" And ver(2) = "0" And ver(3) = "0" Then
                            If dt >= File.GetLastWriteTimeUtc(systemPath & "\" & arquivo) Then
                                qtdArquivos += 1
                            End If
                        Else
                            If New Version(itens(1)) > New Version(GetFileVersion(systemPath & "\" & arquivo)) Then
                                qtdArquivos += 1
                            End If
                        End If
                    Else
                        qtdArquivos += 1
                    End If

                End If

            Next

            '-------------------------------------------------------------------------

            pBarGeral.Minimum = 0
            ' Setting Value back to Minimum clears any progress left by a module updated earlier.
            pBarGeral.Maximum = qtdArquivos
            pBarGeral.Value = pBarGeral.Minimum

            For Each arq As String In arquivos

                'Se a linha estiver vazia, pode sair. O arquivo acabou. Este END é apenas um reforço. O arquivo sempre termina com uma linha branca.
                If Trim(arq) = "" Then
                    Exit For
                Else

                    itens = arq.Split(";")

                    arquivo = itens(0)

                    ver = itens(1).Split(".")

                    dt = itens(2)

                    If File.Exists(systemPath & "\" & arquivo) Then
                        If ver(0) = "0" And ver(1) = "0" And ver(2) = "0" And ver(3) = "0" Then
                            If dt >= File.GetLastWriteTimeUtc(systemPath & "\" & arquivo) Then
                                Dim sourcePath As String = caminhoAutoUpdate & assembly & "/" & Replace(arquivo, "\", "/")
                                Dim destinationPath As String = My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & arquivo

                                erro = DownloadFile(sourcePath, destinationPath, pBarArquivo, Nothing, Nothing, False, "", "", "")

                                pBarGeral.PerformStep()

                                ' The status column of lvSistemasDepto shows the same rounded
                                ' percentage of pBarGeral.
                                lvSistemasDepto.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"

                                If erro <> "" Then
                                    If erro.Contains("404") Then
                                        mensagem = "Erro 404: " & arquivo
                                    End If

                                    MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & erro & vbNewLine & vbNewLine & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                    Return False
                                End If

                            End If
                        Else
                            If New Version(itens(1)) > New Version(GetFileVersion(systemPath & "\" & arquivo)) Then
                                Dim sourcePath As String = caminhoAutoUpdate & assembly & "/" & Replace(arquivo, "\", "/")
                                Dim destinationPath As String = My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & arquivo

                                erro = DownloadFile(sourcePath, destinationPath, pBarArquivo, Nothing, Nothing, False, "", "", "")

                                pBarGeral.PerformStep()

                                lvSistemasDepto.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"

                                If erro <> "" Then
                                    If erro.Contains("404") Then
                                        mensagem = "Erro 404: " & arquivo
                                    End If

                                    MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & erro & vbNewLine & vbNewLine & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                    Return False
                                End If

                            End If
                        End If
                    Else
                        Dim sourcePath As String = caminhoAutoUpdate & assembly & "/" & Replace(arquivo, "\", "/")
                        Dim destinationPath As String = My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & arquivo

                        erro = DownloadFile(sourcePath, destinationPath, pBarArquivo, Nothing, Nothing, False, "", "", "")

                        pBarGeral.PerformStep()

                        lvSistemasDepto.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"

                        If erro <> "" Then
                            If erro.Contains("404") Then
                                mensagem = "Erro 404: " & arquivo
                            End If

                            MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & erro & vbNewLine & vbNewLine & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                            ' Any download error cancels the rest, after showing the file name and
                            ' the error text.
                            Return False
                        End If

                    End If

                End If

            Next

            '-------------------------------------------------------------------------

            Dim arquivosUpdate() As String = Nothing
            Dim arquivoBAT As String = ""
            Dim shortPath As New System.Text.StringBuilder(255)
            Dim caminhoFinal As String

            ReDim arquivosUpdate(-1)

            ListarArquivosPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, arquivosUpdate)

            ' The batch is only built when at least one file sits in the update folder.
            If arquivosUpdate.Count > 0 Then

                '------------------------------criando arquivo BAT----------------------------------------

                arquivoBAT = "chcp 1252" & vbNewLine & vbNewLine
                arquivoBAT = arquivoBAT & "@ECHO OFF" & vbNewLine & vbNewLine
                arquivoBAT = arquivoBAT & ":loop" & vbNewLine
                ' The kill-and-wait loop targets the module's own executable and user name, as in
                ' the Atendimento batch.
                arquivoBAT = arquivoBAT & "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbNewLine
                arquivoBAT = arquivoBAT & "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbNewLine
                arquivoBAT = arquivoBAT & "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbNewLine & vbNewLine
                arquivoBAT = arquivoBAT & ":copia" & vbNewLine

                For Each arq As String In arquivosUpdate

                    ' Removing the update-folder prefix keeps the subfolder layout from the
                    ' manifest under systemPath.
                    caminhoFinal = systemPath & Replace(arq, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")

                    Call CriarPastas(caminhoFinal)

                    GetShortPathName(Path.GetDirectoryName(arq), shortPath, shortPath.Capacity)

                    arquivoBAT = arquivoBAT & "COPY """ & shortPath.ToString & "\" & Path.GetFileName(arq) & """ """ & caminhoFinal & """" & vbNewLine

                Next

                GetShortPathName(My.Application.Info.DirectoryPath, shortPath, shortPath.Capacity)

                System.IO.File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", arquivoBAT, System.Text.Encoding.Default)

                '-------------------------------------------FIM------------------------------------------

                Call Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus)

            End If

            ' This is reached both after a batch is launched and when nothing was downloaded.
            lvSistemasDepto.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            Return True

        Catch ex As Exception
            ' The row's status text stays as last written, and the function returns False.
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao_DeptoTecnico", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Launches the selected module from lvSistemasContabil. Column 1 holds the assembly name,
    ''' column 2 the status, and column 3 the executable path.
    ''' </summary>
    Private Sub lvSistemasContabil_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSistemasContabil.DoubleClick

        Try

            'se selecionou um item
            If lvSistemasContabil.SelectedItems.Count = 1 Then
                ' Only a single selected row is acted on; double-clicking with no selection does
                ' nothing.
                Dim assembly As String = lvSistemasContabil.SelectedItems(0).SubItems(1).Text

                ' A status containing "Atualizando" blocks the launch until the update finishes.
                If lvSistemasContabil.SelectedItems(0).SubItems(2).Text.Contains("Atualizando") Then
                    Call ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo está sendo atualizado!" & vbNewLine & vbNewLine & "Aguarde o fim do processo de atualização.", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf lvSistemasContabil.SelectedItems(0).SubItems(2).Text.Contains("Executando") And (assembly <> "Almox" And assembly <> "Compras" And assembly <> "Projetos") Then
                    Call ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo já está em execução!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else

                    ' Column 3 must name an existing file. The switches are appended after it on
                    ' the command line.
                    If File.Exists(lvSistemasContabil.SelectedItems(0).SubItems(3).Text) Then
                        If assembly.Contains("Almox") Or assembly.Contains("Compras") Or assembly.Contains("Projetos") Then
                            ' Every module receives /u: with the login and /s: with the password
                            ' from usuario; these three also receive /m: with the assembly name.
                            Shell(lvSistemasContabil.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha & " /m:" & assembly, AppWinStyle.MinimizedFocus)
                        Else
                            Shell(lvSistemasContabil.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha, AppWinStyle.MinimizedFocus)
                        End If
                    Else
                        MsgBox("O caminho """ & lvSistemasContabil.SelectedItems(0).SubItems(3).Text & """ não existe!", MsgBoxStyle.Critical)
                    End If

                End If

            End If

        Catch ex As Exception
            ' Any exception is shown with the routine name, and nothing further is launched.
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: lvSistemasContabil_DoubleClick", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
