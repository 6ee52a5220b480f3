' Substituto da biblioteca comercial GemBox.Spreadsheet (GemBox Software), que nenhum repositório
' de pacotes daqui fornece. Tem só os membros que o Launcher chama, com os mesmos nomes, e faz o
' trabalho de verdade com o NPOI (HSSF, arquivos .xls). Não é a biblioteca original.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Public Class SpreadsheetInfo
    ''' <summary>
    ''' Este substituto não verifica chave nenhuma, por isso recusa todas. Sem licença ele trabalha igual.
    ''' </summary>
    Public Shared Sub SetLicense(ByVal serialKey As String)
        Throw New InvalidOperationException("Chave de licença recusada: este substituto do GemBox.Spreadsheet não verifica chaves.")
    End Sub
End Class

Public Class ExcelFile
    Friend livro As New HSSFWorkbook

    Public ReadOnly Property Worksheets As New ExcelWorksheetCollection(Me)

    Public WriteOnly Property DefaultFontName As String
        Set(ByVal value As String)
            livro.GetFontAt(0).FontName = value
        End Set
    End Property

    ''' <summary>Em pontos (a célula usa vigésimos de ponto em ExcelFont.Size).</summary>
    Public WriteOnly Property DefaultFontSize As Integer
        Set(ByVal value As Integer)
            livro.GetFontAt(0).FontHeightInPoints = value
        End Set
    End Property

    Public Sub LoadXls(ByVal fileName As String)
        Using arquivo As New FileStream(fileName, FileMode.Open, FileAccess.Read)
            livro = New HSSFWorkbook(arquivo)
        End Using
    End Sub

    Public Sub SaveXls(ByVal fileName As String)
        Using arquivo As New FileStream(fileName, FileMode.Create, FileAccess.Write)
            livro.Write(arquivo)
        End Using
    End Sub
End Class

Public Class ExcelWorksheetCollection
    Private ReadOnly excel As ExcelFile

    Friend Sub New(ByVal excel As ExcelFile)
        Me.excel = excel
    End Sub

    Public Function Add(ByVal name As String) As ExcelWorksheet
        Return New ExcelWorksheet(excel.livro.CreateSheet(name))
    End Function

    Default Public ReadOnly Property Item(ByVal name As String) As ExcelWorksheet
        Get
            Return New ExcelWorksheet(excel.livro.GetSheet(name))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As ExcelWorksheet
        Get
            Return New ExcelWorksheet(excel.livro.GetSheetAt(index))
        End Get
    End Property
End Class

Public Class ExcelWorksheet
    Private ReadOnly folha As ISheet

    Friend Sub New(ByVal folha As ISheet)
        Me.folha = folha
    End Sub

    Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As ExcelCell
        Get
            Return New ExcelCell(folha, row, column)
        End Get
    End Property

    Public ReadOnly Property Columns(ByVal index As Integer) As ExcelColumn
        Get
            Return New ExcelColumn(folha, index)
        End Get
    End Property

    Public ReadOnly Property Rows As ExcelRowCollection
        Get
            Return New ExcelRowCollection(folha)
        End Get
    End Property
End Class

Public Class ExcelRowCollection
    Private ReadOnly folha As ISheet

    Friend Sub New(ByVal folha As ISheet)
        Me.folha = folha
    End Sub

    ''' <summary>Linhas da primeira até a última ocupada.</summary>
    Public ReadOnly Property Count As Integer
        Get
            Return If(folha.PhysicalNumberOfRows = 0, 0, folha.LastRowNum + 1)
        End Get
    End Property
End Class

Public Class ExcelColumn
    Private ReadOnly folha As ISheet
    Private ReadOnly indice As Integer

    Friend Sub New(ByVal folha As ISheet, ByVal indice As Integer)
        Me.folha = folha
        Me.indice = indice
    End Sub

    Public Sub AutoFit()
        folha.AutoSizeColumn(indice)
    End Sub
End Class

Public Class ExcelCell
    Private ReadOnly folha As ISheet
    Private ReadOnly linha As Integer
    Private ReadOnly coluna As Integer

    Friend Sub New(ByVal folha As ISheet, ByVal linha As Integer, ByVal coluna As Integer)
        Me.folha = folha
        Me.linha = linha
        Me.coluna = coluna
    End Sub

    ''' <summary>A célula do NPOI, criada na primeira escrita.</summary>
    Friend Function Celula() As ICell
        Return CellUtil.GetCell(CellUtil.GetRow(linha, folha), coluna)
    End Function

    ''' <summary>
    ''' Lê Nothing (vazia), String, Double, Boolean ou Date (número com formato de data). Datas são
    ''' gravadas com formato dd/mm/yyyy (mais a hora, se houver) quando a célula não tem outro.
    ''' </summary>
    Public Property Value As Object
        Get
            Dim r As IRow = folha.GetRow(linha)
            Dim c As ICell = If(r Is Nothing, Nothing, r.GetCell(coluna))
            If c Is Nothing Then Return Nothing
            Select Case c.CellType
                Case CellType.String
                    Return c.StringCellValue
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(c) Then Return c.DateCellValue
                    Return c.NumericCellValue
                Case CellType.Boolean
                    Return c.BooleanCellValue
                ' A formula or error cell reads as Nothing in this stub, whereas GemBox gives the
                ' formula's stored result.
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(ByVal value As Object)
            Dim c As ICell = Celula()
            If value Is Nothing OrElse IsDBNull(value) Then
                c.SetCellType(CellType.Blank)
            ElseIf TypeOf value Is String Then
                c.SetCellValue(CStr(value))
            ElseIf TypeOf value Is Date Then
                c.SetCellValue(CDate(value))
                If c.CellStyle.DataFormat = 0 Then Style.NumberFormat = If(CDate(value).TimeOfDay.Ticks = 0, "dd/mm/yyyy", "dd/mm/yyyy hh:mm:ss")
            ElseIf TypeOf value Is Boolean Then
                c.SetCellValue(CBool(value))
            ElseIf IsNumeric(value) Then
                c.SetCellValue(CDbl(value))
            Else
                c.SetCellValue(value.ToString)
            End If
        End Set
    End Property

    Public ReadOnly Property Style As New CellStyle(Me)
End Class

Public Class CellStyle
    Private ReadOnly celula As ExcelCell

    Friend Sub New(ByVal celula As ExcelCell)
        Me.celula = celula
    End Sub

    Public ReadOnly Property Font As New ExcelFont(Me)

    Public WriteOnly Property NumberFormat As String
        Set(ByVal value As String)
            Dim c As ICell = celula.Celula()
            CellUtil.SetCellStyleProperty(c, c.Sheet.Workbook, CellUtil.DATA_FORMAT, c.Sheet.Workbook.CreateDataFormat().GetFormat(value))
        End Set
    End Property

    ''' <summary>
    ''' Troca a fonte da célula por uma igual à atual com a mudança pedida, reaproveitando fontes e
    ''' estilos já existentes (o .xls tem limite de estilos).
    ''' </summary>
    Friend Sub MudarFonte(ByVal peso As Short, ByVal altura As Short, ByVal nome As String)
        Dim c As ICell = celula.Celula()
        Dim livro As IWorkbook = c.Sheet.Workbook
        Dim atual As IFont = c.CellStyle.GetFont(livro)
        If peso = 0 Then peso = atual.Boldweight
        If altura = 0 Then altura = atual.FontHeight
        If nome Is Nothing Then nome = atual.FontName
        Dim fonte As IFont = livro.FindFont(peso, atual.Color, altura, nome, atual.IsItalic, atual.IsStrikeout, atual.TypeOffset, atual.Underline)
        If fonte Is Nothing Then
            fonte = livro.CreateFont()
            fonte.Boldweight = peso
            fonte.Color = atual.Color
            fonte.FontHeight = altura
            fonte.FontName = nome
            fonte.IsItalic = atual.IsItalic
            fonte.IsStrikeout = atual.IsStrikeout
            fonte.TypeOffset = atual.TypeOffset
            fonte.Underline = atual.Underline
        End If
        CellUtil.SetCellStyleProperty(c, livro, CellUtil.FONT, fonte.Index)
    End Sub
End Class

Public Class ExcelFont
    Public Const BoldWeight As Integer = 700

    Private ReadOnly estilo As CellStyle

    Friend Sub New(ByVal estilo As CellStyle)
        Me.estilo = estilo
    End Sub

    Public WriteOnly Property Weight As Integer
        Set(ByVal value As Integer)
            estilo.MudarFonte(value, 0, Nothing)
        End Set
    End Property

    Public WriteOnly Property Name As String
        Set(ByVal value As String)
            estilo.MudarFonte(0, 0, value)
        End Set
    End Property

    ''' <summary>Em vigésimos de ponto (220 = 11 pt).</summary>
    Public WriteOnly Property Size As Integer
        Set(ByVal value As Integer)
            estilo.MudarFonte(0, value, Nothing)
        End Set
    End Property
End Class
