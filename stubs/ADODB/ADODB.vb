' Stands in for Microsoft's ADODB (ActiveX Data Objects, a COM library absent on these machines):
' only the members Launcher calls, handing the work to System.Data.Odbc with the program's own
' connection string. A Recordset keeps a client-side copy of its rows.
Imports System.Data.Odbc
Imports System.IO
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Enum ConnectModeEnum
        adModeReadWrite = 3
    End Enum

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClientBatch = 3
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenKeyset = 1
    End Enum

    Public Enum CommandTypeEnum
        adCmdText = 1
    End Enum

    Public Enum StreamTypeEnum
        adTypeBinary = 1
    End Enum

    ' The types the program asks a Field for; any other column answers adEmpty.
    Public Enum DataTypeEnum
        adEmpty = 0
        adDouble = 5
        adDate = 7
        adDBDate = 133
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Public Property Mode As ConnectModeEnum
        Public Property CursorLocation As CursorLocationEnum
        Public Property ConnectionString As String
        Private conexao As OdbcConnection

        Public Sub Open()
            ' ADO refuses to open an open connection; the program connects again from screen to
            ' screen, so the old connection is closed and a new one opened with the current string.
            If conexao IsNot Nothing Then conexao.Close()
            conexao = New OdbcConnection(ConnectionString)
            conexao.Open()
        End Sub

        Public Sub Close()
            conexao.Close()
        End Sub

        ' Each value binds, in order, to a ? of the SQL.
        Friend Function CriarComando(ByVal textoSql As String, ByVal parametros As IEnumerable(Of Object)) As OdbcCommand
            Dim comando As New OdbcCommand(textoSql, conexao)
            For Each valor In parametros
                comando.Parameters.Add(New OdbcParameter("", If(valor, DBNull.Value)))
            Next
            Return comando
        End Function
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandType As CommandTypeEnum
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New Parameters

        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = DataTypeEnum.adEmpty,
                                        Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            ' Name, Type, Direction and Size are dropped in this stub, and only Value survives;
            ' ADO keeps all of them on the Parameter it returns.
            Return New Parameter With {.Value = Value}
        End Function

        ' Runs a statement that returns no rows. The values of Parameters, when given, take the place of
        ' the Parameters collection, as in ADO.
        Public Sub Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByRef Parameters As Object = Nothing, Optional ByVal Options As Integer = -1)
            ' ADO's Execute returns a Recordset, but this stub returns nothing and never reads
            ' Options, so only statements without rows fit here.
            Dim valores As IEnumerable(Of Object) = If(Parameters, Me.Parameters.Valores)
            RecordsAffected = ActiveConnection.CriarComando(CommandText, valores).ExecuteNonQuery()
        End Sub
    End Class

    Public Class Parameters
        Private ReadOnly lista As New List(Of Parameter)

        Public Sub Append(ByVal objeto As Parameter)
            lista.Add(objeto)
        End Sub

        Public Sub Delete(ByVal indice As Object)
            ' This stub takes only a position; ADO's Delete also accepts a parameter name.
            lista.RemoveAt(indice)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return lista.Count
            End Get
        End Property

        Friend Function Valores() As IEnumerable(Of Object)
            Return lista.Select(Function(parametro) parametro.Value)
        End Function
    End Class

    Public Class Parameter
        Public Property Value As Object
    End Class

    Public Class Recordset
        ''' <summary>
        ''' This stub stores LockType, CursorType and CursorLocation but never reads them: Open
        ''' always copies every row to the client and nothing is locked, whatever cursor the values
        ''' name in ADO.
        ''' </summary>
        Public Property LockType As LockTypeEnum
        Public Property CursorType As CursorTypeEnum
        Public Property CursorLocation As CursorLocationEnum
        Private campos As Fields
        Private conexao As Connection
        Private textoSql As String
        Private linhas As List(Of Object())
        Private posicao As Integer
        Private alteracoes As New Dictionary(Of Integer, Object)

        Public Sub Open(ByVal comando As Command)
            conexao = comando.ActiveConnection
            textoSql = comando.CommandText
            Using leitor = conexao.CriarComando(textoSql, comando.Parameters.Valores).ExecuteReader()
                campos = New Fields
                For i As Integer = 0 To leitor.FieldCount - 1
                    Dim tipo As DataTypeEnum = DataTypeEnum.adEmpty
                    If leitor.GetFieldType(i) Is GetType(Double) Then tipo = DataTypeEnum.adDouble
                    If leitor.GetDataTypeName(i) = "date" Then tipo = DataTypeEnum.adDBDate
                    campos.Add(New Field(Me, i, leitor.GetName(i), tipo))
                Next
                linhas = New List(Of Object())
                While leitor.Read()
                    Dim valores(leitor.FieldCount - 1) As Object
                    leitor.GetValues(valores)
                    linhas.Add(valores)
                End While
            End Using
            posicao = 0
            alteracoes.Clear()
        End Sub

        Public Sub Close()
            linhas = Nothing
            campos = Nothing
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return campos
            End Get
        End Property

        ' rs("nome") is rs.Fields("nome").
        Default Public ReadOnly Property Item(ByVal indice As Object) As Field
            Get
                Return campos(indice)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return posicao >= linhas.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return linhas.Count
            End Get
        End Property

        ' 1 for the first row, as in ADO.
        Public ReadOnly Property AbsolutePosition As Integer
            Get
                Return posicao + 1
            End Get
        End Property

        Public Sub MoveFirst()
            posicao = 0
        End Sub

        Public Sub MoveLast()
            posicao = linhas.Count - 1
        End Sub

        Public Sub MoveNext()
            ' ADO raises an error on MoveNext when EOF is already True, while this stub just moves
            ' further past the end.
            posicao += 1
        End Sub

        Friend Property Valor(ByVal indice As Integer) As Object
            Get
                If alteracoes.ContainsKey(indice) Then Return alteracoes(indice)
                Return linhas(posicao)(indice)
            End Get
            Set(ByVal novoValor As Object)
                ' Pending values are kept by column only, so they outlive MoveNext, MoveFirst and
                ' MoveLast and then show on the new row; ADO instead saves the edited row when the
                ' cursor moves.
                alteracoes(indice) = novoValor
            End Set
        End Property

        ' Writes the changed fields back to the row they came from: an UPDATE of the table after
        ' FROM in the query, keyed on the first column of the query as it was read.
        Public Sub Update()
            If alteracoes.Count = 0 Then Exit Sub
            Dim tabela As String = Regex.Match(textoSql, "\bFROM\s+([^\s,;]+)", RegexOptions.IgnoreCase).Groups(1).Value
            Dim colunas = alteracoes.Keys.Select(Function(i) "`" & campos(i).Name & "` = ?")
            Dim valores = alteracoes.Values.ToList()
            valores.Add(linhas(posicao)(0))
            conexao.CriarComando("UPDATE " & tabela & " SET " & String.Join(", ", colunas) & " WHERE `" & campos(0).Name & "` = ?", valores).ExecuteNonQuery()
            For Each alteracao In alteracoes
                linhas(posicao)(alteracao.Key) = alteracao.Value
            Next
            alteracoes.Clear()
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly lista As New List(Of Field)

        Friend Sub Add(ByVal campo As Field)
            lista.Add(campo)
        End Sub

        ' By position, or by name (as in ADO, the case of the name does not matter).
        Default Public ReadOnly Property Item(ByVal indice As Object) As Field
            Get
                If TypeOf indice Is String Then
                    Dim campo = lista.Find(Function(c) String.Equals(c.Name, indice, StringComparison.OrdinalIgnoreCase))
                    If campo Is Nothing Then Throw New ArgumentException("Campo não encontrado: " & indice)
                    Return campo
                End If
                Return lista(indice)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return lista.Count
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly registro As Recordset
        Private ReadOnly indice As Integer
        Public ReadOnly Property Name As String
        Public ReadOnly Property Type As DataTypeEnum

        Friend Sub New(ByVal registro As Recordset, ByVal indice As Integer, ByVal nome As String, ByVal tipo As DataTypeEnum)
            Me.registro = registro
            Me.indice = indice
            Name = nome
            Type = tipo
        End Sub

        Public Property Value As Object
            Get
                Return registro.Valor(indice)
            End Get
            Set(ByVal novoValor As Object)
                registro.Valor(indice) = novoValor
            End Set
        End Property
    End Class

    Public Class Stream
        Public Property Type As StreamTypeEnum
        Private bytes As Byte()

        Public Sub Open()
            bytes = New Byte() {}
        End Sub

        Public Sub LoadFromFile(ByVal caminho As String)
            bytes = File.ReadAllBytes(caminho)
        End Sub

        Public Function Read() As Byte()
            ' ADO's Read takes a byte count and reads on from the current position, whereas this
            ' one takes no count and hands back the whole buffer on every call.
            Return bytes
        End Function

        Public Sub Close()
            bytes = Nothing
        End Sub
    End Class

End Namespace
