''' <summary>
''' Builds a checkable TreeView of a system's menus from the `menu_sistema` table and ticks each
''' node whose name is enabled for an access profile in `permissao_menu_det`. GetTreeFromDatabase
''' first loads the profile's flags into the module-level dictionary, then adds the top-level menus
''' and, through the recursive GetChildNodes, their descendants. A row is linked to its children by
''' its `id_children` matching their `id_parent`. Each node removes its dictionary entry once
''' matched, so the dictionary is shared state that only stays meaningful within one tree build.
''' </summary>
Module modPermissaoMenu

    ''' <summary>
    ''' Maps a menu `name` to its `habilitado` flag for the current system and profile; replaced on
    ''' every load.
    ''' </summary>
    Private profilePermissions As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)

    Public Sub LoadProfilePermissions(ByVal pIdSistema As Integer, ByVal pIdPerfil As Integer)
        Dim sql As String = ""
        Dim rs As New ADODB.Recordset

        ' A fresh dictionary drops flags from any earlier system or profile; if the query fails it
        ' stays empty and every node ends up unchecked.
        profilePermissions = New Dictionary(Of String, Boolean)
        Dim aux As Boolean

        sql = "SELECT `name`, `habilitado` "
        sql &= "FROM `" & mySqlDataBase & "`.`permissao_menu_det` "
        sql &= "WHERE `id_sistema` = " & pIdSistema & " "
        sql &= "AND `id_permissao` = " & pIdPerfil & " "

        If Consultar(sql, rs) = True Then
            Do While rs.EOF = False
                ' Add throws on a repeated key, so names must be unique within one system and
                ' profile.
                profilePermissions.Add(rs.Fields("name").Value.ToString, rs.Fields("habilitado").Value)
                rs.MoveNext()
            Loop
            rs.Close()
        End If
    End Sub

    Public Sub GetTreeFromDatabase(ByVal pIdSistema As Integer, ByVal pIdPerfil As Integer, ByRef pTreeView As TreeView)
        Dim sql As String = ""
        Dim rs As New ADODB.Recordset

        LoadProfilePermissions(pIdSistema, pIdPerfil)

        'Carrega somente as colunas que não acusam como sendo filhos
        sql = "SELECT * "
        sql &= "FROM `" & mySqlDataBase & "`.`menu_sistema` "
        sql &= "WHERE `id_sistema` = " & pIdSistema & " "
        sql &= "AND `id_parent` = -1 "

        pTreeView.Nodes.Clear()
        If Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False

                    Dim itnNode As New TreeNode(rs.Fields("text").Value.ToString)
                    itnNode.Name = rs.Fields("name").Value.ToString

                    'Chama função reentranste para carregar os sub itens
                    GetChildNodes(pIdSistema, rs.Fields("id_children").Value, itnNode)

                    itnNode.Tag = rs.Fields("id_children").Value
                    itnNode.Checked = False
                    ' Children were already built above, so a child sharing this node's name
                    ' consumes the entry before this lookup.
                    If profilePermissions.ContainsKey(itnNode.Name) Then
                        itnNode.Checked = profilePermissions(itnNode.Name)
                    End If
                    ' Removing the entry means a name shared by two nodes only checks the first
                    ' one matched; later ones stay unchecked.
                    profilePermissions.Remove(itnNode.Name)

                    pTreeView.Nodes.Add(itnNode)
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
        End If
    End Sub

    Private Sub GetChildNodes(ByVal pIdSistema As Integer, ByVal idColuna As String, ByVal tn As TreeNode)
        Dim sql As String = ""
        Dim rs As New ADODB.Recordset

        sql = "SELECT * "
        sql &= "FROM `" & mySqlDataBase & "`.`menu_sistema` "
        sql &= "WHERE `id_sistema` = " & pIdSistema & " "
        sql &= "AND `id_parent` <> -1 "
        ' Rows point at their parent through `id_parent`, which holds the parent row's
        ' `id_children`; -1 marks a top-level row and is excluded here.
        sql &= "AND `id_parent` = " & idColuna & " "

        If Consultar(sql, rs) = True Then
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False
                    ' A row whose trimmed text is the dash line becomes a separator node and is
                    ' not searched for children.
                    If rs.Fields("text").Value.ToString.Trim = "–––––––––––––––––––––––––" Then
                        'Seperador entre form e relatório
                        Dim itnNode As New TreeNode("–––––––––––––––––––––––––")
                        itnNode.Name = rs.Fields("name").Value.ToString.Trim
                        itnNode.Tag = rs.Fields("id_children").Value
                        itnNode.Checked = False
                        If profilePermissions.ContainsKey(itnNode.Name) Then
                            itnNode.Checked = profilePermissions(itnNode.Name)
                        End If
                        profilePermissions.Remove(itnNode.Name)

                        tn.Nodes.Add(itnNode)
                    Else
                        Dim itnNode As New TreeNode(rs.Fields("text").Value.ToString.Trim)
                        itnNode.Name = rs.Fields("name").Value.ToString.Trim
                        itnNode.Tag = rs.Fields("id_children").Value
                        itnNode.Checked = False
                        If profilePermissions.ContainsKey(itnNode.Name) Then
                            itnNode.Checked = profilePermissions(itnNode.Name)
                        End If
                        profilePermissions.Remove(itnNode.Name)

                        tn.Nodes.Add(itnNode)
                        ' Recursion follows each non-separator node's `id_children` down to any
                        ' depth, each level opening its own recordset.
                        GetChildNodes(pIdSistema, rs.Fields("id_children").Value, itnNode)
                    End If
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
        End If
    End Sub
End Module
