Imports System.IO

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Function ExecutarAtualizacao_Administrativo(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try
            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"
            Dim resultDownload As String = ""
            Dim linhas() As String = File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")
            File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim aUpdateClient() As String
            Dim Uupdate As String = ""

            Dim lDataUpdate As Date
            Dim aVersion() As String
            Dim AUpdate() As String
            Dim patchGeral As String
            Dim mCount As Integer = 0
            For Each update As String In linhas
                If Trim(update) = "" Then Exit For
                aUpdateClient = update.Split(";")
                Uupdate = aUpdateClient(0)
                If Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, Uupdate) OrElse Not CaminhoDentroDaPasta(systemPath, Uupdate) Then
                    MsgBox("Nome de arquivo inválido na lista de atualização: `" & Uupdate & "`!" & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                    Return False
                End If
                aVersion = aUpdateClient(1).Split(".")
                lDataUpdate = aUpdateClient(2)
                If File.Exists(systemPath & "\" & Uupdate) Then
                    If aVersion(0) = "0" And aVersion(1) = "0" And aVersion(2) = "0" And aVersion(3) = "0" Then
                        If Not lDataUpdate < File.GetLastWriteTimeUtc(systemPath & "\" & Uupdate) Then
                            mCount += 1
                        End If
                    Else
                        If New Version(aUpdateClient(1)) > New Version(GetFileVersion(systemPath & "\" & Uupdate)) Then
                            mCount += 1
                        End If
                    End If
                Else
                    mCount += 1
                End If
            Next

            pBarGeral.Minimum = 0
            pBarGeral.Maximum = mCount
            pBarGeral.Value = pBarGeral.Minimum
            For Each update As String In linhas
                If Trim(update) = "" Then Exit For
                aUpdateClient = update.Split(";")
                Uupdate = aUpdateClient(0)
                aVersion = aUpdateClient(1).Split(".")
                lDataUpdate = aUpdateClient(2)

                If File.Exists(systemPath & "\" & Uupdate) Then
                    If aVersion(0) = "0" And aVersion(1) = "0" And aVersion(2) = "0" And aVersion(3) = "0" Then
                        If Not lDataUpdate < File.GetLastWriteTimeUtc(systemPath & "\" & Uupdate) Then
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(Uupdate, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & Uupdate, pBarArquivo, Nothing, Nothing, 0, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(CDbl(pBarGeral.Value / pBarGeral.Maximum * 100), 0) & "%)"
                            If resultDownload <> "" Then
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & Uupdate
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & Uupdate & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    Else
                        If New Version(aUpdateClient(1)) > New Version(GetFileVersion(systemPath & "\" & Uupdate)) Then
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(Uupdate, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & Uupdate, pBarArquivo, Nothing, Nothing, 0, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(CDbl(pBarGeral.Value / pBarGeral.Maximum * 100), 0) & "%)"
                            If resultDownload <> "" Then
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & Uupdate
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & Uupdate & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    End If
                Else
                    resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(Uupdate, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & Uupdate, pBarArquivo, Nothing, Nothing, 0, "", "", "")
                    pBarGeral.PerformStep()
                    lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(CDbl(pBarGeral.Value / pBarGeral.Maximum * 100), 0) & "%)"
                    If resultDownload <> "" Then
                        If resultDownload.Contains("404") Then mensagem = "Erro 404: " & Uupdate
                        MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & Uupdate & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                        Return False
                    End If
                End If
            Next
            AUpdate = Nothing 'Guarda os arquivos que serão atualizados
            patchGeral = ""

            ReDim AUpdate(-1)
            ListarArquivosPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, AUpdate)
            If AUpdate.Count > 0 Then
                patchGeral = "chcp 1252" & vbCrLf & vbCrLf
                patchGeral &= "@ECHO OFF" & vbCrLf & vbCrLf
                patchGeral &= ":loop" & vbCrLf
                patchGeral &= "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbCrLf
                patchGeral &= "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbCrLf
                patchGeral &= "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbCrLf & vbCrLf
                patchGeral &= ":copia" & vbCrLf

                Dim sb As New System.Text.StringBuilder(255)
                Dim Pathdestino As String
                Dim PathMaior As String

                For Each s As String In AUpdate
                    Pathdestino = systemPath & Replace(s, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")
                    CriarPastas(Pathdestino)

                    PathMaior = IO.Path.GetDirectoryName(s)
                    GetShortPathName(PathMaior, sb, sb.Capacity)

                    patchGeral &= "COPY """ & sb.ToString & "\" & IO.Path.GetFileName(s) & """ """ & Pathdestino & """" & vbCrLf
                Next

                PathMaior = My.Application.Info.DirectoryPath
                GetShortPathName(PathMaior, sb, sb.Capacity)
                File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", patchGeral, System.Text.Encoding.Default)
                Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus)
            End If

            lvSistemasAdmin.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            Return True
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao_Administrativo" & "", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Function ExecutarAtualizacao_Comercial(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try
            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"
            Dim resultDownload As String = ""
            Dim linhas() As String = File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")
            File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim aUpdateClient() As String
            Dim Uupdate As String = ""

            Dim lDataUpdate As Date
            Dim aVersion() As String
            Dim AUpdate() As String
            Dim patchGeral As String
            Dim mCount As Integer = 0
            For Each update As String In linhas
                If Trim(update) = "" Then Exit For
                aUpdateClient = update.Split(";")
                Uupdate = aUpdateClient(0)
                If Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, Uupdate) OrElse Not CaminhoDentroDaPasta(systemPath, Uupdate) Then
                    MsgBox("Nome de arquivo inválido na lista de atualização: `" & Uupdate & "`!" & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                    Return False
                End If
                aVersion = aUpdateClient(1).Split(".")
                lDataUpdate = aUpdateClient(2)
                If File.Exists(systemPath & "\" & Uupdate) Then
                    If aVersion(0) = "0" And aVersion(1) = "0" And aVersion(2) = "0" And aVersion(3) = "0" Then
                        If Not lDataUpdate < File.GetLastWriteTimeUtc(systemPath & "\" & Uupdate) Then
                            mCount += 1
                        End If
                    Else
                        If New Version(aUpdateClient(1)) > New Version(GetFileVersion(systemPath & "\" & Uupdate)) Then
                            mCount += 1
                        End If
                    End If
                Else
                    mCount += 1
                End If
            Next

            pBarGeral.Minimum = 0
            pBarGeral.Maximum = mCount
            pBarGeral.Value = pBarGeral.Minimum
            For Each update As String In linhas
                If Trim(update) = "" Then Exit For
                aUpdateClient = update.Split(";")
                Uupdate = aUpdateClient(0)
                aVersion = aUpdateClient(1).Split(".")
                lDataUpdate = aUpdateClient(2)

                If File.Exists(systemPath & "\" & Uupdate) Then
                    If aVersion(0) = "0" And aVersion(1) = "0" And aVersion(2) = "0" And aVersion(3) = "0" Then
                        If Not lDataUpdate < File.GetLastWriteTimeUtc(systemPath & "\" & Uupdate) Then
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(Uupdate, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & Uupdate, pBarArquivo, Nothing, Nothing, 0, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(CDbl(pBarGeral.Value / pBarGeral.Maximum * 100), 0) & "%)"
                            If resultDownload <> "" Then
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & Uupdate
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & Uupdate & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    Else
                        If New Version(aUpdateClient(1)) > New Version(GetFileVersion(systemPath & "\" & Uupdate)) Then
                            resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(Uupdate, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & Uupdate, pBarArquivo, Nothing, Nothing, 0, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(CDbl(pBarGeral.Value / pBarGeral.Maximum * 100), 0) & "%)"
                            If resultDownload <> "" Then
                                If resultDownload.Contains("404") Then mensagem = "Erro 404: " & Uupdate
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & Uupdate & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                                Return False
                            End If
                        End If
                    End If
                Else
                    resultDownload = modPrincipal.DownloadFile(modPrincipal.caminhoAutoUpdate & assembly & "/" & Replace(Uupdate, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & Uupdate, pBarArquivo, Nothing, Nothing, 0, "", "", "")
                    pBarGeral.PerformStep()
                    lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(CDbl(pBarGeral.Value / pBarGeral.Maximum * 100), 0) & "%)"
                    If resultDownload <> "" Then
                        If resultDownload.Contains("404") Then mensagem = "Erro 404: " & Uupdate
                        MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & Uupdate & "`!" & vbCrLf & vbCrLf & resultDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", vbExclamation)
                        Return False
                    End If
                End If
            Next
            AUpdate = Nothing 'Guarda os arquivos que serão atualizados
            patchGeral = ""

            ReDim AUpdate(-1)
            ListarArquivosPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, AUpdate)
            If AUpdate.Count > 0 Then
                patchGeral = "chcp 1252" & vbCrLf & vbCrLf
                patchGeral &= "@ECHO OFF" & vbCrLf & vbCrLf
                patchGeral &= ":loop" & vbCrLf
                patchGeral &= "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbCrLf
                patchGeral &= "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbCrLf
                patchGeral &= "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbCrLf & vbCrLf
                patchGeral &= ":copia" & vbCrLf

                Dim sb As New System.Text.StringBuilder(255)
                Dim Pathdestino As String
                Dim PathMaior As String

                For Each s As String In AUpdate
                    Pathdestino = systemPath & Replace(s, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")
                    CriarPastas(Pathdestino)

                    PathMaior = IO.Path.GetDirectoryName(s)
                    GetShortPathName(PathMaior, sb, sb.Capacity)

                    patchGeral &= "COPY """ & sb.ToString & "\" & IO.Path.GetFileName(s) & """ """ & Pathdestino & """" & vbCrLf
                Next

                PathMaior = My.Application.Info.DirectoryPath
                GetShortPathName(PathMaior, sb, sb.Capacity)
                File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", patchGeral, System.Text.Encoding.Default)
                Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus)
            End If

            lvSistemasCom.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            Return True
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao_Comercial" & "", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Function CaminhoDentroDaPasta(ByVal pastaBase As String, ByVal nomeArquivo As String) As Boolean
        Try
            If String.IsNullOrEmpty(nomeArquivo) Then Return False
            Dim baseCompleta As String = Path.GetFullPath(pastaBase).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim caminhoCompleto As String = Path.GetFullPath(Path.Combine(baseCompleta, nomeArquivo))
            Return caminhoCompleto.StartsWith(baseCompleta, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
