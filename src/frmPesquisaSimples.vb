''' <summary>
''' Generic search dialog whose public p fields the caller sets before showing it. It builds a
''' SELECT from those fields, fills the grid, and reruns the query on every keystroke in the filter
''' box. On Enter or double-click it can pass the first cell of the current row to a named method of
''' the calling form and close.
''' </summary>
Public Class frmPesquisaSimples

    Public p0TituloJanelaPesquisa As String = ""
    Public p1FormOrigem As Form
    Public p2MetodoOrigem As String = ""
    Public p3Tabela As String = ""
    Public p4CriterioOpcional As String = ""
    Public p5OrdemListagem As String = ""
    ''' <summary>
    ''' One row per listed column, in listing order: (i, 0) is the header text and (i, 1) = "D"
    ''' aligns right.
    ''' </summary>
    Public p6Colunas As String(,)
    Public p7ColunasLista As String()
    Public p8ColunasFiltro As String()
    Public p9RetornarResultado As Boolean = False
    Public p10GroupBy As String = ""

    Private Sub frmPesquisaSimples_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = p0TituloJanelaPesquisa
        Pesquisar()
    End Sub

    Private Sub Pesquisar()
        Try
            Dim criterios As New List(Of String)
            Dim parametros As New List(Of Object)
            ' Table, columns, criterion, grouping and order are joined into the SQL as given; only
            ' the typed search text goes in as parameters.
            Dim sql As String = "SELECT " & Join(p7ColunasLista, ", ") & " FROM " & p3Tabela & " "
            If p4CriterioOpcional <> "" Then criterios.Add("(" & p4CriterioOpcional & ")")
            If txtPesquisa.Text <> "" Then
                ' E.g. filter columns nome and cpf with text "ana" give (nome LIKE ? OR cpf LIKE
                ' ?) with two parameters "%ana%".
                criterios.Add("(" & Join(p8ColunasFiltro, " LIKE ? OR ") & " LIKE ?)")
                For Each coluna As String In p8ColunasFiltro
                    parametros.Add("%" & txtPesquisa.Text & "%")
                Next
            End If
            ' The fixed criterion and the text filter must both hold.
            If criterios.Count > 0 Then sql &= "WHERE " & Join(criterios.ToArray, " AND ") & " "
            If p10GroupBy <> "" Then sql &= "GROUP BY " & p10GroupBy & " "
            ' ORDER BY is always added, so p5OrdemListagem must not be empty.
            sql &= "ORDER BY " & p5OrdemListagem
            FillDataGrid(sql, dgvPesquisa, parametros.ToArray)
            For i As Integer = 0 To dgvPesquisa.Columns.Count - 1
                ' p6Colunas needs at least as many rows as the grid has columns.
                dgvPesquisa.Columns(i).HeaderText = p6Colunas(i, 0)
                dgvPesquisa.Columns(i).DefaultCellStyle.Alignment = IIf(p6Colunas(i, 1) = "D", DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft)
            Next
            dgvPesquisa.AutoResizeColumns()
        Catch ex As Exception
            MessageBox.Show("Ocorreu o Erro: " & Err.Description & " - Rotina: Pesquisar", "Aviso de Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Retornar()
        If Not p9RetornarResultado Or dgvPesquisa.CurrentRow Is Nothing Then Exit Sub
        ' The called method gets the first cell's value, so the key column must be listed first in
        ' p7ColunasLista.
        CallByName(p1FormOrigem, p2MetodoOrigem, CallType.Method, dgvPesquisa.CurrentRow.Cells(0).Value)
        Me.Close()
    End Sub

    Private Sub txtPesquisa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPesquisa.TextChanged
        Pesquisar()
    End Sub

    Private Sub dgvPesquisa_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvPesquisa.CellDoubleClick
        If e.RowIndex >= 0 Then Retornar()
    End Sub

    Private Sub dgvPesquisa_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvPesquisa.KeyDown, txtPesquisa.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The key press is suppressed, so Enter does not also reach the grid or text box.
            e.SuppressKeyPress = True
            Retornar()
        End If
    End Sub
End Class
