Public Class frmDownload

    Private Sub frmDownload_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Mostrada antes de um download feito na mesma thread: desenha já, sem esperar o laço de mensagens.
        If Me.Visible Then Me.Refresh()
    End Sub

End Class
