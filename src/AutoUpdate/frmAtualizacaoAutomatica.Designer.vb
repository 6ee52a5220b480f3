Namespace Global.AutoUpdate

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmAtualizacaoAutomatica
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblMensagem = New System.Windows.Forms.Label()
            Me.pBarArquivo = New Global.Launcher.ProgressBarEx()
            Me.pBarGeral = New Global.Launcher.ProgressBarEx()
            Me.SuspendLayout()
            '
            'lblMensagem
            '
            Me.lblMensagem.AutoEllipsis = True
            Me.lblMensagem.Location = New System.Drawing.Point(12, 9)
            Me.lblMensagem.Name = "lblMensagem"
            Me.lblMensagem.Size = New System.Drawing.Size(410, 20)
            Me.lblMensagem.TabIndex = 0
            Me.lblMensagem.Text = "Verificando os arquivos..."
            '
            'pBarArquivo
            '
            Me.pBarArquivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pBarArquivo.Location = New System.Drawing.Point(12, 35)
            Me.pBarArquivo.Name = "pBarArquivo"
            Me.pBarArquivo.Size = New System.Drawing.Size(410, 18)
            Me.pBarArquivo.TabIndex = 1
            '
            'pBarGeral
            '
            Me.pBarGeral.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pBarGeral.Location = New System.Drawing.Point(12, 62)
            Me.pBarGeral.Name = "pBarGeral"
            Me.pBarGeral.Size = New System.Drawing.Size(410, 18)
            Me.pBarGeral.TabIndex = 2
            '
            'frmAtualizacaoAutomatica
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(434, 94)
            Me.ControlBox = False
            Me.Controls.Add(Me.pBarGeral)
            Me.Controls.Add(Me.pBarArquivo)
            Me.Controls.Add(Me.lblMensagem)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "frmAtualizacaoAutomatica"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Atualização Automática"
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents lblMensagem As System.Windows.Forms.Label
        Friend WithEvents pBarArquivo As Global.Launcher.ProgressBarEx
        Friend WithEvents pBarGeral As Global.Launcher.ProgressBarEx
    End Class

End Namespace
