Imports System.IO
Imports NPOI.HSSF.UserModel

''' <summary>
''' These tests export a table to an XLS file, import it back, and generate an XLS from a typed
''' query. They check the files' cells with NPOI and the imported rows with SQL.
''' </summary>
Public Class ExcelTests

    Private Const banco As String = "teste_excel"

    ' Banco descartável: origem com três linhas (texto, DATE, DOUBLE) e destino vazio com as mesmas colunas.
    Private Shared Sub Preparar()
        Apoio.Conectar()
        ' Dropping and recreating the database gives each test the same three rows, whatever
        ' earlier runs left behind.
        For Each sql As String In {"DROP DATABASE IF EXISTS " & banco, "CREATE DATABASE " & banco,
                                   "CREATE TABLE " & banco & ".origem (nome VARCHAR(40), nascimento DATE, salario DOUBLE)",
                                   "CREATE TABLE " & banco & ".destino LIKE " & banco & ".origem",
                                   "INSERT INTO " & banco & ".origem VALUES ('Ana', '1990-01-31', 1234.5), ('Bruno', '2001-12-05', 99.99), ('Célia', '1985-07-13', 1000000.25)"}
            Assert.True(Executar(sql), sql)
        Next
        Desconectar()
    End Sub

    ''' <summary>
    ''' Unlike the user tests' version, it opens and closes its own connection, because it runs
    ''' after the form has closed. It asserts the query succeeds rather than returning Nothing.
    ''' </summary>
    Private Shared Function Valor(sql As String) As Object
        Apoio.Conectar()
        Dim rs As New ADODB.Recordset
        Assert.True(Consultar(sql, rs), sql)
        ' The function's name holds the result so that Desconectar can still run before returning.
        Valor = rs.Fields(0).Value
        Desconectar()
    End Function

    ''' <summary>
    ''' Selects the test database and the origem table, clicks export, and returns the dialog texts.
    ''' </summary>
    Private Shared Function Exportar(arquivo As String) As List(Of String)
        Dim frm As New frmExportacaoTabelaExcel
        frm.Show()
        Try
            ' O primeiro banco, escolhido ao abrir, já traz as suas tabelas.
            Assert.Equal(0, frm.cmbBD.SelectedIndex)
            Assert.NotEmpty(frm.cmbTabela.Items)
            frm.txtNmArquivo.Text = arquivo
            frm.cmbBD.SelectedItem = banco
            frm.cmbTabela.SelectedItem = "origem"
            ' The button is named btImportar, yet on this form it runs the export.
            Exportar = Apoio.ResponderDialogos(Sub() frm.btImportar.PerformClick())
            ' The form must be enabled again after the export, whether it succeeded or failed.
            Assert.True(frm.Enabled)
        Finally
            frm.Close()
        End Try
    End Function

    Private Shared Function Ler(arquivo As String) As HSSFWorkbook
        Using fluxo As New FileStream(arquivo, FileMode.Open, FileAccess.Read)
            ' Using closes the file when the function returns, so the test holds no lock on it.
            Return New HSSFWorkbook(fluxo)
        End Using
    End Function

    <Fact>
    Public Sub Exportacao_CabecalhoNegritoEValores()
        Preparar()
        Dim arquivo As String = Path.Combine(Path.GetTempPath, "teste_exportacao.xls")
        File.Delete(arquivo)
        Assert.Equal({"Arquivo gerado com sucesso!"}, Exportar(arquivo))

        ' The sheet name "Plan1" is the one the export is expected to create.
        Dim folha = Ler(arquivo).GetSheet("Plan1")
        ' LastRowNum is zero-based: the header at row 0 plus three data rows gives 3.
        Assert.Equal(3, folha.LastRowNum)
        Assert.Equal({"nome", "nascimento", "salario"}, folha.GetRow(0).Cells.Select(Function(c) c.StringCellValue))
        ' Every header cell's font is bold.
        Assert.All(folha.GetRow(0).Cells, Sub(c) Assert.True(c.CellStyle.GetFont(folha.Workbook).IsBold))
        Assert.Equal("Bruno", folha.GetRow(2).GetCell(0).StringCellValue)
        ' VB date literals are month/day/year, so #12/5/2001# is 5 December 2001, the value
        ' inserted as '2001-12-05'.
        Assert.Equal(#12/5/2001#, folha.GetRow(2).GetCell(1).DateCellValue)
        Assert.Equal(99.99, folha.GetRow(2).GetCell(2).NumericCellValue)
        ' Data cells are not bold.
        Assert.False(folha.GetRow(2).GetCell(0).CellStyle.GetFont(folha.Workbook).IsBold)

        ' Uma pasta que não existe dá o erro, não o sucesso, e devolve o formulário.
        Assert.StartsWith("Ocorreu o Erro: ", Exportar(Path.Combine(Path.GetTempPath, "nao-existe", "x.xls")).Single)
    End Sub

    <Fact>
    Public Sub Importacao_LinhasIguaisComDatas()
        Preparar()
        Dim arquivo As String = Path.Combine(Path.GetTempPath, "teste_importacao.xls")
        ' The export creates the file that the import then reads.
        Exportar(arquivo)

        Dim frm As New frmImportacaoTabelaExcel
        frm.Show()
        Try
            frm.txtNmArquivo.Text = arquivo
            frm.cmbBD.SelectedItem = banco
            frm.cmbTabela.SelectedItem = "destino"
            Assert.Equal({"3 registro(s) importado(s)!"}, Apoio.ResponderDialogos(Sub() frm.btImportar.PerformClick()))
            ' The progress bar ends at the number of imported rows, 3.
            Assert.Equal(3, frm.pgb.Value)
        Finally
            frm.Close()
        End Try
        Assert.Equal(3L, Valor("SELECT COUNT(*) FROM " & banco & ".destino"))
        ' Joining on all three columns counts rows equal in name, date and salary. A result of 3
        ' means every row came back unchanged.
        Assert.Equal(3L, Valor("SELECT COUNT(*) FROM " & banco & ".origem JOIN " & banco & ".destino USING (nome, nascimento, salario)"))
    End Sub

    <Fact>
    Public Sub Importacao_SemArquivoOuTabelaAvisa()
        Preparar()
        Dim frm As New frmImportacaoTabelaExcel
        frm.Show()
        Try
            Dim textos = Apoio.ResponderDialogos(
                Sub()
                    frm.btImportar.PerformClick()
                    frm.txtNmArquivo.Text = "qualquer.xls"
                    ' The second click has a file name but no table, so it gives the second
                    ' message.
                    frm.cmbTabela.SelectedIndex = -1
                    frm.btImportar.PerformClick()
                End Sub)
            Assert.Equal({"Informe o nome e o caminho do arquivo XLS para importação!", "Informe o banco de dados e tabela para importação!"}, textos)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GerarSqlExcel_DatasEmTextoENumeroFormatado()
        Preparar()
        Dim pasta As String = Path.Combine(Path.GetTempPath, "teste_sql_excel")
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Directory.CreateDirectory(pasta)

        Dim frm As New frmGerarSqlExcel
        frm.Show()
        ' A pasta já vem escolhida no diálogo; o relógio aperta o OK dele como o usuário.
        frm.FolderBrowserDialog1.SelectedPath = pasta
        ' Every 50 ms the timer presses OK on any visible window whose type name is DialogForm,
        ' standing in for the user.
        Dim relogio As New Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                ' ToList copies the matches before buttons are pressed, since pressing OK can
                ' change OpenForms during the loop.
                For Each janela As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "DialogForm" AndAlso f.Visible).ToList
                    janela.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                Next
            End Sub
        relogio.Start()
        Try
            ' Um SQL que falha avisa e não grava arquivo.
            frm.txtSql.Text = "SELEC nome FROM " & banco & ".origem"
            ' The misspelled keyword makes the query fail, which must produce one message and no
            ' file.
            Assert.Equal({"Ocorreu um erro ao executar o SQL!"}, Apoio.ResponderDialogos(Sub() frm.btImportar.PerformClick()))
            Assert.Empty(Directory.GetFiles(pasta))

            frm.txtSql.Text = "SELECT nome, nascimento, salario FROM " & banco & ".origem ORDER BY nome"
            Dim textos = Apoio.ResponderDialogos(Sub() frm.btImportar.PerformClick())
            Dim arquivo As String = Directory.GetFiles(pasta).Single
            ' The file name is "SQL ", then 8 digits, a space, 6 digits, and ".xls".
            Assert.Matches("^SQL \d{8} \d{6}\.xls$", Path.GetFileName(arquivo))
            Assert.Equal({"Arquivo " & frm.FolderBrowserDialog1.SelectedPath & "\" & Path.GetFileName(arquivo) & " gerado com sucesso."}, textos)

            Dim folha = Ler(arquivo).GetSheet("Planilha")
            ' ORDER BY nome puts Ana in row 1, under the header. Her date is written as text,
            ' "31/01/1990".
            Assert.Equal("31/01/1990", folha.GetRow(1).GetCell(1).StringCellValue)
            Assert.Equal(1234.5, folha.GetRow(1).GetCell(2).NumericCellValue)
            ' The salary stays numeric and gets the thousands-separated two-decimal format.
            Assert.Equal("###,###,###,##0.00", folha.GetRow(1).GetCell(2).CellStyle.GetDataFormatString)
        Finally
            ' The timer is stopped first so it cannot press buttons after this test.
            relogio.Stop()
            frm.Close()
        End Try
    End Sub

End Class
