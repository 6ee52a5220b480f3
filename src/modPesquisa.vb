''' <summary>
''' Opens the shared search form frmPesquisaSimples for three tables, access profiles, systems and
''' users, by filling its numbered properties and showing it owned by the calling form. Each routine
''' passes the calling form and method name through unchanged, along with an optional extra
''' criterion, and asks for a result to be returned. The header array, the listed expressions and
''' the filter expressions are parallel: entry n of each describes the same column, so the three
''' must grow or shrink together.
''' </summary>
Module modPesquisa

    Public Sub PesquisarPerfil(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional ByVal pCriterioOpcional As String = "")
        Dim frmP As New frmPesquisaSimples()
        frmP.p0TituloJanelaPesquisa = "Pesquisar Perfil de Acesso"
        frmP.p1FormOrigem = pFormOrigem
        frmP.p2MetodoOrigem = pMetodoOrigem
        frmP.p3Tabela = "`" & mySqlDataBase & "`.`permissao_menu`"
        frmP.p4CriterioOpcional = pCriterioOpcional
        frmP.p5OrdemListagem = "`descricao`"
        ' Each header pairs a caption with a one-letter flag read by the search form.
        frmP.p6Colunas = New String(,) {{"Código", "E"}, {"Descrição", "E"}}
        ' LPAD zero-fills the code to five characters, e.g. 42 becomes `00042`, and the filter
        ' list repeats the same expression so typed codes match the padded text shown.
        frmP.p7ColunasLista = New String() {"CONVERT(LPAD(`id_permissao`, 5, '0') USING utf8) AS `id_permissao`", "`descricao`"}
        frmP.p8ColunasFiltro = New String() {"CONVERT(LPAD(`id_permissao`, 5, '0') USING utf8)", "`descricao`"}
        frmP.p9RetornarResultado = True
        frmP.p10GroupBy = ""
        ' Showing with an owner keeps the search window above the calling form without blocking
        ' it.
        frmP.Show(frmP.p1FormOrigem)
    End Sub

    Public Sub PesquisarSistema(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional ByVal pCriterioOpcional As String = "")
        Dim frmP As New frmPesquisaSimples()
        frmP.p0TituloJanelaPesquisa = "Pesquisar Sistema"
        frmP.p1FormOrigem = pFormOrigem
        frmP.p2MetodoOrigem = pMetodoOrigem
        frmP.p3Tabela = "`" & mySqlDataBase & "`.`sistemas`"
        frmP.p4CriterioOpcional = pCriterioOpcional
        frmP.p5OrdemListagem = "`nome`"
        frmP.p6Colunas = New String(,) {{"Código", "E"}, {"Nome", "E"}, {"Descrição", "E"}, {"Caminho do Executável", "E"}, {"Prefixo do Banco de Dados", "E"}}
        frmP.p7ColunasLista = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`", "`nome`", "`descricao`", "`caminho_exe`", "`prefixo_tabelas`"}
        frmP.p8ColunasFiltro = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)", "`nome`", "`descricao`", "`caminho_exe`", "`prefixo_tabelas`"}
        frmP.p9RetornarResultado = True
        frmP.p10GroupBy = ""
        frmP.Show(frmP.p1FormOrigem)
    End Sub

    Public Sub PesquisarUsuario(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional ByVal pCriterioOpcional As String = "")
        Dim frmP As New frmPesquisaSimples()
        frmP.p0TituloJanelaPesquisa = "Pesquisar Usuário"
        frmP.p1FormOrigem = pFormOrigem
        frmP.p2MetodoOrigem = pMetodoOrigem
        frmP.p3Tabela = "`" & mySqlDataBase & "`.`usuarios`"
        frmP.p4CriterioOpcional = pCriterioOpcional
        frmP.p5OrdemListagem = "`nome`, `id`"
        frmP.p6Colunas = New String(,) {{"Código", "D"}, {"Nome Completo", "E"}, {"Login", "E"}, {"Tipo de Conta", "E"}, {"Perfil de Acesso Aos Menus", "E"}, {"Data e Hora do Último Acesso", "E"}}
        ' The account type is spelled out from the `administrador` flag, the profile column looks
        ' up `id_permissao - descricao` in `permissao_menu` through `perfil_menu`, and the last
        ' access is formatted as day/month/year with time.
        frmP.p7ColunasLista = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`", "`nome`", "`login`", "IF(`administrador` = 1, 'Administrador', 'Limitado')", "(SELECT CONVERT(CONCAT(`id_permissao`, ' - ', `descricao`) USING utf8) FROM `" & mySqlDataBase & "`.`permissao_menu` WHERE `id_permissao` = `perfil_menu`)", "DATE_FORMAT(`ultimo_acesso`, '%d/%m/%Y %T')"}
        ' Filtering runs on the same expressions, so users can search by the displayed profile
        ' text or the formatted date.
        frmP.p8ColunasFiltro = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)", "`nome`", "`login`", "IF(`administrador` = 1, 'Administrador', 'Limitado')", "(SELECT CONVERT(CONCAT(`id_permissao`, ' - ', `descricao`) USING utf8) FROM `" & mySqlDataBase & "`.`permissao_menu` WHERE `id_permissao` = `perfil_menu`)", "DATE_FORMAT(`ultimo_acesso`, '%d/%m/%Y %T')"}
        frmP.p9RetornarResultado = True
        frmP.p10GroupBy = ""
        frmP.Show(frmP.p1FormOrigem)
    End Sub
End Module
