<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPesquisaSimples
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
        Me.labelPesquisa = New System.Windows.Forms.Label()
        Me.txtPesquisa = New System.Windows.Forms.TextBox()
        Me.dgvPesquisa = New System.Windows.Forms.DataGridView()
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labelPesquisa
        '
        Me.labelPesquisa.AutoSize = True
        Me.labelPesquisa.Location = New System.Drawing.Point(12, 15)
        Me.labelPesquisa.Name = "labelPesquisa"
        Me.labelPesquisa.Size = New System.Drawing.Size(60, 15)
        Me.labelPesquisa.TabIndex = 0
        Me.labelPesquisa.Text = "Pesquisar:"
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPesquisa.Location = New System.Drawing.Point(78, 12)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(694, 23)
        Me.txtPesquisa.TabIndex = 1
        '
        'dgvPesquisa
        '
        Me.dgvPesquisa.AllowUserToAddRows = False
        Me.dgvPesquisa.AllowUserToDeleteRows = False
        Me.dgvPesquisa.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPesquisa.Location = New System.Drawing.Point(12, 41)
        Me.dgvPesquisa.MultiSelect = False
        Me.dgvPesquisa.Name = "dgvPesquisa"
        Me.dgvPesquisa.ReadOnly = True
        Me.dgvPesquisa.RowHeadersVisible = False
        Me.dgvPesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPesquisa.Size = New System.Drawing.Size(760, 408)
        Me.dgvPesquisa.TabIndex = 2
        '
        'frmPesquisaSimples
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.Controls.Add(Me.dgvPesquisa)
        Me.Controls.Add(Me.txtPesquisa)
        Me.Controls.Add(Me.labelPesquisa)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeBox = False
        Me.Name = "frmPesquisaSimples"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisar"
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labelPesquisa As System.Windows.Forms.Label
    Friend WithEvents txtPesquisa As System.Windows.Forms.TextBox
    Friend WithEvents dgvPesquisa As System.Windows.Forms.DataGridView
End Class
