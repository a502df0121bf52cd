Imports SULibrary.modSUSQL

''' <summary>
''' The rows the consultas and relatórios read, written by the tests and removed again: warehouses
''' of a management unit the test user may see, materials with balances, suppliers, requesters,
''' notes, requisitions, transfers, lots. Each routine takes a fresh code and remembers it; Dispose
''' deletes every row of every table that carries one of the remembered codes (so also the rows the
''' programs write from them). Use on the screens' thread (inside Sessao.Tela):
''' <code>Using locDados As New Cadastros() ... End Using</code>
''' Operations of Movimento (funRetornaDsOperacao): 0 implantação, 1 entrega de requisição,
''' 2 aplicação imediata, 3 devolução de requisição, 4 devolução de nota, 5 transferência (saída),
''' 6 transferência (entrada), 7 nota de compra.
''' </summary>
Public Class Cadastros
    Implements IDisposable

    ''' <summary>The remembered codes, by the column that carries them.</summary>
    Private ReadOnly glfCodigos As New Dictionary(Of String, List(Of Integer))(StringComparer.OrdinalIgnoreCase)
    Private glfUnidadeGestora As Integer
    Private glfUnidadeMedida As Integer
    Private ReadOnly glfClasses As New Dictionary(Of Integer, Integer)
    ''' <summary>Deletes of rows no remembered code reaches, run by Dispose.</summary>
    Private ReadOnly glfLimpezas As New List(Of Action)

    ''' <summary>The first column of the first row of a query, or Nothing.</summary>
    Public Shared Function Valor(parSQL As String, ParamArray parValores() As Object) As Object
        Dim locRs As VBLibrary.DAORecordset = Nothing
        If Not supCreateRecordsetParametros(parSQL, locRs, parValores) Then Throw New InvalidOperationException("SQL recusado: " & parSQL)
        Dim locValor As Object = If(locRs.EOF, Nothing, locRs(0).Value)
        locRs.Close()
        Return If(TypeOf locValor Is DBNull, Nothing, locValor)
    End Function

    ''' <summary>Runs a statement with parameters @p0, @p1 ...</summary>
    Public Shared Sub Executa(parSQL As String, ParamArray parValores() As Object)
        supExecutaParametros(parSQL, parValores)
    End Sub

    ''' <summary>A code not yet used in the table (below parLimite), remembered under the column's name.</summary>
    Public Function Novo(parTabela As String, parCampo As String, Optional parLimite As Integer = Integer.MaxValue) As Integer
        Dim locCodigo As Integer = CInt(Valor("SELECT COALESCE(MAX(" & parCampo & "), 0) + 1 FROM " & parTabela & " WHERE " & parCampo & " < @p0", parLimite))
        Lembra(parCampo, locCodigo)
        Return locCodigo
    End Function

    ''' <summary>Remembers a code written otherwise (by the program), so Dispose removes its rows.</summary>
    Public Sub Lembra(parCampo As String, parCodigo As Integer)
        If Not glfCodigos.ContainsKey(parCampo) Then glfCodigos(parCampo) = New List(Of Integer)
        If Not glfCodigos(parCampo).Contains(parCodigo) Then glfCodigos(parCampo).Add(parCodigo)
    End Sub

    ''' <summary>The management unit of this set of rows (below 9990, where the screens filter by it).</summary>
    Public ReadOnly Property UnidadeGestora As Integer
        Get
            If glfUnidadeGestora = 0 Then
                glfUnidadeGestora = Novo("UnidadeGestora", "cdUnidadeGestora", 9000)
                Executa("INSERT INTO UnidadeGestora (cdUnidadeGestora, dtVigencia, dsUnidadeGestora, idSituacao) VALUES (@p0, @p1, @p2, 1)", glfUnidadeGestora, New Date(2000, 1, 1), "UNIDADE GESTORA DE TESTE " & glfUnidadeGestora)
            End If
            Return glfUnidadeGestora
        End Get
    End Property

    ''' <summary>
    ''' A warehouse of the management unit, linked to it, open to the test user, with today as its
    ''' movement date.
    ''' </summary>
    Public Function Almoxarifado(parDescricao As String) As Integer
        Dim locCodigo As Integer = Novo("Almoxarifado", "cdAlmoxarifado")
        Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, inTransferencia, cdUnidadeGestora) VALUES (@p0, @p1, 0, @p2)", locCodigo, parDescricao, UnidadeGestora)
        Executa("INSERT INTO UnidadeGestoraXAlmoxarifado (cdUnidadeGestora, cdAlmoxarifado) VALUES (@p0, @p1)", UnidadeGestora, locCodigo)
        Executa("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", Sessao.UsuarioTeste, locCodigo)
        Executa("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, @p1)", locCodigo, Today)
        Return locCodigo
    End Function

    ''' <summary>The unit of measure of this set's materials.</summary>
    Public ReadOnly Property UnidadeMedida As Integer
        Get
            If glfUnidadeMedida = 0 Then
                glfUnidadeMedida = Novo("UnidadeMedida", "cdUnidadeMedida")
                Executa("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'UNIDADE DE TESTE', 'UT')", glfUnidadeMedida)
            End If
            Return glfUnidadeMedida
        End Get
    End Property

    ''' <summary>The (analytic) classification of this set's consumption materials; its code (unmasked, as stored) is "9" and its reduced code in four digits.</summary>
    Public ReadOnly Property Classe As Integer
        Get
            Return ClasseDoTipo(1)
        End Get
    End Property

    '''
    ''' The classification of this set's materials of a type: 1 consumo (Classificacao), 2 bens
    ''' (Classificacao_Bens), 3 obras (Classificacao_Obras); a reduced code used in none of the three.
    '''
    Public Function ClasseDoTipo(parTipo As Integer) As Integer
        If Not glfClasses.ContainsKey(parTipo) Then
            Dim locCodigo As Integer = CInt(Valor("SELECT COALESCE(MAX(c), 0) + 1 FROM (SELECT cdClasseReduzido AS c FROM Classificacao UNION ALL SELECT cdClasseReduzido FROM Classificacao_Bens UNION ALL SELECT cdClasseReduzido FROM Classificacao_Obras) t"))
            Lembra("cdClasseReduzido", locCodigo)
            Executa("INSERT INTO " & {"Classificacao", "Classificacao_Bens", "Classificacao_Obras"}(parTipo - 1) & " (cdClasseReduzido, cdClassificacao, dsClassificacao) VALUES (@p0, @p1, @p2)",
                    locCodigo, Codigo(locCodigo), "CLASSE DE TESTE " & locCodigo)
            If parTipo = 1 Then Executa("UPDATE Classificacao SET inNatureza = 'A', nrNivel = 1 WHERE cdClasseReduzido = @p0", locCodigo)
            glfClasses(parTipo) = locCodigo
        End If
        Return glfClasses(parTipo)
    End Function

    ''' <summary>A material (tpMaterial 1 consumo, 2 bens, 3 obras) of the set's unit and class of its type, stocked, unblocked, without lots or places.</summary>
    Public Function Material(parDescricao As String, Optional parTipo As Integer = 1) As Integer
        Dim locCodigo As Integer = Novo("Produto", "cdMaterial")
        Executa("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial, cdUnidadeMedida, cdClasseReduzido, inControleLocalFisico, inControleVencimento, cdLocalFisico, inBloqueio, inEstocavel)" &
                " VALUES (@p0, @p1, @p1, @p2, @p3, @p4, 0, 0, 0, 0, -1)", locCodigo, parDescricao, parTipo, UnidadeMedida, ClasseDoTipo(parTipo))
        Return locCodigo
    End Function

    ''' <summary>The balance of a material in a warehouse (quantity and value; the average cost is their quotient).</summary>
    Public Sub Saldo(parAlmoxarifado As Integer, parMaterial As Integer, parQuantidade As Decimal, parValor As Decimal)
        Executa("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio, dtUltimoMovimento) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                parAlmoxarifado, parMaterial, parQuantidade, parValor, If(parQuantidade = 0, 0D, Math.Round(parValor / parQuantidade, 8)), Today)
    End Sub

    ''' <summary>
    ''' The stock the balance consultas and reports read: two warehouses (ALMOXARIFADO CENTRAL DE
    ''' TESTE and ALMOXARIFADO DA SAUDE DE TESTE), two materials (PAPEL A4 DE TESTE and CANETA AZUL DE
    ''' TESTE), the paper's balance in both and the pen's in the central one (each quantity and value).
    ''' </summary>
    Public Sub Saldos(ByRef parCentral As Integer, ByRef parSaude As Integer, ByRef parPapel As Integer, ByRef parCaneta As Integer, parPapelCentral As Decimal(), parPapelSaude As Decimal(), parCanetaCentral As Decimal())
        parCentral = Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
        parSaude = Almoxarifado("ALMOXARIFADO DA SAUDE DE TESTE")
        parPapel = Material("PAPEL A4 DE TESTE")
        parCaneta = Material("CANETA AZUL DE TESTE")
        Saldo(parCentral, parPapel, parPapelCentral(0), parPapelCentral(1))
        Saldo(parSaude, parPapel, parPapelSaude(0), parPapelSaude(1))
        Saldo(parCentral, parCaneta, parCanetaCentral(0), parCanetaCentral(1))
    End Sub

    ''' <summary>
    ''' The stock the control-point consultas and reports read: a warehouse (ALMOXARIFADO DE TESTE)
    ''' holding 7 (17,50) of the paper (PAPEL A4 DE TESTE, in parPapel), below its minimum of 10
    ''' (average 30, maximum 50, reorder 20 %: at 12), and 40 (60,00) of the pen (CANETA AZUL DE
    ''' TESTE), above the same levels. Returns the warehouse.
    ''' </summary>
    Public Function AbaixoDoMinimo(ByRef parPapel As Integer) As Integer
        Dim locAlmoxarifado As Integer = Almoxarifado("ALMOXARIFADO DE TESTE")
        parPapel = Material("PAPEL A4 DE TESTE")
        Dim locCaneta As Integer = Material("CANETA AZUL DE TESTE")
        Saldo(locAlmoxarifado, parPapel, 7, 17.5D)
        Saldo(locAlmoxarifado, locCaneta, 40, 60D)
        NiveisEstoque(locAlmoxarifado, parPapel, 10, 30, 50, 20)
        NiveisEstoque(locAlmoxarifado, locCaneta, 10, 30, 50, 20)
        Return locAlmoxarifado
    End Function

    ''' <summary>The closing balance of a material in a warehouse for the month of parMes (SaldoMensal, mesAnoSaldo mmyyyy as the month turn writes it).</summary>
    Public Sub SaldoMensal(parAlmoxarifado As Integer, parMaterial As Integer, parMes As Date, parQuantidade As Decimal, parValor As Decimal)
        Executa("INSERT INTO SaldoMensal (cdAlmoxarifado, cdMaterial, mesAnoSaldo, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                parAlmoxarifado, parMaterial, CInt(parMes.ToString("MMyyyy")), parQuantidade, parValor, If(parQuantidade = 0, 0D, Math.Round(parValor / parQuantidade, 8)))
    End Sub

    ''' <summary>The structured code (of a class, a requester) the set gives a reduced code: "9" and the code in four digits.</summary>
    Public Shared Function Codigo(parReduzido As Integer) As String
        Return "9" & parReduzido.ToString("0000")
    End Function

    ''' <summary>The stock levels of a material in a warehouse (ParametroEstoque; warehouse 0 holds the default of every warehouse).</summary>
    Public Sub NiveisEstoque(parAlmoxarifado As Integer, parMaterial As Integer, parMinimo As Decimal, parMedio As Decimal, parMaximo As Decimal, Optional parPercentualReposicao As Decimal = 0)
        Executa("INSERT INTO ParametroEstoque (cdAlmoxarifado, cdMaterial, qtdeEstoqueMinimo, qtdeEstoqueMedio, qtdeEstoqueMaximo, perReposicao) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                parAlmoxarifado, parMaterial, parMinimo, parMedio, parMaximo, parPercentualReposicao)
    End Sub

    ''' <summary>A supplier.</summary>
    Public Function Fornecedor(parNome As String) As Integer
        Dim locCodigo As Integer = Novo("Fornecedor", "cdFornecedor")
        Executa("INSERT INTO Fornecedor (cdFornecedor, nmFornecedor, nmFantasia, NrCGCCPF) VALUES (@p0, @p1, @p1, @p2)", locCodigo, parNome, (11111111000100L + locCodigo).ToString())
        Return locCodigo
    End Function

    ''' <summary>The supplier supplies the given materials (MaterialFornecedor).</summary>
    Public Sub Fornece(parFornecedor As Integer, ParamArray parMateriais() As Integer)
        For Each locMaterial In parMateriais
            Executa("INSERT INTO MaterialFornecedor (cdFornecedor, cdMaterial) VALUES (@p0, @p1)", parFornecedor, locMaterial)
        Next
    End Sub

    ''' <summary>The supplier's address: number 100, SALA 2, on the street of a new country (Endereco).</summary>
    Public Sub EnderecoFornecedor(parFornecedor As Integer)
        Executa("INSERT INTO EnderecoFornecedor (cdFornecedor, cdPais, cdUF, cdMunicipio, cdLogradouro, nrSegmento, nrImovel, dsComplementoLogradouro) VALUES (@p0, @p1, 1, 1, 1, 1, '100', 'SALA 2')", parFornecedor, Endereco())
    End Sub

    ''' <summary>A contact of the supplier, MARIA DE TESTE at parNumero, of the contact kind parTipo (written, and removed after, where there is none).</summary>
    Public Sub ContatoFornecedor(parFornecedor As Integer, parTipo As Integer, parNumero As String)
        If Valor("SELECT 1 FROM TipoContato WHERE cdTipoContato = @p0", parTipo) Is Nothing Then
            Lembra("cdTipoContato", parTipo)
            Executa("INSERT INTO TipoContato (cdTipoContato, inPadrao) VALUES (@p0, 'N')", parTipo)
        End If
        Executa("INSERT INTO ContatosFornecedor (cdFornecedor, cdTipoContato, dsNumDescContato, nmPessoaContato) VALUES (@p0, @p1, @p2, 'MARIA DE TESTE')", parFornecedor, parTipo, parNumero)
    End Sub

    ''' <summary>A manufacturer of the given materials.</summary>
    Public Function Fabricante(parNome As String, ParamArray parMateriais() As Integer) As Integer
        Dim locCodigo As Integer = Novo("Fabricante", "cdFabricante")
        Executa("INSERT INTO Fabricante (cdFabricante, dsFabricante) VALUES (@p0, @p1)", locCodigo, parNome)
        For Each locMaterial In parMateriais
            Executa("INSERT INTO FabricanteMaterial (cdFabricante, cdMaterial) VALUES (@p0, @p1)", locCodigo, locMaterial)
        Next
        Return locCodigo
    End Function

    ''' <summary>A row of a table of a code and a description (Categoria, Motivo ...); returns its code.</summary>
    Public Function Tabela(parTabela As String, parCampoCodigo As String, parCampoDescricao As String, parDescricao As String) As Integer
        Dim locCodigo As Integer = Novo(parTabela, parCampoCodigo)
        Executa("INSERT INTO " & parTabela & " (" & parCampoCodigo & ", " & parCampoDescricao & ") VALUES (@p0, @p1)", locCodigo, parDescricao)
        Return locCodigo
    End Function

    ''' <summary>A physical place (analytic LocalFisico) of code "9" and its reduced code in four digits.</summary>
    Public Function LocalFisico(parDescricao As String) As Integer
        Dim locCodigo As Integer = Novo("LocalFisico", "cdLocalFisicoReduzido")
        Executa("INSERT INTO LocalFisico (cdLocalFisicoReduzido, cdLocalFisico, dsLocalFisico, inNatureza, nrNivel) VALUES (@p0, @p1, @p2, 'A', 1)", locCodigo, Codigo(locCodigo), parDescricao)
        Return locCodigo
    End Function

    '''
    ''' An address chain under a new country (returned): PAIS DE TESTE (PT), its state 1 ESTADO DE TESTE
    ''' (ET), municipality 1 MUNICIPIO DE TESTE (MT), district 1 BAIRRO DE TESTE, street 1 LOGRADOURO DE
    ''' TESTE (LOG TESTE) of a new street type (TipoLogradouro, in parTipo: RUA DE TESTE, R.) and its
    ''' segment 1 SEGMENTO DE TESTE, CEP 20000000.
    '''
    Public Function Endereco(Optional ByRef parTipo As Integer = 0) As Integer
        Dim locPais As Integer = Novo("Pais", "cdPais")
        parTipo = Novo("TipoLogradouro", "cdTipoLogradouro")
        Executa("INSERT INTO Pais (cdPais, nmPais, sgPais) VALUES (@p0, 'PAIS DE TESTE', 'PT')", locPais)
        Executa("INSERT INTO UnidadeFederacao (cdPais, cdUF, nmUF, sgUF) VALUES (@p0, 1, 'ESTADO DE TESTE', 'ET')", locPais)
        Executa("INSERT INTO Municipio (cdPais, cdUF, cdMunicipio, nmMunicipio, sgMunicipio) VALUES (@p0, 1, 1, 'MUNICIPIO DE TESTE', 'MT')", locPais)
        Executa("INSERT INTO Bairro (cdPais, cdUF, cdMunicipio, cdBairro, nmBairro) VALUES (@p0, 1, 1, 1, 'BAIRRO DE TESTE')", locPais)
        Executa("INSERT INTO TipoLogradouro (cdTipoLogradouro, nmTipoLogradouro, naTipoLogradouro) VALUES (@p0, 'RUA DE TESTE', 'R.')", parTipo)
        Executa("INSERT INTO Logradouro (cdPais, cdUF, cdMunicipio, cdLogradouro, nmLogradouro, naLogradouro, cdTipoLogradouro, cdBairro) VALUES (@p0, 1, 1, 1, 'LOGRADOURO DE TESTE', 'LOG TESTE', @p1, 1)", locPais, parTipo)
        Executa("INSERT INTO PosicaoLogradouro (cdPais, cdUF, cdMunicipio, cdLogradouro, nrSegmento, dsSegmento, cdBairro, cdCEP, cdTipoLogradouro) VALUES (@p0, 1, 1, 1, 1, 'SEGMENTO DE TESTE', 1, 20000000, @p1)", locPais, parTipo)
        Return locPais
    End Function

    ''' <summary>A requester (órgão requisitante, an analytic Localizacao of this year, or synthetic with parSintetico), its code (unmasked) "9" and its reduced code in four digits.</summary>
    Public Function Requisitante(parDescricao As String, Optional parSintetico As Boolean = False) As Integer
        Dim locCodigo As Integer = Novo("Localizacao", "cdLocalReduzido")
        Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, inNatureza, nrNivel, sgLocalizacao) VALUES (@p0, @p1, @p2, @p3, @p4, 1, @p5)",
                locCodigo, Today.Year, Codigo(locCodigo), parDescricao, If(parSintetico, "S", "A"), "REQ" & locCodigo)
        Return locCodigo
    End Function

    ''' <summary>The test user may use the requester (UsuarioOrgao, by its structured code, with year 0 as frmUsuarioOrgao saves it without the shipped year control).</summary>
    Public Sub PermiteOrgao(parRequisitante As Integer)
        Dim locCodigo As String = CStr(Valor("SELECT cdLocalizacao FROM Localizacao WHERE cdLocalReduzido = @p0", parRequisitante))
        Executa("INSERT INTO UsuarioOrgao (cdUsuario, cdOrgao, dtAno) VALUES (@p0, @p1, @p2)", Sessao.UsuarioTeste, locCodigo, 0)
        glfLimpezas.Add(Sub() Executa("DELETE FROM UsuarioOrgao WHERE cdUsuario = @p0 AND cdOrgao = @p1", Sessao.UsuarioTeste, locCodigo))
    End Sub

    ''' <summary>The materials only the requester may requisition (ProdutoOrgao).</summary>
    Public Sub Exclusivo(parRequisitante As Integer, ParamArray parMateriais() As Integer)
        For Each locMaterial In parMateriais
            Executa("INSERT INTO ProdutoOrgao (cdLocalReduzido, cdMaterial) VALUES (@p0, @p1)", parRequisitante, locMaterial)
        Next
    End Sub

    ''' <summary>A project.</summary>
    Public Function Projeto(parDescricao As String) As Integer
        Dim locCodigo As Integer = Novo("Projeto", "cdProjeto")
        Executa("INSERT INTO Projeto (cdProjeto, dsProjeto) VALUES (@p0, @p1)", locCodigo, parDescricao)
        Return locCodigo
    End Function

    ''' <summary>
    ''' A movement of a material in a warehouse; parCampos are further column names and values in
    ''' pairs (a column given there replaces the one set here). The quantity goes in as entry or exit by the operation (funProcuraEntradaSaida);
    ''' vlCustoItem is the unit cost; the document texts not given are " ", as the program writes them. Returns its nrLancamento.
    ''' </summary>
    Public Function Movimento(parAlmoxarifado As Integer, parMaterial As Integer, parOperacao As Integer, parData As Date, parQuantidade As Decimal, parCustoUnitario As Decimal, ParamArray parCampos() As Object) As Integer
        Dim locLancamento As Integer = Novo("Movimento", "nrLancamento")
        Dim locEntrada As Boolean = CM.Comum.modCMLIB.funProcuraEntradaSaida(parOperacao) = "E"
        Dim locColunas As New List(Of String) From {"nrLancamento", "cdAlmoxarifado", "cdMaterial", "cdOperacao", "dtMovimento", "qtdeEntrada", "qtdeSaida", "vlCustoItem", "vlCustoMedio", "vlPrecoUnitario", "nrDocumento", "nrNota", "nrSerie", "nrRequisicao", "nrRecibo"}
        Dim locValores As New List(Of Object) From {locLancamento, parAlmoxarifado, parMaterial, parOperacao, parData, If(locEntrada, parQuantidade, 0D), If(locEntrada, 0D, parQuantidade), parCustoUnitario, parCustoUnitario, parCustoUnitario, " ", " ", " ", " ", " "}
        For locI As Integer = 0 To parCampos.Length - 2 Step 2
            Dim locPosicao As Integer = locColunas.FindIndex(Function(c) String.Equals(c, CStr(parCampos(locI)), StringComparison.OrdinalIgnoreCase))
            If locPosicao < 0 Then
                locColunas.Add(CStr(parCampos(locI)))
                locValores.Add(parCampos(locI + 1))
            Else
                locValores(locPosicao) = parCampos(locI + 1)
            End If
        Next
        Dim locParametros As String = String.Join(", ", Enumerable.Range(0, locValores.Count).Select(Function(i) "@p" & i))
        Executa("INSERT INTO Movimento (" & String.Join(", ", locColunas) & ") VALUES (" & locParametros & ")", locValores.ToArray())
        Return locLancamento
    End Function

    ''' <summary>
    ''' A purchase note of one consumption material: NotaFiscal, its ItemNota and the entry (operation 7).
    ''' Returns the movement's nrLancamento.
    ''' </summary>
    Public Function Nota(parAlmoxarifado As Integer, parFornecedor As Integer, parNumero As String, parData As Date, parMaterial As Integer, parQuantidade As Decimal, parPreco As Decimal) As Integer
        Dim locTotal As Decimal = Math.Round(parQuantidade * parPreco, 2)
        Executa("INSERT INTO NotaFiscal (cdAlmoxarifado, cdFornecedor, nrNota, nrSerie, dtEmissao, dtMovimento, vlTotalProduto, vlTotalNota, inDoacao, inAplicacao) VALUES (@p0, @p1, @p2, '1', @p3, @p3, @p4, @p4, 0, 'C')",
                parAlmoxarifado, parFornecedor, parNumero, parData, locTotal)
        Executa("INSERT INTO ItemNota (cdAlmoxarifado, cdFornecedor, nrNota, nrSerie, cdMaterial, qtdeMaterial, vlPrecoUnitario) VALUES (@p0, @p1, @p2, '1', @p3, @p4, @p5)",
                parAlmoxarifado, parFornecedor, parNumero, parMaterial, parQuantidade, parPreco)
        Return Movimento(parAlmoxarifado, parMaterial, 7, parData, parQuantidade, parPreco, "cdFornecedor", parFornecedor, "nrNota", parNumero, "nrSerie", "1", "nrDocumento", parNumero, "dtEmissao", parData, "qtdeComprada", parQuantidade)
    End Function

    ''' <summary>
    ''' A requisition of one material by a requester, delivered in full (or in part, of parRequisitada
    ''' requested): Requisicao and its delivery (operation 1), under the delivery's receipt number
    ''' parRecibo. Returns the movement's nrLancamento.
    ''' </summary>
    Public Function Requisicao(parAlmoxarifado As Integer, parRequisitante As Integer, parNumero As String, parData As Date, parMaterial As Integer, parQuantidade As Decimal, parCustoUnitario As Decimal, Optional parProjeto As Integer = 0, Optional parRecibo As String = " ", Optional parRequisitada As Decimal = 0) As Integer
        If Valor("SELECT 1 FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", parAlmoxarifado, parNumero) Is Nothing Then
            Executa("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, cdLocalReduzido, cdProjeto, dtRequisicao, dtMovimento, inAplicacao) VALUES (@p0, @p1, @p2, @p3, @p4, @p4, 'C')",
                    parAlmoxarifado, parNumero, parRequisitante, parProjeto, parData)
        End If
        Return Movimento(parAlmoxarifado, parMaterial, 1, parData, parQuantidade, parCustoUnitario, "cdOrgaoReduzido", parRequisitante, "nrRequisicao", parNumero, "nrDocumento", parNumero,
                         "qtdeRequisitada", If(parRequisitada = 0, parQuantidade, parRequisitada), "qtdeFornecida", parQuantidade, "vlFornecido", Math.Round(parQuantidade * parCustoUnitario, 2), "nrRecibo", parRecibo)
    End Function

    ''' <summary>A purchase order (Pedido, of consumption materials) with an item of a material for a requester: the quantity ordered and the quantity received so far.</summary>
    Public Sub Pedido(parAlmoxarifado As Integer, parNumero As String, parData As Date, parRequisitante As Integer, parMaterial As Integer, parPedida As Decimal, parRecebida As Decimal, Optional parRequisicao As String = " ")
        If Valor("SELECT 1 FROM Pedido WHERE cdAlmoxarifado = @p0 AND nrPedido = @p1", parAlmoxarifado, parNumero) Is Nothing Then
            Executa("INSERT INTO Pedido (cdAlmoxarifado, nrPedido, dtPedido, dtEmissao, dtMovimento, inAplicacao, nrProcesso, dtAnoProcesso, cdTipoProcesso) VALUES (@p0, @p1, @p2, @p2, @p2, 'C', 0, 0, 0)", parAlmoxarifado, parNumero, parData)
        End If
        Executa("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, cdMaterial, nrRequisicao, cdLocalReduzido, dtCompra, qtdePedida, qtdeRecebida) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                parAlmoxarifado, parNumero, parMaterial, parRequisicao, parRequisitante, parData, parPedida, parRecebida)
    End Sub

    ''' <summary>A transfer of a material between two warehouses (its document number in parDocumento): the exit (5) in the origin and the entry (6) in the destination.</summary>
    Public Sub Transferencia(parOrigem As Integer, parDestino As Integer, parMaterial As Integer, parData As Date, parQuantidade As Decimal, parCustoUnitario As Decimal, Optional parDocumento As String = " ")
        Movimento(parOrigem, parMaterial, 5, parData, parQuantidade, parCustoUnitario, "cdAlmoxarifadoOrigem", parOrigem, "cdAlmoxarifadoDestino", parDestino, "qtdeTransferida", parQuantidade, "nrDocumento", parDocumento)
        Movimento(parDestino, parMaterial, 6, parData, parQuantidade, parCustoUnitario, "cdAlmoxarifadoOrigem", parOrigem, "cdAlmoxarifadoDestino", parDestino, "qtdeTransferida", parQuantidade, "nrDocumento", parDocumento)
    End Sub

    ''' <summary>The balance of a material at a physical place of a warehouse (SaldoLocalFisico); the material is marked as controlled by place.</summary>
    Public Sub SaldoLocal(parAlmoxarifado As Integer, parMaterial As Integer, parLocal As Integer, parQuantidade As Decimal, parValor As Decimal)
        Executa("UPDATE Produto SET inControleLocalFisico = -1 WHERE cdMaterial = @p0", parMaterial)
        Executa("INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, sldQuantidade, sldValor) VALUES (@p0, @p1, @p2, @p3, @p4)", parAlmoxarifado, parMaterial, parLocal, parQuantidade, parValor)
    End Sub

    ''' <summary>A lot of a material in a warehouse, with its expiry date and balance (the material is marked as controlled by lot).</summary>
    Public Sub Lote(parAlmoxarifado As Integer, parMaterial As Integer, parLote As String, parValidade As Date, parQuantidade As Decimal)
        Executa("UPDATE Produto SET inControleVencimento = -1 WHERE cdMaterial = @p0", parMaterial)
        Executa("INSERT INTO MaterialVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, sldQuantidade) VALUES (@p0, @p1, @p2, @p3, @p4)", parAlmoxarifado, parMaterial, parLote, parValidade, parQuantidade)
    End Sub

    '''
    ''' The system's label (parameter cdEtiquetaMaterial), from notas fiscais or from the register,
    ''' as Parâmetros\Etiqueta de Material saves it (ParametroEtiqueta, PosicaoCampoEtiqueta, of a
    ''' code no report uses): one label across, 40 columns wide, a line for each of parCampos, the
    ''' shipped field (CampoEtiqueta) of that dsIdentificacaoCampo or, in quotes, a typed text (field
    ''' 9999); places in twips, as the screen keeps them (225 a line). Returns its cdRelatorio.
    '''
    Public Function Etiqueta(parNotaFiscal As Boolean, ParamArray parCampos() As String) As Integer
        Dim locCodigo As Integer = NovoRelatorio()
        Executa("INSERT INTO ParametroEtiqueta (cdRelatorio, nmRelatorio, nrLinhaEtiqueta, nrColunaEtiqueta, nrOcorrenciaEtiqueta, nrLinhaEntreEtiqueta, nrColunaEntreEtiqueta, nrVias, nrEtiquetaVertical, inNotaFiscal)" &
                " VALUES (@p0, 'ETIQUETA DE TESTE', @p1, 40, 1, 1, 0, 1, 1, @p2)", locCodigo, parCampos.Length, If(parNotaFiscal, -1, 0))
        For locLinha As Integer = 0 To parCampos.Length - 1
            Dim locTexto As String = parCampos(locLinha).Trim("'"c)
            If locTexto <> parCampos(locLinha) Then
                Executa("INSERT INTO PosicaoCampoEtiqueta VALUES (@p0, 9999, @p1, 0, @p2, @p3, 0, 0, '#')", locCodigo, locLinha * 225, locTexto, locTexto.Length)
            Else
                Executa("INSERT INTO PosicaoCampoEtiqueta SELECT @p0, nrCampoBoletim, @p1, 0, ' ', vlTamanhoCampo, vlDecimaisCampo, 0," &
                        " CASE tpCampo WHEN 'N' THEN '#0' || CASE WHEN vlDecimaisCampo > 0 THEN '.' || repeat('0', vlDecimaisCampo) ELSE '' END WHEN 'D' THEN 'DD/MM/YYYY' ELSE '#' END" &
                        " FROM CampoEtiqueta WHERE dsIdentificacaoCampo = @p2", locCodigo, locLinha * 225, locTexto)
            End If
        Next
        Parametro("cdEtiquetaMaterial", CStr(locCodigo))
        Return locCodigo
    End Function

    ''' <summary>A report code no label, report or document layout uses, remembered.</summary>
    Private Function NovoRelatorio() As Integer
        Dim locCodigo As Integer = CInt(Valor("SELECT COALESCE(MAX(c), 0) + 1 FROM (SELECT cdRelatorio AS c FROM ParametroEtiqueta UNION ALL SELECT cdRelatorio FROM ParametrosRelatorio UNION ALL SELECT cdRelatorio FROM ParametroRelatorioVariavel) t"))
        Lembra("cdRelatorio", locCodigo)
        Return locCodigo
    End Function

    '''
    ''' A layout of the document kind parTipo as Parâmetros\Formulários saves it (ParametroRelatorioVariavel,
    ''' 40 lines of 80 columns, and PosicaoRelatorioVariavel): each field of parCampos a shipped one
    ''' (CampoRelatorioVariavel) named by its dsIdentificacaoCampo, followed by its line and column as
    ''' the screen shows them (from 0; kept in twips, 225 a line and 120 a column) and its repetitions.
    ''' Returns its cdRelatorio.
    '''
    Public Function Formulario(parTipo As String, ParamArray parCampos() As Object) As Integer
        Dim locCodigo As Integer = NovoRelatorio()
        Executa("INSERT INTO ParametroRelatorioVariavel (tpRelatorio, cdRelatorio, nmRelatorio, nrLinhaGuia, nrColunaGuia, nrOcorrenciaGuia, nrLinhaEntreGuia, nrColunaEntreGuia) VALUES (@p0, @p1, 'FORMULARIO DE TESTE', 40, 80, 2, 0, 0)", parTipo, locCodigo)
        For locI As Integer = 0 To parCampos.Length - 4 Step 4
            Executa("INSERT INTO PosicaoRelatorioVariavel (tpRelatorio, cdRelatorio, nrCampoBoletim, nrlinha, nrColuna, inTotal, dsLabelCabecalho, dsConteudoInformado, vlTamanhoCampo, vlDecimaisCampo, inImprimeDescricao, inMascaraCampo, nrRepeticoes)" &
                    " SELECT tpRelatorio, @p1, nrCampoBoletim, @p2, @p3, 'Não', dsLabelRelatorio, ' ', vlTamanhoCampo, vlDecimaisCampo, 0," &
                    " CASE tpCampo WHEN 'D' THEN 'DD/MM/YYYY' WHEN 'N' THEN '#0' || CASE WHEN vlDecimaisCampo > 0 THEN '.' || repeat('0', vlDecimaisCampo) ELSE '' END ELSE '#' END, @p4" &
                    " FROM CampoRelatorioVariavel WHERE tpRelatorio = @p0 AND dsIdentificacaoCampo = @p5", parTipo, locCodigo, CInt(parCampos(locI + 1)) * 225, CInt(parCampos(locI + 2)) * 120, parCampos(locI + 3), parCampos(locI))
        Next
        Return locCodigo
    End Function

    ''' <summary>Rows of tables keyed by a serial ID (table and ID), which Dispose removes, the last written first.</summary>
    Private ReadOnly glfIds As New List(Of KeyValuePair(Of String, Integer))

    ''' <summary>Writes a row of a table keyed by a serial ID (INSERT ... with parameters @p0 ...) and returns its ID; Dispose removes it.</summary>
    Public Function ComId(parTabela As String, parColunas As String, ParamArray parValores() As Object) As Integer
        Dim locId As Integer = CInt(Valor("INSERT INTO " & parTabela & " (" & parColunas & ") VALUES (" & String.Join(", ", Enumerable.Range(0, parValores.Length).Select(Function(i) "@p" & i)) & ") RETURNING ID", parValores))
        glfIds.Add(New KeyValuePair(Of String, Integer)(parTabela, locId))
        Return locId
    End Function

    '''
    ''' A cost centre (CENTRO_CUSTO) of code parCodigo under this year's mask (a mask "99.99" is
    ''' written when the year has none), to which the requesters parRequisitantes belong
    ''' (CENTRO_CUSTO_LOCALIZACAO). Returns its ID.
    '''
    Public Function CentroCusto(parCodigo As String, parDescricao As String, ParamArray parRequisitantes() As Integer) As Integer
        Dim locMascara As Object = Valor("SELECT MIN(ID) FROM CENTRO_CUSTO_MASCARA WHERE ANO_EXERCICIO = @p0", Today.Year)
        If locMascara Is Nothing Then locMascara = ComId("CENTRO_CUSTO_MASCARA", "ANO_EXERCICIO, MASCARA", Today.Year, "99.99")
        Dim locCentro As Integer = ComId("CENTRO_CUSTO", "FK_CENTRO_CUSTO_MASCARA, CODIGO, DESCRICAO, NOME_RESPONSAVEL", CInt(locMascara), parCodigo, parDescricao, "RESPONSAVEL DE TESTE")
        For Each locRequisitante In parRequisitantes
            ComId("CENTRO_CUSTO_LOCALIZACAO", "FK_CENTRO_CUSTO, FK_LOCALIZACAO", locCentro, CInt(Valor("SELECT ID FROM Localizacao WHERE cdLocalReduzido = @p0", locRequisitante)))
        Next
        Return locCentro
    End Function

    ''' <summary>The general parameters changed by Parametro, with the values they had (Nothing: no row).</summary>
    Private ReadOnly glfParametros As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Sets a general parameter (ParametrosGerais) and reloads the globals as the program does; Dispose gives the old value back.</summary>
    Public Sub Parametro(parChave As String, parValor As String)
        If Not glfParametros.ContainsKey(parChave) Then glfParametros(parChave) = Valor("SELECT dsValor FROM ParametrosGerais WHERE dsChave = @p0", parChave)
        Executa("DELETE FROM ParametrosGerais WHERE dsChave = @p0", parChave)
        Executa("INSERT INTO ParametrosGerais (dsChave, dsValor) VALUES (@p0, @p1)", parChave, parValor)
        CM.Comum.modCMLIB.fugCarregaParametrosGlobais()
    End Sub

    ''' <summary>Deletes every row, in every table, that carries one of the remembered codes in its column, and the rows written by ComId; gives the parameters their old values.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each locParametro In glfParametros
            Executa("DELETE FROM ParametrosGerais WHERE dsChave = @p0", locParametro.Key)
            If locParametro.Value IsNot Nothing Then Executa("INSERT INTO ParametrosGerais (dsChave, dsValor) VALUES (@p0, @p1)", locParametro.Key, locParametro.Value)
        Next
        If glfParametros.Count > 0 Then CM.Comum.modCMLIB.fugCarregaParametrosGlobais()
        glfParametros.Clear()
        For locIndice As Integer = glfIds.Count - 1 To 0 Step -1
            Executa("DELETE FROM " & glfIds(locIndice).Key & " WHERE ID = @p0", glfIds(locIndice).Value)
        Next
        glfIds.Clear()
        Dim locTabelas As New List(Of String())
        Dim locRs As VBLibrary.DAORecordset = Nothing
        If supCreateRecordsetParametros("SELECT c.table_name, c.column_name FROM information_schema.columns c JOIN information_schema.tables t ON t.table_name = c.table_name AND t.table_schema = c.table_schema" &
                                        " WHERE c.table_schema = current_schema() AND t.table_type = 'BASE TABLE' AND c.column_name = ANY(@p0)", locRs, New Object() {glfCodigos.Keys.Select(Function(k) k.ToLowerInvariant()).ToArray()}) Then
            Do Until locRs.EOF
                locTabelas.Add({CStr(locRs(0).Value), CStr(locRs(1).Value)})
                locRs.MoveNext()
            Loop
            locRs.Close()
        End If
        For Each locTabela In locTabelas
            Dim locChave = glfCodigos.Keys.First(Function(k) String.Equals(k, locTabela(1), StringComparison.OrdinalIgnoreCase))
            supExecutaParametros("DELETE FROM " & locTabela(0) & " WHERE " & locTabela(1) & " = ANY(@p0)", New Object() {glfCodigos(locChave).ToArray()})
        Next
        glfCodigos.Clear()
        For Each locLimpeza In glfLimpezas
            locLimpeza()
        Next
        glfLimpezas.Clear()
    End Sub

End Class
