Imports System.IO
Imports System.Text
Imports AutoUpdate

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Public Function ExecutarAtualizacao(ByVal assembly As String, ByVal systemPath As String, ByVal indexAssembly As Integer, ByRef mensagem As String) As Boolean
        Try
            ' The status column of the module's row shows progress as a percentage during
            ' downloads.
            lvSistemas.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (0%)"

            Dim strDownload As String = ""
            '========================================================================
            ' Efetua o download dos arquivos necessários para atualizar o sistema ao entry assembly
            '========================================================================
            Dim arquivosAtualizacao() As String = File.ReadAllLines(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")
            ' update.dat is deleted after reading so that the later folder scan does not copy it
            ' into the system folder.
            File.Delete(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.dat")

            Dim arrArquivo() As String
            Dim caminho As String = ""
            Dim arrVersao() As String
            Dim dataAtualizacao As Date
            '
            Dim totalArquivos As Integer = 0

            ' The first pass only counts the files that need downloading, to size pBarGeral. The
            ' second pass must apply the same tests.
            For Each fileLine As String In arquivosAtualizacao
                ' A blank line ends the manifest; any lines after it are ignored.
                If Trim(fileLine) = "" Then Exit For
                arrArquivo = fileLine.Split(";")
                caminho = arrArquivo(0)
                ' Entries whose path is rejected by CaminhoDentroDaPasta for the module's update
                ' folder are skipped.
                If Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, caminho) Then Continue For
                '
                arrVersao = arrArquivo(1).Split(".")
                ' The date field must be parseable by CDate; otherwise the outer catch ends the
                ' update.
                dataAtualizacao = CDate(arrArquivo(2))

                If File.Exists(systemPath & "\" & caminho) Then
                    '
                    If arrVersao(0) = "0" And arrVersao(1) = "0" And arrVersao(2) = "0" And arrVersao(3) = "0" Then
                        '
                        If dataAtualizacao >= File.GetLastWriteTimeUtc(systemPath & "\" & caminho) Then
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
            Next fileLine

            ' The maximum equals the number of files the first pass counted.
            pBarGeral.Minimum = 0
            pBarGeral.Maximum = totalArquivos
            pBarGeral.Value = pBarGeral.Minimum

            For Each fileLine As String In arquivosAtualizacao
                If Trim(fileLine) = "" Then Exit For
                arrArquivo = fileLine.Split(";")
                caminho = arrArquivo(0)
                If Not CaminhoDentroDaPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, caminho) Then Continue For
                '
                arrVersao = arrArquivo(1).Split(".")
                dataAtualizacao = CDate(arrArquivo(2))

                If File.Exists(systemPath & "\" & caminho) Then
                    '
                    If arrVersao(0) = "0" And arrVersao(1) = "0" And arrVersao(2) = "0" And arrVersao(3) = "0" Then
                        '
                        If dataAtualizacao >= File.GetLastWriteTimeUtc(systemPath & "\" & caminho) Then
                            ' The download lands in the same relative path under
                            ' UPDATE\<assembly>, with backslashes turned into URL slashes, for
                            ' example "bin\a.dll" becomes ".../<assembly>/bin/a.dll".
                            strDownload = DownloadFile(caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                            '
                            pBarGeral.PerformStep()
                            ' The percentage is Value over Maximum, rounded; for example, 3 of 4
                            ' shows 75%.
                            lvSistemas.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"
                            ' Any non-empty result is an error. It cancels the whole update, and
                            ' files downloaded so far are left in UPDATE.
                            If strDownload <> "" Then
                                If strDownload.Contains("404") Then
                                    mensagem = "Erro 404: " & caminho
                                End If
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & strDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                Return False
                            End If
                        End If
                    Else
                        If New Version(arrArquivo(1)) > New Version(GetFileVersion(systemPath & "\" & caminho)) Then
                            strDownload = DownloadFile(caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                            '
                            pBarGeral.PerformStep()
                            lvSistemas.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"
                            If strDownload <> "" Then
                                If strDownload.Contains("404") Then
                                    mensagem = "Erro 404: " & caminho
                                End If
                                MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & strDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                                Return False
                            End If
                        End If
                    End If
                Else
                    ' A file missing under systemPath is fetched unconditionally.
                    strDownload = DownloadFile(caminhoAutoUpdate & assembly & "/" & Replace(caminho, "\", "/"), My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\" & caminho, pBarArquivo, Nothing, Nothing, False, "", "", "")
                    '
                    pBarGeral.PerformStep()
                    lvSistemas.Items(indexAssembly).SubItems(2).Text = "Atualizando módulo (" & Math.Round((pBarGeral.Value / pBarGeral.Maximum) * 100, 0) & "%)"
                    If strDownload <> "" Then
                        If strDownload.Contains("404") Then
                            mensagem = "Erro 404: " & caminho
                        End If
                        MsgBox("Ocorreu um erro ao fazer o download do arquivo `" & caminho & "`!" & vbCrLf & vbCrLf & strDownload & vbCrLf & vbCrLf & "A atualização será cancelada!", MsgBoxStyle.Exclamation)
                        Return False
                    End If

                End If
            Next fileLine

            '========================================================================
            ' Criar bat e copiar arquivos atualizados do entry assembly
            '========================================================================
            '
            Dim arrUpdate() As String = Nothing
            Dim arquivosUpdate As String = ""
            ' Starts as an empty array rather than Nothing so that ListarArquivosPasta can read
            ' Length while it grows the array.
            ReDim arrUpdate(-1)
            '
            Call ListarArquivosPasta(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, arrUpdate)
            '
            If arrUpdate.Count > 0 Then
                '
                arquivosUpdate += "chcp 1252" & vbCrLf & vbCrLf
                '
                arquivosUpdate += "@ECHO OFF" & vbCrLf & vbCrLf
                ' The batch loops: it kills the module's processes for the current Windows user,
                ' then checks with TASKLIST and FIND. FIND sets ERRORLEVEL 0 while a match still
                ' exists, which sends control back to :loop, so copying starts only after every
                ' instance has ended.
                arquivosUpdate += ":loop" & vbCrLf
                arquivosUpdate += "TASKKILL /FI ""USERNAME eq " & Environment.UserName & """ /IM " & assembly & ".exe" & vbCrLf  'KILL ALL PROCESSES NAMED "PROCESSNAME"
                arquivosUpdate += "TASKLIST /FI ""USERNAME eq " & Environment.UserName & """ /FI ""IMAGENAME eq " & assembly & ".exe"" 2>NUL | FIND /I /N """ & assembly & ".exe"">NUL" & vbCrLf 'CONTINUES CHECKING UNTIL THEY ARE OUT OF PROCESSES
                arquivosUpdate += "IF ""%ERRORLEVEL%""==""0"" GOTO loop" & vbCrLf & vbCrLf
                '
                arquivosUpdate += ":copia" & vbCrLf

                ' Buffer for the 8.3 form of each source folder, returned by GetShortPathName.
                Dim shortPath As New System.Text.StringBuilder(255)
                '
                For Each strFile As String In arrUpdate
                    ' The destination keeps the path relative to UPDATE\<assembly>. For example,
                    ' "<app>\UPDATE\mod\bin\a.dll" maps to systemPath & "\bin\a.dll".
                    Dim caminhoDestino As String = systemPath & Replace(strFile, My.Application.Info.DirectoryPath & "\UPDATE\" & assembly, "")
                    ' The destination folders are created up front because COPY does not create
                    ' missing directories.
                    CriarPastas(caminhoDestino)           ' Cria as pastas do caminho

                    GetShortPathName(Path.GetDirectoryName(strFile), shortPath, shortPath.Capacity)
                    ' The batch file is written after this loop, so it is not among the files it
                    ' copies.
                    arquivosUpdate += "COPY """ & shortPath.ToString & "\" & Path.GetFileName(strFile) & """ """ & caminhoDestino & """" & vbCrLf
                Next
                '
                GetShortPathName(My.Application.Info.DirectoryPath, shortPath, shortPath.Capacity)
                '
                File.WriteAllText(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", arquivosUpdate, System.Text.Encoding.Default)
                '
                Shell(My.Application.Info.DirectoryPath & "\UPDATE\" & assembly & "\update.bat", AppWinStyle.NormalFocus, False, -1)
            End If
            '
            lvSistemas.Items(indexAssembly).SubItems(2).Text = "Atualizado"
            '
            Return True
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - " & "Rotina: ExecutarAtualizacao", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds "major.minor.build.private" from the file's version resource. A file without version
    ''' data yields parts of 0.
    ''' </summary>
    Public Function GetFileVersion(ByVal pArquivo As String) As String
        Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(pArquivo)
        Return versionInfo.FileMajorPart & "." & versionInfo.FileMinorPart & "." & versionInfo.FileBuildPart & "." & versionInfo.FilePrivatePart
    End Function

    ''' <summary>
    ''' Appends every file under pCaminho to pArquivos, growing the array one slot per file. Files
    ''' in a folder come before those in its subfolders, which are walked depth-first.
    ''' </summary>
    Public Sub ListarArquivosPasta(ByVal pCaminho As String, ByRef pArquivos() As String)

        Try

            Dim arr() As String = Nothing
            '
            arr = Directory.GetFiles(pCaminho)

            For Each str As String In arr
                ' Grows the array by one and writes the new last slot. This requires pArquivos not
                ' to be Nothing.
                ReDim Preserve pArquivos(pArquivos.Length)
                pArquivos(pArquivos.Length - 1) = str
            Next

            '
            arr = Directory.GetDirectories(pCaminho)
            For Each str As String In arr
                Call ListarArquivosPasta(str, pArquivos)
            Next
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - " & "Rotina: ListarArquivosPasta", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lowercases the module name, except that "ctb" and "ctbv1" map to "CTB" and "CTBv1". For
    ''' example, "Estoque" becomes "estoque". The result is used both in the update URL and in the
    ''' UPDATE folder name.
    ''' </summary>
    Public Function TrataNomeAssembly(ByVal assembly As String) As String
        Try

            assembly = assembly.ToLower

            Select Case assembly
                Case "ctb"
                    TrataNomeAssembly = "CTB"
                Case "ctbv1"
                    TrataNomeAssembly = "CTBv1"
                Case Else
                    TrataNomeAssembly = assembly
            End Select

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - " & "Rotina: TrataNomeAssembly", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Toggles rows between "Executando" and "Atualizado" depending on whether a process named
    ''' after the row's exe is running. Rows with any other status, such as download errors, are
    ''' left alone.
    ''' </summary>
    Public Sub AtualizaStatusModulo()
        Try
            Dim sNomeModulo As String
            Dim iContador As Integer

            ' BeginUpdate and EndUpdate batch the repaints while rows are changed.
            lvSistemas.BeginUpdate()
            ' 
            For Each itemSistema As ListViewItem In lvSistemas.Items
                '
                If itemSistema.SubItems(2).Text.Contains("Atualizado") Or itemSistema.SubItems(2).Text.Contains("Executando") Then
                    ' Sub-item 3 holds the full exe path stored when the list was loaded.
                    sNomeModulo = Path.GetFileNameWithoutExtension(itemSistema.SubItems(3).Text)
                    iContador = Process.GetProcessesByName(sNomeModulo).Count
                    itemSistema.SubItems(2).Text = IIf(iContador > 0, "Executando", "Atualizado")
                End If
                '
            Next itemSistema

            ' 
            lvSistemas.EndUpdate()

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - " & "Rotina: TrataNomeAssembly", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Refreshes the running state of every section on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        AtualizaStatusModulo()
        AtualizaStatusModulo_Administrativo()
        AtualizaStatusModulo_Comercial()
        AtualizaStatusModulo_Atendimento()
        AtualizaStatusModulo_DeptoTecnico()
        AtualizaStatusModulo_Contabil()
    End Sub

    ''' <summary>
    ''' Configures the AutoUpdate module for this program and starts a check. The result is then
    ''' polled by TimerCheckUpdate_Tick through strAtualizacaoDisponivel.
    ''' </summary>
    Private Sub CheckUpdate(ByVal verificacaoInicial As Boolean)

        Try
            '========================================================================
            ' Configura os valores para atualizar o entry assembly
            '========================================================================
            AutoUpdate.modPrincipal.strAssemblyName = Replace(Reflection.Assembly.GetEntryAssembly().GetName.Name, " ", "_")
            AutoUpdate.modPrincipal.strNomeSistema = nomeSistema
            AutoUpdate.modPrincipal.intIdEmpresa = 9999
            AutoUpdate.modPrincipal.intIdUsuario = 0

            ' Cleared before the check starts so that the timer reacts only to this check's
            ' result. While it stays empty, each tick does nothing.
            strAtualizacaoDisponivel = ""
            TimerCheckUpdate.Enabled = True
            ' Stored for the tick handler: True means a silent start-up check, and False means a
            ' check the user asked for.
            bolVerificacaoInicial = verificacaoInicial
            '========================================================================
            ' Inicia a verificação, informando o argumento 'S' (deseja atualizar) ou 'N' (não informar o usuário)
            '========================================================================
            Call IniciaVerificacao("S", AutoUpdate.modPrincipal.TipoUpdate.Programa)

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - " & "Rotina: CheckUpdate", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' The result flag takes three values: "S" (update available), "N" (none) and "E" (error). Each
    ''' value stops the timer.
    ''' </summary>
    Private Sub TimerCheckUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCheckUpdate.Tick
        Try
            '=================================================================================================================================================
            ' Obtém o resultado da verificação; se o usuário optou por não fazer nenhum tipo verificação automática, e deseja apenas fazer uma verificação
            ' manual, deve ser realizada a verificação no próprio sistema, através da class 'ModUpdate.ModAcoes'
            '=================================================================================================================================================
            Select Case strAtualizacaoDisponivel
                Case "S" 'Existe uma atualização disponível...
                    TimerCheckUpdate.Enabled = False


                    ' At start-up an available update is only signalled by the blinking status
                    ' strip. A manual check asks the user right away.
                    If bolVerificacaoInicial Then
                        StatusStrip1.Enabled = True
                        StatusStrip1.Visible = True
                        timerBlinkText.Enabled = True
                    Else
                        If MsgBox("Existem atualizações disponíveis!" & vbCrLf & vbCrLf & "Deseja atualizar agora?", vbQuestion + vbYesNo, "Atualização Automática") = vbYes Then
                            ' Abri o form de atualização

                            Dim updateForm As New frmAtualizacaoAutomatica
                            updateForm.Show(Me)
                            updateForm.ExecutarAtualizacao()
                        End If
                    End If

                    ' The check thread is ended here, and any exception from Abort is ignored.
                    Try
                        threadAutoUpdate.Abort()
                    Catch ev As System.Exception
                    End Try

                Case "N"
                    TimerCheckUpdate.Enabled = False

                    ' "Already updated" is reported only for manual checks.
                    If bolVerificacaoInicial = False Then
                        MsgBox("O sistema já está atualizado!", vbInformation)
                    End If

                Case "E"
                    TimerCheckUpdate.Enabled = False
                    If bolVerificacaoInicial = False Then

                        ' The error detail is appended only when strMensagemErro has text.
                        If strMensagemErro = "" Then
                            MsgBox("Ocorreu um erro ao verificar se existem atualizações disponíveis!", vbExclamation, "Atualização Automática")
                        Else
                            MsgBox("Ocorreu um erro ao verificar se existem atualizações disponíveis!" & vbCrLf & vbCrLf & strMensagemErro, vbExclamation, "Atualização Automática")
                        End If

                    End If

            End Select

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - " & "Rotina: TimerCheckUpdate_Tick", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an update.dat, passing update.dat and version.dat as the files to leave out.
    ''' </summary>
    Private Sub GerarupdatedatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GerarupdatedatToolStripMenuItem.Click
        Call MontaUpdateDat("update.dat;version.dat", "")
    End Sub

    ''' <summary>
    ''' Clicking the status strip or its label opens the update form with a database connection held
    ''' until ExecutarAtualizacao returns.
    ''' </summary>
    Private Sub StatusStrip1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusStrip1.Click
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            Dim updateForm As New frmAtualizacaoAutomatica
            updateForm.Show(Me)
            updateForm.ExecutarAtualizacao()
            Desconectar()
        Else
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            Dim updateForm As New frmAtualizacaoAutomatica
            updateForm.Show(Me)
            updateForm.ExecutarAtualizacao()
            Desconectar()
        Else
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Each tick flips the label's visibility, which makes the update notice blink.
    ''' </summary>
    Private Sub timerBlinkText_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerBlinkText.Tick
        ToolStripStatusLabel1.Visible = Not ToolStripStatusLabel1.Visible
    End Sub

    Private Sub ImportaçãoTabelaExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaçãoTabelaExcelToolStripMenuItem.Click
        '
        Dim frm As New frmImportacaoTabelaExcel
        frm.ShowDialog(Me)
    End Sub

    Private Sub GerarExcelSQLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GerarExcelSQLToolStripMenuItem.Click
        Dim frm As New frmGerarSqlExcel
        frm.ShowDialog(Me)
    End Sub

    Private Sub ExportaçãoTabelaExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportaçãoTabelaExcelToolStripMenuItem.Click
        '
        Dim frm As New frmExportacaoTabelaExcel
        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Fills lvSistemas with section 1 modules the user may see, loads their icons, and rebuilds
    ''' assemblies with the modules that are not currently running.
    ''' </summary>
    Private Sub sCarregaPatrimonial()
        Dim sSQL As String = ""
        Dim rsConsulta As New ADODB.Recordset
        Dim img() As Byte = Nothing
        Dim imlGrande As New ImageList
        '
        Try
            ' Icons are shown at 50x50 with 32-bit colour.
            imlGrande.ImageSize = New Size(50, 50)
            imlGrande.ColorDepth = ColorDepth.Depth32Bit
            '
            assemblies.Clear()
            ' The list is cleared before filling, so each row index matches the record position
            ' used for assemblies.
            lvSistemas.Items.Clear()
            '
            Dim columns() As ColumnHeader = New ColumnHeader() {New ColumnHeader,
                                                                New ColumnHeader,
                                                                New ColumnHeader,
                                                                New ColumnHeader}

            ' Adds four columns: name, description, status and exe path. Only the first two get
            ' header text.
            lvSistemas.Columns.AddRange(columns)
            lvSistemas.Columns(0).Text = "Nome"
            lvSistemas.Columns(1).Text = "Descrição"

            ' The admin login sees every section 1 system. Other users see only systems linked to
            ' them in usuarios_empresas.
            If usuario.login = "admin" Then
                sSQL = "SELECT * "
                sSQL += "FROM sistemas "
                sSQL += "WHERE sessao = 1 "
                sSQL += "ORDER BY  sistemas.sessao, sistemas.nome "
            Else
                sSQL = "SELECT sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                sSQL += "FROM sistemas, usuarios_empresas "
                sSQL += "WHERE sistemas.id = usuarios_empresas.id_sistema "
                sSQL += "AND usuarios_empresas.id_usuario = " & usuario.id & " AND sessao = 1 "
                ' GROUP BY collapses systems linked to the user more than once into a single row.
                sSQL += "GROUP BY sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                sSQL += "ORDER BY sistemas.nome "
            End If
            '
            If Consultar(sSQL, rsConsulta) Then
                If rsConsulta.RecordCount > 0 Then
                    ' Moves to the first record before the loop.
                    rsConsulta.MoveLast()
                    rsConsulta.MoveFirst()
                    '
                    lvSistemas.LargeImageList = imlGrande
                    '
                    Do While Not rsConsulta.EOF
                        Dim strSistema As String = Path.GetFileNameWithoutExtension(rsConsulta.Fields("caminho_exe").Value.ToString)
                        ' The number of running processes named after the exe file decides both
                        ' membership in assemblies and the initial status text.
                        Dim strBusca As Integer = Process.GetProcessesByName(strSistema).Count

                        If strBusca = 0 Then
                            ' index is the zero-based record position, which equals the row this
                            ' record is about to become.
                            assemblies.Add(New AssemblyInfo With {.assembly = strSistema, .path = Path.GetDirectoryName(rsConsulta.Fields("caminho_exe").Value.ToString), .index = rsConsulta.AbsolutePosition() - 1})
                        End If

                        ' The icon is stored under the system name, which is also each item's
                        ' image key, so rows without an icon show none.
                        If IsDBNull(rsConsulta.Fields("icone").Value) = False Then
                            img = rsConsulta.Fields("icone").Value
                            '
                            Dim ms As New System.IO.MemoryStream(img)
                            imlGrande.Images.Add(CStr(rsConsulta.Fields("nome").Value), Image.FromStream(ms))
                        End If

                        '
                        'Criando os itens do módulos==============================================================================================
                        Dim modulo As String = rsConsulta.Fields("caminho_exe").Value.ToString
                        ' Keeps only the file name after the last backslash, for example
                        ' "C:\Sist\estoque.exe" gives "estoque.exe".
                        Dim arrModulo = Split(modulo, "\")
                        Dim UBarr As Integer = UBound(arrModulo)
                        modulo = arrModulo(UBarr)
                        '
                        lvSistemas.Items.AddRange(New ListViewItem() {New ListViewItem(New String() {rsConsulta.Fields("nome").Value.ToString, _
                                                                                                     rsConsulta.Fields("descricao").Value.ToString & (New String(" "c, 100)) & "-" & modulo, _
                                                                                                     IIf(strBusca > 0, "Verificando atualizações...", "Pronto"), _
                                                                                                     rsConsulta.Fields("caminho_exe").Value.ToString}, rsConsulta.Fields("nome").Value.ToString)})
                        '
                        lvSistemas.Items(lvSistemas.Items.Count - 1).SubItems(1).ForeColor = Color.Gray

                        ' Advances the recordset; the loop ends at EOF.
                        rsConsulta.MoveNext()
                    Loop
                End If
                rsConsulta.Close()
            End If
            rsConsulta = Nothing

            ' Applies the Explorer visual style to the list.
            SetWindowTheme(lvSistemas.Handle, "explorer", Nothing)
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - " & "Rotina: sCarregaPatrimonial", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
