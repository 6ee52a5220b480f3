''' <summary>
''' Wraps database access around one module-level ADODB connection to MySQL through the ODBC driver:
''' Conectar opens it, Consultar and Executar run SQL on it, GetLastInsertID reads from it, and
''' Desconectar closes it, so callers must connect before querying. Consultar reuses one
''' module-level command object, while Executar builds a new command per call. FillDataGrid stands
''' apart, opening and closing its own ODBC connection from the global settings for each fill.
''' </summary>
Module modMySQL

    Private dbConnection As New ADODB.Connection
    Private dbCommand As New ADODB.Command

    Public Function Conectar(ByVal dbHostname As String, ByVal dbPort As Integer, ByVal dbDatabase As String, ByVal dbUsername As String, ByVal dbPassword As String) As Boolean
        Try
            dbConnection.Mode = ADODB.ConnectModeEnum.adModeReadWrite
            dbConnection.CursorLocation = ADODB.CursorLocationEnum.adUseServer
            ' The server, port, database and credentials come straight from the arguments; any
            ' exception while opening, such as an unreachable server, returns False instead of
            ' propagating.
            dbConnection.ConnectionString = "Driver={MySQL ODBC 3.51 Driver};" & _
                                            "Server=" & dbHostname & ";" & _
                                            "Port=" & dbPort & ";" & _
                                            "Database=" & dbDatabase & ";" & _
                                            "User=" & dbUsername & "; " & _
                                            "Password=" & dbPassword & ";" & _
                                            "Option=3;"
            dbConnection.Open()
            Conectar = True
        Catch ex As Exception
            Conectar = False
        End Try
    End Function

    Public Function Desconectar() As Boolean
        Try
            dbConnection.Close()
            Desconectar = True
        Catch ex As Exception
            Desconectar = False
        End Try
    End Function

    Public Function Consultar(ByVal sql As String, ByRef rs As ADODB.Recordset, ByVal ParamArray parametros() As Object) As Boolean
        Try
            dbCommand.ActiveConnection = dbConnection
            dbCommand.CommandType = ADODB.CommandTypeEnum.adCmdText
            dbCommand.CommandText = sql
            ' The command object is shared across calls, so parameters left from the previous
            ' query are deleted before the new ones are appended.
            Do While dbCommand.Parameters.Count > 0
                dbCommand.Parameters.Delete(0)
            Loop
            For Each parametro As Object In parametros
                ' Parameters bind by position, the first argument to the first placeholder in the
                ' SQL.
                dbCommand.Parameters.Append(dbCommand.CreateParameter(Value:=parametro))
            Next
            rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rs.CursorType = ADODB.CursorTypeEnum.adOpenKeyset
            ' A client-side cursor brings the whole result over, so RecordCount holds the real row
            ' count, which the menu tree code tests.
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            rs.Open(dbCommand)
            Consultar = True
        Catch ex As Exception
            Consultar = False
        End Try
    End Function

    Public Function Executar(ByVal sql As String, ByVal ParamArray parametros() As Object) As Boolean
        Try
            Dim comando As New ADODB.Command
            comando.ActiveConnection = dbConnection
            comando.CommandText = sql
            ' The parameter array is passed as Execute's Parameters argument; on failure the error
            ' text is shown in a message box and False is returned, which UpdateDatabase uses to
            ' stop applying updates.
            comando.Execute(, parametros)
            Executar = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Executar = False
        End Try
    End Function

    Public Sub FillDataGrid(ByVal sql As String, ByRef pDataGridView As DataGridView, ByVal ParamArray parametros() As Object)
        ' The handler closes the connection if it was created and shows the error, so a failure
        ' before binding leaves the grid's previous data source in place.
        On Error GoTo err_FillDataGrid
        Dim oConnStr As String
        Dim oConn As System.Data.Odbc.OdbcConnection
        Dim objDt As System.Data.Odbc.OdbcDataAdapter
        Dim objDs As System.Data.DataSet
        oConnStr = "Driver={MySQL ODBC 3.51 Driver};" & _
                    "Server=" & mySqlHostName & ";" & _
                    "Port=" & mySqlPort & ";" & _
                    "Database=" & mySqlDataBase & ";" & _
                    "User=" & mySqlUserName & ";" & _
                    "Password=" & mySqlPassWord & ";" & _
                    "Option=3;"
        oConn = New System.Data.Odbc.OdbcConnection(oConnStr)
        oConn.Open()
        objDt = New System.Data.Odbc.OdbcDataAdapter(sql, oConn)
        For Each parametro As Object In parametros
            ' ODBC parameters are positional, so the empty names do not matter; values fill the
            ' `?` placeholders in order.
            objDt.SelectCommand.Parameters.AddWithValue("", parametro)
        Next
        objDs = New System.Data.DataSet("Pesquisa")
        objDt.Fill(objDs, "principal")
        ' Only the first table of the data set is bound, the one Fill named `principal`.
        pDataGridView.DataSource = objDs.Tables(0)
        oConn.Close()
        Exit Sub
err_FillDataGrid:
        If oConn IsNot Nothing Then oConn.Close()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Public Function GetLastInsertID(ByVal pTabela As String) As Integer
        Dim sql As String = ""
        Dim rs As New ADODB.Recordset
        ' LAST_INSERT_ID is tracked per MySQL connection, so this must run on the shared
        ' connection after an insert done through Executar; every row from pTabela carries the
        ' same value and the first is read. If the query fails the function returns 0.
        sql = "SELECT LAST_INSERT_ID() AS `novo_id` "
        sql &= "FROM " & pTabela & " "
        If Consultar(sql, rs) = True Then
            GetLastInsertID = rs.Fields("novo_id").Value
            rs.Close()
        End If
    End Function

End Module
