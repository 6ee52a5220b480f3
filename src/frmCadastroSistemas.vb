' Registers and edits rows of the `sistemas` MySQL table through ADODB, with a name, description,
' table prefix, executable path, session and an icon image. Load opens the connection and
' FormClosed closes it, so every query here runs only while the form is open. A record is loaded
' by id into the fields, either by pressing Enter in the id box or through the search button.
' Saving writes the text columns first. For a new row it then reads back the generated id. Only
' after that does it store the icon, keyed by that id.
Imports System.IO
Imports ADODB

Public Class frmCadastroSistemas

    ''' <summary>
    ''' Fills every field from the row whose id equals codigo. If no row matches or the query fails,
    ''' all fields are cleared instead. Its name is also passed as text in btProcurar_Click, so
    ''' renaming it must change that string too.
    ''' </summary>
    Public Sub localizarSistema(ByVal codigo As Integer)
        Dim Sql As String = ""
        Dim rsConsulta As New ADODB.Recordset
        Sql = "SELECT * "
        Sql += "FROM `" & mySqlDataBase & "`.`sistemas` "
        Sql += "WHERE `id` = " & codigo & " "
        If Consultar(Sql, rsConsulta) Then
            If rsConsulta.RecordCount > 0 Then
                txtId.Text = rsConsulta.Fields("id").Value
                txtNomeSistema.Text = rsConsulta.Fields("nome").Value.ToString
                txtDescricaoSistema.Text = rsConsulta.Fields("descricao").Value.ToString
                txtPrefixoTabelas.Text = rsConsulta.Fields("prefixo_tabelas").Value.ToString
                txtCaminhoExe.Text = rsConsulta.Fields("caminho_exe").Value.ToString
                cmbSessao.SelectedIndex = cmbSessao.FindString(rsConsulta.Fields("sessao").Value) ' Sessão do sistema (comercial, administrativo, etc)
                ' The icone column holds raw image bytes. A NULL value clears the picture box, so
                ' the previous record's icon does not stay on screen.
                If Not IsDBNull(rsConsulta.Fields("icone").Value) Then
                    Dim data As Byte() = (rsConsulta.Fields("icone").Value)
                    ' The stream is not closed here, because an image built from a stream keeps
                    ' reading from it while the image is in use.
                    Dim input As MemoryStream = New MemoryStream(data)
                    pbLogotipo.Image = Bitmap.FromStream(input)
                Else
                    pbLogotipo.Image = Nothing
                End If
                ' Focusing and selecting the id leaves the box ready for the next code to be typed
                ' over it.
                txtId.Focus()
                txtId.SelectAll()
            Else
                txtId.Focus()
                LimparCampos(Me)
            End If
        Else
            txtId.Focus()
            LimparCampos(Me)
        End If
        rsConsulta = Nothing
    End Sub

    Private Sub btProcurar_Click(ByVal sender As Object,
                                 ByVal e As EventArgs) Handles btProcurar.Click
        Call PesquisarSistema(Me,
                              "localizarSistema",
                              "")
    End Sub

    Private Sub btFechar_Click(ByVal sender As Object,
                               ByVal e As EventArgs) Handles btFechar.Click
        If Owner IsNot Nothing Then
            Owner.BringToFront()
        End If
        Close()
    End Sub

    Private Sub txtId_GotFocus(ByVal sender As Object,
                               ByVal e As EventArgs) Handles txtId.GotFocus
        txtId.SelectAll()
    End Sub

    Private Sub txtId_KeyPress(ByVal sender As Object,
                               ByVal e As KeyPressEventArgs) Handles txtId.KeyPress
        ' Looks up the record only on Enter with text present. The Text string is converted to the
        ' Integer parameter implicitly.
        If e.KeyChar = Chr(Keys.Enter) And Not String.IsNullOrEmpty(txtId.Text) Then
            Call localizarSistema(txtId.Text)
        End If
        SomenteInteger(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Walks the control tree recursively and empties every TextBox. Finding any PictureBox clears
    ''' pbLogotipo specifically. The combo reset and the focus call run on every recursive call, not
    ''' only at the top level.
    ''' </summary>
    Private Sub LimparCampos(ByVal pControles As Control)
        For Each v In pControles.Controls
            Select Case True
                Case TypeOf v Is TextBox
                    v.Text = ""
                Case TypeOf v Is PictureBox
                    pbLogotipo.Image = Nothing
            End Select
            LimparCampos(v)
        Next
        cmbSessao.SelectedIndex = -1
        txtId.Focus()
    End Sub

    Private Sub pbLogotipo_Click(ByVal sender As Object,
                                 ByVal e As EventArgs) Handles pbLogotipo.Click
        If openFileImagem.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If Not IO.File.Exists(openFileImagem.FileName) Then
            MsgBox("O arquivo selecionado não está mais disponível no local indicado!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Image.FromFile keeps the chosen file open for as long as the image is in use.
        pbLogotipo.Image = Image.FromFile(openFileImagem.FileName)
    End Sub

    Private Sub btSalvar_Click(ByVal sender As Object,
                               ByVal e As EventArgs) Handles btSalvar.Click
        Dim Sql As String = ""
        Dim rsConsulta As New ADODB.Recordset
        ' An empty id means a new record, so INSERT is used; otherwise UPDATE is used. Both share
        ' the same SET column list that follows.
        If txtId.Text = "" Then
            Sql = "INSERT INTO `" & mySqlDataBase & "`.`sistemas` SET "
        Else
            Sql = "UPDATE `" & mySqlDataBase & "`.`sistemas` SET "
        End If
        Sql += "`nome` = '" & SetStringMySql(txtNomeSistema.Text) & "', "
        Sql += "`descricao` = '" & SetStringMySql(txtDescricaoSistema.Text) & "',"
        Sql += "`prefixo_tabelas` = '" & SetStringMySql(txtPrefixoTabelas.Text) & "', "
        Sql += "`caminho_exe` = '" & SetStringMySql(txtCaminhoExe.Text) & "', "
        ' Como no Modulo Mestre, as sessões devem ter números comutados mais simples, não existe o risco de haver dois sistemas sob a mesma sessão com nome diferente
        ' Deste modo, o número que antecede o sinal de subtração é suficiente para armanezar a informação no banco de dados
        Sql += "`sessao` = '" & Microsoft.VisualBasic.Left(cmbSessao.Text, 1) & "' "
        ' Only an update gets a WHERE clause. The sessao value above is the combo's first
        ' character, so "3 - Comercial" is stored as '3', and an empty combo stores an empty
        ' string.
        If txtId.Text <> "" Then
            Sql += "WHERE `id` = '" & SetStringMySql(txtId.Text) & "' "
        End If
        If Executar(Sql) Then
            If txtId.Text = "" Then
                ' Localiza o último código inserido e exibe-o no campo ID
                Sql = "SELECT LAST_INSERT_ID() AS `novoId` "
                Sql += "FROM `" & mySqlDataBase & "`.`sistemas` "
                If Consultar(Sql, rsConsulta) Then
                    ' Takes the id this connection has just inserted as the new record's code. This
                    ' must run before gravarImagem, which does nothing while txtId is empty.
                    txtId.Text = rsConsulta.Fields("novoId").Value
                End If
                rsConsulta = Nothing
            End If
            ' The return value is not checked, so the success message appears whenever the row
            ' itself was written.
            Call gravarImagem(txtId.Text)
            MsgBox("Dados gravados com sucesso!", MsgBoxStyle.Information)
        Else
            MsgBox("Houve um problema na gravação dos dados!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Stores the picture by saving it to a temporary file and reading that file back as binary.
    ''' The bytes go into the icone field, and the updatable recordset is committed. It returns
    ''' False when the id box is empty, when there is no image, or when no row is found. It returns
    ''' True once the row is found, even if Update raised an error that was then shown to the user.
    ''' </summary>
    Private Function gravarImagem(ByVal pIdSistema As Integer) As Boolean
        If txtId.Text = "" Then
            MsgBox("É preciso salvar os dados cadastrais antes de gravar o ícone!", MsgBoxStyle.Exclamation)
            Exit Function
        End If
        If pbLogotipo.Image Is Nothing Then Exit Function
        Dim Sql As String = ""
        Dim rsConsulta As New ADODB.Recordset
        Sql = "SELECT `id`, `icone` "
        ' Unlike the other queries, this table name is not qualified by mySqlDataBase.
        Sql += "FROM `sistemas` "
        Sql += "WHERE `id` = " & pIdSistema & " "
        If Consultar(Sql, rsConsulta) Then
            If rsConsulta.RecordCount > 0 Then
                ' The same temporary file in the application folder is overwritten on every save
                ' and deleted after the update.
                Dim localArquivo As String = Path.Combine(My.Application.Info.DirectoryPath, "qwerty.tmp")
                pbLogotipo.Image.Save(localArquivo)
                Dim streamBinaria As New ADODB.Stream
                streamBinaria.Type = StreamTypeEnum.adTypeBinary
                streamBinaria.Open()
                streamBinaria.LoadFromFile(localArquivo)
                ' Read with no arguments returns the whole binary stream as a byte array for the
                ' field.
                rsConsulta.Fields("icone").Value = streamBinaria.Read
                streamBinaria.Close()
                Try
                    ' A failed Update is reported but not rethrown, so the temporary file is still
                    ' deleted afterwards.
                    rsConsulta.Update()
                Catch ex As Exception
                    MsgBox("Ocorreu um erro ao gravar o ícone!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                End Try
                File.Delete(localArquivo)
                gravarImagem = True
            Else
                gravarImagem = False
            End If
        Else
            gravarImagem = False
        End If
    End Function

    Private Sub txtNomeSistema_GotFocus(ByVal sender As Object,
                                        ByVal e As EventArgs) Handles txtNomeSistema.GotFocus
        txtNomeSistema.SelectAll()
    End Sub

    Private Sub txtPrefixoTabelas_GotFocus(ByVal sender As Object,
                                           ByVal e As EventArgs) Handles txtPrefixoTabelas.GotFocus
        txtPrefixoTabelas.SelectAll()
    End Sub

    Private Sub txtCaminhoExe_GotFocus(ByVal sender As Object,
                                       ByVal e As EventArgs) Handles txtCaminhoExe.GotFocus
        txtCaminhoExe.SelectAll()
    End Sub

    Private Sub btNovo_Click(ByVal sender As Object,
                             ByVal e As EventArgs) Handles btNovo.Click
        LimparCampos(Me)
    End Sub

    Private Sub btExcluir_Click(ByVal sender As Object,
                                ByVal e As EventArgs) Handles btExcluir.Click
        MsgBox("Em construção!", MsgBoxStyle.Information)
    End Sub

    Private Sub btProcurarPasta_Click(ByVal sender As Object,
                                      ByVal e As EventArgs) Handles btProcurarPasta.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCaminhoExe.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub frmCadastroSistemas_Load(sender As Object,
                                         e As EventArgs) Handles Me.Load
        ' If the connection fails, the form closes right away, so none of the handlers run without
        ' a database.
        If Not Conectar(mySqlHostName,
                        mySqlPort,
                        mySqlDataBase,
                        mySqlUserName,
                        mySqlPassWord) Then
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !",
                            "Aviso de Erro",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Close()
        End If
    End Sub

    Private Sub frmCadastroSistemas_FormClosed(sender As Object,
                                               e As FormClosedEventArgs) Handles Me.FormClosed
        ' This also runs after a failed Load closes the form, so Desconectar is called even when
        ' Conectar did not succeed.
        Desconectar()
    End Sub

End Class
