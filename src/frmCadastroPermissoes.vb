''' <summary>
''' Edits access profiles: a profile row in permissao_menu (id and description) and, for each system
''' chosen in the combo, a tree of checked menu entries kept in permissao_menu_det. Load connects to
''' the database and fills the systems combo. Entering an id with Enter or using the search fills
''' both id boxes and enables the permissions group; picking a system then loads the tree through
''' GetTreeFromDatabase. Saving permissions deletes that profile/system's detail rows and reinserts
''' one row per node in depth-first order, with erroGravacao collecting any failure.
''' txtIdPerfilPrincipal holds the confirmed id and decides insert versus update, and the two
''' trigger flags keep check propagation in the tree from re-entering itself.
''' </summary>
Public Class frmCadastroPermissoes

    'VARIAVEIS DE QUANTIDADE DE CHILDNODES
    Dim contTag As Integer = 1
    Private id_perfil As Integer = 0
    ''' <summary>
    ''' Set during a permissions save: it starts as the negation of the DELETE's result and
    ''' afterwards is only ever set to True by a failing node insert, so one failure anywhere marks
    ''' the whole save as failed.
    ''' </summary>
    Private erroGravacao As Boolean = False

    ''' <summary>
    ''' On a match both id boxes get the id padded to five digits (42 becomes 00042) and the
    ''' permissions group is enabled; on no row or a failed query the boxes are cleared and the
    ''' group disabled, so txtIdPerfilPrincipal is empty whenever no profile is loaded.
    ''' </summary>
    Public Sub LocalizarPerfil(ByVal pIdPerfil As Integer)
        Dim Sql As String = ""
        Dim rsLocal As ADODB.Recordset = New ADODB.Recordset

        ' Resetting the system and tree first means a previous profile's permissions are never
        ' shown for the new one; a system must be picked again to reload them.
        cbSistemas.SelectedIndex = -1
        tvPermissoes.Nodes.Clear()

        Sql = "SELECT `descricao` "
        Sql &= "FROM `" & mySqlDataBase & "`.`permissao_menu` "
        Sql &= "WHERE `id_permissao` = " & pIdPerfil & " "
        If Consultar(Sql, rsLocal) = True Then
            If rsLocal.RecordCount > 0 Then
                txtIdPerfil.Text = Format(pIdPerfil, "00000")
                txtIdPerfilPrincipal.Text = txtIdPerfil.Text
                txtDescricaoPerfil.Text = rsLocal.Fields("descricao").Value.ToString
                gbPermissoes.Enabled = True
            Else
                '------------------------------------------------------------------
                txtIdPerfil.Clear()
                txtIdPerfilPrincipal.Clear()
                txtDescricaoPerfil.Clear()
                gbPermissoes.Enabled = False
                '------------------------------------------------------------------
            End If
        Else
            '------------------------------------------------------------------
            txtIdPerfil.Clear()
            txtIdPerfilPrincipal.Clear()
            txtDescricaoPerfil.Clear()
            gbPermissoes.Enabled = False
            '------------------------------------------------------------------
        End If
        rsLocal = Nothing
        ' Focus returns to the id box with its text selected so the next id typed replaces it.
        txtIdPerfil.Select()
        txtIdPerfil.SelectAll()
    End Sub

    ''' <summary>
    ''' Each item is "id - name" with the id padded to two digits (id 3 gives "03 - ..."); the rest
    ''' of the form reads the id back with Strings.Left(item, 2), which relies on this prefix.
    ''' </summary>
    Public Sub CarregaComboSistemas()
        Dim Sql As String = ""
        Dim rsLocal As ADODB.Recordset = New ADODB.Recordset
        cbSistemas.Items.Clear()

        Sql = "SELECT `id`, `nome` "
        Sql &= "FROM `" & mySqlDataBase & "`.`sistemas` "
        Sql &= "ORDER BY `nome` "
        If Consultar(Sql, rsLocal) = True Then
            Do While rsLocal.EOF = False
                '-----------------------------------------------
                cbSistemas.Items.Add(Format(rsLocal.Fields("id").Value, "00") & " - " & rsLocal.Fields("nome").Value.ToString)
                '-----------------------------------------------
                rsLocal.MoveNext()
            Loop
        Else
            ShowCenteredMessageBox.ShowMsgBox(Me, "Ocorreu um erro ao listar os sistemas!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        rsLocal = Nothing
    End Sub

    ''' <summary>
    ''' An empty txtIdPerfilPrincipal means a new profile: MySQL's INSERT ... SET form is used with
    ''' only the description, and the new id from GetLastInsertID then fills both boxes; otherwise
    ''' an UPDATE is limited to that id.
    ''' </summary>
    Public Sub SalvarPerfil()
        Dim Sql As String = ""

        If txtIdPerfilPrincipal.Text = "" Then
            Sql = "INSERT INTO `" & mySqlDataBase & "`.`permissao_menu` SET "
        Else
            Sql = "UPDATE `" & mySqlDataBase & "`.`permissao_menu` SET "
        End If
        Sql &= "`descricao` = '" & SetStringMySql(txtDescricaoPerfil.Text) & "' "
        If txtIdPerfilPrincipal.Text <> "" Then
            Sql &= "WHERE `id_permissao` = " & txtIdPerfilPrincipal.Text & " "
        End If
        If Executar(Sql) = True Then
            If txtIdPerfilPrincipal.Text = "" Then
                txtIdPerfil.Text = GetLastInsertID("`" & mySqlDataBase & "`.`permissao_menu`")
                txtIdPerfilPrincipal.Text = txtIdPerfil.Text
            End If
            ' Enabling the group here lets permissions be edited straight after a profile is
            ' created.
            gbPermissoes.Enabled = True
        Else
            ShowCenteredMessageBox.ShowMsgBox(Me, "Erro ao gravar o perfil!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub AddNode(ByRef pTreeView As TreeView, ByVal pKey As String, ByVal pName As String, ByVal pText As String, ByVal pParentKey As String)
        Dim tn As New TreeNode
        tn.Name = pName
        tn.Text = pText
        tn.Tag = pKey
        If pParentKey = -1 Then
            tvPermissoes.Nodes.Add(pKey, pText)
        End If
    End Sub

    ''' <summary>
    ''' Sets Enabled on every item, at any depth, whose Name matches; the top level is checked here
    ''' and each drop-down is searched by SetChildNodes, so several matches all get the same value.
    ''' </summary>
    Public Sub SetMenuEnabled(ByRef pMenu As ToolStrip, _
    ByVal pMenuOptionName As String, _
    ByVal pEnabled As Boolean)
        Dim mnuTop As ToolStripMenuItem
        For Each mnuTop In pMenu.Items
            If mnuTop.Name = pMenuOptionName Then
                mnuTop.Enabled = pEnabled
            End If
            SetChildNodes(mnuTop, pMenuOptionName, pEnabled)
        Next
    End Sub

    Private Sub SetChildNodes(ByVal pDropDownItem As ToolStripDropDownItem, _
    ByVal pMenuOptionName As String, _
    ByVal pEnabled As Boolean)
        ' Declared as Object, so Name, Enabled and the recursive call are resolved at run time;
        ' separators are skipped before any of them is touched.
        Dim mnuChild As Object
        For Each mnuChild In pDropDownItem.DropDownItems
            If TypeOf mnuChild Is ToolStripSeparator Then
                ' skip it 
            Else
                If mnuChild.Name = pMenuOptionName Then
                    mnuChild.Enabled = pEnabled
                End If
                SetChildNodes(mnuChild, pMenuOptionName, pEnabled)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clearing both id boxes makes the next save an INSERT; the combo is emptied and refilled so
    ''' no system stays selected.
    ''' </summary>
    Private Sub LimpaForm()
        txtIdPerfil.Clear()
        txtIdPerfilPrincipal.Clear()
        txtDescricaoPerfil.Clear()
        gbPermissoes.Enabled = False
        cbSistemas.Items.Clear()
        tvPermissoes.Nodes.Clear()
        CarregaComboSistemas()
        txtIdPerfil.Select()
    End Sub

    Private Sub btNovo_Click(sender As Object, e As EventArgs) Handles btNovo.Click
        LimpaForm()
        ' A new profile has no id yet, so focus goes to the description.
        txtDescricaoPerfil.Select()
    End Sub


    Private Sub frmPermissoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            CarregaComboSistemas()
            ' Only administrators can save permissions; a failed connection closes the form
            ' instead.
            btSalvarPermissoes.Enabled = (usuario.tipoAcesso = TipoAcesso.Administrador)
        Else
            '------------------------------------------------------------------------
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de " & _
                            "Dados, tente mais tarde !", "Aviso de Erro", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            '------------------------------------------------------------------------
            Me.Close()
        End If

    End Sub

    Private Sub btSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        ' The description is the only field a profile row stores, so it is required.
        If txtDescricaoPerfil.Text = "" Then
            ShowCenteredMessageBox.ShowMsgBox(Me, "Por favor, digite a descrição do perfil!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtIdPerfil.Select()
            Exit Sub
        End If
        SalvarPerfil()
    End Sub

    ''' <summary>
    ''' Pre-order walk: each node is saved before its children, so rows are inserted in the tree's
    ''' order, which the DELETE-and-reinsert in btSalvarPermissoes depends on.
    ''' </summary>
    Private Sub SaveTree(ByVal nodes As TreeNodeCollection)
        Dim oNode As TreeNode
        For Each oNode In nodes
            SaveNode(oNode)
            SaveTree(oNode.Nodes)
        Next
    End Sub

    Private Sub SaveNode(ByVal Node As TreeNode)
        ' Tag holds the node's numeric id and is converted implicitly to Integer.
        Dim my_serial As Integer = Node.Tag
        Dim my_name As String = Node.Name
        Dim my_text As String = Node.Text
        Dim my_parent As Integer = -1
        Dim my_checked As Boolean = Node.Checked
        Dim Sql As String = ""

        ' A root node has no Parent, so reading its Tag throws and my_parent stays -1; for example
        ' a top-level node gets parent_id -1 while its child gets that node's Tag.
        Try
            my_parent = Node.Parent.Tag
        Catch ex As Exception
        End Try

        Sql = "INSERT INTO `" & mySqlDataBase & "`.`permissao_menu_det` SET "
        Sql &= "`id_sistema` = " & Strings.Left(cbSistemas.SelectedItem, 2) & ", "
        Sql &= "`id_detalhe` = " & my_serial & ", "
        Sql &= "`id_permissao` = " & txtIdPerfilPrincipal.Text & ", "
        Sql &= "`name` = '" & SetStringMySql(my_name) & "', "
        Sql &= "`text` = '" & SetStringMySql(my_text) & "', "
        Sql &= "`parent_id` = " & my_parent & ", "
        ' A Boolean concatenated into the text gives True or False, which MySQL reads as 1 or 0.
        Sql &= "`habilitado` = " & my_checked & " "
        ' A failing insert only sets the flag; the walk goes on with the remaining nodes.
        If Not Executar(Sql) Then erroGravacao = True

    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        ' The owner, when there is one, is brought forward before this form closes.
        If Not (Me.Owner Is Nothing) Then
            Me.Owner.BringToFront()
        End If
        Me.Close()
    End Sub

    Private Sub chkSelecionarTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelecionarTodos.CheckedChanged
        If chkSelecionarTodos.Checked Then
            SelectAllTreeViewNodes(tvPermissoes.Nodes, True)
        Else
            SelectAllTreeViewNodes(tvPermissoes.Nodes, False)
        End If
    End Sub

    ''' <summary>
    ''' Each Checked assignment raises AfterCheck, so the propagation in tv_AfterCheck also runs for
    ''' these nodes; the end state is the same uniform value on every node.
    ''' </summary>
    Private Sub SelectAllTreeViewNodes(ByVal nodes As TreeNodeCollection, ByVal pSelect As Boolean)
        Dim oNode As TreeNode
        For Each oNode In nodes
            ' Recurse into the children
            SelectAllTreeViewDrillDownNodes(oNode, pSelect)
            SelectAllTreeViewNodes(oNode.Nodes, pSelect)
        Next
    End Sub

    Private Sub SelectAllTreeViewDrillDownNodes(ByVal Node As TreeNode, _
                                          ByVal pSelect As Boolean)
        Node.Checked = pSelect
    End Sub

    ''' <summary>
    ''' Only toggles the view; checks are untouched.
    ''' </summary>
    Private Sub chkExpandirTudo_CheckedChanged(sender As Object, e As EventArgs) Handles chkExpandirTudo.CheckedChanged
        If chkExpandirTudo.Checked Then
            tvPermissoes.ExpandAll()
        Else
            tvPermissoes.CollapseAll()
        End If
    End Sub

    ''' <summary>
    ''' Turned off while code is itself changing checks, so those changes don't start a climb to the
    ''' parents again.
    ''' </summary>
    Dim bParentTrigger As Boolean = True

    ''' <summary>
    ''' Checking or unchecking a node gives all its descendants and all its ancestors the same
    ''' value; for example ticking leaf C under B under A checks B and A, and unticking C unchecks B
    ''' and A even if other children of B stay ticked.
    ''' </summary>
    Private Sub tv_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvPermissoes.AfterCheck
        If bChildTrigger = True Then
            CheckAllChildren(e.Node, e.Node.Checked)
        End If
        If bParentTrigger = True Then
            CheckMyParent(e.Node, e.Node.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Turned off while a node's check is set by propagation, so that node's AfterCheck doesn't
    ''' start its own child walk.
    ''' </summary>
    Dim bChildTrigger As Boolean = True

    ''' <summary>
    ''' Each child is set with both flags off, so its AfterCheck does nothing, and the descent is
    ''' then done by the explicit recursive call.
    ''' </summary>
    Private Sub CheckAllChildren(ByVal tn As TreeNode, ByVal bCheck As Boolean)

        bParentTrigger = False
        Dim child As TreeNode
        For Each child In tn.Nodes
            bChildTrigger = False
            child.Checked = bCheck
            bChildTrigger = True
            CheckAllChildren(child, bCheck)
        Next
        bParentTrigger = True

    End Sub
    ''' <summary>
    ''' Climbs one level per call until a root is reached; both flags are off while the parent is
    ''' set so its AfterCheck doesn't push the value back down to its other children.
    ''' </summary>
    Private Sub CheckMyParent(ByVal tn As TreeNode, ByVal bCheck As Boolean)

        If tn Is Nothing Then
            Exit Sub
        End If
        If tn.Parent Is Nothing Then
            Exit Sub
        End If

        bChildTrigger = False
        bParentTrigger = False
        tn.Parent.Checked = bCheck
        CheckMyParent(tn.Parent, bCheck)
        bParentTrigger = True
        bChildTrigger = True

    End Sub

    Private Sub cbSistemas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSistemas.SelectedIndexChanged
        Dim intModule As Integer = 0
        Dim intPerfil As Integer = 0

        ' The tree is only loaded once a profile is confirmed and a system is selected.
        If txtIdPerfilPrincipal.Text <> "" And cbSistemas.SelectedIndex > -1 Then
            '--------------------------------------------------------------------------------------------------------------
            chkExpandirTudo.Checked = False
            chkSelecionarTodos.Checked = False
            '--------------------------------------------------------------------------------------------------------------
            intModule = Strings.Left(cbSistemas.SelectedItem, 2)
            intPerfil = txtIdPerfilPrincipal.Text
            GetTreeFromDatabase(intModule, intPerfil, tvPermissoes)
            '--------------------------------------------------------------------------------------------------------------
        End If

    End Sub

    Private Sub txtIdPerfil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIdPerfil.KeyDown
        ' SuppressKeyPress keeps Enter from reaching the box; Val reads the leading digits, so
        ' "00042" gives 42 and text with no leading digits gives 0, which finds no profile.
        If txtIdPerfil.Text <> "" And e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            LocalizarPerfil(Val(txtIdPerfil.Text))
        End If
    End Sub

    ''' <summary>
    ''' Needs a loaded profile and a selected system; the wait form stays open while the rows for
    ''' that pair are deleted and the whole tree is reinserted.
    ''' </summary>
    Private Sub btSalvarPermissoes_Click(sender As Object, e As EventArgs) Handles btSalvarPermissoes.Click
        If txtIdPerfilPrincipal.Text <> "" And cbSistemas.SelectedIndex > -1 Then
            Dim Form As New frmAguarde
            Form.Show(Me)
            'Aqui será deletado e reinserido os registros para preservar a ordem de declarações
            Dim Sql As String = ""
            Sql = "DELETE "
            Sql &= "FROM `" & mySqlDataBase & "`.`permissao_menu_det` "
            Sql &= "WHERE `id_permissao` = " & txtIdPerfilPrincipal.Text & " "
            Sql &= "AND id_sistema = " & Strings.Left(cbSistemas.SelectedItem, 2) & " "
            erroGravacao = Not Executar(Sql)
            SaveTree(tvPermissoes.Nodes)
            Form.Close()
            If erroGravacao Then
                ShowCenteredMessageBox.ShowMsgBox(Me, "Erro ao gravar o perfil!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ShowCenteredMessageBox.ShowMsgBox(Me, "Perfil gravado com sucesso!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub btLocalizarPerfil_Click(sender As Object, e As EventArgs) Handles btLocalizarPerfil.Click
        ' Passes this form and the name of the method to run as text.
        PesquisarPerfil(Me, "LocalizarPerfil", "")
    End Sub

    Private Sub btExcluir_Click(sender As Object, e As EventArgs) Handles btExcluir.Click
        If txtIdPerfilPrincipal.Text = "" Then
            ShowCenteredMessageBox.ShowMsgBox(Me, "Selecione um perfil para excluir!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Deleting needs administrator access and a Yes in the confirmation.
            If usuario.tipoAcesso = TipoAcesso.Administrador Then
                If ShowCenteredMessageBox.ShowMsgBox(Me, "Tem certeza de que deseja excluir o perfil de acesso selecionado?" & vbNewLine & vbNewLine & _
                                   "Esta operação não possui retorno e removerá o acesso de todos os usuários vinculados a este perfil.", nomeSistema, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' And, unlike AndAlso, runs both deletes even when the first fails, removing
                    ' the profile row and all its detail rows across every system; on success the
                    ' form is cleared.
                    If Executar("DELETE FROM `permissao_menu` WHERE `id_permissao` = " & txtIdPerfilPrincipal.Text & " ") And _
                    Executar("DELETE FROM `permissao_menu_det` WHERE `id_permissao` = " & txtIdPerfilPrincipal.Text & " ") Then
                        ShowCenteredMessageBox.ShowMsgBox(Me, "Perfil excluído com sucesso!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        LimpaForm()
                    Else
                        ShowCenteredMessageBox.ShowMsgBox(Me, "Erro ao excluir o perfil!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                ShowCenteredMessageBox.ShowMsgBox(Me, "Você não tem permissão para fazer alterações nos perfil de acesso!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    Private Sub frmCadastroPermissoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The connection opened on Load is closed when the form closes.
        Desconectar()
        MyBase.Dispose()
    End Sub
End Class
