''' <summary>
''' Edits the MySQL connection settings held in modPrincipal. Load copies them into the text boxes,
''' and Salvar writes the edited values back and saves them.
''' </summary>
Public Class frmMySqlConfig

    Private Sub frmMySqlConfig_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        txtServidor.Text = modPrincipal.mySqlHostName
        txtPorta.Text = modPrincipal.mySqlPort
        txtBanco.Text = modPrincipal.mySqlDataBase
        txtUsuario.Text = modPrincipal.mySqlUserName
        txtSenha.Text = modPrincipal.mySqlPassWord
    End Sub

    Private Sub txtPorta_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorta.KeyPress
        modPrincipal.SomenteInteger(e.KeyChar)
    End Sub

    Private Sub btSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btSalvar.Click
        Try
            modPrincipal.mySqlHostName = txtServidor.Text.Trim
            ' Val reads leading digits and gives 0 for text that has none, e.g. "3306" gives 3306
            ' and "" gives 0.
            modPrincipal.mySqlPort = Val(txtPorta.Text)
            modPrincipal.mySqlDataBase = txtBanco.Text.Trim
            modPrincipal.mySqlUserName = txtUsuario.Text.Trim
            ' The password is kept untrimmed, unlike the other fields, so spaces in it are kept.
            modPrincipal.mySqlPassWord = txtSenha.Text

            ' Fica no mysql.cfg da pasta do sistema, lido por CarregarConfiguracaoMySql na próxima execução.
            modPrincipal.GravarConfiguracaoMySql()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: btSalvar_Click", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub
End Class
