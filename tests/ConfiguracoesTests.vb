Imports System.IO
Imports System.Reflection

''' <summary>
''' These tests drive the parameter list and its editor, the MySQL settings form, and the
''' configuration file that form writes.
''' </summary>
Public Class ConfiguracoesTests

    Private Const nome As String = "teste_parametro_job17"
    Private Const outro As String = "teste_parametro_outro"

    ' Os eventos protegidos (OnDoubleClick, OnKeyDown) passam pelo Handles do formulário como o usuário.
    Private Shared Sub Evento(controle As Control, metodo As String, args As EventArgs)
        ' Unlike the helper in the user tests, the method is looked up on Control itself. Invoke
        ' still dispatches to any override on the runtime type.
        GetType(Control).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(controle, New Object() {args})
    End Sub

    ''' <summary>
    ''' Pumps messages until the deadline so WinForms timers can tick. The 20 ms sleep keeps the
    ''' loop from spinning.
    ''' </summary>
    Private Shared Sub Esperar(ms As Integer)
        Dim fim As Date = Now.AddMilliseconds(ms)
        While Now < fim
            ' A plain Sleep would block the timers this wait exists for.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Returns the value column of the row named parametro, or Nothing when that row is absent,
    ''' which the removal checks use.
    ''' </summary>
    Private Shared Function Valor(frm As frmConfiguracoes, parametro As String) As String
        For Each item As ListViewItem In frm.lvParametros.Items
            If item.Text = parametro Then Return item.SubItems(1).Text
        Next
        Return Nothing
    End Function

    Private Shared Sub Selecionar(frm As frmConfiguracoes, parametro As String)
        ' Clearing first ensures only the named row is selected. First throws if the name is
        ' missing.
        frm.lvParametros.SelectedItems.Clear()
        frm.lvParametros.Items.Cast(Of ListViewItem).First(Function(i) i.Text = parametro).Selected = True
    End Sub

    Private Shared Function Editor() As frmConfiguracoesEdit
        ' First throws when no editor is open, so a failed open fails the test where it happens.
        Return Application.OpenForms.OfType(Of frmConfiguracoesEdit).First
    End Function

    <Fact>
    Public Sub Parametros_ListarFiltrarAdicionarEditarRemover()
        Apoio.Conectar()
        ' The ? placeholder receives outro as a parameter. This second parameter gives the filter
        ' something to hide and Limpar something to restore.
        modMySQL.Executar("REPLACE INTO `configuracao` (`parametro`, `valor`) VALUES (?, '0')", outro)
        modMySQL.Desconectar()
        Dim frm As New frmConfiguracoes
        frm.Show()
        Try
            ' The list is filled when the form is shown.
            Assert.Equal("0", Valor(frm, outro))

            ' Adicionar: instância nova, não modal.
            frm.btAdicionar.PerformClick()
            ' Adding opens an editor without blocking, so it can be filled right away.
            Editor.txtParametro.Text = nome
            Editor.txtValor.Text = "1"
            Editor.btSalvar.PerformClick()
            Assert.Equal("1", Valor(frm, nome))

            ' Filtro um segundo depois da última tecla; Limpar traz tudo de volta.
            frm.txtLocalizar.Text = "job17"
            ' Waits 1500 ms so the one-second filter delay has passed, with margin.
            Esperar(1500)
            Assert.Equal(1, frm.lvParametros.Items.Count)
            frm.btLimpar.PerformClick()
            Assert.Equal("0", Valor(frm, outro))

            ' Duplo clique: instância nova em ShowDialog, respondida quando abre.
            Selecionar(frm, nome)
            Dim carregado As String = ""
            ' ShowDialog blocks the call below until the editor closes. The timer ticks inside the
            ' dialog's message loop and 200 ms lets the editor load. It stops itself so it answers
            ' only once.
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   carregado = Editor.txtParametro.Text & "=" & Editor.txtValor.Text
                                   Editor.txtValor.Text = "2"
                                   Editor.btSalvar.PerformClick()
                               End Sub
            t.Start()
            ' The call returns only after the timer's save closed the dialog.
            Evento(frm.lvParametros, "OnDoubleClick", EventArgs.Empty)
            ' The text captured before editing proves the editor opened with the selected name and
            ' value 1.
            Assert.Equal(nome & "=1", carregado)
            Assert.Equal("2", Valor(frm, nome))

            ' Enter: instância padrão, a janela de baixo desabilitada até fechar.
            Selecionar(frm, nome)
            Evento(frm.lvParametros, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            ' While the default editor is open, the list form is disabled.
            Assert.False(frm.Enabled)
            Assert.Equal("2", Editor.txtValor.Text)
            Editor.txtValor.Text = "3"
            Editor.btSalvar.PerformClick()
            ' Saving must close the editor and re-enable the list form.
            Assert.True(frm.Enabled)
            Assert.Equal("3", Valor(frm, nome))

            ' Remover pelo botão e pela tecla Delete, cada um confirmado com Sim.
            frm.btAdicionar.PerformClick()
            Editor.txtParametro.Text = nome & "b"
            Editor.btSalvar.PerformClick()
            Selecionar(frm, nome)
            ' Exactly one dialog appears, the confirmation, answered Yes.
            Assert.Single(Apoio.ResponderDialogos(Sub() frm.btRemover.PerformClick(), DialogResult.Yes))
            Selecionar(frm, nome & "b")
            ' Delete on the list must ask the same single confirmation.
            Assert.Single(Apoio.ResponderDialogos(Sub() Evento(frm.lvParametros, "OnKeyDown", New KeyEventArgs(Keys.Delete)), DialogResult.Yes))
            ' The list is reloaded from the table, so the checks below see stored state.
            frm.EncheListView()
            Assert.Null(Valor(frm, nome))
            Assert.Null(Valor(frm, nome & "b"))
        Finally
            frm.Close()
            Apoio.Conectar()
            ' The LIKE on nome plus "%" removes both nome and nome plus "b".
            modMySQL.Executar("DELETE FROM `configuracao` WHERE `parametro` LIKE ? OR `parametro` = ?", nome & "%", outro)
            modMySQL.Desconectar()
        End Try
    End Sub

    <Fact>
    Public Sub Parametros_NomeVazioRecusado()
        modPrincipal.CarregarConfiguracaoMySql()
        Dim frm As New frmConfiguracoes
        frm.Show()
        Try
            frm.btAdicionar.PerformClick()
            ' A name of only spaces counts as empty.
            Editor.txtParametro.Text = "  "
            Editor.txtValor.Text = "x"
            Assert.Equal({"Informe o nome do parâmetro!"}, Apoio.ResponderDialogos(Sub() Editor.btSalvar.PerformClick()))
            ' After the refusal the editor stays open for correction.
            Assert.True(Editor.Visible)
            Editor.btCancelar.PerformClick()
            ' No row with an empty name may appear in the list.
            Assert.Null(Valor(frm, ""))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MySql_PortaAlteradaFicaNoArquivo()
        modPrincipal.CarregarConfiguracaoMySql()
        ' The save writes the real settings file, so its text is kept for restoring in Finally.
        Dim original As String = File.ReadAllText(modPrincipal.ArquivoConfiguracaoMySql)
        Dim porta As Integer = modPrincipal.mySqlPort
        Dim frm As New frmMySqlConfig
        frm.Show()
        Try
            Assert.Equal(porta.ToString, frm.txtPorta.Text)
            frm.txtPorta.Text = "3399"
            frm.btSalvar.PerformClick()
            ' The port is zeroed so the next assertion can pass only by reading the port from the
            ' file.
            modPrincipal.mySqlPort = 0
            modPrincipal.CarregarConfiguracaoMySql()
            ' 3399 must come back from the file written by btSalvar.
            Assert.Equal(3399, modPrincipal.mySqlPort)
        Finally
            File.WriteAllText(modPrincipal.ArquivoConfiguracaoMySql, original)
            modPrincipal.mySqlPort = porta
            frm.Dispose()
        End Try
    End Sub

End Class
