Imports System.IO
Imports GemBox.Spreadsheet

Partial Public Class frmPrincipal
    Inherits Form

    ''' <summary>
    ''' Records the modules already handled by AutoUpdateModulos. Each item's text is a copy of a
    ''' lvSistemas description cell: the description, 100 spaces, "-", then the exe file name. The
    ''' duplicate check splits on that separator to compare file names.
    ''' </summary>
    Public WithEvents lvsAtualizados As System.Windows.Forms.ListView

    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' The hour is read from the last eight characters of the formatted date-time. Its
            ' first two characters are compared as text, so "14" falls in the afternoon branch
            ' because "13" <= "14" < "19".
            Dim hora As String = FormatDateTime(Date.Now, DateFormat.GeneralDate)
            Dim Horario As String = Microsoft.VisualBasic.Right(hora, 8)

            ' The menu stays disabled while the module lists load and the update check starts. It
            ' is enabled again only at the end of the try block.
            menuPrincipal.Enabled = False

            If ((Microsoft.VisualBasic.Left(Horario, 2) >= "05") And (Microsoft.VisualBasic.Left(Horario, 2) < "13")) Then

                lblSaudacao.Text = "Bom dia, " & usuario.nome
            ElseIf ((Microsoft.VisualBasic.Left(Horario, 2) >= "13") And (Microsoft.VisualBasic.Left(Horario, 2) < "19")) Then

                lblSaudacao.Text = "Boa tarde, " & usuario.nome
            ElseIf ((Microsoft.VisualBasic.Left(Horario, 2) >= "19") Or ((Microsoft.VisualBasic.Left(Horario, 2) >= "00") And (Microsoft.VisualBasic.Left(Horario, 2) < "05"))) Then

                lblSaudacao.Text = "Boa noite, " & usuario.nome
            End If

            ' The login form is closed once the main form has taken over.
            frmLogin.Close()

            Try
                ' Sets the spreadsheet library's licence from the string returned by Crypt. Any
                ' failure is swallowed so that loading goes on.
                SpreadsheetInfo.SetLicense(Crypt("ÅÔÆÖ­ÆÔ¸×­¶Ò·È­´ÅÂÂ"))
            Catch ex As Exception
            End Try

            sCarregaLogo()

            ' Turns on double buffering for all six module lists before they are filled.
            lvSistemas.DBuffered = True
            lvSistemasAdmin.DBuffered = True
            lvSistemasCom.DBuffered = True
            lvSistemasDepto.DBuffered = True
            lvSistemasAtendimento.DBuffered = True
            lvSistemasContabil.DBuffered = True
            ' These settings are written by frmPrincipal_FormClosed. An empty value keeps the
            ' designer default. Enum values are stored as numeric text, for example Maximized as
            ' "2", and IIf's result is converted back implicitly.
            Dim mainWindowState As String = GetConfig("sistema.launcher.mainWindowState")
            Dim mainWindowLeft As String = GetConfig("sistema.launcher.mainWindowLeft")
            Dim mainWindowTop As String = GetConfig("sistema.launcher.mainWindowTop")
            Dim mainWindowWidth As String = GetConfig("sistema.launcher.mainWindowWidth")
            Dim mainWindowHeight As String = GetConfig("sistema.launcher.mainWindowHeight")

            Dim lvSistemasView As String = GetConfig("sistema.launcher.lvSistemasView")

            Me.WindowState = IIf(mainWindowState = "", Me.WindowState, mainWindowState)
            Me.Left = IIf(mainWindowLeft = "", Me.Left, mainWindowLeft)
            Me.Top = IIf(mainWindowTop = "", Me.Top, mainWindowTop)
            Me.Width = IIf(mainWindowWidth = "", Me.Width, mainWindowWidth)
            Me.Height = IIf(mainWindowHeight = "", Me.Height, mainWindowHeight)
            ' Only one view setting is saved, taken from lvSistemas. It is applied to all six
            ' lists so they stay in the same mode.
            lvSistemas.View = IIf(lvSistemasView = "", lvSistemas.View, lvSistemasView)
            lvSistemasAdmin.View = IIf(lvSistemasView = "", lvSistemasAdmin.View, lvSistemasView)
            lvSistemasCom.View = IIf(lvSistemasView = "", lvSistemasCom.View, lvSistemasView)
            lvSistemasDepto.View = IIf(lvSistemasView = "", lvSistemasDepto.View, lvSistemasView)
            lvSistemasAtendimento.View = IIf(lvSistemasView = "", lvSistemasAtendimento.View, lvSistemasView)
            lvSistemasContabil.View = IIf(lvSistemasView = "", lvSistemasContabil.View, lvSistemasView)
            Me.Text &= " - v" & Application.ProductVersion
            ' The maintenance menu is shown and enabled only for the user whose id is 0.
            MenuManutencao.Enabled = (usuario.id = 0)
            MenuManutencao.Visible = (usuario.id = 0)
            ' ListarSistemas runs before CheckUpdate and refills the assemblies list that the
            ' update routines rely on.
            ListarSistemas()
            CheckUpdate(True)

            Desconectar()

            menuPrincipal.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & (" - Rotina: frmPrincipal_Load"), "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads every section list in a fixed order. sCarregaPatrimonial also rebuilds assemblies
    ''' and the row indexes stored in it, so callers must run this before AutoUpdateModulos.
    ''' </summary>
    Private Sub ListarSistemas()
        sCarregaPatrimonial()
        sCarregaAdministrativo()
        sCarregaAtendimento()
        sCarregaComercial()
        sCarregaDepto()
        sCarregaContabil()
    End Sub

    Private Sub MenuCadastrosUsuariosPermissoes_Click(sender As Object, e As EventArgs) Handles MenuCadastrosUsuariosPermissoes.Click
        Dim frm As New frmCadastroUsuarios()
        frm.ShowDialog(Me)
    End Sub

    Private Sub MenuCadastrosPermissoesMenus_Click(sender As Object, e As EventArgs) Handles MenuCadastrosPermissoesMenus.Click
        Dim frm As New frmCadastroPermissoes()
        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Close raises FormClosed, which saves the window layout, before End terminates the process.
    ''' </summary>
    Private Sub MenuCadastrosSair_Click(sender As Object, e As EventArgs) Handles MenuCadastrosSair.Click
        Me.Close()
        End
    End Sub

    Private Sub MenuConfiguracoesParametros_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuConfiguracoesParametros.Click
        Dim frm As New frmConfiguracoes()
        frm.ShowDialog(Me)
    End Sub

    Private Sub MenuConfiguracoesMySql_Click(sender As Object, e As EventArgs) Handles MenuConfiguracoesMySql.Click
        Dim frm As New frmMySqlConfig()
        frm.ShowDialog(Me)
    End Sub

    Private Sub MenuConfiguracoesSistemas_Click(sender As Object, e As EventArgs) Handles MenuConfiguracoesSistemas.Click
        Dim frm As New frmCadastroSistemas()
        frm.ShowDialog(Me)
    End Sub

    Private Sub MenuConfiguracoesVisualizarSenhasUsuarios_Click(sender As Object, e As EventArgs) Handles MenuConfiguracoesVisualizarSenhasUsuarios.Click
        Dim frm As New frmSenhaUsuarios()
        frm.ShowDialog(Me)
    End Sub

    Private Sub MenuAjudaVerificarAtualizacoes_Click(sender As Object, e As EventArgs) Handles MenuAjudaVerificarAtualizacoes.Click
        ' Passing False marks a manual check. TimerCheckUpdate_Tick then reports "already updated"
        ' or errors in message boxes instead of staying silent.
        CheckUpdate(False)
    End Sub

    Private Sub MenuAjudaSolicitarAssistenciaRemota_Click(sender As Object, e As EventArgs) Handles MenuAjudaSolicitarAssistenciaRemota.Click
        Try
            ' The remote-assistance executable is expected in the application folder itself.
            Dim tvFilePath As String = My.Application.Info.DirectoryPath & "\TeamViewerQS_pt-QS_CONFIG_ID.exe"
            If Not File.Exists(tvFilePath) Then
                If MsgBox("O arquivo necessário para realização da assistência remota não existe na pasta do sistema!" & vbCrLf & vbCrLf & "Deseja fazer o download do arquivo agora?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The progress form is shown modelessly while DownloadFile drives its progress
                    ' bar and labels through the configured proxy settings. The form is closed
                    ' when the call returns.
                    With New frmDownload()
                        .Show(Me)
                        DownloadFile("http://www.vendor.example/update/TeamViewerQS/TeamViewerQS_pt-QS_CONFIG_ID.exe", tvFilePath, .ProgressBarEx1, .Label1, .Label2, GetProxyStatus, GetProxyHost & ":" & GetProxyPort, GetProxyUser, GetProxyPass)
                        .Close()
                    End With
                End If
            End If
            ' The file is checked again, so it starts whether it was already present or was just
            ' downloaded. A declined or failed download ends in the error message.
            If File.Exists(tvFilePath) Then
                With New frmAguarde("Aguarde! Carregando o TeamViewer...")
                    .Show(Me)
                    ' Shell starts the program without waiting for it, so the wait form is only
                    ' visible briefly.
                    Shell(tvFilePath, AppWinStyle.NormalFocus)
                    .Close()
                End With
            Else
                MsgBox("Ocorreu um erro ao iniciar a assistência remota!" & vbCrLf & vbCrLf & "Entre em contato com o administrador do sistema.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & (" - Rotina: MenuAjudaSolicitarAssistenciaRemota_Click"), "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btAtualizarLista_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAtualizarLista.Click
        ' The database connection is held for the whole refresh and released before the menu is
        ' enabled again.
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            menuPrincipal.Enabled = False

            ' Listing runs first because it refills assemblies and the row indexes that each
            ' AutoUpdateModulos variant writes its status into.
            ListarSistemas()
            AutoUpdateModulos()
            AutoUpdateModulos_Administrativo()
            AutoUpdateModulos_Comercial()
            AutoUpdateModulos_Atendimento()
            AutoUpdateModulos_DeptoTecnico()
            AutoUpdateModulos_Contabil()

            Desconectar()

            menuPrincipal.Enabled = True
        Else
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Try


            ' The View enum runs LargeIcon(0), Details(1), SmallIcon(2), List(3), Tile(4). Each
            ' click moves one step and wraps after Tile, for example List(3) to Tile(4) to
            ' LargeIcon(0).
            lvSistemas.View = IIf(lvSistemas.View < View.Tile, lvSistemas.View + 1, View.LargeIcon)

            '* Ajusta o tamnho das colunas
            For Each MyColumn As ColumnHeader In lvSistemas.Columns
                ' Fits each column to its content after the view change.
                MyColumn.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Next


            ' Every other section list cycles the same way, so all lists stay in the same view.
            lvSistemasAdmin.View = IIf(lvSistemasAdmin.View < View.Tile, lvSistemasAdmin.View + 1, View.LargeIcon)

            '* Ajusta o tamnho das colunas
            For Each MyColumn As ColumnHeader In lvSistemasAdmin.Columns
                MyColumn.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Next


            lvSistemasCom.View = IIf(lvSistemasCom.View < View.Tile, lvSistemasCom.View + 1, View.LargeIcon)

            '* Ajusta o tamnho das colunas
            For Each MyColumn As ColumnHeader In lvSistemasCom.Columns
                MyColumn.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Next

            lvSistemasAtendimento.View = IIf(lvSistemasAtendimento.View < View.Tile, lvSistemasAtendimento.View + 1, View.LargeIcon)

            '* Ajusta o tamnho das colunas
            For Each MyColumn As ColumnHeader In lvSistemasAtendimento.Columns
                MyColumn.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Next

            lvSistemasDepto.View = IIf(lvSistemasDepto.View < View.Tile, lvSistemasDepto.View + 1, View.LargeIcon)

            '* Ajusta o tamnho das colunas
            For Each MyColumn As ColumnHeader In lvSistemasDepto.Columns
                MyColumn.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Next

            lvSistemasContabil.View = IIf(lvSistemasContabil.View < View.Tile, lvSistemasContabil.View + 1, View.LargeIcon)

            '* Ajusta o tamnho das colunas
            For Each MyColumn As ColumnHeader In lvSistemasContabil.Columns
                MyColumn.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Next

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & (" - Rotina: ToolStripMenuItem1_Click"), "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The layout is saved only if the connection succeeds; otherwise the previously stored values
    ''' remain. Only lvSistemas's view is stored, and the load restores it into all six lists.
    ''' </summary>
    Private Sub frmPrincipal_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            SetConfig("sistema.launcher.mainWindowState", CStr(WindowState), "")
            SetConfig("sistema.launcher.mainWindowLeft", CStr(Left), "")
            SetConfig("sistema.launcher.mainWindowTop", CStr(Top), "")
            SetConfig("sistema.launcher.mainWindowWidth", CStr(Width), "")
            SetConfig("sistema.launcher.mainWindowHeight", CStr(Height), "")
            SetConfig("sistema.launcher.lvSistemasView", CStr(lvSistemas.View), "")
            Desconectar()
        End If
    End Sub

    ''' <summary>
    ''' For each module in assemblies, fetches its update.dat from caminhoAutoUpdate into
    ''' UPDATE\&lt;module&gt;. It then runs ExecutarAtualizacao unless that module's file name was
    ''' already handled in this pass. The status column of the module's lvSistemas row is set, and
    ''' the row's description is logged in lvsAtualizados.
    ''' </summary>
    Public Sub AutoUpdateModulos()
        Dim downloadResult As String = ""
        Try
            With lvsAtualizados
                .Items.Clear()
                ' The description column is added only once, so later runs reuse the existing
                ' column.
                If .Columns.Count <= 1 Then
                    .Columns.Add("", "Descrição", 3500)
                End If
            End With
            ' Leftover downloads are removed first so a later update batch cannot copy stale
            ' files. If the folder cannot be deleted, the whole run stops.
            If Directory.Exists(My.Application.Info.DirectoryPath & "\UPDATE") Then
                Try
                    Directory.Delete(My.Application.Info.DirectoryPath & "\UPDATE", True)
                Catch ex As Exception
                    MsgBox("Erro ao excluir a pasta `UPDATE`!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try
            End If

            ' assemblies holds only modules that were not running when the list was loaded, so
            ' running modules are skipped here.
            For Each [assembly] As AssemblyInfo In assemblies

                '* PASSO 1: BAIXA OS ARQUIVOS DE ATUALIZAÇÃO

                '* Carrega o arquivo "update.dat", com a lista dos arquivos que serão baixados


                downloadResult = DownloadFile(caminhoAutoUpdate & TrataNomeAssembly([assembly].assembly) & "/update.dat", My.Application.Info.DirectoryPath & "\UPDATE\" & TrataNomeAssembly([assembly].assembly) & "\update.dat", Nothing, Nothing, Nothing, False, "", "", "")

                '* Inicia o processo caso não haja erro no download
                If downloadResult = "" Then

                    ' Reached only when update.dat downloaded without an error. The module's exe
                    ' name is compared with each one already logged, so a module that appears
                    ' twice is updated once.
                    Dim encontrado As Boolean = False
                    If lvsAtualizados.Items.Count > 0 Then
                        For Each item As ListViewItem In lvsAtualizados.Items
                            Dim sistema1 As String = item.SubItems(0).Text
                            ' Split on 100 spaces plus "-": a text of "Estoque", then the padding,
                            ' then "-estoque.exe" gives "estoque.exe" in part1(1).
                            Dim part1 As Object = Split(sistema1, New String(" "c, 100) & "-")
                            sistema1 = part1(1)

                            ' assembly.index is the row of this module in lvSistemas, set when the
                            ' list was loaded.
                            Dim sistema2 As String = lvSistemas.Items([assembly].index).SubItems(1).Text
                            Dim part2 As Object = Split(sistema2, New String(" "c, 100) & "-")
                            sistema2 = part2(1)

                            If sistema2 = sistema1 Then
                                encontrado = True
                                Exit For
                            End If
                        Next
                    End If

                    ' resultado receives text only when ExecutarAtualizacao hits a 404 on a listed
                    ' file. Otherwise the row shows "Atualizado".
                    Dim resultado As String = ""
                    If encontrado = False Then
                        ExecutarAtualizacao(TrataNomeAssembly([assembly].assembly), [assembly].path, [assembly].index, resultado)
                    End If

                    If resultado <> "" Then
                        lvSistemas.Items([assembly].index).SubItems(2).Text = resultado
                    Else
                        lvSistemas.Items([assembly].index).SubItems(2).Text = "Atualizado"
                    End If
                    Me.lvsAtualizados.Items.Add(lvSistemas.Items([assembly].index).SubItems(1).Text)

                Else

                    ' Only a 404 on update.dat is shown and logged. Any other download error
                    ' leaves the row status and lvsAtualizados unchanged.
                    If downloadResult.Contains("404") Then
                        lvSistemas.Items([assembly].index).SubItems(2).Text = "Erro 404: update.dat"
                        Me.lvsAtualizados.Items.Add(lvSistemas.Items([assembly].index).SubItems(1).Text)
                    End If

                End If

            Next

        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & (" - Rotina: AutoUpdateModulos"), "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
