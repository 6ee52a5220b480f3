''' <summary>
''' Login screen. On load it reads the MySQL settings. On Entrar it connects with them, runs
''' UpdateDatabase, and checks login and encrypted password against usuarios. On success it fills
''' usuario, stamps ultimo_acesso and shows frmPrincipal. On failure it disconnects, clears the
''' password and asks again.
''' </summary>
Public Class frmLogin

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarConfiguracaoMySql()
    End Sub

    Private Sub btEntrar_Click(sender As Object, e As EventArgs) Handles btEntrar.Click
        Dim rs As New ADODB.Recordset
        Try
            ' Each attempt opens a new connection, and a failed login closes it again.
            If Not Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
                MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            UpdateDatabase()

            ' The password is compared in the form Crypt returns, and both values are sent as ?
            ' parameters.
            If Consultar("SELECT `id`, `nome`, `login`, `administrador` FROM `usuarios` WHERE `login` = ? AND `senha` = ?", rs, txtLogin.Text, Crypt(txtSenha.Text)) AndAlso Not rs.EOF Then
                usuario.id = rs.Fields("id").Value
                usuario.nome = rs.Fields("nome").Value.ToString
                usuario.login = rs.Fields("login").Value.ToString
                ' usuario keeps the password as typed, not in its encrypted form.
                usuario.senha = txtSenha.Text
                ' Any true administrador value gives full access; anything else gives limited
                ' access.
                usuario.tipoAcesso = IIf(CBool(rs.Fields("administrador").Value), TipoAcesso.Administrador, TipoAcesso.Limitado)
                Executar("UPDATE `usuarios` SET `ultimo_acesso` = NOW() WHERE `id` = ?", usuario.id)
                frmPrincipal.Show()
            Else
                Desconectar()
                MessageBox.Show("Login ou senha inválidos!", nomeSistema, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtSenha.Clear()
                txtLogin.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: btEntrar_Click", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

End Class
