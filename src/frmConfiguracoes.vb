' Lists the rows of the configuracao table in a two-column list filtered by a search box, and lets
' the user open an edit form, add entries or delete them. Load opens the database connection
' through modMySQL, and FormClosed releases it. Typing only restarts a timer, and the timer's tick
' reloads the list, so a burst of keystrokes produces a single query once typing pauses. Deletions
' run a DELETE and then remove the selected row from the list without reloading it.
Imports System.Windows.Forms

Public Class frmConfiguracoes

    ''' <summary>
    ''' Only EncheListView assigns or reads this, and it holds the item most recently added.
    ''' </summary>
    Dim listItens As ListViewItem

    Private Sub frmConfiguracoes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        modMySQL.Desconectar()
        Me.Dispose()
    End Sub

    Private Sub frmConfiguracoes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Closing here also disconnects, because FormClosed runs.
        If e.KeyChar = Chr(Keys.Escape) Then Me.Close()
    End Sub

    Private Sub frmConfiguracoes_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' If the connection fails, the form closes before any list is filled.
        If modMySQL.Conectar(modPrincipal.mySqlHostName, modPrincipal.mySqlPort, modPrincipal.mySqlDataBase, modPrincipal.mySqlUserName, modPrincipal.mySqlPassWord) = True Then
            Call EncheListView()
        Else
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If

    End Sub

    Private Sub txtLocalizar_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtLocalizar.TextChanged
        ' Turning the timer off and back on restarts its interval, so the search waits for a full
        ' period with no typing.
        timerPesquisa.Enabled = False
        timerPesquisa.Enabled = True
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes, so O'Brien\x becomes O''Brien\\x. Percent and
    ''' underscore are left as they are, so in the search they still act as LIKE wildcards.
    ''' </summary>
    Private Function EscaparSql(ByVal texto As String) As String
        If texto Is Nothing Then Return ""
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

#Region "EncheListView()"

    Sub EncheListView()
        Dim strSql As String = ""
        Dim rs As New ADODB.Recordset

        strSql = "SELECT * "
        strSql &= "FROM `" & modPrincipal.mySqlDataBase & "`.configuracao "
        ' The search text is wrapped in % on both sides, so it matches anywhere in parametro. An
        ' empty box gives '%%', which lists every row.
        strSql &= "WHERE parametro LIKE('%" & EscaparSql(txtLocalizar.Text) & "%') "
        strSql &= "ORDER BY parametro "

        modMySQL.Consultar(strSql, rs)

        lvParametros.Items.Clear()

        With rs
            If .RecordCount > 0 Then
                .MoveLast()
                .MoveFirst()

                While Not .EOF
                    listItens = lvParametros.Items.Add(.Fields("parametro").Value, 0)

                    ' A NULL valor is shown as empty text.
                    listItens.SubItems.Add(IIf(IsDBNull(.Fields("valor").Value) = True, "", .Fields("valor").Value))

                    ' The count is taken after the add, so the 2nd, 4th and later even rows get a
                    ' WhiteSmoke background.
                    If lvParametros.Items.Count Mod 2 = 0 Then _
                        lvParametros.Items(lvParametros.Items.Count - 1).BackColor = Color.WhiteSmoke

                    .MoveNext()
                End While
            End If
        End With

        rs.Close()
        rs = Nothing
    End Sub

#End Region

    Private Sub timerPesquisa_Tick(sender As System.Object, e As System.EventArgs) Handles timerPesquisa.Tick
        ' The timer is disabled first, so each pause in typing causes one reload.
        timerPesquisa.Enabled = False
        EncheListView()
    End Sub

    Private Sub btLimpar_Click(sender As System.Object, e As System.EventArgs) Handles btLimpar.Click
        txtLocalizar.Clear()
        EncheListView()
    End Sub

    Private Sub lvParametros_DoubleClick(sender As Object, e As System.EventArgs) Handles lvParametros.DoubleClick
        Dim frmCE As New frmConfiguracoesEdit

        With frmCE
            .formConfig = Me
            .novoParametro = False
            .parametro = lvParametros.SelectedItems(0).SubItems(0).Text
        End With

        ' The edit form is modal, opening in edit mode for the parameter named in the first
        ' column.
        frmCE.ShowDialog(Me)
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As System.EventArgs) Handles btAdicionar.Click
        Dim frmCE As New frmConfiguracoesEdit

        With frmCE
            .formConfig = Me
            .novoParametro = True
        End With

        ' The new-entry form is modeless, so this list stays usable while it is open.
        frmCE.Show(Me)
    End Sub

    Private Sub btFechar_Click(sender As Object, e As System.EventArgs) Handles btFechar.Click
        If Me.Owner IsNot Nothing Then _
            Me.Owner.BringToFront()

        Me.Close()
    End Sub

    Private Sub btRemover_Click(sender As Object, e As System.EventArgs) Handles btRemover.Click
        Dim strSQL As String = ""

        If lvParametros.SelectedItems.Count > 0 Then
            If MsgBox("Tem certeza de que deseja excluir o parâmetro selecionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The row is deleted by its parametro text, and the list row is removed directly
                ' instead of being reloaded.
                strSQL = "DELETE FROM `" & modPrincipal.mySqlDataBase & "`.configuracao WHERE parametro = '" & EscaparSql(lvParametros.SelectedItems(0).SubItems(0).Text) & "' "
                modMySQL.Executar(strSQL)
                lvParametros.SelectedItems(0).Remove()
            End If
        End If
    End Sub

    Private Sub lvParametros_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvParametros.KeyDown
        Dim strSql As String = ""

        If e.KeyValue = Keys.Enter Then
            If lvParametros.SelectedItems.Count > 0 Then
                ' This path disables the form and uses the default instance of
                ' frmConfiguracoesEdit without setting formConfig, unlike the double-click path.
                ' Nothing in this file re-enables the form.
                Me.Enabled = False
                frmConfiguracoesEdit.novoParametro = False
                frmConfiguracoesEdit.parametro = lvParametros.SelectedItems(0).SubItems(0).Text
                frmConfiguracoesEdit.Show(Me)
            End If

        ElseIf e.KeyValue = Keys.Delete Then
            If lvParametros.SelectedItems.Count > 0 Then
                If MsgBox("Tem certeza de que deseja excluir o parâmetro selecionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    strSql = "DELETE FROM `" & modPrincipal.mySqlDataBase & "`.configuracao WHERE parametro = '" & EscaparSql(lvParametros.SelectedItems(0).SubItems(0).Text) & "' "
                    modMySQL.Executar(strSql)
                    lvParametros.SelectedItems(0).Remove()
                End If
            End If
        End If
    End Sub

    Private Sub frmConfiguracoes_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        ' Any error while setting the widths is skipped.
        On Error Resume Next

        With lvParametros
            ' Each column gets about half the list's width. A list 400 wide gives 189 and 190
            ' after rounding.
            .Columns(0).Width = ((.Width - 22) * 0.5)
            .Columns(1).Width = ((.Width - 21) * 0.5)
        End With
    End Sub
End Class
