' Stands in for AS.Comum.modXLIB (continued): the lookups ("consulta tabela", F2 of a field). Each
' lookup number names a table of the shared catalog: funConsultaTabela sets what the lookup
' window of SULibrary shows (glbTituloConsulta, glbSQL, glbCampo, glbNomeColunas,
' glbTamanhoColunas, glbRetorno) and opens it; the chosen row's return fields come back in
' glbItemSelect, joined by "@". Some numbers list rows of the query the caller has just left in
' glbSQL; those of the catalog read the table themselves (a department list by year through
' glbParametro, warehouses of a management unit through glbCondicaoSQL ...). With
' parSomenteDefine the window is not opened (the web API shows the rows itself).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    ''' <summary>Numbers of the lookups of the catalog as the report screens name them.</summary>
    Public Enum enumTabela
        tpAlmoxarifadoXUnidadeGestora = 16
        tpRequisicao = 20
        tpAcerto = 21
        tpDevolucaoMaterialRequisicao = 23
        tpNota = 25
        tpPedido = 27
        tpRecibo = 29
        tpNotaFiscal = 75
        tpUnidadeGestora = 78
        tpTransferencia = 86
    End Enum

    Public Enum eTabelas
        Classificacao = 6
        Almoxarifado = 16
        glbTelaLimiteAlmoxarifado = 16
        UnidadeGestora = 78
    End Enum

    Public Enum TabelasAuxiliares
        Motivo = 3
        Material = 58
        Almoxarifado = 62
        NrBaixaInservivel = 87
    End Enum

    Public Enum enuTabelas
        Almoxarifado = 62
        Material = 58
    End Enum

    Public Enum enuTabela
        Material = 1
        UnidadeGestora = 78
        ItemPedido_PedidoCompra = 88
    End Enum

    Public Enum enumCdCamposConsulta
        CdNotaCompraMaterialConsumo = 75
    End Enum

    Public Enum enuTabelaPaginada
        sptMaterial = 58
    End Enum

    Public Enum enuConsultaTabelaPaginada
        EntradaMaterialConsumo = 58
        EntradaMaterialCompra = 89
        EntradaMaterialCompraInsumos = 90
    End Enum

    Partial Public Module modXLIB

        Public Const CTETabela16 As Integer = 16
        Public Const CTETabela58 As Integer = 58
        Public Const CTETabela69 As Integer = 69
        Public Const CTETabela78 As Integer = 78
        Public Const CTETabela80 As Integer = 80

        ''' <summary>
        ''' Lookup number parNrConsulta (parParametro: a variant some numbers take). Sets up the
        ''' lookup window and, unless parSomenteDefine, opens it; True when a row was chosen
        ''' (glbItemSelect). A number outside the catalog leaves glbSQL as it was.
        ''' </summary>
        Public Function funConsultaTabela(ByVal parNrConsulta As Integer, Optional ByVal parParametro As Object = "", Optional ByVal parSomenteDefine As Boolean = False) As Boolean
            If Not DefineConsulta(parNrConsulta, parParametro) Then
                If Not parSomenteDefine Then supSMsgBox("Consulta " & parNrConsulta & " não disponível.", vbExclamation)
                Return False
            End If
            If parSomenteDefine Then Return False
            Return AbreConsulta(Nothing)
        End Function

        ''' <summary>The catalog's definition of lookup parNrConsulta, without opening it (web API).</summary>
        Public Sub ConsultaTabelaAS(ByVal parNrConsulta As Integer)
            DefineConsulta(parNrConsulta, "")
        End Sub

        ''' <summary>Opens the lookup window as set up (by funConsultaTabela(n, "", True) or by the caller).</summary>
        Public Sub sugConsultaTabelaAS(ByVal parForm As Object, ByVal parDono As Object, ByVal parLargura As Single, ByVal parRecordset As Object,
                                       ByVal parTitulo As String, ByVal parCampos As String, ByVal parColunas As String, ByVal parMultiplo As Boolean,
                                       ByVal parRetorno As String, ByVal parPaginada As Boolean)
            If parTitulo <> "" Then glbTituloConsulta = parTitulo
            If parCampos <> "" Then glbCampo = parCampos
            If parColunas <> "" Then glbNomeColunas = parColunas
            If parRetorno <> "" Then glbRetorno = parRetorno
            AbreConsulta(parForm)
        End Sub

        ''' <summary>
        ''' The lookup of the big tables (materials ...), shown page by page in the original; here the
        ''' same lookup window. parNrConsulta names the table; some list the caller's glbSQL.
        ''' </summary>
        Public Sub sugConsultaTabelaPaginada(ByVal parForm As Object, ByVal parNrConsulta As Integer, Optional ByVal parSomenteAtivos As Boolean = False)
            If Not DefineConsultaPaginada(parNrConsulta) Then
                supSMsgBox("Consulta " & parNrConsulta & " não disponível.", vbExclamation)
                glbItemSelect = ""
                Exit Sub
            End If
            AbreConsulta(parForm)
        End Sub

        ''' <summary>The lookups of the shared tables by their own numbers (8 goods materials, 9 manufacturers), opened at once.</summary>
        Public Sub sugConsultaTabela(ByVal parNrConsulta As Integer, Optional ByVal parCondicao As String = "")
            Select Case parNrConsulta
                Case 8
                    DefineConsulta(41, parCondicao)
                Case 9
                    DefineConsulta(65, parCondicao)
                Case Else
                    If Not DefineConsulta(parNrConsulta, parCondicao) Then
                        supSMsgBox("Consulta " & parNrConsulta & " não disponível.", vbExclamation)
                        glbItemSelect = ""
                        Exit Sub
                    End If
            End Select
            AbreConsulta(Nothing)
        End Sub

        ''' <summary>Opens catalog lookup parNr over parDono (the lookups that classes of the library offer).</summary>
        Friend Function ConsultaCatalogo(parNr As Integer, parDono As Object) As Boolean
            If Not DefineConsulta(parNr, "") Then Return False
            Return AbreConsulta(parDono)
        End Function

        Private Function AbreConsulta(parDono As Object) As Boolean
            ' A query without the typed-text mark "@" is read once here: "*" (every column) becomes
            ' the query's column names, and an empty result shows glbMensagemConsulta instead of an
            ' empty window.
            If (glbRetorno = "*" OrElse glbMensagemConsulta <> "") AndAlso Not glbSQL.Contains("@") Then
                Dim locRs As DAORecordset = Nothing
                If supConsultaSQL(glbSQL, 0, Nothing, locRs) Then
                    If glbRetorno = "*" Then
                        glbRetorno = String.Join(" ", Enumerable.Range(0, locRs.Fields.Count).Select(Function(i) locRs.Fields(i).Name))
                    End If
                    If locRs.EOF AndAlso glbMensagemConsulta <> "" Then
                        supSMsgBox(glbMensagemConsulta, vbInformation)
                        glbMensagemConsulta = ""
                        glbItemSelect = ""
                        Return False
                    End If
                    glbMensagemConsulta = ""
                End If
            End If
            supConsultaTabela2(glbTituloConsulta, glbSQL, 0, parDono)
            Return glbItemSelect <> ""
        End Function

        ' ---------------------------------------------------------------- the catalog

        Private Sub Define(parTitulo As String, parSQL As String, parCampos As String, parColunas As String, parTamanhos As String, parRetorno As String)
            glbTituloConsulta = parTitulo
            glbSQL = parSQL
            glbCampo = parCampos
            glbNomeColunas = parColunas
            glbTamanhoColunas = parTamanhos
            glbRetorno = parRetorno
        End Sub

        ''' <summary>A lookup over the query the caller left in glbSQL: every column is shown, parRetorno comes back.</summary>
        Private Sub DefineSQLChamador(parTitulo As String, parRetorno As String)
            glbTituloConsulta = parTitulo
            glbCampo = ""
            glbNomeColunas = ""
            glbTamanhoColunas = ""
            glbRetorno = parRetorno
        End Sub

        ''' <summary>The materials of type parTipo (1 consumption, 2 goods, 3 works).</summary>
        Private Sub DefineMateriais(parTitulo As String, parTipo As Integer)
            Define(parTitulo, "SELECT cdMaterial, daMaterial FROM Produto WHERE tpMaterial = " & parTipo & " ORDER BY daMaterial",
                   "cdMaterial @daMaterial", "[Código] [Descrição]", "[8] [50]", "cdMaterial")
        End Sub

        ''' <summary>The classifications of table parTabela, by their reduced codes when parReduzido.</summary>
        Private Sub DefineClassificacoes(parTitulo As String, parTabela As String, parReduzido As Boolean)
            If parReduzido Then
                Define(parTitulo, "SELECT cdClasseReduzido, cdClassificacao, dsClassificacao FROM " & parTabela & " ORDER BY cdClassificacao",
                       "cdClasseReduzido cdClassificacao @dsClassificacao", "[Reduzido] [Classificação] [Descrição]", "[8] [15] [40]", "cdClasseReduzido")
            Else
                Define(parTitulo, "SELECT cdClassificacao, dsClassificacao FROM " & parTabela & " ORDER BY cdClassificacao",
                       "cdClassificacao @dsClassificacao", "[Classificação] [Descrição]", "[15] [45]", "cdClassificacao")
            End If
        End Sub

        ''' <summary>The warehouses that parFiltro (a WHERE or nothing) keeps.</summary>
        Private Sub DefineAlmoxarifados(parFiltro As String)
            Define("Almoxarifados", "SELECT cdAlmoxarifado, dsAlmoxarifado FROM Almoxarifado" & parFiltro & " ORDER BY cdAlmoxarifado",
                   "cdAlmoxarifado @dsAlmoxarifado", "[Código] [Almoxarifado]", "[6] [45]", "cdAlmoxarifado")
        End Sub

        ''' <summary>The management unit filter a caller gave as a number in glbCondicaoSQL ("" when none).</summary>
        Private Function FiltroUnidadeGestora(parPrefixo As String) As String
            If Not IsNumeric(Trim(glbCondicaoSQL)) Then Return ""
            Return parPrefixo & " cdUnidadeGestora = " & CLng(Trim(glbCondicaoSQL))
        End Function

        ''' <summary>The warehouses the user may use.</summary>
        Private Function AlmoxarifadosPermitidos() As String
            Return "SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & CLng(glbCdUsuario)
        End Function

        ''' <summary>The year filter of the departments (Localizacao.dtAno), when they are kept per year.</summary>
        Private Function FiltroAnoLocalizacao(parPrefixo As String) As String
            If Not glbInControlaOrgaoAno Then Return ""
            Dim locAno As Integer = CInt(Val(glbParametro))
            If locAno = 0 Then locAno = Year(Today)
            Return parPrefixo & " dtAno = " & locAno
        End Function

        Private Function DefineConsulta(parNr As Integer, parParametro As Object) As Boolean
            Select Case parNr
                Case 1
                    Define("Fornecedores", "SELECT cdFornecedor, nmFornecedor, nmFantasia FROM Fornecedor ORDER BY nmFornecedor",
                           "cdFornecedor @nmFornecedor nmFantasia", "[Código] [Nome] [Nome Fantasia]", "[8] [40] [25]", "cdFornecedor")
                Case 2
                    DefineSQLChamador("Unidades da Federação", "cdPais cdUF nmUF")
                Case 3
                    Define("Motivos", "SELECT cdMotivo, dsMotivo FROM Motivo ORDER BY dsMotivo",
                           "cdMotivo @dsMotivo", "[Código] [Motivo]", "[6] [45]", "cdMotivo")
                Case 4, 68
                    DefineClassificacoes("Classificações - Material de Consumo", "Classificacao", False)
                Case 6
                    DefineClassificacoes("Classificações - Material de Consumo", "Classificacao", True)
                Case 7, 53, 77
                    Define("Órgãos", "SELECT cdLocalReduzido, cdLocalizacao, dsLocalizacao FROM Localizacao" & FiltroAnoLocalizacao(" WHERE") & " ORDER BY cdLocalizacao",
                           "cdLocalReduzido cdLocalizacao @dsLocalizacao", "[Reduzido] [Órgão] [Descrição]", "[8] [15] [40]", "cdLocalReduzido")
                Case 10
                    Define("Países", "SELECT cdPais, nmPais FROM Pais ORDER BY nmPais",
                           "cdPais @nmPais", "[Código] [País]", "[6] [40]", "cdPais nmPais")
                Case 12
                    DefineMateriais("Materiais de Consumo", 1)
                Case 14
                    DefineSQLChamador("Municípios", "cdPais cdUF cdMunicipio")
                Case 16
                    DefineAlmoxarifados(" WHERE cdAlmoxarifado IN (" & AlmoxarifadosPermitidos() & ")" & FiltroUnidadeGestora(" AND"))
                Case 18
                    Define("Locais Físicos", "SELECT cdLocalFisicoReduzido, cdLocalFisico, dsLocalFisico FROM LocalFisico ORDER BY cdLocalFisico",
                           "cdLocalFisicoReduzido cdLocalFisico @dsLocalFisico", "[Reduzido] [Local Físico] [Descrição]", "[8] [15] [40]", "cdLocalFisicoReduzido")
                Case 19
                    Define("Projetos", "SELECT cdProjeto, dsProjeto FROM Projeto ORDER BY cdProjeto",
                           "cdProjeto @dsProjeto", "[Código] [Projeto]", "[6] [45]", "cdProjeto")
                Case 20
                    DefineSQLChamador("Requisições", "nrRequisicao")
                Case 21, 23, 25, 69, 73, 86
                    DefineSQLChamador("Documentos", "nrDocumento")
                Case 22, 24, 44
                    DefineSQLChamador("Materiais", "cdMaterial")
                Case 26
                    DefineSQLChamador("Notas Fiscais", "nrNota nrSerie")
                Case 27
                    DefineSQLChamador("Pedidos", "nrPedido")
                Case 28
                    DefineSQLChamador("Modelos de Relatório", "cdRelatorio")
                Case 29
                    DefineSQLChamador("Recibos", "nrRecibo")
                Case 30
                    DefineSQLChamador("Pedidos", "cdAlmoxarifado nrPedido")
                Case 31
                    DefineSQLChamador("Requisições", "cdAlmoxarifado nrRequisicao")
                Case 32
                    DefineSQLChamador("Notas Fiscais", "cdAlmoxarifado cdFornecedor nrNota nrSerie")
                Case 37
                    DefineClassificacoes("Classificações - Bens", "Classificacao_Bens", False)
                Case 38
                    DefineClassificacoes("Classificações - Obras", "Classificacao_Obras", False)
                Case 39
                    DefineClassificacoes("Classificações - Bens", "Classificacao_Bens", True)
                Case 40
                    DefineClassificacoes("Classificações - Obras", "Classificacao_Obras", True)
                Case 41
                    DefineMateriais("Materiais - Bens", 2)
                Case 42
                    DefineMateriais("Materiais - Obras", 3)
                Case 45
                    Define("Locais Físicos", "SELECT cdLocalFisico, dsLocalFisico FROM LocalFisico ORDER BY cdLocalFisico",
                           "cdLocalFisico @dsLocalFisico", "[Local Físico] [Descrição]", "[15] [45]", "cdLocalFisico")
                Case 46
                    Define("Inventários", "SELECT * FROM Inventario WHERE cdAlmoxarifado IN (" & AlmoxarifadosPermitidos() & ") ORDER BY cdInventario",
                           "", "", "", "cdInventario")
                Case 48
                    Define("Tanques de Combustível", "SELECT * FROM TanqueCombustivel ORDER BY cdTqCombustivel", "", "", "", "cdTqCombustivel")
                Case 51, 88
                    DefineSQLChamador("Itens de Pedido", "cdMaterial")
                Case 52
                    Define("Órgãos", "SELECT cdLocalizacao, dsLocalizacao, dtAno FROM Localizacao" & FiltroAnoLocalizacao(" WHERE") & " ORDER BY cdLocalizacao",
                           "cdLocalizacao @dsLocalizacao dtAno", "[Órgão] [Descrição] [Ano]", "[15] [40] [6]", "cdLocalizacao")
                Case 55, 56
                    DefineSQLChamador("Locais Físicos", "cdLocalFisicoReduzido")
                Case 57
                    DefineSQLChamador("Empenhos", "nrEmpenho")
                Case 61
                    DefineSQLChamador("Autorizações", "nrAutorizacao")
                Case 62
                    DefineAlmoxarifados(" WHERE cdAlmoxarifado IN (" & AlmoxarifadosPermitidos() & ")")
                Case 63
                    Define("Usuários", "SELECT cdUsuario, nmUsuario FROM Usuario ORDER BY nmUsuario",
                           "cdUsuario @nmUsuario", "[Código] [Usuário]", "[6] [40]", "cdUsuario")
                Case 64
                    Define("Exercícios", "SELECT DISTINCT dtAno FROM Localizacao ORDER BY dtAno DESC", "@dtAno", "[Exercício]", "[8]", "dtAno")
                Case 65
                    Define("Fabricantes", "SELECT cdFabricante, dsFabricante FROM Fabricante ORDER BY dsFabricante",
                           "cdFabricante @dsFabricante", "[Código] [Fabricante]", "[6] [45]", "cdFabricante")
                Case 66
                    Define("Categorias", "SELECT cdCategoria, dsCategoria FROM Categoria ORDER BY dsCategoria",
                           "cdCategoria @dsCategoria", "[Código] [Categoria]", "[6] [45]", "cdCategoria")
                Case 75
                    DefineSQLChamador("Notas de Entrada", "nrOrdemNota dtMovimento")
                Case 78
                    Dim locCondicao As String = Trim(glbCondicaoSQL)
                    If IsNumeric(locCondicao) Then locCondicao = ""
                    Define("Unidades Gestoras", "SELECT DISTINCT UG.cdUnidadeGestora, UG.dsUnidadeGestora FROM UnidadeGestora UG" &
                           " WHERE (UG.cdUnidadeGestora IN (SELECT A.cdUnidadeGestora FROM Almoxarifado A WHERE A.cdAlmoxarifado IN (" & AlmoxarifadosPermitidos() & ")) " & locCondicao & ")" &
                           " ORDER BY UG.cdUnidadeGestora",
                           "cdUnidadeGestora @dsUnidadeGestora", "[Código] [Unidade Gestora]", "[6] [45]", "cdUnidadeGestora")
                Case 80
                    DefineAlmoxarifados(FiltroUnidadeGestora(" WHERE"))
                Case 81, 82, 83
                    DefineSQLChamador("Solicitações de Transferência", "nrDocumento cdAlmoxarifado")
                Case 84
                    DefineSQLChamador("Notas Fiscais de Serviço", "nrNFSe")
                Case 85
                    DefineSQLChamador("Notas Fiscais Eletrônicas", "nrNFe")
                Case 87
                    DefineSQLChamador("Baixas de Material Inservível", "nrBaixa")
                Case 999
                    DefineSQLChamador("Consulta", "*")
                Case Else
                    Return False
            End Select
            Return True
        End Function

        Private Function DefineConsultaPaginada(parNr As Integer) As Boolean
            Select Case parNr
                Case 4
                    Define("Materiais", "SELECT cdMaterial, daMaterial, tpMaterial FROM Produto ORDER BY daMaterial",
                           "cdMaterial @daMaterial tpMaterial", "[Código] [Descrição] [Tipo]", "[8] [50] [4]", "cdMaterial")
                Case 12, 58
                    DefineMateriais("Materiais de Consumo", 1)
                Case 59
                    DefineMateriais("Materiais - Bens", 2)
                Case 60
                    DefineMateriais("Materiais - Obras", 3)
                Case 49
                    Define("Materiais com Tanque de Combustível", "SELECT P.cdMaterial, P.daMaterial FROM Produto P WHERE P.cdMaterial IN (SELECT T.cdMaterial FROM TanqueCombustivel T) ORDER BY P.daMaterial",
                           "cdMaterial @daMaterial", "[Código] [Descrição]", "[8] [50]", "cdMaterial")
                Case 67
                    DefineClassificacoes("Classificações - Material de Consumo", "Classificacao", False)
                Case 89, 90
                    Define("Materiais", "SELECT cdMaterial, daMaterial, tpMaterial FROM Produto WHERE tpMaterial IN (1, 2, 3) ORDER BY daMaterial",
                           "cdMaterial @daMaterial tpMaterial", "[Código] [Descrição] [Tipo]", "[8] [50] [4]", "cdMaterial")
                Case 22, 24, 88
                    DefineSQLChamador("Materiais", "cdMaterial")
                Case Else
                    Return False
            End Select
            Return True
        End Function

    End Module

End Namespace
