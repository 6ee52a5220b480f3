''' <summary>
''' Imports the first worksheet of an .xls file into a MySQL table chosen from two combos. Loading
''' the form connects and lists the databases. Choosing a database lists its tables. The import
''' reads the header row as column names, builds one parameterized INSERT, and runs it once per data
''' row, turning values of date columns into yyyy-MM-dd. Closing the form disconnects.
''' </summary>
Public Class frmImportacaoTabelaExcel

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    Private Sub frmImportacaoTabelaExcel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a connection the form closes at once.
        If Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            CarregarBD()
        Else
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If
    End Sub
    Private Function NomeSql(ByVal nome As String) As String
        ' Quotes an identifier in backticks, doubling any inner backtick, e.g. a`b becomes `a``b`.
        Return "`" & nome.Replace("`", "``") & "`"
    End Function
    Private Sub CarregarBD()
        Dim sql As String = "SHOW DATABASES"
        Dim rst As New ADODB.Recordset
        If Consultar(sql, rst) Then
            Do While Not rst.EOF
                Me.cmbBD.Items.Add(rst.Fields("Database").Value.ToString)
                rst.MoveNext()
            Loop
        End If
        rst = Nothing
        If Me.cmbBD.Items.Count > 0 Then
            ' Selecting an item raises SelectedIndexChanged, which loads that database's tables.
            Me.cmbBD.SelectedIndex = 0
        End If
    End Sub
    Private Sub CarregarTabela()
        ' Database names come from the combo text and are quoted through NomeSql.
        Dim sql As String = "SHOW TABLES FROM " & NomeSql(Me.cmbBD.Text)
        Dim rst As New ADODB.Recordset
        Me.cmbTabela.Items.Clear()
        If Consultar(sql, rst) Then
            Do While Not rst.EOF
                Me.cmbTabela.Items.Add(rst.Fields(0).Value.ToString)
                rst.MoveNext()
            Loop
        End If
        rst = Nothing
        If Me.cmbTabela.Items.Count > 0 Then
            Me.cmbTabela.SelectedIndex = 0
        End If
    End Sub
    Private Sub cmbBD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBD.SelectedIndexChanged
        CarregarTabela()
    End Sub
    Function TratarData(ByVal astrData As String) As String
        ' Input that is blank once slashes are removed, or that CDate cannot parse, becomes
        ' "0000-00-00". Anything else is returned as yyyy-MM-dd.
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
        Dim tipos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim colunas As New List(Of String)
        Dim cont As Integer = 0
        ' Both the file name and a table are required before anything is read.
        If Me.txtNmArquivo.Text.Length < 1 Then
            MsgBox("Informe o nome e o caminho do arquivo XLS para importação!", MsgBoxStyle.Information, "Importação")
            Exit Sub
        End If
        If Me.cmbTabela.Text = "" Then
            MsgBox("Informe o banco de dados e tabela para importação!", MsgBoxStyle.Information, "Importação")
            Exit Sub
        End If
        Me.pgb.Value = 0
        ' The form stays disabled and frmAguarde stays up until the end of the method, including
        ' after an error.
        Me.Enabled = False
        frmAguarde.Show(Me)
        Try
            Dim excelFile As New GemBox.Spreadsheet.ExcelFile()
            excelFile.LoadXls(Me.txtNmArquivo.Text)
            ' Only the first worksheet is read.
            Dim planilha As GemBox.Spreadsheet.ExcelWorksheet = excelFile.Worksheets(0)

            ' The table's column types: the date columns go through TratarData.
            If Consultar("SHOW COLUMNS FROM " & NomeSql(Me.cmbBD.Text) & "." & NomeSql(Me.cmbTabela.Text), rst) Then
                Do While Not rst.EOF
                    ' The dictionary ignores case, so a header "DATA" still matches a column
                    ' "data".
                    tipos(rst.Fields("Field").Value.ToString) = rst.Fields("Type").Value.ToString
                    rst.MoveNext()
                Loop
            End If
            rst = Nothing

            ' Row 0 holds the column names, up to the first empty cell.
            Do While planilha.Cells(0, colunas.Count).Value IsNot Nothing
                colunas.Add(planilha.Cells(0, colunas.Count).Value.ToString)
            Loop
            ' E.g. headers nome and data give INSERT INTO `db`.`t` (`nome`, `data`) VALUES (?, ?);
            ' every row reuses this text with new values.
            sql = "INSERT INTO " & NomeSql(Me.cmbBD.Text) & "." & NomeSql(Me.cmbTabela.Text) & " (" & String.Join(", ", colunas.Select(AddressOf NomeSql)) & ") VALUES (" & String.Join(", ", Enumerable.Repeat("?", colunas.Count)) & ")"

            ' Row 0 is the header, so the bar counts only the data rows.
            Me.pgb.Maximum = planilha.Rows.Count - 1
            For linha As Integer = 1 To planilha.Rows.Count - 1
                Dim valores(colunas.Count - 1) As Object
                For coluna As Integer = 0 To colunas.Count - 1
                    valores(coluna) = planilha.Cells(linha, coluna).Value
                    ' Only columns whose type is exactly "date" are converted; other types, and
                    ' headers with no matching column, pass the cell value unchanged.
                    If tipos.ContainsKey(colunas(coluna)) AndAlso tipos(colunas(coluna)) = "date" Then
                        valores(coluna) = TratarData(valores(coluna))
                    End If
                Next
                ' Executar shows the database's message when a row is refused; the import stops there.
                If Not Executar(sql, valores) Then Exit For
                ' cont counts only inserted rows. Rows inserted before a refused row remain in the
                ' table.
                cont = cont + 1
                Me.pgb.Value += 1
            Next

            MsgBox(cont & " registro(s) importado(s)!", MsgBoxStyle.Information, "Fim da importação!")
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: btImportar_Click", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Outside the Try, so the form is re-enabled after success or error.
        Me.Enabled = True
        frmAguarde.Close()
    End Sub

    Private Sub btPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisar.Click
        Me.ofd.ShowDialog()
        ' Cancelling the dialog leaves FileName as it was, so the text box keeps the previous
        ' choice.
        Me.txtNmArquivo.Text = Me.ofd.FileName
    End Sub

    Private Sub frmImportacaoTabelaExcel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        modMySQL.Desconectar()
    End Sub
End Class
