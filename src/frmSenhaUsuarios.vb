''' <summary>
''' Lists every row of the `usuarios` table in a list view on load, opening the shared connection
''' with Conectar and reading through Consultar, and releases that connection with Desconectar when
''' the form closes.
''' </summary>
Public Class frmSenhaUsuarios

    Private Sub frmSenhaUsuarios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sql As String = ""
        Dim rs As New ADODB.Recordset
        sql = "SELECT * "
        sql &= "FROM `" & mySqlDataBase & "`.`usuarios` "
        ' AndAlso skips the query if the connection fails, leaving the list empty, though the
        ' column widths are still fitted below.
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) AndAlso Consultar(sql, rs) = True Then
            Do While rs.EOF = False
                With ListView1.Items
                    .Add(rs.Fields(0).Value)
                End With
                ' Subitems are appended in field order, so the list view's columns must follow
                ' fields 1 to 6, with field 3 passed through Crypt.
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(rs.Fields(1).Value.ToString)
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(rs.Fields(2).Value.ToString)

                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Crypt(rs.Fields(3).Value.ToString))
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(rs.Fields(4).Value.ToString)
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(rs.Fields(5).Value.ToString)
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(rs.Fields(6).Value.ToString)
                ' Count already includes the new row, so rows 1, 3, 5 are white and rows 2, 4, 6
                ' are white smoke.
                ListView1.Items(ListView1.Items.Count - 1).BackColor = IIf(ListView1.Items.Count Mod 2 = 1, Color.White, Color.WhiteSmoke)
                rs.MoveNext()
            Loop
            rs.Close()
        End If

        'Ajusta a largura da coluna
        ListView1.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

    End Sub

    Private Sub frmSenhaUsuarios_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Desconectar()
    End Sub
End Class
