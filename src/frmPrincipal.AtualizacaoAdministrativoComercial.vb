Imports System.IO

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Updates one administrative module. It reads the module's update.dat from
    ''' UPDATE\&lt;assembly&gt; under this program's folder and downloads there each listed file
    ''' that is missing from systemPath or newer than the copy there. It then writes update.bat,
    ''' which waits until this user's assembly.exe has exited and copies the downloads into
    ''' systemPath, and starts it. Returns False on a bad path, a failed download or an exception;
    ''' mensagem is set only for download errors that mention 404.
    ''' </summary>
    Function ExecutarAtualizacao_Administrativo(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try
            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"
            Dim resultDownload As String = ""
            ' update.dat must already be in UPDATE\<assembly>. If it is missing, ReadAllLines
            ' throws, and the Catch reports it and returns False.
            Dim linhas() As String = File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")
            ' The list is deleted as soon as it is in memory, so it is not among the downloaded
            ' files in that folder.
            File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim arrArquivo() As String
            Dim caminho As String = ""

            Dim dataAtualizacao As Date
            Dim arrVersao() As String
            Dim arrUpdate() As String
            Dim arquivosUpdate As String
            Dim totalArquivos As Integer = 0
            For Each update As String In linhas
                ' A blank line ends the list: lines after it are neither counted nor downloaded,
                ' and the second loop stops at the same place.
                If Trim(update) = "" Then Exit For
                arrArquivo = update.Split(";")
                caminho = arrArquivo(0)
                ' Every path must resolve inside both the download folder and systemPath. One bad
                ' line cancels the update before any download, which is why the second loop does
                ' not check again.
                If Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, caminho) OrElse Not CaminhoDentroDaPasta(systemPath, caminho) Then
                    MsgBox("Nome de arquivo inválido na lista de atualização: `" & caminho & "`!" & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                    Return False
                End If
                ' Each line is path;version;date. The version needs at least four dot-separated
                ' parts, since all four are tested below; fewer throws and ends in the Catch.
                arrVersao = arrArquivo(1).Split(".")
                ' The date text goes through VB's implicit String-to-Date conversion and is
                ' compared with the local file's UTC write time.
                dataAtualizacao = arrArquivo(2)
                If File.Exists(systemPath & "\" & caminho) Then
                    If arrVersao(0) = "0" And arrVersao(1) = "0" And arrVersao(2) = "0" And arrVersao(3) = "0" Then
                        ' Not < means an equal time also counts, so a listed time equal to the
                        ' local write time still downloads the file.
                        If Not dataAtualizacao < File.GetLastWriteTimeUtc(systemPath & "\" & caminho) Then
                            totalArquivos += 1
                        End If
                    Else
                        If New Version(arrArquivo(1)) > New Version(GetFileVersion(systemPath & "\" & caminho)) Then
                            totalArquivos += 1
                        End If
                    End If
                Else
                    ' A file absent from systemPath is always downloaded.
                    totalArquivos += 1
                End If
            Next

            pBarGeral.Minimum = 0
            ' The counting pass sets the bar's size, so each download below is one step of it.
            pBarGeral.Maximum = totalArquivos
            pBarGeral.Value = pBarGeral.Minimum
            ' Second pass: the same decisions as the counting pass, now downloading each chosen
            ' file to UPDATE\<assembly>\<path>.
            For Each update As String In linhas
                If Trim(update) = "" Then Exit For
                arrArquivo = update.Split(";")
                caminho = arrArquivo(0)
                arrVersao = arrArquivo(1).Split(".")
                dataAtualizacao = arrArquivo(2)

                If File.Exists(systemPath & "\" & caminho) Then
                    If arrVersao(0) = "0" And arrVersao(1) = "0" And arrVersao(2) = "0" And arrVersao(3) = "0" Then
                        If Not dataAtualizacao < File.GetLastWriteTimeUtc(systemPath & "\" & caminho) Then
                            ' Backslashes become slashes for the server path, e.g. bin\x.dll is
                            ' fetched as <caminhoAutoUpdate><assembly>/bin/x.dll.
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                            ' The step is taken before the error check, so a failed file still
                            ' moves the bar before the method returns.
                            pBarGeral.PerformStep()
                            ' The percentage is Value / Maximum rounded, e.g. the second of three
                            ' files gives 66.67, shown as 67%.
                            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                            If resultDownload <> "" Then
                                ' Only error texts containing 404 are passed back in mensagem; any
                                ' failure stops here with no script written.
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & caminho
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    Else
                        If New Version(arrArquivo(1)) > New Version(GetFileVersion(systemPath & "\" & caminho)) Then
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                            If resultDownload <> "" Then
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & caminho
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    End If
                Else
                    resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                    pBarGeral.PerformStep()
                    lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                    If resultDownload <> "" Then
                        If resultDownload.Contains("404") Then mensagem = "Erro 404: " & caminho
                        MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                        Return False
                    End If
                End If
            Next
            arrUpdate = Nothing 'Guarda os arquivos que serão atualizados
            arquivosUpdate = ""

            ' ReDim to -1 leaves an empty array, so Count stays 0 when nothing is added and no
            ' script is written.
            ReDim arrUpdate(-1)
            ListarArquivosPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, arrUpdate)
            If arrUpdate.Count > 0 Then
                ' The script is saved with Encoding.Default and starts with chcp 1252, so accented
                ' characters in the COPY paths are read in that code page.
                arquivosUpdate = "chcp 1252" & vbCrLf & vbCrLf
                arquivosUpdate &= "@ECHO OFF" & vbCrLf & vbCrLf
                arquivosUpdate &= ":loop" & vbCrLf
                ' TASKKILL asks this user's assembly.exe to end. TASKLIST, filtered to that user
                ' and image and piped to FIND, leaves ERRORLEVEL 0 while one is still running, and
                ' the GOTO repeats until none is left, so the copies never meet a locked file.
                arquivosUpdate &= "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbCrLf
                arquivosUpdate &= "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbCrLf
                arquivosUpdate &= "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbCrLf & vbCrLf
                arquivosUpdate &= ":copia" & vbCrLf

                Dim sb As New System.Text.StringBuilder(255)
                Dim Pathdestino As String

                For Each s As String In arrUpdate
                    ' The destination is the source with its UPDATE\<assembly> prefix swapped for
                    ' systemPath, e.g. <program>\UPDATE\Mod\bin\a.dll becomes
                    ' <systemPath>\bin\a.dll.
                    Pathdestino = systemPath & Replace(s, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")
                    ' Folders are created now because COPY does not create a missing destination
                    ' directory.
                    CriarPastas(Pathdestino)

                    ' GetShortPathName writes the short form of the source folder into sb, which
                    ' the COPY line then uses. sb is overwritten for each file.
                    GetShortPathName(IO.Path.GetDirectoryName(s), sb, sb.Capacity)

                    arquivosUpdate &= "COPY """ & sb.ToString & "\" & IO.Path.GetFileName(s) & """ """ & Pathdestino & """" & vbCrLf
                Next

                GetShortPathName(My.Application.Info.DirectoryPath, sb, sb.Capacity)
                File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", arquivosUpdate, System.Text.Encoding.Default)
                ' Shell does not wait for the script, so the copies run after this method has
                ' returned and marked the module as updated.
                Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus)
            End If

            ' Also reached when nothing needed downloading and no script was started.
            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            Return True
        Catch ex As Exception
            ' A malformed line or a missing update.dat also ends here with a message and False.
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao_Administrativo", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same steps as ExecutarAtualizacao_Administrativo, but status goes to lvSistemasCom. The two
    ''' bodies match line for line, so a change to one has to be repeated in the other.
    ''' </summary>
    Function ExecutarAtualizacao_Comercial(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try
            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"
            Dim resultDownload As String = ""
            Dim linhas() As String = File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")
            File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim arrArquivo() As String
            Dim caminho As String = ""

            Dim dataAtualizacao As Date
            Dim arrVersao() As String
            Dim arrUpdate() As String
            Dim arquivosUpdate As String
            Dim totalArquivos As Integer = 0
            For Each update As String In linhas
                If Trim(update) = "" Then Exit For
                arrArquivo = update.Split(";")
                caminho = arrArquivo(0)
                ' As in the administrative version, one invalid path cancels everything before any
                ' download.
                If Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, caminho) OrElse Not CaminhoDentroDaPasta(systemPath, caminho) Then
                    MsgBox("Nome de arquivo inválido na lista de atualização: `" & caminho & "`!" & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                    Return False
                End If
                arrVersao = arrArquivo(1).Split(".")
                dataAtualizacao = arrArquivo(2)
                If File.Exists(systemPath & "\" & caminho) Then
                    If arrVersao(0) = "0" And arrVersao(1) = "0" And arrVersao(2) = "0" And arrVersao(3) = "0" Then
                        If Not dataAtualizacao < File.GetLastWriteTimeUtc(systemPath & "\" & caminho) Then
                            totalArquivos += 1
                        End If
                    Else
                        If New Version(arrArquivo(1)) > New Version(GetFileVersion(systemPath & "\" & caminho)) Then
                            totalArquivos += 1
                        End If
                    End If
                Else
                    totalArquivos += 1
                End If
            Next

            pBarGeral.Minimum = 0
            pBarGeral.Maximum = totalArquivos
            pBarGeral.Value = pBarGeral.Minimum
            For Each update As String In linhas
                If Trim(update) = "" Then Exit For
                arrArquivo = update.Split(";")
                caminho = arrArquivo(0)
                arrVersao = arrArquivo(1).Split(".")
                dataAtualizacao = arrArquivo(2)

                If File.Exists(systemPath & "\" & caminho) Then
                    If arrVersao(0) = "0" And arrVersao(1) = "0" And arrVersao(2) = "0" And arrVersao(3) = "0" Then
                        If Not dataAtualizacao < File.GetLastWriteTimeUtc(systemPath & "\" & caminho) Then
                            ' Equal or later listed time downloads the file, as in the
                            ' administrative version.
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                            If resultDownload <> "" Then
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & caminho
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    Else
                        If New Version(arrArquivo(1)) > New Version(GetFileVersion(systemPath & "\" & caminho)) Then
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                            If resultDownload <> "" Then
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & caminho
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    End If
                Else
                    resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                    pBarGeral.PerformStep()
                    lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                    If resultDownload <> "" Then
                        If resultDownload.Contains("404") Then mensagem = "Erro 404: " & caminho
                        MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                        Return False
                    End If
                End If
            Next
            arrUpdate = Nothing 'Guarda os arquivos que serão atualizados
            arquivosUpdate = ""

            ReDim arrUpdate(-1)
            ListarArquivosPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, arrUpdate)
            ' No script is written or started when the download folder holds no files.
            If arrUpdate.Count > 0 Then
                arquivosUpdate = "chcp 1252" & vbCrLf & vbCrLf
                arquivosUpdate &= "@ECHO OFF" & vbCrLf & vbCrLf
                arquivosUpdate &= ":loop" & vbCrLf
                arquivosUpdate &= "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbCrLf
                arquivosUpdate &= "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbCrLf
                arquivosUpdate &= "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbCrLf & vbCrLf
                arquivosUpdate &= ":copia" & vbCrLf

                Dim sb As New System.Text.StringBuilder(255)
                Dim Pathdestino As String

                For Each s As String In arrUpdate
                    ' The same prefix swap maps each downloaded file to its place under
                    ' systemPath.
                    Pathdestino = systemPath & Replace(s, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")
                    CriarPastas(Pathdestino)

                    GetShortPathName(IO.Path.GetDirectoryName(s), sb, sb.Capacity)

                    arquivosUpdate &= "COPY """ & sb.ToString & "\" & IO.Path.GetFileName(s) & """ """ & Pathdestino & """" & vbCrLf
                Next

                GetShortPathName(My.Application.Info.DirectoryPath, sb, sb.Capacity)
                File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", arquivosUpdate, System.Text.Encoding.Default)
                ' Started without waiting, so the module's status below is set before the copies
                ' run.
                Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus)
            End If

            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            Return True
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao_Comercial", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only when nomeArquivo, resolved against pastaBase, stays inside pastaBase.
    ''' </summary>
    Private Function CaminhoDentroDaPasta(ByVal pastaBase As String, ByVal nomeArquivo As String) As Boolean
        Try
            ' An empty name would resolve to the folder itself and pass the prefix test, so it is
            ' refused here.
            If String.IsNullOrEmpty(nomeArquivo) Then Return False
            ' The added separator keeps a sibling folder from passing, e.g. base C:\App accepts
            ' C:\App\a.dll but not C:\App2\a.dll.
            Dim baseCompleta As String = Path.GetFullPath(pastaBase).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            ' GetFullPath collapses .. segments, so base C:\App\ with ..\x.dll resolves to
            ' C:\x.dll and fails. A rooted name makes Combine return it unchanged, so it must
            ' itself lie under the base.
            Dim caminhoCompleto As String = Path.GetFullPath(Path.Combine(baseCompleta, nomeArquivo))
            ' Case is ignored because Windows paths are case-insensitive.
            Return caminhoCompleto.StartsWith(baseCompleta, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Names that GetFullPath rejects, such as ones with invalid characters, count as
            ' outside the folder.
            Return False
        End Try
    End Function

End Class
