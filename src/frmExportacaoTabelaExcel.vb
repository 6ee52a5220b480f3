''' <summary>
''' Windows form that exports one MySQL table to an XLS spreadsheet. On load it connects and lists
''' the server's databases. Picking a database fills the table list. The export button writes the
''' column names as a bold header row, then every record beneath it, advancing a progress bar, and
''' saves the file to the chosen path. The connection opened at load stays open for the form's
''' lifetime and is closed when the form closes.
''' </summary>
Public Class frmExportacaoTabelaExcel

    Private Sub btnFechar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    Private Sub frmExportacaoTabelaExcel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the connection fails the form closes immediately, so no later handler runs without
        ' a connection.
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            CarregarBD()
        Else
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Quotes an identifier for MySQL by wrapping it in backticks and doubling any backtick inside
    ''' it, e.g. my`tab becomes `my``tab`.
    ''' </summary>
    Private Function NomeSql(ByVal nome As String) As String
        Return "`" & nome.Replace("`", "``") & "`"
    End Function
    Private Sub CarregarBD()
        Dim sql As String = "SHOW DATABASES"
        Dim rst As New ADODB.Recordset
        If Consultar(sql, rst) Then
            If rst.RecordCount > 0 Then
                Do While Not rst.EOF
                    Me.cmbBD.Items.Add(rst.Fields("Database").Value.ToString)
                    rst.MoveNext()
                Loop
            End If
        End If
        rst = Nothing
        ' Setting index 0 changes the selection from -1, which raises cmbBD_SelectedIndexChanged
        ' and loads the first database's tables.
        If Me.cmbBD.Items.Count > 0 Then
            Me.cmbBD.SelectedIndex = 0
        End If
    End Sub
    Private Sub CarregarTabela()
        Dim sql As String = "SHOW TABLES FROM " & NomeSql(Me.cmbBD.Text)
        Dim rst As New ADODB.Recordset
        ' Cleared first so switching databases does not append to the previous list.
        Me.cmbTabela.Items.Clear()
        If Consultar(sql, rst) Then
            If rst.RecordCount > 0 Then
                Do While Not rst.EOF
                    ' MySQL names the SHOW TABLES result column Tables_in_ followed by the
                    ' database name, so the lookup is built from the selected database.
                    Me.cmbTabela.Items.Add(rst.Fields("Tables_in_" & Me.cmbBD.Text).Value.ToString)
                    rst.MoveNext()
                Loop
            End If
        End If
        rst = Nothing
        If Me.cmbTabela.Items.Count > 0 Then
            Me.cmbTabela.SelectedIndex = 0
        End If
    End Sub
    Private Sub cmbBD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBD.SelectedIndexChanged
        If Me.cmbBD.SelectedIndex > -1 Then
            CarregarTabela()
        End If
    End Sub
    Private Sub Limpar()
        pgb.Value = 0
    End Sub
    ''' <summary>
    ''' Returns the date as yyyy-MM-dd, or 0000-00-00 when the text without slashes trims to nothing
    ''' or CDate cannot parse it.
    ''' </summary>
    Function TratarData(ByVal astrData As String) As String
        If Len(Trim(RetirarCaracter(astrData, "/"))) = 0 Then
            TratarData = "0000-00-00"
        Else
            Try
                TratarData = Format(CDate(astrData), "yyyy-MM-dd")
            Catch
                TratarData = "0000-00-00"
            End Try
        End If
    End Function
    Private Sub btImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImportar.Click
        Dim sql As String = ""
        Dim rst As New ADODB.Recordset
        Dim cont As Integer = 0
        Dim cont2 As Integer = 0
        If Me.txtNmArquivo.Text.Length < 1 Then
            MsgBox("Informe o nome e o caminho do arquivo XLS para exportação!", MsgBoxStyle.Information, "Exportação")
            Exit Sub
        End If
        If Me.cmbTabela.Text = "" Then
            MsgBox("Informe o banco de dados e tabela para exportação!", MsgBoxStyle.Information, "Exportação")
            Exit Sub
        End If
        Me.pgb.Value = 0
        ' The form stays disabled behind frmAguarde until the end of the handler, which re-enables
        ' it after the Try whether or not the export failed.
        Me.Enabled = False
        frmAguarde.Show(Me)
        Dim excelFile As GemBox.Spreadsheet.ExcelFile = New GemBox.Spreadsheet.ExcelFile()
        excelFile.Worksheets.Add("Plan1")
        sql = "SHOW COLUMNS FROM " & NomeSql(Me.cmbBD.Text) & "." & NomeSql(Me.cmbTabela.Text)
        Try
            If Consultar(sql, rst) Then
                Do While Not rst.EOF
                    excelFile.Worksheets("Plan1").Cells(0, cont).Value = (rst.Fields("Field").Value)
                    excelFile.Worksheets("Plan1").Cells(0, cont).Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                    ' cont ends as the column count and bounds the per-row loop below.
                    cont = cont + 1
                    rst.MoveNext()
                Loop

                rst.Close()
                sql = "select * from " & NomeSql(Me.cmbBD.Text) & "." & NomeSql(Me.cmbTabela.Text)
                ' The progress bar maximum is set from the row count before the rows are read, so
                ' each record advances it by one.
                Me.pgb.Maximum = GetValorCampoTabela("COUNT(*)", Me.cmbBD.Text & "." & Me.cmbTabela.Text, "", "")
                If Consultar(sql, rst) Then
                    Do While Not rst.EOF
                        For coluna As Integer = 0 To cont - 1
                            ' Data starts at sheet row 1 because row 0 holds the header. Values
                            ' are read by column position, and database nulls are written as 0.
                            excelFile.Worksheets("Plan1").Cells(cont2 + 1, coluna).Value = IIf(IsDBNull(rst.Fields(rst.Fields(coluna).Name).Value), 0, rst.Fields(rst.Fields(coluna).Name).Value)
                        Next
                        cont2 = cont2 + 1
                        Me.pgb.Value += 1
                        rst.MoveNext()
                    Loop
                End If
            End If
            rst = Nothing
            excelFile.SaveXls(Me.txtNmArquivo.Text)

            MsgBox("Arquivo gerado com sucesso!", MsgBoxStyle.Information, "Fim da exportação!")
        Catch ex As Exception
            ' The message text comes from Err.Description rather than from ex.
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: btImportar_Click", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Enabled = True
        frmAguarde.Close()
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        Me.sfd.ShowDialog()
        Me.txtNmArquivo.Text = Me.sfd.FileName
    End Sub

    Private Sub frmExportacaoTabelaExcel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closes the connection opened in the Load handler.
        modMySQL.Desconectar()
    End Sub
End Class
