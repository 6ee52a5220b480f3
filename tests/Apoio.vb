Imports System.Reflection

''' <summary>
''' Apoio comum aos testes: conexão com o banco de teste e resposta às caixas de mensagem modais.
''' </summary>
Public Module Apoio

    ''' <summary>
    ''' Não faz nada: AtualizacaoTests roda este assembly com ExecuteAssembly para que Assembly.GetEntryAssembly,
    ''' lido por frmPrincipal.CheckUpdate, responda no AppDomain dos testes como responde no programa.
    ''' </summary>
    Public Sub Main()
    End Sub

    ''' <summary>
    ''' Lê o mysql.cfg da pasta dos testes (escrito por .ci/ambiente.sh) e conecta, como o programa faz.
    ''' </summary>
    Public Sub Conectar()
        CarregarConfiguracaoMySql()
        Assert.True(modMySQL.Conectar(mySqlHostName, mySqlPort, mySqlDataBase, mySqlUserName, mySqlPassWord), "sem conexão com o MariaDB")
    End Sub

    ''' <summary>
    ''' Roda a ação respondendo, na ordem, às caixas de mensagem que ela abrir (a última resposta vale
    ''' para as seguintes) e devolve o texto de cada uma.
    ''' </summary>
    Public Function ResponderDialogos(ByVal acao As Action, ByVal ParamArray respostas() As DialogResult) As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each janela As Form In Application.OpenForms.Cast(Of Form).ToList
                    If janela.GetType.Name = "MessageBoxForm" AndAlso janela.Visible AndAlso janela.DialogResult = DialogResult.None Then
                        Dim campo As FieldInfo = janela.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(CStr(campo.GetValue(janela)))
                        janela.DialogResult = If(respostas.Length = 0, DialogResult.OK, respostas(Math.Min(textos.Count, respostas.Length) - 1))
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            acao()
        Finally
            relogio.Stop()
            relogio.Dispose()
        End Try
        Return textos
    End Function

End Module
