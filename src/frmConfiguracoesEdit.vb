''' <summary>
''' Dialog that edits one row of the configuracao table. In edit mode it loads valor and descricao
''' for the given parametro and locks the name. On save it writes the three fields through
''' modPrincipal.SetConfig. When it closes, it re-enables the calling frmConfiguracoes and refills
''' that form's list.
''' </summary>
Public Class frmConfiguracoesEdit

    Public formConfig As frmConfiguracoes
    ''' <summary>
    ''' False means edit mode, which needs parametro set before the form loads; True leaves every
    ''' field empty and editable.
    ''' </summary>
    Public novoParametro As Boolean
    Public parametro As String = ""

    Private Sub frmConfiguracoesEdit_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim rs As New ADODB.Recordset

        Try
            If novoParametro = False Then
                ' O nome é a chave da linha: na edição ele não muda.
                txtParametro.Text = parametro
                txtParametro.ReadOnly = True

                ' The name goes in as a ? parameter; if no row matches, the fields stay blank and
                ' a save creates the value under that name.
                If modMySQL.Consultar("SELECT `valor`, `descricao` FROM `configuracao` WHERE `parametro` = ?", rs, parametro) = True AndAlso Not rs.EOF Then
                    txtValor.Text = rs.Fields("valor").Value.ToString
                    txtDescricao.Text = rs.Fields("descricao").Value.ToString
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: frmConfiguracoesEdit_Load", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        rs = Nothing
    End Sub

    Private Sub btSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btSalvar.Click
        If txtParametro.Text.Trim = "" Then
            MessageBox.Show("Informe o nome do parâmetro!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtParametro.Focus()
            Exit Sub
        End If

        ' Only the name is trimmed; value and description are saved exactly as typed.
        modPrincipal.SetConfig(txtParametro.Text.Trim, txtValor.Text, txtDescricao.Text)
        Me.Close()
    End Sub

    Private Sub btCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub

    Private Sub frmConfiguracoesEdit_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Aberto pelo Enter, o formulário é a instância padrão sem formConfig: quem o abriu é o Owner,
        ' que ficou desabilitado.
        If formConfig Is Nothing Then formConfig = Me.Owner
        ' Without a caller there is nothing to re-enable or refresh.
        If formConfig Is Nothing Then Exit Sub

        formConfig.Enabled = True
        formConfig.EncheListView()
    End Sub
End Class
