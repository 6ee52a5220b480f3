Module ShowCenteredMessageBox

    ''' <summary>
    ''' Mostra a mensagem sobre a janela dona e devolve o botão escolhido.
    ''' </summary>
    Public Function ShowMsgBox(ByVal owner As IWin32Window, ByVal texto As String, ByVal titulo As String, ByVal botoes As MessageBoxButtons, ByVal icone As MessageBoxIcon) As DialogResult
        Return MessageBox.Show(owner, texto, titulo, botoes, icone)
    End Function

End Module
