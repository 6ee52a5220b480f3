''' <summary>
''' Applies numbered blocks of SQL from db_update.txt in the application folder, skipping any block
''' whose number is not above the one stored in the `sistema.launcher.versaoBancoDados` setting.
''' Lines are read one at a time: a `--- BEG #` header sets the block number, other lines are
''' collected into a statement until a `/` or `--- END` line runs it through Executar, and each
''' finished block stores its number with SetConfig. Executar works on the shared connection, so
''' Conectar must have opened it first.
''' </summary>
Module modAutoUpdateDatabase

    Sub UpdateDatabase()
        Dim sql As String = ""
        Dim dbFile As String
        Dim FNum As Integer

        Dim versao As Integer

        Dim linha As String
        dbFile = My.Application.Info.DirectoryPath & "\" & "db_update.txt"
        FNum = FreeFile()
        Dim lastDB = GetConfig("sistema.launcher.versaoBancoDados")
        ' A missing setting is created as 0, so the first run applies every block numbered above
        ' 0.
        If lastDB = "" Then
            lastDB = "0"
            SetConfig("sistema.launcher.versaoBancoDados", "0", "Última atualização do banco de dados `nss`")
        End If
        If Dir(dbFile) <> "" Then
            FileOpen(FNum, dbFile, OpenMode.Input)
            Do While Not EOF(FNum)
                linha = LineInput(FNum)
                linha = Trim(linha)
                If Len(linha) > 0 Then
                    'se detectar o comando de inicio
                    If Left(linha, 9) = "--- BEG #" Then
                        ' The four characters after `--- BEG # ` are the number, e.g. `--- BEG #
                        ' 0012` gives 12.
                        versao = Mid(linha, 11, 4)
                    ElseIf versao > lastDB Then
                        If Left(linha, 7) = "--- END" Then
                            'Executa a última instrução de atualização do arquivo; se falhar, o bloco não é registrado e roda de novo no próximo login
                            If Trim(sql) <> "" Then
                                Try
                                    If Not Executar(sql) Then Exit Do
                                Catch ex As Exception

                                End Try
                            End If
                            ' Raising lastDB here means blocks must appear in ascending order; a
                            ' later block with a lower or equal number is skipped.
                            lastDB = versao
                            SetConfig("sistema.launcher.versaoBancoDados", versao, "Última atualização do banco de dados")
                            sql = ""
                        ElseIf linha = "/" And Trim(sql) <> "" Then
                            'Executa uma instrução de atualização do arquivo; se falhar, as seguintes não rodam
                            Try
                                If Not Executar(sql) Then Exit Do
                            Catch ex As Exception

                            End Try
                            sql = ""
                        Else
                            ' Each line is appended with line-break characters, so a statement
                            ' spanning several lines keeps them apart.
                            sql &= linha & vbLf & vbCr
                        End If
                    End If
                End If
            Loop
            ' Also reached after an Exit Do, so the file is closed when a statement fails.
            FileClose(FNum)
        End If
    End Sub
End Module
