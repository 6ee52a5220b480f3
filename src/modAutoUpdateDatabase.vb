Module modAutoUpdateDatabase

    Sub UpdateDatabase()
        Dim sql As String = ""
        Dim dbUp As String = ""
        Dim dbFile As String
        Dim FNum As Integer
        Dim reading_sql As Boolean = False

        Dim Counter As Integer

        Dim htmp As String
        dbFile = My.Application.Info.DirectoryPath & "\" & "db_update.txt"
        FNum = FreeFile()
        Dim lastDB = GetConfig("sistema.launcher.versaoBancoDados")
        If lastDB = "" Then
            lastDB = "0"
            SetConfig("sistema.launcher.versaoBancoDados", "0", "Última atualização do banco de dados `nss`")
        End If
        If Dir(dbFile) <> "" Then
            FileOpen(FNum, dbFile, OpenMode.Input)
            Do While Not EOF(FNum)
                htmp = LineInput(FNum)
                htmp = Trim(htmp)
                If Len(htmp) > 0 Then
                    'se detectar o comando de inicio
                    If Left(htmp, 9) = "--- BEG #" Then
                        Counter = Mid(htmp, 11, 4)
                    ElseIf Counter > lastDB Then
                        If Left(htmp, 7) = "--- END" Then
                            'Executa a última instrução de atualização do arquivo; se falhar, o bloco não é registrado e roda de novo no próximo login
                            If Trim(sql) <> "" Then
                                Try
                                    If Not Executar(sql) Then Exit Do
                                Catch ex As Exception

                                End Try
                            End If
                            lastDB = Counter
                            SetConfig("sistema.launcher.versaoBancoDados", Counter, "Última atualização do banco de dados")
                            reading_sql = False
                            sql = ""
                        ElseIf htmp = "/" And Trim(sql) <> "" Then
                            'Executa uma instrução de atualização do arquivo; se falhar, as seguintes não rodam
                            Try
                                If Not Executar(sql) Then Exit Do
                            Catch ex As Exception

                            End Try
                            sql = ""
                        Else
                            sql &= htmp & vbLf & vbCr
                        End If
                    End If
                End If
            Loop
            FileClose(FNum)
        End If
    End Sub
End Module
