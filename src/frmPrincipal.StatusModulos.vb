Imports System.IO

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "SISTEMAS ADMINISTRATIVO"

    ''' <summary>
    ''' Launches the module on the double-clicked row of lvSistemasAtendimento, reading the row by
    ''' column: SubItems(1) holds the module name, SubItems(2) its status text, and SubItems(3) the
    ''' executable path. The status checks run before the file check, so a row whose status mentions
    ''' updating is refused even when its file exists.
    ''' </summary>
    Private Sub lvSistemasAtendimento_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lvSistemasAtendimento.DoubleClick
        Try

            ' With no row selected, or several rows selected, the handler does nothing; only a
            ' single selection is launched.
            If lvSistemasAtendimento.SelectedItems.Count = 1 Then
                Dim modulo As String = lvSistemasAtendimento.SelectedItems(0).SubItems(1).Text

                ' Contains matches anywhere in the text, so any status that includes "Atualizando"
                ' blocks the launch, whatever else it says.
                If lvSistemasAtendimento.SelectedItems(0).SubItems(2).Text.Contains("Atualizando") Then
                    'Caso o arquivo esteja sendo atualizado, usuário não poderá executa-lo

                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo está sendo atualizado!" & vbNewLine & vbNewLine & _
                   "Aguarde o fim do processo de atualização.", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ElseIf lvSistemasAtendimento.SelectedItems(0).SubItems(2).Text.Contains("Executando") And (modulo <> "Almox" And modulo <> "Compras" And modulo <> "Projetos") Then
                    'Caso o arquivo já esteja em funcionamento, não é possível liberar a sua segunda execução

                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo já está em execução!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' Reached when the row is neither being updated nor running. It is also
                    ' reached when the row is running but its name is exactly "Almox", "Compras"
                    ' or "Projetos", so those three may be opened again while already running.
                    If File.Exists(lvSistemasAtendimento.SelectedItems(0).SubItems(3).Text) Then

                        ' This test uses Contains rather than equality, so any name holding one of
                        ' the three words gets the /m: switch. For example, module "Compras" with
                        ' login "op1" builds "<path> /u:op1 /s:<senha> /m:Compras".
                        If modulo.Contains("Almox") Or modulo.Contains("Compras") Or modulo.Contains("Projetos") Then
                            ' Shell starts the executable minimized with focus and returns without
                            ' waiting for it to exit. The row only turns to "Executando" on a
                            ' later AtualizaStatusModulo_Atendimento pass, once a process with the
                            ' executable's file name is found.
                            Shell(lvSistemasAtendimento.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login _
                              & " /s:" & usuario.senha & " /m:" & modulo, AppWinStyle.MinimizedFocus)
                        Else
                            ' Every other module gets only the login and password switches, in the
                            ' same order.
                            Shell(lvSistemasAtendimento.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login _
                              & " /s:" & usuario.senha, AppWinStyle.MinimizedFocus)
                        End If


                    Else

                        ' The path is shown between quotes, so an empty or blank SubItems(3) is
                        ' still visible in the message.
                        MsgBox("O caminho """ & lvSistemasAtendimento.SelectedItems(0).SubItems(3).Text & """ não existe!", MsgBoxStyle.Critical)
                    End If

                End If
            End If

        Catch ex As Exception
            ' Err.Description carries the caught exception's message, and the routine name is
            ' appended so the dialog tells which handler failed.
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: lvSistemasAtendimento_DoubleClick", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same launch rules as lvSistemasAtendimento_DoubleClick, applied to lvSistemasDepto with the
    ''' same column layout. A change to the status words or to the three multi-instance modules must
    ''' be made in both handlers.
    ''' </summary>
    Private Sub lvSistemasDepto_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lvSistemasDepto.DoubleClick
        Try

            If lvSistemasDepto.SelectedItems.Count = 1 Then
                Dim modulo As String = lvSistemasDepto.SelectedItems(0).SubItems(1).Text

                If lvSistemasDepto.SelectedItems(0).SubItems(2).Text.Contains("Atualizando") Then
                    'Caso o arquivo esteja sendo atualizado, usuário não poderá executa-lo

                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo está sendo atualizado!" & vbNewLine & vbNewLine & _
                   "Aguarde o fim do processo de atualização.", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ElseIf lvSistemasDepto.SelectedItems(0).SubItems(2).Text.Contains("Executando") And (modulo <> "Almox" And modulo <> "Compras" And modulo <> "Projetos") Then
                    'Caso o arquivo já esteja em funcionamento, não é possível liberar a sua segunda execução

                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo já está em execução!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    If File.Exists(lvSistemasDepto.SelectedItems(0).SubItems(3).Text) Then

                        If modulo.Contains("Almox") Or modulo.Contains("Compras") Or modulo.Contains("Projetos") Then
                            Shell(lvSistemasDepto.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login _
                              & " /s:" & usuario.senha & " /m:" & modulo, AppWinStyle.MinimizedFocus)
                        Else
                            Shell(lvSistemasDepto.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login _
                              & " /s:" & usuario.senha, AppWinStyle.MinimizedFocus)
                        End If


                    Else

                        MsgBox("O caminho """ & lvSistemasDepto.SelectedItems(0).SubItems(3).Text & """ não existe!", MsgBoxStyle.Critical)
                    End If

                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: lvSistemasDepto_DoubleClick", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' For each entry of assemblies_Administrativo, fetches that module's update.dat and hands it
    ''' to ExecutarAtualizacao_Administrativo, then writes the outcome into column 2 of the
    ''' lvSistemasAdmin row at the entry's index. The Try wraps the whole loop, so an exception on
    ''' one module skips every module after it.
    ''' </summary>
    Sub AutoUpdateModulos_Administrativo()
        Try

            Dim V_Status_download As String = ""

            ' Each entry supplies assembly, path and index. The index addresses
            ' lvSistemasAdmin.Items directly, so it must match a row that exists in that list.
            For Each assembly In assemblies_Administrativo
                ' caminhoAutoUpdate is a property that queries the configuracao table on every
                ' access, opening and closing a connection when none is open, so each module costs
                ' one lookup here. The remote path joins with "/" while the local one below uses
                ' "\".
                Dim caminho_update As String = caminhoAutoUpdate & TrataNomeAssembly(assembly.assembly) & "/update.dat"
                Dim caminho_update_local As String = My.Application.Info.DirectoryPath & "\UPDATE\" & TrataNomeAssembly(assembly.assembly) & "\update.dat"
                ' No progress bar, no labels and no proxy are passed, so the download runs
                ' silently and directly. DownloadFile returns "" on success and the exception
                ' message otherwise.
                V_Status_download = DownloadFile(caminho_update, caminho_update_local, Nothing, Nothing, Nothing, False, "", "", "")

                ' "" comes back only after the whole response body was written to the local file.
                If V_Status_download = "" Then
                    'significa que o download foi executado com sucesso
                    Dim status As String = ""
                    ExecutarAtualizacao_Administrativo(TrataNomeAssembly(assembly.assembly), assembly.path, assembly.index, status)
                    ' An empty status after the call leaves the row's current text in place.
                    If status <> "" Then
                        lvSistemasAdmin.Items(assembly.index).SubItems(2).Text = status
                    End If

                ElseIf V_Status_download.Contains("404") Then
                    ' Only messages containing "404" are shown on the row. Any other download
                    ' error, such as a timeout, leaves the row as it was, and the loop moves on to
                    ' the next module.
                    lvSistemasAdmin.Items(assembly.index).SubItems(2).Text = "Erro 404: update.dat"
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AutoUpdateModulos_Administrativo", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same download-then-apply sequence as AutoUpdateModulos_Administrativo, over
    ''' assemblies_Comercial, using ExecutarAtualizacao_Comercial and the rows of lvSistemasCom.
    ''' </summary>
    Sub AutoUpdateModulos_Comercial()
        Try

            Dim V_Status_download As String = ""

            For Each assembly In assemblies_Comercial
                Dim caminho_update As String = caminhoAutoUpdate & TrataNomeAssembly(assembly.assembly) & "/update.dat"
                Dim caminho_update_local As String = My.Application.Info.DirectoryPath & "\UPDATE\" & TrataNomeAssembly(assembly.assembly) & "\update.dat"
                V_Status_download = DownloadFile(caminho_update, caminho_update_local, Nothing, Nothing, Nothing, False, "", "", "")

                If V_Status_download = "" Then
                    'significa que o download foi executado com sucesso
                    Dim status As String = ""
                    ExecutarAtualizacao_Comercial(TrataNomeAssembly(assembly.assembly), assembly.path, assembly.index, status)
                    If status <> "" Then
                        lvSistemasCom.Items(assembly.index).SubItems(2).Text = status
                    End If

                ElseIf V_Status_download.Contains("404") Then
                    lvSistemasCom.Items(assembly.index).SubItems(2).Text = "Erro 404: update.dat"
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AutoUpdateModulos_Comercial", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence over assemblies_Atendimento, using ExecutarAtualizacao_Atendimento and
    ''' lvSistemasAtendimento. The status texts written here are what
    ''' lvSistemasAtendimento_DoubleClick later inspects before launching.
    ''' </summary>
    Sub AutoUpdateModulos_Atendimento()
        Try

            Dim V_Status_download As String = ""

            For Each assembly In assemblies_Atendimento
                Dim caminho_update As String = caminhoAutoUpdate & TrataNomeAssembly(assembly.assembly) & "/update.dat"
                Dim caminho_update_local As String = My.Application.Info.DirectoryPath & "\UPDATE\" & TrataNomeAssembly(assembly.assembly) & "\update.dat"
                V_Status_download = DownloadFile(caminho_update, caminho_update_local, Nothing, Nothing, Nothing, False, "", "", "")

                If V_Status_download = "" Then
                    'significa que o download foi executado com sucesso
                    Dim status As String = ""
                    ExecutarAtualizacao_Atendimento(TrataNomeAssembly(assembly.assembly), assembly.path, assembly.index, status)
                    If status <> "" Then
                        lvSistemasAtendimento.Items(assembly.index).SubItems(2).Text = status
                    End If

                ElseIf V_Status_download.Contains("404") Then
                    lvSistemasAtendimento.Items(assembly.index).SubItems(2).Text = "Erro 404: update.dat"
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AutoUpdateModulos_Atendimento", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence over assemblies_DeptoTecnico, using ExecutarAtualizacao_DeptoTecnico and
    ''' lvSistemasDepto, whose double-click handler reads the texts written here.
    ''' </summary>
    Sub AutoUpdateModulos_DeptoTecnico()
        Try

            Dim V_Status_download As String = ""

            For Each assembly In assemblies_DeptoTecnico
                Dim caminho_update As String = caminhoAutoUpdate & TrataNomeAssembly(assembly.assembly) & "/update.dat"
                Dim caminho_update_local As String = My.Application.Info.DirectoryPath & "\UPDATE\" & TrataNomeAssembly(assembly.assembly) & "\update.dat"
                V_Status_download = DownloadFile(caminho_update, caminho_update_local, Nothing, Nothing, Nothing, False, "", "", "")

                If V_Status_download = "" Then
                    'significa que o download foi executado com sucesso
                    Dim status As String = ""
                    ExecutarAtualizacao_DeptoTecnico(TrataNomeAssembly(assembly.assembly), assembly.path, assembly.index, status)
                    If status <> "" Then
                        lvSistemasDepto.Items(assembly.index).SubItems(2).Text = status
                    End If

                ElseIf V_Status_download.Contains("404") Then
                    lvSistemasDepto.Items(assembly.index).SubItems(2).Text = "Erro 404: update.dat"
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AutoUpdateModulos_DeptoTecnico", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the running state of each lvSistemasAdmin row whose status contains "Atualizado"
    ''' or "Executando", by looking for a live process named after the row's executable. Rows in any
    ''' other state, such as "Erro 404: update.dat" or one containing "Atualizando", keep their
    ''' text, so this pass never marks a module under update as running.
    ''' </summary>
    Public Sub AtualizaStatusModulo_Administrativo()
        Try

            ' BeginUpdate holds off repainting until EndUpdate, so the list redraws once after all
            ' rows are set.
            lvSistemasAdmin.BeginUpdate()

            For Each item As ListViewItem In lvSistemasAdmin.Items

                If item.SubItems(2).Text.Contains("Atualizado") Or item.SubItems(2).Text.Contains("Executando") Then
                    ' The process name is the executable's file name without folder or extension.
                    ' For example, "...\Almox.exe" gives "Almox", which is the form
                    ' GetProcessesByName matches.
                    Dim processo As String = Path.GetFileNameWithoutExtension(item.SubItems(3).Text)
                    ' Counts every local process with that name, so an instance started outside
                    ' this launcher also counts. Two open instances give 2 and still show
                    ' "Executando".
                    Dim cont As Integer = Process.GetProcessesByName(processo).Count
                    ' The row only ever switches between the two words the If above accepts, so it
                    ' stays in this refresh on every later call.
                    item.SubItems(2).Text = IIf(cont > 0, "Executando", "Atualizado")
                End If

            Next

            lvSistemasAdmin.EndUpdate()

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AtualizaStatusModulo_Administrativo", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same process-based refresh, applied to the rows of lvSistemasCom.
    ''' </summary>
    Public Sub AtualizaStatusModulo_Comercial()
        Try

            lvSistemasCom.BeginUpdate()

            For Each item As ListViewItem In lvSistemasCom.Items

                If item.SubItems(2).Text.Contains("Atualizado") Or item.SubItems(2).Text.Contains("Executando") Then
                    Dim processo As String = Path.GetFileNameWithoutExtension(item.SubItems(3).Text)
                    Dim cont As Integer = Process.GetProcessesByName(processo).Count
                    item.SubItems(2).Text = IIf(cont > 0, "Executando", "Atualizado")
                End If

            Next

            lvSistemasCom.EndUpdate()

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AtualizaStatusModulo_Comercial", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same refresh for lvSistemasAtendimento. This is what lets its double-click handler refuse a
    ''' second launch of a running module.
    ''' </summary>
    Public Sub AtualizaStatusModulo_Atendimento()
        Try

            lvSistemasAtendimento.BeginUpdate()

            For Each item As ListViewItem In lvSistemasAtendimento.Items

                If item.SubItems(2).Text.Contains("Atualizado") Or item.SubItems(2).Text.Contains("Executando") Then
                    Dim processo As String = Path.GetFileNameWithoutExtension(item.SubItems(3).Text)
                    Dim cont As Integer = Process.GetProcessesByName(processo).Count
                    item.SubItems(2).Text = IIf(cont > 0, "Executando", "Atualizado")
                End If

            Next

            lvSistemasAtendimento.EndUpdate()

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AtualizaStatusModulo_Atendimento", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same refresh for lvSistemasDepto, feeding the "Executando" check in
    ''' lvSistemasDepto_DoubleClick.
    ''' </summary>
    Public Sub AtualizaStatusModulo_DeptoTecnico()
        Try

            lvSistemasDepto.BeginUpdate()

            For Each item As ListViewItem In lvSistemasDepto.Items

                If item.SubItems(2).Text.Contains("Atualizado") Or item.SubItems(2).Text.Contains("Executando") Then
                    Dim processo As String = Path.GetFileNameWithoutExtension(item.SubItems(3).Text)
                    Dim cont As Integer = Process.GetProcessesByName(processo).Count
                    item.SubItems(2).Text = IIf(cont > 0, "Executando", "Atualizado")
                End If

            Next

            lvSistemasDepto.EndUpdate()

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AtualizaStatusModulo_DeptoTecnico", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same refresh for lvSistemasContabil, with the same rule of touching only "Atualizado" and
    ''' "Executando" rows.
    ''' </summary>
    Public Sub AtualizaStatusModulo_Contabil()
        Try

            lvSistemasContabil.BeginUpdate()

            For Each item As ListViewItem In lvSistemasContabil.Items

                If item.SubItems(2).Text.Contains("Atualizado") Or item.SubItems(2).Text.Contains("Executando") Then
                    Dim processo As String = Path.GetFileNameWithoutExtension(item.SubItems(3).Text)
                    Dim cont As Integer = Process.GetProcessesByName(processo).Count
                    item.SubItems(2).Text = IIf(cont > 0, "Executando", "Atualizado")
                End If

            Next

            lvSistemasContabil.EndUpdate()

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: AtualizaStatusModulo_Contabil", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
