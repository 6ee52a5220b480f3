Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "CARREGA SISTEMAS"
    ''' <summary>
    ''' Fills lvSistemasAdmin with the systems whose sessao is 2 and rebuilds
    ''' assemblies_Administrativo from the same recordset rows, so a list row and its AssemblyInfo
    ''' share one row position. Any failure in the query, icon decoding or list update is caught and
    ''' reported in a message box, and the list keeps whatever rows were added before the failure.
    ''' </summary>
    Private Sub sCarregaAdministrativo()
        Try
            Dim binary As Byte() = Nothing
            Dim SQL As String = ""
            Dim rs As New ADODB.Recordset
            ' A new 50x50, 32-bit image list is built on every call. Icons are stored under the
            ' system name so each ListViewItem can find its icon through the image key passed when
            ' it is created.
            Dim imlIcones50 As New ImageList With {
                .ImageSize = New Size(50, 50),
                .ColorDepth = ColorDepth.Depth32Bit
            }

            ' Both collections are emptied before rows are added so that AssemblyInfo.index, taken
            ' from the recordset position, matches the index of the ListView item created from the
            ' same row. Appending to old contents would shift every index.
            assemblies_Administrativo.Clear()
            lvSistemasAdmin.Items.Clear()

            ' The four columns back the four subitems built below: name, description, status and
            ' executable path. Only the first two get header text here.
            lvSistemasAdmin.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader()})
            lvSistemasAdmin.Columns(0).Text = "Nome"
            lvSistemasAdmin.Columns(1).Text = "Descrição"

            ' The admin login lists every system in sessao 2. Any other user only gets systems
            ' linked to their id in usuarios_empresas.
            If usuario.login = "admin" Then
                SQL = "SELECT * "
                SQL &= "FROM sistemas "
                SQL &= "WHERE sessao = 2 "
                SQL &= "ORDER BY  sistemas.sessao, sistemas.nome "
            Else
                SQL = "SELECT sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "FROM sistemas, usuarios_empresas "
                SQL &= "WHERE sistemas.id = usuarios_empresas.id_sistema "
                SQL &= "AND usuarios_empresas.id_usuario = " & usuario.id & " AND sessao = 2 "
                ' GROUP BY over every selected column collapses the repeated rows the join yields
                ' when several usuarios_empresas rows link the user to the same system, so each
                ' system appears once.
                SQL &= "GROUP BY sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "ORDER BY sistemas.nome "
            End If

            ' rs is read and closed only when Consultar returns True. Otherwise the list stays
            ' empty and the routine goes on to apply the theme.
            If Consultar(SQL, rs) Then
                If rs.RecordCount > 0 Then
                    ' Going to the last record and back leaves the cursor on the first row before
                    ' the loop starts.
                    rs.MoveLast()
                    rs.MoveFirst()

                    lvSistemasAdmin.LargeImageList = imlIcones50

                    Do Until rs.EOF
                        ' The process name is the executable file name without folder or
                        ' extension. For example, a caminho_exe ending in \Modulo.exe gives
                        ' Modulo.
                        Dim strSistema As String = Path.GetFileNameWithoutExtension(rs("caminho_exe").Value.ToString)
                        ' Counts the processes on the machine running under that name. This one
                        ' number decides both whether the system is queued for update and which
                        ' status text the row starts with.
                        Dim count As Integer = Process.GetProcessesByName(strSistema).Count()

                        ' Only systems with no running instance are queued. ADO's AbsolutePosition
                        ' starts at 1 while ListView indexes start at 0, so the third row becomes
                        ' index 2 and later addresses Items(2).
                        If count = 0 Then
                            assemblies_Administrativo.Add(New AssemblyInfo With {.assembly = strSistema, .path = Path.GetDirectoryName(rs("caminho_exe").Value.ToString),
                                .index = rs.AbsolutePosition() - 1})
                        End If

                        ' Rows whose icone is NULL add no image. Their item still names the system
                        ' as its image key, finds no match, and shows no icon.
                        If Not IsDBNull(rs("icone").Value) Then
                            binary = rs("icone").Value
                            Dim ms As New MemoryStream(binary)
                            ' The image key is nome, the same string given as imageKey to the
                            ' ListViewItem below. Changing either one alone breaks the link
                            ' between row and icon.
                            imlIcones50.Images.Add(rs("nome").Value, Drawing.Image.FromStream(ms))
                        End If

                        ' Subitem order is relied on elsewhere. SubItems(1) is read as the symbol
                        ' by the double-click handlers, SubItems(2) is the status that update
                        ' routines overwrite, and SubItems(3) is the path that gets launched. A
                        ' running system starts as "Verificando atualizações..." and an idle one
                        ' as "Pronto".
                        lvSistemasAdmin.Items.AddRange(New System.Windows.Forms.ListViewItem() {
                           New System.Windows.Forms.ListViewItem(New String() {
                               rs("nome").Value.ToString,
                               rs("descricao").Value.ToString,
                               IIf(count > 0, "Verificando atualizações...", "Pronto"),
                               rs("caminho_exe").Value.ToString
                               }, rs("nome").Value.ToString)
                        })

                        ' The row just added is always the last item, so its description is greyed
                        ' here.
                        lvSistemasAdmin.Items(lvSistemasAdmin.Items.Count - 1).SubItems(1).ForeColor = System.Drawing.Color.Gray

                        rs.MoveNext()
                    Loop
                End If
                rs.Close()
            End If
            rs = Nothing
            ' Applies the Explorer visual style to the list through its window handle once the
            ' list is filled.
            SetWindowTheme(lvSistemasAdmin.Handle, "explorer", Nothing)
        Catch ex As Exception
            ' Inside the Catch, Err.Description holds the caught exception's message. The routine
            ' name in the text tells which loader failed.
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: sCarregaAdministrativo", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the administrative loader, for sessao 4, filling lvSistemasAtendimento and
    ''' assemblies_Atendimento.
    ''' </summary>
    Private Sub sCarregaAtendimento()
        Try
            Dim binary As Byte() = Nothing
            Dim SQL As String = ""
            Dim rs As New ADODB.Recordset
            Dim imlIcones50 As New ImageList With {
                .ImageSize = New Size(50, 50),
                .ColorDepth = ColorDepth.Depth32Bit
            }

            ' Clearing here keeps the stored indexes aligned with this list's rows, because update
            ' code writes status text through those indexes.
            assemblies_Atendimento.Clear()
            lvSistemasAtendimento.Items.Clear()

            lvSistemasAtendimento.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader()})
            lvSistemasAtendimento.Columns(0).Text = "Nome"
            lvSistemasAtendimento.Columns(1).Text = "Descrição"

            ' The admin branch selects every column of sistemas. The other branch selects only
            ' nome, descricao, caminho_exe, prefixo_tabelas and icone, which covers every field
            ' this loop reads.
            If usuario.login = "admin" Then
                SQL = "SELECT * "
                SQL &= "FROM sistemas "
                SQL &= "WHERE sessao = 4 "
                SQL &= "ORDER BY  sistemas.sessao, sistemas.nome "
            Else
                SQL = "SELECT sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "FROM sistemas, usuarios_empresas "
                SQL &= "WHERE sistemas.id = usuarios_empresas.id_sistema "
                ' usuario.id is written straight into the SQL text, so the condition only works
                ' when it renders as a plain number.
                SQL &= "AND usuarios_empresas.id_usuario = " & usuario.id & " AND sessao = 4 "
                SQL &= "GROUP BY sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "ORDER BY sistemas.nome "
            End If

            If Consultar(SQL, rs) Then
                If rs.RecordCount > 0 Then
                    rs.MoveLast()
                    rs.MoveFirst()

                    lvSistemasAtendimento.LargeImageList = imlIcones50

                    Do Until rs.EOF
                        Dim strSistema As String = Path.GetFileNameWithoutExtension(rs("caminho_exe").Value.ToString)
                        ' A system already running at load time gets the "Verificando
                        ' atualizações..." status and stays out of assemblies_Atendimento.
                        Dim count As Integer = Process.GetProcessesByName(strSistema).Count()

                        If count = 0 Then
                            ' Any code that later updates this list by index depends on rows being
                            ' added in the same order as the recordset, one item per record.
                            assemblies_Atendimento.Add(New AssemblyInfo With {.assembly = strSistema, .path = Path.GetDirectoryName(rs("caminho_exe").Value.ToString),
                                .index = rs.AbsolutePosition() - 1})
                        End If

                        If Not IsDBNull(rs("icone").Value) Then
                            binary = rs("icone").Value
                            Dim ms As New MemoryStream(binary)
                            ' The icone bytes must hold an image format that Image.FromStream can
                            ' decode. Otherwise the exception ends the whole load in the Catch
                            ' below.
                            imlIcones50.Images.Add(rs("nome").Value, Drawing.Image.FromStream(ms))
                        End If

                        lvSistemasAtendimento.Items.AddRange(New System.Windows.Forms.ListViewItem() {
                           New System.Windows.Forms.ListViewItem(New String() {
                               rs("nome").Value.ToString,
                               rs("descricao").Value.ToString,
                               IIf(count > 0, "Verificando atualizações...", "Pronto"),
                               rs("caminho_exe").Value.ToString
                               }, rs("nome").Value.ToString)
                        })

                        lvSistemasAtendimento.Items(lvSistemasAtendimento.Items.Count - 1).SubItems(1).ForeColor = System.Drawing.Color.Gray

                        rs.MoveNext()
                    Loop
                End If
                rs.Close()
            End If
            rs = Nothing
            ' The theme is applied even when the query returned no rows.
            SetWindowTheme(lvSistemasAtendimento.Handle, "explorer", Nothing)
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: sCarregaAtendimento", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Commercial loader: the same flow for sessao 3, feeding lvSistemasCom and
    ''' assemblies_Comercial. lvSistemasCom_DoubleClick reads the subitems built here.
    ''' </summary>
    Private Sub sCarregaComercial()
        Try
            Dim binary As Byte() = Nothing
            Dim SQL As String = ""
            Dim rs As New ADODB.Recordset
            Dim imlIcones50 As New ImageList With {
                .ImageSize = New Size(50, 50),
                .ColorDepth = ColorDepth.Depth32Bit
            }

            ' The update list and the ListView are reset together so their positions correspond.
            assemblies_Comercial.Clear()
            lvSistemasCom.Items.Clear()

            lvSistemasCom.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader()})
            lvSistemasCom.Columns(0).Text = "Nome"
            lvSistemasCom.Columns(1).Text = "Descrição"

            If usuario.login = "admin" Then
                SQL = "SELECT * "
                SQL &= "FROM sistemas "
                SQL &= "WHERE sessao = 3 "
                SQL &= "ORDER BY  sistemas.sessao, sistemas.nome "
            Else
                SQL = "SELECT sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "FROM sistemas, usuarios_empresas "
                SQL &= "WHERE sistemas.id = usuarios_empresas.id_sistema "
                SQL &= "AND usuarios_empresas.id_usuario = " & usuario.id & " AND sessao = 3 "
                SQL &= "GROUP BY sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "ORDER BY sistemas.nome "
            End If

            ' The recordset must expose nome, descricao, caminho_exe and icone. A missing field
            ' raises inside the loop and stops the load.
            If Consultar(SQL, rs) Then
                If rs.RecordCount > 0 Then
                    rs.MoveLast()
                    rs.MoveFirst()

                    lvSistemasCom.LargeImageList = imlIcones50

                    Do Until rs.EOF
                        Dim strSistema As String = Path.GetFileNameWithoutExtension(rs("caminho_exe").Value.ToString)
                        ' GetProcessesByName matches the bare name, so a different program with
                        ' the same executable name also counts as running.
                        Dim count As Integer = Process.GetProcessesByName(strSistema).Count()

                        If count = 0 Then
                            assemblies_Comercial.Add(New AssemblyInfo With {.assembly = strSistema, .path = Path.GetDirectoryName(rs("caminho_exe").Value.ToString),
                                .index = rs.AbsolutePosition() - 1})
                        End If

                        If Not IsDBNull(rs("icone").Value) Then
                            binary = rs("icone").Value
                            Dim ms As New MemoryStream(binary)
                            imlIcones50.Images.Add(rs("nome").Value, Drawing.Image.FromStream(ms))
                        End If

                        lvSistemasCom.Items.AddRange(New System.Windows.Forms.ListViewItem() {
                           New System.Windows.Forms.ListViewItem(New String() {
                               rs("nome").Value.ToString,
                               rs("descricao").Value.ToString,
                               IIf(count > 0, "Verificando atualizações...", "Pronto"),
                               rs("caminho_exe").Value.ToString
                               }, rs("nome").Value.ToString)
                        })

                        ' Only the description subitem is greyed. The status and path subitems
                        ' keep the default color.
                        lvSistemasCom.Items(lvSistemasCom.Items.Count - 1).SubItems(1).ForeColor = System.Drawing.Color.Gray

                        rs.MoveNext()
                    Loop
                End If
                rs.Close()
            End If
            rs = Nothing
            SetWindowTheme(lvSistemasCom.Handle, "explorer", Nothing)
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: sCarregaComercial", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads sessao 5 into lvSistemasDepto and rebuilds assemblies_DeptoTecnico, following the same
    ''' steps as the other loaders.
    ''' </summary>
    Private Sub sCarregaDepto()
        Try
            Dim binary As Byte() = Nothing
            Dim SQL As String = ""
            Dim rs As New ADODB.Recordset
            Dim imlIcones50 As New ImageList With {
                .ImageSize = New Size(50, 50),
                .ColorDepth = ColorDepth.Depth32Bit
            }

            assemblies_DeptoTecnico.Clear()
            lvSistemasDepto.Items.Clear()

            lvSistemasDepto.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader()})
            lvSistemasDepto.Columns(0).Text = "Nome"
            lvSistemasDepto.Columns(1).Text = "Descrição"

            ' The admin query orders by sessao and then nome. With a single sessao that amounts to
            ' ordering by name, as in the non-admin query.
            If usuario.login = "admin" Then
                SQL = "SELECT * "
                SQL &= "FROM sistemas "
                SQL &= "WHERE sessao = 5 "
                SQL &= "ORDER BY  sistemas.sessao, sistemas.nome "
            Else
                SQL = "SELECT sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "FROM sistemas, usuarios_empresas "
                SQL &= "WHERE sistemas.id = usuarios_empresas.id_sistema "
                SQL &= "AND usuarios_empresas.id_usuario = " & usuario.id & " AND sessao = 5 "
                SQL &= "GROUP BY sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "ORDER BY sistemas.nome "
            End If

            If Consultar(SQL, rs) Then
                If rs.RecordCount > 0 Then
                    rs.MoveLast()
                    rs.MoveFirst()

                    lvSistemasDepto.LargeImageList = imlIcones50

                    Do Until rs.EOF
                        Dim strSistema As String = Path.GetFileNameWithoutExtension(rs("caminho_exe").Value.ToString)
                        Dim count As Integer = Process.GetProcessesByName(strSistema).Count()

                        If count = 0 Then
                            ' The index stored here must point at the item added a few lines below
                            ' for the same record.
                            assemblies_DeptoTecnico.Add(New AssemblyInfo With {.assembly = strSistema, .path = Path.GetDirectoryName(rs("caminho_exe").Value.ToString),
                                .index = rs.AbsolutePosition() - 1})
                        End If

                        If Not IsDBNull(rs("icone").Value) Then
                            binary = rs("icone").Value
                            Dim ms As New MemoryStream(binary)
                            imlIcones50.Images.Add(rs("nome").Value, Drawing.Image.FromStream(ms))
                        End If

                        lvSistemasDepto.Items.AddRange(New System.Windows.Forms.ListViewItem() {
                           New System.Windows.Forms.ListViewItem(New String() {
                               rs("nome").Value.ToString,
                               rs("descricao").Value.ToString,
                               IIf(count > 0, "Verificando atualizações...", "Pronto"),
                               rs("caminho_exe").Value.ToString
                               }, rs("nome").Value.ToString)
                        })

                        lvSistemasDepto.Items(lvSistemasDepto.Items.Count - 1).SubItems(1).ForeColor = System.Drawing.Color.Gray

                        rs.MoveNext()
                    Loop
                End If
                rs.Close()
            End If
            rs = Nothing
            ' Applies the Explorer style to lvSistemasDepto after filling.
            SetWindowTheme(lvSistemasDepto.Handle, "explorer", Nothing)
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: sCarregaDepto", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads sessao 6 into lvSistemasContabil. assemblies_Contabil, rebuilt here, is the list
    ''' AutoUpdateModulos_Contabil walks, and each entry's index is the lvSistemasContabil row that
    ''' ExecutarAtualizacao_Contabil writes progress into.
    ''' </summary>
    Private Sub sCarregaContabil()
        Try
            Dim binary As Byte() = Nothing
            Dim SQL As String = ""
            Dim rs As New ADODB.Recordset
            Dim imlIcones50 As New ImageList With {
                .ImageSize = New Size(50, 50),
                .ColorDepth = ColorDepth.Depth32Bit
            }

            assemblies_Contabil.Clear()
            lvSistemasContabil.Items.Clear()

            lvSistemasContabil.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader(),
               New System.Windows.Forms.ColumnHeader()})
            lvSistemasContabil.Columns(0).Text = "Nome"
            lvSistemasContabil.Columns(1).Text = "Descrição"

            If usuario.login = "admin" Then
                SQL = "SELECT * "
                SQL &= "FROM sistemas "
                SQL &= "WHERE sessao = 6 "
                SQL &= "ORDER BY  sistemas.sessao, sistemas.nome "
            Else
                SQL = "SELECT sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "FROM sistemas, usuarios_empresas "
                SQL &= "WHERE sistemas.id = usuarios_empresas.id_sistema "
                SQL &= "AND usuarios_empresas.id_usuario = " & usuario.id & " AND sessao = 6 "
                SQL &= "GROUP BY sistemas.nome, sistemas.descricao, sistemas.caminho_exe, sistemas.prefixo_tabelas, sistemas.icone "
                SQL &= "ORDER BY sistemas.nome "
            End If

            If Consultar(SQL, rs) Then
                If rs.RecordCount > 0 Then
                    rs.MoveLast()
                    rs.MoveFirst()

                    lvSistemasContabil.LargeImageList = imlIcones50

                    Do Until rs.EOF
                        Dim strSistema As String = Path.GetFileNameWithoutExtension(rs("caminho_exe").Value.ToString)
                        Dim count As Integer = Process.GetProcessesByName(strSistema).Count()

                        If count = 0 Then
                            ' path is the executable's folder. ExecutarAtualizacao_Contabil
                            ' compares and copies update files relative to it.
                            assemblies_Contabil.Add(New AssemblyInfo With {.assembly = strSistema, .path = Path.GetDirectoryName(rs("caminho_exe").Value.ToString),
                                .index = rs.AbsolutePosition() - 1})
                        End If

                        If Not IsDBNull(rs("icone").Value) Then
                            binary = rs("icone").Value
                            Dim ms As New MemoryStream(binary)
                            imlIcones50.Images.Add(rs("nome").Value, Drawing.Image.FromStream(ms))
                        End If

                        ' The status text set here is later replaced by "Atualizando módulo (n%)",
                        ' "Atualizado" or an error 404 message during automatic updates.
                        lvSistemasContabil.Items.AddRange(New System.Windows.Forms.ListViewItem() {
                           New System.Windows.Forms.ListViewItem(New String() {
                               rs("nome").Value.ToString,
                               rs("descricao").Value.ToString,
                               IIf(count > 0, "Verificando atualizações...", "Pronto"),
                               rs("caminho_exe").Value.ToString
                               }, rs("nome").Value.ToString)
                        })

                        lvSistemasContabil.Items(lvSistemasContabil.Items.Count - 1).SubItems(1).ForeColor = System.Drawing.Color.Gray

                        rs.MoveNext()
                    Loop
                End If
                rs.Close()
            End If
            rs = Nothing
            SetWindowTheme(lvSistemasContabil.Handle, "explorer", Nothing)
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: sCarregaContabil", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "DOUBLE CLICK"
    ''' <summary>
    ''' Launches the selected administrative system unless its status shows an update or a run in
    ''' progress. Nothing happens unless exactly one item is selected.
    ''' </summary>
    Private Sub lvSistemasAdmin_DoubleClick(sender As Object, e As EventArgs) Handles lvSistemasAdmin.DoubleClick
        Try
            If lvSistemasAdmin.SelectedItems.Count = 1 Then
                ' SubItems(1) is the description column filled by the loader, and it is used as
                ' the module symbol.
                Dim simbolo As String = lvSistemasAdmin.SelectedItems(0).SubItems(1).Text

                ' A status containing "Atualizando" blocks the launch until the update routine
                ' changes the text.
                If lvSistemasAdmin.SelectedItems(0).SubItems(2).Text.Contains("Atualizando") Then
                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo está sendo atualizado!" & vbNewLine & vbNewLine &
                                                      "Aguarde o fim do processo de atualização.", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ElseIf lvSistemasAdmin.SelectedItems(0).SubItems(2).Text.Contains("Executando") And simbolo <> "Almox" And
                    simbolo <> "Compras" And simbolo <> "Projetos" Then
                    ' Reached only when the status contains "Executando" and the symbol is not
                    ' exactly Almox, Compras or Projetos. Those three may be opened again while
                    ' already running.
                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo já está em execução!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Else '' EXECUTAR O ARQUIVO SELECIONADO
                    ' The path is checked before launching, and a missing file is reported instead
                    ' of raising from Shell.
                    If File.Exists(lvSistemasAdmin.SelectedItems(0).SubItems(3).Text) Then
                        ' This test uses Contains while the running check uses equality. For
                        ' example, an idle "Almoxarifado" is launched with /m:Almoxarifado, but a
                        ' running "Almoxarifado" is blocked because it is not exactly "Almox".
                        If simbolo.Contains("Almox") Or simbolo.Contains("Compras") Or simbolo.Contains("Projetos") Then
                            ' The login and password go as /u: and /s: arguments, and /m: passes
                            ' the symbol. Wait is False, so Shell returns as soon as the process
                            ' starts.
                            Shell(lvSistemasAdmin.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha & " /m:" & simbolo, AppWinStyle.MinimizedFocus, False)
                        Else
                            Shell(lvSistemasAdmin.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha, AppWinStyle.MinimizedFocus, False)
                        End If
                    Else
                        ' Chr(34) puts the missing path in double quotes in the message.
                        MsgBox("O caminho " & Chr(34) & lvSistemasAdmin.SelectedItems(0).SubItems(3).Text & Chr(34) & _
                               " não existe!", vbCritical)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: lvSistemasAdmin_DoubleClick", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The same launch rules as the administrative handler, applied to lvSistemasCom rows.
    ''' </summary>
    Private Sub lvSistemasCom_DoubleClick(sender As Object, e As EventArgs) Handles lvSistemasCom.DoubleClick
        Try
            If lvSistemasCom.SelectedItems.Count = 1 Then
                Dim simbolo As String = lvSistemasCom.SelectedItems(0).SubItems(1).Text

                If lvSistemasCom.SelectedItems(0).SubItems(2).Text.Contains("Atualizando") Then
                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo está sendo atualizado!" & vbNewLine & vbNewLine &
                                                      "Aguarde o fim do processo de atualização.", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ElseIf lvSistemasCom.SelectedItems(0).SubItems(2).Text.Contains("Executando") And simbolo <> "Almox" And simbolo <> "Compras" And
                    simbolo <> "Projetos" Then
                    ShowCenteredMessageBox.ShowMsgBox(Me, "Este módulo já está em execução!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Else '' EXECUTAR O ARQUIVO SELECIONADO
                    ' SubItems(3) holds caminho_exe exactly as stored in the database row.
                    If File.Exists(lvSistemasCom.SelectedItems(0).SubItems(3).Text) Then
                        If simbolo.Contains("Almox") Or simbolo.Contains("Compras") Or simbolo.Contains("Projetos") Then
                            ' Any space in the path is not quoted, so the command line depends on
                            ' the stored path having none.
                            Shell(lvSistemasCom.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha & " /m:" & simbolo, AppWinStyle.MinimizedFocus, False)
                        Else
                            Shell(lvSistemasCom.SelectedItems(0).SubItems(3).Text & " /u:" & usuario.login & " /s:" & usuario.senha, AppWinStyle.MinimizedFocus, False)
                        End If
                    Else
                        MsgBox("O caminho " & Chr(34) & lvSistemasCom.SelectedItems(0).SubItems(3).Text & Chr(34) & _
                               " não existe!", vbCritical)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: lvSistemasCom_DoubleClick", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
End Class
