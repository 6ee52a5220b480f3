' Runs the SQL typed into txtSql and exports the resulting rows to a timestamped .xls file in a
' folder the user picks. A database connection is opened when the form loads and released when it
' closes, so the export queries through it. During export the form is disabled, frmAguarde is
' shown and the progress bar advances once per row. Field names become a bold header row, and each
' value is written according to its ADO field type.
Imports System.Windows.Forms
Imports ADODB
Imports GemBox.Spreadsheet

Public Class frmGerarSqlExcel

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    Private Sub btImportar_Click(sender As Object, e As EventArgs) Handles btImportar.Click

        Dim nomeArquivo As String = ""

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            ' The date (yyyyMMdd) and time (HHmmss) in the name keep exports made in different
            ' seconds from overwriting each other.
            nomeArquivo = FolderBrowserDialog1.SelectedPath & "\SQL " & Format(Now(), "yyyyMMdd") & " " & Format(Now(), "HHmmss") & ".xls"
        Else
            Exit Sub
        End If

        Dim nomeAba As String = "Planilha"
        Dim sql As String = ""
        Dim Rst As Recordset = New Recordset
        Dim Workbook As ExcelFile = New ExcelFile
        Workbook.DefaultFontName = "Calibri"
        Workbook.DefaultFontSize = 11
        Workbook.Worksheets.Add(nomeAba)

        sql = txtSql.Text

        Me.Enabled = False
        frmAguarde.Show(Me)

        Try

            If Consultar(sql, Rst) Then

                Dim i As Integer = 1
                Dim z As Integer = 0

                ' The value rises once for the header and once per row, so it stays below the
                ' maximum. For example, 5 rows give a maximum of 15 and a final value of 6.
                pgb.Maximum = Rst.RecordCount + 10
                pgb.Value = 0

                '// Escrevendo os nomes do campos no Excel
                For c As Integer = 0 To Rst.Fields.Count - 1
                    ' Row 0 holds the headers, and i = 1 shifts the data rows below them. With z =
                    ' 0, output starts at the first column.
                    Workbook.Worksheets(nomeAba).Cells(0, c + z).Value = Rst.Fields(c).Name
                    Workbook.Worksheets(nomeAba).Cells(0, c + z).Style.Font.Weight = ExcelFont.BoldWeight
                    Workbook.Worksheets(nomeAba).Cells(0, c + z).Style.Font.Name = "Calibri"
                    ' The size is given in twentieths of a point, so 11 * 20 = 220 means 11 pt.
                    Workbook.Worksheets(nomeAba).Cells(0, c + z).Style.Font.Size = (11 * 20)
                Next

                pgb.Value += 1

                '// Escrevendo as linhas no Excel
                For r As Integer = 0 To Rst.RecordCount - 1
                    pgb.Value += 1

                    For c As Integer = 0 To Rst.Fields.Count - 1

                        ' A null date leaves its cell blank, and a non-null date is written as
                        ' dd/MM/yyyy text. Doubles keep their numeric value with a two-decimal
                        ' thousands format. Any other type becomes trimmed text with CR and LF
                        ' removed, so "a\r\nb " becomes "ab".
                        Select Case Rst.Fields(c).Type

                            Case DataTypeEnum.adDate, DataTypeEnum.adDBDate

                                If Not IsDBNull(Rst.Fields(c).Value) Then
                                    Workbook.Worksheets(nomeAba).Cells(r + i, c + z).Value = Format(Rst.Fields(c).Value, "dd/MM/yyyy")
                                End If

                            Case DataTypeEnum.adDouble
                                Workbook.Worksheets(nomeAba).Cells(r + i, c + z).Style.Font.Name = "Calibri"
                                Workbook.Worksheets(nomeAba).Cells(r + i, c + z).Style.Font.Size = (11 * 20)
                                Workbook.Worksheets(nomeAba).Cells(r + i, c + z).Style.NumberFormat = "###,###,###,##0.00"
                                Workbook.Worksheets(nomeAba).Cells(r + i, c + z).Value = Rst.Fields(c).Value

                            Case Else
                                Workbook.Worksheets(nomeAba).Cells(r + i, c + z).Value = Trim(Replace(Replace(IIf(IsDBNull(Rst.Fields(c).Value), "", Rst.Fields(c).Value), Chr(13), "", 1), Chr(10), "", 1))

                        End Select

                    Next
                    ' Without this step, every row would repeat the first record.
                    Rst.MoveNext()

                Next


                ' Autofit runs after all cells are filled, so column widths match the final
                ' content.
                For c As Integer = 0 To Rst.Fields.Count - 1
                    Workbook.Worksheets(nomeAba).Columns(c).AutoFit()
                Next

                Rst.Close()


            Else
                ' A query that fails writes no file.
                MsgBox("Ocorreu um erro ao executar o SQL!", MsgBoxStyle.Exclamation)
                Exit Try
            End If

            Rst = Nothing

            ' This save is reached only after a successful query, because the failure branch
            ' leaves through Exit Try.
            Workbook.SaveXls(nomeArquivo)
            MsgBox("Arquivo " & nomeArquivo & " gerado com sucesso.", MsgBoxStyle.Information)


        Catch ex As Exception
            If Rst IsNot Nothing Then Rst.Close()
            MsgBox("Arquivo " & nomeArquivo & " problema no arquivo.", MsgBoxStyle.Information)
        End Try

        ' These lines run after both success and a caught error, so the form is always re-enabled.
        Me.Enabled = True
        frmAguarde.Close()

    End Sub

    Private Sub frmGerarSqlExcel_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' If the connection fails, the form closes, and FormClosed still calls Desconectar.
        If Not Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord) Then
            MessageBox.Show("Não foi possível realizar a conexão com o Banco de Dados, tente mais tarde !", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If
    End Sub

    Private Sub frmGerarSqlExcel_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Desconectar()
    End Sub
End Class
