Public Class frmAguarde

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal mensagem As String)
        InitializeComponent()
        lblMensagem.Text = mensagem
    End Sub

    Private Sub frmAguarde_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' A janela é mostrada antes de um processo demorado: desenha já, sem esperar o laço de mensagens.
        If Me.Visible Then Me.Refresh()
    End Sub

End Class
