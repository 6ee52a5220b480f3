Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports GemBox.Spreadsheet
Imports System.ComponentModel

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declares the Unicode GetShortPathNameW from kernel32. It writes the short 8.3 form of an
    ''' existing path into ShortPath, at most bufferSize characters, and returns the length. Here it
    ''' shortens source folders in the generated batch file.
    ''' </summary>
    Public Declare Unicode Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathNameW" (ByVal longPath As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal ShortPath As StringBuilder, <MarshalAs(UnmanagedType.U4)> ByVal bufferSize As Integer) As Integer

    ''' <summary>
    ''' Shows the company logo loaded by sCarregaLogo.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    Public Function ExecutarAtualizacao_Contabil(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try
            lvSistemasContabil.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"

            Dim erro$ = ""
            ' update.dat is read in full and deleted at once, so each later run works only from a
            ' freshly downloaded list, even when this one fails.
            Dim linhas_updatedat() As String = File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")
            File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim linha() As String
            Dim arquivo As String = ""
            Dim versao() As String
            Dim data_arquivos As Date

            ' The first pass only counts the files the second pass will download, giving the
            ' overall bar its Maximum. Both passes must apply identical conditions, or the
            ' percentage will not end at 100.
            Dim total_arquivos As Integer = 0
            For Each s In linhas_updatedat
                ' Each line is "file;version;date", and reading stops at the first blank line. A
                ' line with fewer than three fields, a version with fewer than four parts or an
                ' unparsable date raises and ends the update in the Catch.
                If Trim(s) = "" Then Exit For
                linha = s.Split(";")
                arquivo = linha(0)
                ' Entries that CaminhoDentroDaPasta rejects for either the module folder or the
                ' local update folder are skipped in both passes.
                If Not CaminhoDentroDaPasta(systemPath, arquivo) OrElse Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, arquivo) Then Continue For
                versao = linha(1).Split(".")
                data_arquivos = CDate(linha(2))
                If (File.Exists(systemPath & "\" & arquivo)) Then
                    If versao(0) = "0" And versao(1) = "0" And versao(2) = "0" And versao(3) = "0" Then
                        If data_arquivos >= File.GetLastWriteTimeUtc(systemPath & "\" & arquivo) Then total_arquivos += 1
                    Else
                        If New Version(linha(1)) > New Version(GetFileVersion(systemPath & "\" & arquivo)) Then total_arquivos += 1
                    End If
                Else
                    ' A file absent from the module folder always counts.
                    total_arquivos += 1
                End If
            Next

            pBarGeral.Minimum = 0
            pBarGeral.Maximum = total_arquivos
            pBarGeral.Value = pBarGeral.Minimum

            For Each linhaAtualizaDat As String In linhas_updatedat
                If Trim(linhaAtualizaDat) = "" Then Exit For
                linha = linhaAtualizaDat.Split(";")
                arquivo = linha(0)
                If Not CaminhoDentroDaPasta(systemPath, arquivo) OrElse Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, arquivo) Then Continue For
                versao = linha(1).Split(".")
                data_arquivos = CDate(linha(2))
                If (File.Exists(systemPath & "\" & arquivo)) Then
                    If versao(0) = "0" And versao(1) = "0" And versao(2) = "0" And versao(3) = "0" Then
                        If data_arquivos >= File.GetLastWriteTimeUtc(systemPath & "\" & arquivo) Then
                            erro = DownloadFile(String.Concat(caminhoAutoUpdate, assembly, "/", Replace(arquivo, "\", "/")), String.Concat(My.Application.Info.DirectoryPath, "\UPDATE\", assembly, "\", arquivo), pBarArquivo, Nothing, Nothing, False, "", "", "")
                            pBarGeral.PerformStep()
                            ' The status shows Value over Maximum as a whole percentage. With
                            ' Value 3 and Maximum 8, 37.5 becomes 38, since Math.Round rounds
                            ' halves to even.
                            lvSistemasContabil.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                            If erro <> "" Then
                                If erro.Contains("404") Then mensagem = "Erro 404: " & arquivo
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & _
                                       erro & vbNewLine & vbNewLine & _
                                       "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                ' Returning here skips writing the batch, so nothing is copied
                                ' into systemPath, while files already downloaded stay in the
                                ' update folder.
                                Return False
                            End If
                        End If
                    Else
                        If New Version(linha(1)) > New Version(GetFileVersion(systemPath & "\" & arquivo)) Then
                            erro = DownloadFile(String.Concat(caminhoAutoUpdate, assembly, "/", Replace(arquivo, "\", "/")), String.Concat(My.Application.Info.DirectoryPath, "\UPDATE\", assembly, "\", arquivo), pBarArquivo, Nothing, Nothing, False, "", "", "")
                            pBarGeral.PerformStep()
                            lvSistemasContabil.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                            If erro <> "" Then
                                If erro.Contains("404") Then mensagem = "Erro 404: " & arquivo
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & _
                                       erro & vbNewLine & vbNewLine & _
                                       "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                Return False
                            End If
                        End If
                    End If
                Else
                    ' A missing local file is downloaded without any version or date comparison.
                    erro = DownloadFile(String.Concat(caminhoAutoUpdate, assembly, "/", Replace(arquivo, "\", "/")), String.Concat(My.Application.Info.DirectoryPath, "\UPDATE\", assembly, "\", arquivo), pBarArquivo, Nothing, Nothing, False, "", "", "")
                    pBarGeral.PerformStep()
                    lvSistemasContabil.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round(pBarGeral.Value / pBarGeral.Maximum * 100, 0) & "%)"
                    If erro <> "" Then
                        If erro.Contains("404") Then mensagem = "Erro 404: " & arquivo
                        MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & arquivo & "`!" & vbNewLine & vbNewLine & _
                               erro & vbNewLine & vbNewLine & _
                               "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                        Return False
                    End If
                End If
            Next

            Dim arquivos() As String = Nothing
            Dim arquivoBAT As String = ""

            ' The array starts empty, so when ListarArquivosPasta adds nothing, Count is zero and
            ' no batch is written.
            ReDim arquivos(-1)
            ListarArquivosPasta(String.Concat(My.Application.Info.DirectoryPath, "\UPDATE\", assembly), arquivos)
            If arquivos.Count > 0 Then
                arquivoBAT = "chcp 1252" & vbNewLine & vbNewLine
                arquivoBAT &= "@ECHO OFF" & vbNewLine & vbNewLine
                arquivoBAT &= ":loop" & vbNewLine
                ' The batch kills the current Windows user's instances of <assembly>.exe, lists
                ' them again and searches for the name. FIND leaves ERRORLEVEL 0 while a match
                ' remains, which jumps back to :loop, so copying starts only once the process is
                ' gone.
                arquivoBAT &= "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbNewLine
                arquivoBAT &= "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbNewLine
                arquivoBAT &= "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbNewLine & vbNewLine
                arquivoBAT &= ":copia" & vbNewLine
                Dim buffer As New StringBuilder(255)
                For Each nome In arquivos
                    ' The destination removes the local update-folder prefix and puts systemPath
                    ' in front. For example, <app>\UPDATE\Mod\bin\a.dll becomes
                    ' systemPath\bin\a.dll.
                    Dim caminhoDestino = systemPath & Replace(nome, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")
                    CriarPastas(caminhoDestino)
                    ' The source folder is written in short form, and the shared buffer is
                    ' overwritten on each file.
                    GetShortPathName(Path.GetDirectoryName(nome), buffer, buffer.Capacity)
                    arquivoBAT &= "COPY """ & buffer.ToString & "\" & Path.GetFileName(nome) & """ """ & caminhoDestino & """" & vbNewLine
                Next
                GetShortPathName(My.Application.Info.DirectoryPath, buffer, buffer.Capacity)

                ' The batch is saved in the system default ANSI encoding, and its first command
                ' switches the console to code page 1252.
                File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", arquivoBAT, Encoding.Default)
                ' Launched without waiting, so "Atualizado" is shown as soon as the batch starts,
                ' before the copies finish.
                Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus)
            End If

            lvSistemasContabil.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            Return True

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: ExecutarAtualizacao_Contabil", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Walks the accounting modules queued by sCarregaContabil, which are only those not running at
    ''' load time, and downloads each one's update.dat. On success it runs
    ''' ExecutarAtualizacao_Contabil. A 404 marks the row "Erro 404: update.dat", and any other
    ''' error leaves the row unchanged and moves to the next module.
    ''' </summary>
    Public Sub AutoUpdateModulos_Contabil()
        Try
            Dim erro$ = ""


            For Each asb As AssemblyInfo In assemblies_Contabil
                erro = DownloadFile(String.Concat(caminhoAutoUpdate, TrataNomeAssembly(asb.assembly), "/", "update.dat"), String.Concat(My.Application.Info.DirectoryPath, "\UPDATE\", TrataNomeAssembly(asb.assembly), "\update.dat"), Nothing, Nothing, Nothing, False, "", "", "")

                ' caso infome `erro`, ignora e continua o processo com o próximo assembly
                If erro = "" Then
                    Dim msg As String = ""
                    ExecutarAtualizacao_Contabil(TrataNomeAssembly(asb.assembly), asb.path, asb.index, msg)
                    ' A 404 during file downloads replaces the status left by the update routine
                    ' with that message.
                    If msg <> "" Then lvSistemasContabil.Items(asb.index).SubItems(2).Text = msg
                ElseIf erro.Contains("404") Then
                    ' atualiza lvSistemasContabil com o erro 404 - arquivo não localizado
                    lvSistemasContabil.Items(asb.index).SubItems(2).Text = "Erro 404: update.dat"
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AutoUpdateModulos_Contabil", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Launches the module selected in lvSistemas. The symbol is the trimmed text before the first
    ''' "-" in SubItems(1), e.g. "Almox - Almoxarifado" gives "Almox". Update and running checks end
    ''' the handler early.
    ''' </summary>
    Private Sub lvSistemas_DoubleClick_1(ByVal sender As Object, ByVal e As EventArgs) Handles lvSistemas.DoubleClick
        Try
            If lvSistemas.SelectedItems.Count = 1 Then
                Dim partes() As String = Split(lvSistemas.SelectedItems.Item(0).SubItems(1).Text, "-")
                Dim sistema = Trim(partes(0))
                If lvSistemas.SelectedItems.Item(0).SubItems(2).Text.Contains("Atualizando") Then
                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo está sendo atualizado!" & vbNewLine & vbNewLine & _
                    "Aguarde o fim do processo de atualização.", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf lvSistemas.SelectedItems.Item(0).SubItems(2).Text.Contains("Executando") And Not (sistema = "Almox" Or sistema = "Compras" Or sistema = "Projetos") Then
                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo já está em execução!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If File.Exists(lvSistemas.SelectedItems.Item(0).SubItems(3).Text) Then
                    If sistema.Contains("Almox") Or sistema.Contains("Compras") Or sistema.Contains("Projetos") Then
                        ' Without a Wait argument, Shell returns immediately after starting the
                        ' module.
                        Shell(lvSistemas.SelectedItems.Item(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha & " /m:" & sistema, AppWinStyle.MinimizedFocus)
                    Else
                        Shell(lvSistemas.SelectedItems.Item(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha, AppWinStyle.MinimizedFocus)
                    End If
                Else
                    MsgBox("O caminho """ & lvSistemas.SelectedItems.Item(0).SubItems(3).Text & """ não existe!", MsgBoxStyle.Critical)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: lvSistemas_DoubleClick_1", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the logo of the first company, ordered by sigla, that has one. When no company has a
    ''' logo, PictureBox2 keeps its current image.
    ''' </summary>
    Private Sub sCarregaLogo()
        Dim strSQL As String
        Dim objRS As New ADODB.Recordset
        Try
            strSQL = "SELECT * "
            strSQL = strSQL & "FROM empresa "
            ' LIMIT 0, 1 keeps only the first row of that ordering.
            strSQL = strSQL & "WHERE logotipo is not null ORDER BY sigla ASC LIMIT 0, 1 "

            If Consultar(strSQL, objRS) Then
                If objRS.RecordCount > 0 Then
                    ' The logotipo value is assigned directly to a Byte array, so the column must
                    ' come back as binary data.
                    Dim logotipo As Byte() = objRS.Fields("logotipo").Value
                    Dim stream As New MemoryStream(logotipo)
                    PictureBox2.Image = Image.FromStream(stream)
                End If
                objRS.Close()
            End If

            objRS = Nothing
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: sCarregaLogo", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class

''' <summary>
''' Describes one queued module. assembly is the executable name without extension, path is its
''' folder, and index is its zero-based row in the section's ListView, all set by the loaders.
''' </summary>
Public Class AssemblyInfo
    Public assembly As String
    Public path As String
    Public index As Integer
End Class
