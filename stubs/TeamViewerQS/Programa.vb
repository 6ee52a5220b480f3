' Substituto do TeamViewer QuickSupport (TeamViewerQS_pt-QS_CONFIG_ID.exe), o programa de assistência remota
' que o Launcher baixa e inicia em Ajuda > Solicitar assistência remota. Aqui ele só abre uma janela que diz
' o que substitui; o servidor de atualizações local o entrega no endereço do próprio código, pelo proxy.
Module Programa

    Sub Main()
        Dim janela As New Form With {.Text = "TeamViewer QuickSupport", .ClientSize = New Size(360, 80), .StartPosition = FormStartPosition.CenterScreen}
        janela.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                            .Text = "Substituto do TeamViewer QuickSupport para testes do Launcher." & vbCrLf & "Nenhuma assistência remota é feita."})
        Application.Run(janela)
    End Sub

End Module
