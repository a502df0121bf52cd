-- The product's tables that the programs' own SQL reads and writes, on PostgreSQL standing in
-- for SQL Server. Only the tables and columns the code uses; plain types. Each table is created
-- (in the first section that uses it) and each column added when missing, once, so the file runs
-- again on an existing database. Names are unquoted: PostgreSQL folds them to lower case, and the
-- data layer finds fields whatever their case.

SET client_min_messages = warning;

-- The tables and columns the stand-in of the maker's shared library (stubs/AS.Comum: lookups,
-- look-ups, parameters, units of measure, start-up) reads and writes.


CREATE TABLE IF NOT EXISTS ParametrosGerais (dsChave varchar(50) PRIMARY KEY);
ALTER TABLE ParametrosGerais ADD COLUMN IF NOT EXISTS dsValor varchar(255);

CREATE TABLE IF NOT EXISTS UnidadeMedida (cdUnidadeMedida integer PRIMARY KEY);
ALTER TABLE UnidadeMedida ADD COLUMN IF NOT EXISTS dsUnidadeMedida varchar(40);
ALTER TABLE UnidadeMedida ADD COLUMN IF NOT EXISTS sgUnidadeMedida varchar(6);
ALTER TABLE UnidadeMedida ADD COLUMN IF NOT EXISTS cdTipoDeslocamentoTCE smallint DEFAULT 0;
ALTER TABLE UnidadeMedida ADD COLUMN IF NOT EXISTS FK_Unidade_Medida_TCE integer;

CREATE TABLE IF NOT EXISTS Usuario (cdUsuario integer PRIMARY KEY);
ALTER TABLE Usuario ADD COLUMN IF NOT EXISTS nmUsuario varchar(60);
CREATE TABLE IF NOT EXISTS PermissaoAlmoxarifado (cdUsuario integer NOT NULL, cdAlmoxarifado integer NOT NULL, PRIMARY KEY (cdUsuario, cdAlmoxarifado));

CREATE TABLE IF NOT EXISTS Almoxarifado (cdAlmoxarifado integer PRIMARY KEY);
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS dsAlmoxarifado varchar(60);
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS inTransferencia smallint DEFAULT 0;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS cdUnidadeGestora integer DEFAULT -1;


CREATE TABLE IF NOT EXISTS Pais (cdPais integer PRIMARY KEY);
ALTER TABLE Pais ADD COLUMN IF NOT EXISTS nmPais varchar(60);

CREATE TABLE IF NOT EXISTS Produto (cdMaterial integer PRIMARY KEY);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS daMaterial varchar(60);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS dsMaterial varchar(1000);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS tpMaterial smallint DEFAULT 1;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS cdClasseReduzido integer;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS cdUnidadeMedida integer;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS inControleLocalFisico smallint DEFAULT 0;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS inControleVencimento smallint DEFAULT 0;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS cdLocalFisico integer;

CREATE TABLE IF NOT EXISTS Classificacao (cdClasseReduzido integer PRIMARY KEY);
CREATE TABLE IF NOT EXISTS Classificacao_Bens (cdClasseReduzido integer PRIMARY KEY);
CREATE TABLE IF NOT EXISTS Classificacao_Obras (cdClasseReduzido integer PRIMARY KEY);
ALTER TABLE Classificacao ADD COLUMN IF NOT EXISTS cdClassificacao varchar(20);
ALTER TABLE Classificacao ADD COLUMN IF NOT EXISTS dsClassificacao varchar(100);
ALTER TABLE Classificacao_Bens ADD COLUMN IF NOT EXISTS cdClassificacao varchar(20);
ALTER TABLE Classificacao_Bens ADD COLUMN IF NOT EXISTS dsClassificacao varchar(100);
ALTER TABLE Classificacao_Obras ADD COLUMN IF NOT EXISTS cdClassificacao varchar(20);
ALTER TABLE Classificacao_Obras ADD COLUMN IF NOT EXISTS dsClassificacao varchar(100);

CREATE TABLE IF NOT EXISTS Localizacao (cdLocalReduzido integer NOT NULL, dtAno integer NOT NULL DEFAULT 0);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS cdLocalizacao varchar(20);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS dsLocalizacao varchar(100);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS inNatureza char(1);

CREATE TABLE IF NOT EXISTS LocalFisico (cdLocalFisicoReduzido integer PRIMARY KEY);
ALTER TABLE LocalFisico ADD COLUMN IF NOT EXISTS cdLocalFisico varchar(20);
ALTER TABLE LocalFisico ADD COLUMN IF NOT EXISTS dsLocalFisico varchar(100);

CREATE TABLE IF NOT EXISTS Fornecedor (cdFornecedor integer PRIMARY KEY);
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS nmFornecedor varchar(100);
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS nmFantasia varchar(100);

CREATE TABLE IF NOT EXISTS Fabricante (cdFabricante integer PRIMARY KEY);
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS dsFabricante varchar(100);
CREATE TABLE IF NOT EXISTS FabricanteMaterial (cdFabricante integer NOT NULL, cdMaterial integer NOT NULL);
ALTER TABLE FabricanteMaterial ADD COLUMN IF NOT EXISTS cdCodigoBarra varchar(50);

CREATE TABLE IF NOT EXISTS Motivo (cdMotivo integer PRIMARY KEY);
ALTER TABLE Motivo ADD COLUMN IF NOT EXISTS dsMotivo varchar(100);

CREATE TABLE IF NOT EXISTS Projeto (cdProjeto integer PRIMARY KEY);
ALTER TABLE Projeto ADD COLUMN IF NOT EXISTS dsProjeto varchar(100);

CREATE TABLE IF NOT EXISTS INVENTARIO (cdInventario integer PRIMARY KEY);
ALTER TABLE INVENTARIO ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;

CREATE TABLE IF NOT EXISTS TanqueCombustivel (cdTqCombustivel integer PRIMARY KEY);
ALTER TABLE TanqueCombustivel ADD COLUMN IF NOT EXISTS cdMaterial integer;

CREATE TABLE IF NOT EXISTS Movimento (nrLancamento integer PRIMARY KEY);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdOperacao smallint;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS nrDocumento varchar(20);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeRequisitada numeric(19,8);

CREATE TABLE IF NOT EXISTS DataMovimento (cdAlmoxarifado integer NOT NULL, dtMovimento timestamp NOT NULL);

CREATE TABLE IF NOT EXISTS SaldoLocalFisico (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, cdLocalFisicoReduzido integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido));
ALTER TABLE SaldoLocalFisico ADD COLUMN IF NOT EXISTS sldQuantidade numeric(19,8) DEFAULT 0;

CREATE TABLE IF NOT EXISTS MaterialVencimento (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, nrLote varchar(30) NOT NULL, dtValidade timestamp);
ALTER TABLE MaterialVencimento ADD COLUMN IF NOT EXISTS DATA_FABRICACAO timestamp;
ALTER TABLE MaterialVencimento ADD COLUMN IF NOT EXISTS sldQuantidade numeric(19,8) DEFAULT 0;

-- Integrations with the maker's other systems (idIntegracao 2 = integrated, dsCaminho = where
-- the other system is); read at start-up by AS.Comum.clsInicializacao.
CREATE TABLE IF NOT EXISTS ParametrosIntegracaoCMAF (idIntegracao integer PRIMARY KEY);
ALTER TABLE ParametrosIntegracaoCMAF ADD COLUMN IF NOT EXISTS dsCaminho varchar(255);
ALTER TABLE ParametrosIntegracaoCMAF ADD COLUMN IF NOT EXISTS nrVersao integer DEFAULT 0;
CREATE TABLE IF NOT EXISTS IntegraParametrosLCCM (idIntegracao integer PRIMARY KEY);
ALTER TABLE IntegraParametrosLCCM ADD COLUMN IF NOT EXISTS dsCaminho varchar(255);
ALTER TABLE IntegraParametrosLCCM ADD COLUMN IF NOT EXISTS nrVersao integer DEFAULT 0;
CREATE TABLE IF NOT EXISTS IntegraParametrosCMSP (idIntegracao integer PRIMARY KEY);
ALTER TABLE IntegraParametrosCMSP ADD COLUMN IF NOT EXISTS dsCaminho varchar(255);

-- Material controls read by AS.Comum.clsMaterial.
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS inEstocavel smallint DEFAULT -1;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS inBloqueio smallint DEFAULT 0;
CREATE TABLE IF NOT EXISTS Saldo (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial));
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS sldQuantidade numeric(19,8) DEFAULT 0;
CREATE TABLE IF NOT EXISTS CotasConsumo (cdLocalReduzido integer NOT NULL);
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS cdMaterial integer;

-- Lots (AS.Comum.clsMaterialVencimento keeps them by ID).
ALTER TABLE MaterialVencimento ADD COLUMN IF NOT EXISTS ID serial;
-- The launch numbers taken (modXLIB.funProcuraProximoLancamento and CM.Comum's numbering).
CREATE TABLE IF NOT EXISTS ControleLancamento (idControle integer PRIMARY KEY, nrUltimoLancamento bigint NOT NULL DEFAULT 0);

-- The tables and columns the product's shared code (CMComum: CM.Comum / Torravo.CM) reads and
-- writes; keys where the code relies on them (Movimento.nrLancamento identifies a movement; Saldo
-- is one row per storeroom/material).


-- A flag the movement screens read with CBool (CMMOVTO clrPedido.vb:649, clrRequisicao.FormularioValidaCampos.vb:256 ...): its
-- default, off (0), as Parâmetros Gerais writes it (-1/0).
INSERT INTO ParametrosGerais (dsChave, dsValor) SELECT 'inPermiteClassificacaoDiferente', '0' WHERE NOT EXISTS (SELECT 1 FROM ParametrosGerais WHERE dsChave = 'inPermiteClassificacaoDiferente');


CREATE TABLE IF NOT EXISTS UnidadeFederacao (cdPais integer NOT NULL, cdUF integer NOT NULL, PRIMARY KEY (cdPais, cdUF));
ALTER TABLE UnidadeFederacao ADD COLUMN IF NOT EXISTS nmUF varchar(60);
ALTER TABLE UnidadeFederacao ADD COLUMN IF NOT EXISTS sgUF varchar(2);

CREATE TABLE IF NOT EXISTS Municipio (cdPais integer NOT NULL, cdUF integer NOT NULL, cdMunicipio integer NOT NULL, PRIMARY KEY (cdPais, cdUF, cdMunicipio));
ALTER TABLE Municipio ADD COLUMN IF NOT EXISTS nmMunicipio varchar(60);




CREATE TABLE IF NOT EXISTS ParametroEtiqueta (cdRelatorio integer PRIMARY KEY);
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nmRelatorio varchar(60);

CREATE TABLE IF NOT EXISTS ParametroRelatorioVariavel (tpRelatorio varchar(1) NOT NULL, cdRelatorio integer NOT NULL, PRIMARY KEY (tpRelatorio, cdRelatorio));
ALTER TABLE ParametroRelatorioVariavel ADD COLUMN IF NOT EXISTS nmRelatorio varchar(60);

ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS dtBloqueio timestamp;


CREATE TABLE IF NOT EXISTS ParametrosIntegracaoCMCP (dtExercicio integer NOT NULL, cdUnidadeGestora integer NOT NULL, PRIMARY KEY (dtExercicio, cdUnidadeGestora));
ALTER TABLE ParametrosIntegracaoCMCP ADD COLUMN IF NOT EXISTS idIntegracao integer;


ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdMotivo integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeEntrada numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeSaida numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS vlCustoItem numeric(18,2) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;

ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS dtUltimoMovimento timestamp;

CREATE TABLE IF NOT EXISTS MensagemErro (dsFuncao char(20) NOT NULL, tpMensagem char(10) NOT NULL, dsMensagem varchar(1000) NULL);

ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdOrgaoReduzido integer;
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS ID serial;

-- Inventory committees: posts, members, committees and their members.
CREATE TABLE IF NOT EXISTS CARGO (ID serial PRIMARY KEY, CODIGO_CARGO integer NOT NULL UNIQUE);
ALTER TABLE CARGO ADD COLUMN IF NOT EXISTS DESCRICAO varchar(100);
CREATE TABLE IF NOT EXISTS INTEGRANTE (ID serial PRIMARY KEY, CODIGO_INTEGRANTE integer NOT NULL UNIQUE);
ALTER TABLE INTEGRANTE ADD COLUMN IF NOT EXISTS NOME_INTEGRANTE varchar(100);
ALTER TABLE INTEGRANTE ADD COLUMN IF NOT EXISTS CPF varchar(11);
CREATE TABLE IF NOT EXISTS COMISSAO_INVENTARIO (ID serial PRIMARY KEY, NUMERO_PORTARIA varchar(20) NOT NULL UNIQUE);
ALTER TABLE COMISSAO_INVENTARIO ADD COLUMN IF NOT EXISTS NOME_COMISSAO varchar(100);
ALTER TABLE COMISSAO_INVENTARIO ADD COLUMN IF NOT EXISTS DATA_PUBLICACAO timestamp;
ALTER TABLE COMISSAO_INVENTARIO ADD COLUMN IF NOT EXISTS DATA_INICIO_VIGENCIA timestamp;
ALTER TABLE COMISSAO_INVENTARIO ADD COLUMN IF NOT EXISTS DATA_FINAL_VIGENCIA timestamp;
CREATE TABLE IF NOT EXISTS COMISSAO_INVENTARIO_INTEGRANTE (ID_COMISSAO_INVENTARIO integer NOT NULL, CODIGO_INTEGRANTE integer NOT NULL, CODIGO_CARGO integer NOT NULL);
ALTER TABLE INVENTARIO ADD COLUMN IF NOT EXISTS ID_COMISSAO_INVENTARIO integer;

-- Cost centres: the mask of each year, the centres, and the organs linked to them.
CREATE TABLE IF NOT EXISTS CENTRO_CUSTO_MASCARA (ID serial PRIMARY KEY, ANO_EXERCICIO integer NOT NULL UNIQUE);
ALTER TABLE CENTRO_CUSTO_MASCARA ADD COLUMN IF NOT EXISTS MASCARA varchar(30);
CREATE TABLE IF NOT EXISTS CENTRO_CUSTO (ID serial PRIMARY KEY, FK_CENTRO_CUSTO_MASCARA integer NOT NULL, CODIGO varchar(12) NOT NULL, UNIQUE (FK_CENTRO_CUSTO_MASCARA, CODIGO));
ALTER TABLE CENTRO_CUSTO ADD COLUMN IF NOT EXISTS DESCRICAO varchar(100);
ALTER TABLE CENTRO_CUSTO ADD COLUMN IF NOT EXISTS NOME_RESPONSAVEL varchar(100);
CREATE TABLE IF NOT EXISTS CENTRO_CUSTO_LOCALIZACAO (ID serial PRIMARY KEY, FK_CENTRO_CUSTO integer NOT NULL, FK_LOCALIZACAO integer NOT NULL);

-- Management units, storerooms' unit, units of measure of the audit court, suppliers.
CREATE TABLE IF NOT EXISTS UNIDADE_MEDIDA_TCE (PK_ID serial PRIMARY KEY, CD_PAIS integer NOT NULL, CD_UF integer NOT NULL, SG_UNIDADE_MEDIDA varchar(10) NOT NULL);
ALTER TABLE UNIDADE_MEDIDA_TCE ADD COLUMN IF NOT EXISTS DS_UNIDADE_MEDIDA varchar(60);
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS NrCGCCPF varchar(14);
CREATE TABLE IF NOT EXISTS EnderecoFornecedor (cdFornecedor integer NOT NULL);
CREATE TABLE IF NOT EXISTS ContatosFornecedor (cdFornecedor integer NOT NULL);
CREATE TABLE IF NOT EXISTS CategoriaFornecedor (cdFornecedor integer NOT NULL);
CREATE TABLE IF NOT EXISTS MaterialFornecedor (cdFornecedor integer NOT NULL, cdMaterial integer NOT NULL);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdFornecedor integer;
ALTER TABLE ParametrosIntegracaoCMCP ADD COLUMN IF NOT EXISTS dsCaminho varchar(255);

-- Tables the look-ups of the consultations read (only the columns CMComum uses).
CREATE TABLE IF NOT EXISTS UsuarioOrgao (cdUsuario integer NOT NULL, cdOrgao varchar(30) NOT NULL, dtAno integer NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS UsuarioPermissao (cdUsuario integer PRIMARY KEY);
ALTER TABLE UsuarioPermissao ADD COLUMN IF NOT EXISTS inImpressaoTotal integer DEFAULT 0;
ALTER TABLE UsuarioPermissao ADD COLUMN IF NOT EXISTS inConsultaTotal integer DEFAULT 0;
CREATE TABLE IF NOT EXISTS Requisicao (cdAlmoxarifado integer NOT NULL, nrRequisicao varchar(15) NOT NULL, PRIMARY KEY (cdAlmoxarifado, nrRequisicao));
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS cdLocalReduzido integer;
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS cdProjeto integer;
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS dtRequisicao timestamp;
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS inAplicacao varchar(1);
CREATE TABLE IF NOT EXISTS Pedido (cdAlmoxarifado integer NOT NULL, nrPedido varchar(15) NOT NULL, PRIMARY KEY (cdAlmoxarifado, nrPedido));
CREATE TABLE IF NOT EXISTS ItemPedido (cdAlmoxarifado integer NOT NULL, nrPedido varchar(15) NOT NULL, cdMaterial integer NOT NULL);
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS nrRequisicao varchar(15);
CREATE TABLE IF NOT EXISTS NotaFiscal (cdAlmoxarifado integer NOT NULL, cdFornecedor integer NOT NULL, nrNota varchar(20) NOT NULL);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS nrSerie varchar(10);
CREATE TABLE IF NOT EXISTS ItemNota (cdAlmoxarifado integer NOT NULL, cdFornecedor integer NOT NULL, nrNota varchar(20) NOT NULL);
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS nrEmpenho varchar(20);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS nrNota varchar(20);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS nrRequisicao varchar(15);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeFornecida numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdAlmoxarifadoOrigem integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdAlmoxarifadoDestino integer;
CREATE TABLE IF NOT EXISTS TipoLogradouro (cdTipoLogradouro integer PRIMARY KEY);
ALTER TABLE TipoLogradouro ADD COLUMN IF NOT EXISTS naTipoLogradouro varchar(20);
CREATE TABLE IF NOT EXISTS Logradouro (cdPais integer NOT NULL, cdUF integer NOT NULL, cdMunicipio integer NOT NULL, cdLogradouro integer NOT NULL, PRIMARY KEY (cdPais, cdUF, cdMunicipio, cdLogradouro));
ALTER TABLE Logradouro ADD COLUMN IF NOT EXISTS nmLogradouro varchar(100);
ALTER TABLE Logradouro ADD COLUMN IF NOT EXISTS cdTipoLogradouro integer;
ALTER TABLE Logradouro ADD COLUMN IF NOT EXISTS cdBairro integer;
ALTER TABLE Logradouro ADD COLUMN IF NOT EXISTS cdCEP varchar(10);
CREATE TABLE IF NOT EXISTS Bairro (cdPais integer NOT NULL, cdUF integer NOT NULL, cdMunicipio integer NOT NULL, cdBairro integer NOT NULL, PRIMARY KEY (cdPais, cdUF, cdMunicipio, cdBairro));
ALTER TABLE Bairro ADD COLUMN IF NOT EXISTS nmBairro varchar(60);

-- Reversed movements (copy of the movement rows with the reason and date), document number of a movement,
-- version of the data exchanged with the purchasing system.
CREATE TABLE IF NOT EXISTS MovimentoEstorno (nrLancamento integer NOT NULL);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdMotivo integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdOperacao integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS nrDocumento varchar(20);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS qtdeEntrada numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS qtdeSaida numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS vlCustoItem numeric(18,2) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdOrgaoReduzido integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdFornecedor integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS nrNota varchar(20);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS nrRequisicao varchar(15);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS qtdeFornecida numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdAlmoxarifadoOrigem integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdAlmoxarifadoDestino integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS dsJustificativaEstorno varchar(500);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS dtEstorno timestamp;
ALTER TABLE Logradouro ADD COLUMN IF NOT EXISTS nrSegmento integer DEFAULT 0;

-- Movement rules (CM.Comum.modCMLIB.Movimento): material flags, open inventories, physical-place
-- nature, lots and places moved, makers, stock limits, requisition destination, note conference,
-- launch and document counters, user preferences, fleet tanks, purchase-survey units, quotas.
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS inLiberaAF smallint DEFAULT 0;
ALTER TABLE INVENTARIO ADD COLUMN IF NOT EXISTS dtInicio timestamp;
ALTER TABLE INVENTARIO ADD COLUMN IF NOT EXISTS dtFim timestamp;
ALTER TABLE LocalFisico ADD COLUMN IF NOT EXISTS inNatureza varchar(1) DEFAULT 'A';
CREATE TABLE IF NOT EXISTS MovimentoVencimento (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, nrLote varchar(30) NOT NULL, nrLancamento integer NOT NULL);
ALTER TABLE MovimentoVencimento ADD COLUMN IF NOT EXISTS dtValidade timestamp;
ALTER TABLE MovimentoVencimento ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE MovimentoVencimento ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoVencimento ADD COLUMN IF NOT EXISTS qtdeMovimentada numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoVencimento ADD COLUMN IF NOT EXISTS cdOperacao integer;
CREATE TABLE IF NOT EXISTS MovimentoLocalFisico (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, cdLocalFisicoReduzido integer NOT NULL, nrLancamento integer NOT NULL);
ALTER TABLE MovimentoLocalFisico ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE MovimentoLocalFisico ADD COLUMN IF NOT EXISTS qtdeEntrada numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoLocalFisico ADD COLUMN IF NOT EXISTS qtdeSaida numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoLocalFisico ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
CREATE TABLE IF NOT EXISTS ParametroEstoque (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial));
ALTER TABLE ParametroEstoque ADD COLUMN IF NOT EXISTS qtdeEstoqueMinimo numeric(22,8) DEFAULT 0;
ALTER TABLE ParametroEstoque ADD COLUMN IF NOT EXISTS qtdeEstoqueMaximo numeric(22,8) DEFAULT 0;
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS dsSistemaDestino varchar(2);
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS nrSerie varchar(10);
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS InNecessitaConferencia smallint DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS nrRecibo varchar(20);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS nrRecibo varchar(20);
-- The rest of Movimento's columns that the programs' reversals copy (clrSaldo "Estorna": INSERT INTO MOVIMENTOESTORNO ...).
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS qtdeRequisitada numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS qtdeDevolvida numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS qtdeTransferida numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS qtdeComprada numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS vlFornecido numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS vlPrecoUnitario numeric(22,8) DEFAULT 0;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS nrSerie varchar(255);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS dtEmissao timestamp;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS inIncideDesconto smallint;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS inAplicacaoImediata smallint;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS inIncideIPI smallint;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS perIPI numeric(22,8);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS cdTqCombustivel integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS vlCustoMedioContabilizado numeric(22,8);
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS nrBaixaInservivel integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS dsJustificativaBaixa varchar(255);
CREATE TABLE IF NOT EXISTS SolicitacaoTransferencia (cdAlmoxarifadoSolicitante integer NOT NULL, nrSolicitacao varchar(20) NOT NULL);
CREATE TABLE IF NOT EXISTS NumeracaoDocumento (tpDocumento varchar(2) NOT NULL, cdAlmoxarifado integer NOT NULL, nrAno integer NOT NULL, nrUltimo bigint NOT NULL DEFAULT 0, PRIMARY KEY (tpDocumento, cdAlmoxarifado, nrAno));
CREATE TABLE IF NOT EXISTS PerfilUsuario (cdUsuario integer NOT NULL, dsSecao varchar(30) NOT NULL, dsChave varchar(50) NOT NULL, dsValor varchar(255), PRIMARY KEY (cdUsuario, dsSecao, dsChave));
ALTER TABLE TanqueCombustivel ADD COLUMN IF NOT EXISTS DsTqCombustivel varchar(60);
ALTER TABLE TanqueCombustivel ADD COLUMN IF NOT EXISTS QtCapacidade numeric(18,4) DEFAULT 0;
ALTER TABLE TanqueCombustivel ADD COLUMN IF NOT EXISTS QtSaldoRestante numeric(18,4) DEFAULT 0;
CREATE TABLE IF NOT EXISTS UnidadeGestoraXProcessoPesquisa (dtAnoPesquisa integer NOT NULL, nrPesquisa integer NOT NULL, cdUnidadeGestora integer);
CREATE TABLE IF NOT EXISTS TIPO_EXECUCAO (ID serial PRIMARY KEY, CODIGO integer NOT NULL);
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS cdLocalizacao varchar(30);
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS nrMes integer;
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS nrAno integer;
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS qtCota numeric(22,8) DEFAULT 0;
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS qtConsumido numeric(22,8) DEFAULT 0;
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS cdClasseReduzido integer;
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS cdClassificacao varchar(30);
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS vlCota numeric(18,2) DEFAULT 0;
ALTER TABLE CotasConsumo ADD COLUMN IF NOT EXISTS vlConsumido numeric(18,2) DEFAULT 0;
-- Deliveries and reversals handed to the fleet system (CM.Comum.modGRAVA.funGravaSaidaCMxAF).
CREATE TABLE IF NOT EXISTS MovimentoIntegracaoAF (ID serial PRIMARY KEY, nrLancamento integer, cdAlmoxarifado integer, cdMaterial integer, dtMovimento timestamp,
    nrRequisicao varchar(20), nrRecibo varchar(20), cdTqCombustivel integer, qtdeMovimento numeric(22,8), vlCustoMedio numeric(22,8), tpMovimento varchar(1),
    dtGravacao timestamp, cdUsuario integer);

-- Layouts of the variable documents (CM.Comum.modRELATVAR) and the notes' report (modCMLIB.NotaCompra).
ALTER TABLE ParametroRelatorioVariavel ADD COLUMN IF NOT EXISTS nrLinhaGuia integer;
ALTER TABLE ParametroRelatorioVariavel ADD COLUMN IF NOT EXISTS nrColunaGuia integer;
ALTER TABLE ParametroRelatorioVariavel ADD COLUMN IF NOT EXISTS nrOcorrenciaGuia integer;
ALTER TABLE ParametroRelatorioVariavel ADD COLUMN IF NOT EXISTS nrLinhaEntreGuia integer;
ALTER TABLE ParametroRelatorioVariavel ADD COLUMN IF NOT EXISTS nrColunaEntreGuia integer;
CREATE TABLE IF NOT EXISTS CampoRelatorioVariavel (tpRelatorio varchar(1) NOT NULL, nrCampoBoletim integer NOT NULL, PRIMARY KEY (tpRelatorio, nrCampoBoletim));
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS dsLabelTela varchar(60);
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS dsLabelRelatorio varchar(60);
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS tpCampo varchar(1);
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS vlTamanhoCampo integer;
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS vlDecimaisCampo integer;
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS idConsistencia varchar(10);
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS dsIdentificacaoCampo varchar(60);
ALTER TABLE CampoRelatorioVariavel ADD COLUMN IF NOT EXISTS idRepeticao varchar(1);
CREATE TABLE IF NOT EXISTS PosicaoRelatorioVariavel (tpRelatorio varchar(1) NOT NULL, cdRelatorio integer NOT NULL, nrCampoBoletim integer NOT NULL);
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS nrlinha integer;
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS nrColuna integer;
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS inTotal varchar(1);
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS dsLabelCabecalho varchar(60);
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS dsConteudoInformado varchar(255);
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS vlTamanhoCampo integer;
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS vlDecimaisCampo integer;
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS inImprimeDescricao integer DEFAULT 0;
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS inMascaraCampo varchar(1);
ALTER TABLE PosicaoRelatorioVariavel ADD COLUMN IF NOT EXISTS nrRepeticoes integer DEFAULT 1;
-- As Parâmetros\Formulários writes them: inTotal 'Não', a mask such as '#,##0.00' or 'DD/MM/YYYY'.
ALTER TABLE PosicaoRelatorioVariavel ALTER COLUMN inTotal TYPE varchar(3), ALTER COLUMN inMascaraCampo TYPE varchar(20);
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS dsObservacao varchar(255);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS nrOrdemNota integer;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS dtEmissao timestamp;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlTotalProduto numeric(18,2) DEFAULT 0;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlDesconto numeric(18,2) DEFAULT 0;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlIPI numeric(18,2) DEFAULT 0;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlFrete numeric(18,2) DEFAULT 0;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlDespesa numeric(18,2) DEFAULT 0;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlTotalNota numeric(18,2) DEFAULT 0;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS FK_NFE integer;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS FK_NFSE integer;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS qtdeMaterial numeric(22,8) DEFAULT 0;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS vlPrecoUnitario numeric(22,8) DEFAULT 0;
ALTER TABLE CategoriaFornecedor ADD COLUMN IF NOT EXISTS cdCategoria integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtEmissao timestamp;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtMovimento timestamp;

-- Electronic invoices (CM.Comum.modNFeNFSE): NF-e with items and critiques, NFS-e with critiques,
-- their kinds, situations and critique states, and the validation requests to the SEFAZ.
CREATE TABLE IF NOT EXISTS NFE_TIPO (PKID integer PRIMARY KEY, DS_TIPO varchar(60));
CREATE TABLE IF NOT EXISTS NFSE_TIPO (PKID integer PRIMARY KEY, DS_TIPO varchar(60));
CREATE TABLE IF NOT EXISTS NFE_NFSE_SITUACAO (PKID integer PRIMARY KEY, DS_SITUACAO varchar(60));
CREATE TABLE IF NOT EXISTS NFE_NFSE_CRITICA_PROCESSAMENTO (PKID integer PRIMARY KEY, DS_CRITICA varchar(60));
CREATE TABLE IF NOT EXISTS NFE (PKID serial PRIMARY KEY, NR_NFE varchar(44), NR_NOTA_FISCAL varchar(20), NR_SERIE_NOTA_FISCAL varchar(10),
    NR_CPF_CNPJ_EMIT varchar(14), NM_RAZAO_SOCIAL_EMIT varchar(150), DT_EMISSAO timestamp, VL_TOTAL_PRODUTOS numeric(18,2), NR_PROTOCOLO varchar(20),
    NM_ARQUIVO varchar(255), FK_NFE_TIPO integer, FK_NFE_NFSE_SITUACAO integer, CD_FORNECEDOR integer, DT_RECEBIMENTO timestamp, DT_IMPORTACAO timestamp,
    CD_USUARIO_IMPORTACAO integer, DT_PROCESSAMENTO timestamp, CD_USUARIO_PROCESSAMENTO integer, DT_DESCARTE timestamp, CD_USUARIO_DESCARTE integer,
    CD_MOTIVO_DESCARTE integer, DS_XML text);
CREATE TABLE IF NOT EXISTS NFE_ITEM (FK_NFE integer NOT NULL, NR_ITEM integer NOT NULL, CD_PRODUTO varchar(60), DS_PRODUTO varchar(255), CD_NCM varchar(10),
    CD_CFOP varchar(6), DS_UNIDADE varchar(10), QT_PRODUTO numeric(22,8), VL_UNITARIO numeric(22,8), VL_TOTAL numeric(18,2));
CREATE TABLE IF NOT EXISTS NFE_CRITICA (FK_NFE integer NOT NULL, CD_CRITICA integer, DS_CRITICA varchar(500), FK_NFE_NFSE_CRITICA_PROCESSAMENTO integer);
-- The transported volumes: Gerenciamento de NF-e only copies the table's form for its work table
-- (SELECT * INTO ... WHERE 1 = 0); nothing reads or writes a column of it.
CREATE TABLE IF NOT EXISTS NFE_VOLUME_TRANSPORTADO ();
CREATE TABLE IF NOT EXISTS NFSE (PKID serial PRIMARY KEY, NR_NFSE varchar(20), CD_NFSE_VERIFICACAO varchar(60), NR_CPF_CNPJ_PRESTADOR varchar(14),
    DS_RAZAO_SOCIAL_PRESTADOR varchar(150), DT_EMISSAO timestamp, VL_SERVICOS numeric(18,2), NR_RPS varchar(20), SERIE_RPS varchar(10), NM_ARQUIVO varchar(255),
    FK_NFSE_TIPO integer, FK_NFE_NFSE_SITUACAO integer, CD_FORNECEDOR integer, DT_RECEBIMENTO timestamp, DT_IMPORTACAO timestamp, CD_USUARIO_IMPORTACAO integer,
    DT_PROCESSAMENTO timestamp, CD_USUARIO_PROCESSAMENTO integer, DT_DESCARTE timestamp, CD_USUARIO_DESCARTE integer, CD_MOTIVO_DESCARTE integer, DS_XML text);
CREATE TABLE IF NOT EXISTS NFSE_CRITICA (FK_NFSE integer NOT NULL, CD_CRITICA integer, DS_CRITICA varchar(500), FK_NFE_NFSE_CRITICA_PROCESSAMENTO integer);
CREATE TABLE IF NOT EXISTS NFE_VALIDACAO_SEFAZ (PKID serial PRIMARY KEY, FK_NFE_TEMP integer, FK_NFE integer, DT_SOLICITACAO timestamp, CD_USUARIO integer,
    CD_RETORNO integer DEFAULT 0, DS_RETORNO varchar(500));
INSERT INTO NFE_NFSE_SITUACAO (PKID, DS_SITUACAO) VALUES (1, 'Para importação'), (2, 'Recebido'), (3, 'Importado'), (4, 'Aguardando processamento'), (5, 'Validado'),
    (6, 'Processado'), (7, 'Integrado'), (8, 'Integrado sem peso'), (9, 'Confirmado'), (10, 'Com críticas'), (11, 'Criticado vinculado'), (12, 'Descartado'),
    (13, 'Enviado à SEFAZ'), (14, 'Registro importado'), (15, 'Reprocessado') ON CONFLICT (PKID) DO NOTHING;
INSERT INTO NFE_NFSE_CRITICA_PROCESSAMENTO (PKID, DS_CRITICA) VALUES (0, 'Sem erro'), (1, 'Com erro'), (2, 'Revisado') ON CONFLICT (PKID) DO NOTHING;
INSERT INTO NFE_TIPO (PKID, DS_TIPO) VALUES (1, 'Compra'), (2, 'Devolução'), (3, 'Remessa') ON CONFLICT (PKID) DO NOTHING;
INSERT INTO NFSE_TIPO (PKID, DS_TIPO) VALUES (1, 'Normal'), (2, 'Cancelada') ON CONFLICT (PKID) DO NOTHING;

-- Attachments of notes and TCE-RJ remittances (CM.Comum.clsAnexoController); balance sheet work table (SP_CMR00002).
CREATE TABLE IF NOT EXISTS ANEXO (ID serial PRIMARY KEY, TP_ORIGEM varchar(10) NOT NULL, CD_ALMOXARIFADO integer, CD_FORNECEDOR integer, NR_NOTA varchar(20),
    NR_SERIE varchar(10), NM_ARQUIVO varchar(255), DS_ARQUIVO bytea, DT_INCLUSAO timestamp, CD_USUARIO integer);
ALTER TABLE Classificacao ADD COLUMN IF NOT EXISTS inNatureza varchar(1);
ALTER TABLE Classificacao ADD COLUMN IF NOT EXISTS nrNivel integer;
CREATE TABLE IF NOT EXISTS CMR00002 (cdClasseReduzido integer, cdAlmoxarifado integer, cdMaterial integer, inNatureza varchar(1), nrNivel integer,
    cdClassificacao varchar(30), cdUnidadeMedida integer, QuantidadeAnterior numeric(22,8), ValorAnterior numeric(18,2), QuantidadeEntrada numeric(22,8),
    ValorEntrada numeric(18,2), QuantidadeSaida numeric(22,8), ValorSaida numeric(18,2), QuantidadeAtual numeric(22,8), ValorAtual numeric(18,2));
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS cdTpMaterialAF integer;
CREATE TABLE IF NOT EXISTS TipoMaterial (cdTpMaterial integer PRIMARY KEY);
ALTER TABLE TipoMaterial ADD COLUMN IF NOT EXISTS inControleIndividual smallint DEFAULT 0;

-- The tables the programs' own code reads and writes.
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMaximo integer NOT NULL DEFAULT 0;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMinimo integer NOT NULL DEFAULT 0;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS numeroMesesCalculoMediaConsumo integer NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS UnidadeGestoraXAlmoxarifado (cdUnidadeGestora integer NOT NULL, cdAlmoxarifado integer NOT NULL, PRIMARY KEY (cdUnidadeGestora, cdAlmoxarifado));
ALTER TABLE UnidadeGestoraXAlmoxarifado ADD COLUMN IF NOT EXISTS dtVigencia timestamp;


-- The last movement number, kept by Limpeza de Movimentação (GARTATOR clrLimpeza reads, empties and writes it).
CREATE TABLE IF NOT EXISTS ProximoMovimento (nrMovimento integer);
CREATE TABLE IF NOT EXISTS SaldoMensal (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, mesAnoSaldo integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial, mesAnoSaldo));
ALTER TABLE SaldoMensal ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE SaldoMensal ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;
ALTER TABLE SaldoMensal ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;

ALTER TABLE SaldoLocalFisico ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;

CREATE TABLE IF NOT EXISTS SaldoLocalFisicoMensal (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, cdLocalFisicoReduzido integer NOT NULL, mesAnoSaldo integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, mesAnoSaldo));
ALTER TABLE SaldoLocalFisicoMensal ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE SaldoLocalFisicoMensal ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;



CREATE TABLE IF NOT EXISTS ParametroEstoqueMeses (cdMaterial integer NOT NULL, cdAlmoxarifado integer NOT NULL, PRIMARY KEY (cdMaterial, cdAlmoxarifado));
ALTER TABLE ParametroEstoqueMeses ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMaximo integer NOT NULL DEFAULT 0;
ALTER TABLE ParametroEstoqueMeses ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMinimo integer NOT NULL DEFAULT 0;
ALTER TABLE ParametroEstoqueMeses ADD COLUMN IF NOT EXISTS numeroMesesCalculoMediaConsumo integer NOT NULL DEFAULT 0;


CREATE TABLE IF NOT EXISTS Categoria (cdCategoria integer PRIMARY KEY);
ALTER TABLE Categoria ADD COLUMN IF NOT EXISTS dsCategoria varchar(60);


ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS nrNivel integer;
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS dsResponsavel varchar(60);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS sgLocalizacao varchar(20);


-- Tables and columns the module Movimentações (CMMOVTO) writes.

ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdTqCombustivel integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS dsJustificativaBaixa varchar(255);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS dtEmissao timestamp;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS inAplicacaoImediata smallint;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS inIncideDesconto smallint;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS inIncideIPI smallint;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS nrBaixaInservivel integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS nrSerie varchar(255);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS perIPI numeric(22,8);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeComprada numeric(22,8);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeDevolvida numeric(22,8);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeTransferida numeric(22,8);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS vlCustoMedioContabilizado numeric(22,8);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS vlFornecido numeric(22,8);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS vlPrecoUnitario numeric(22,8);

ALTER TABLE Produto ADD COLUMN IF NOT EXISTS dtUltimaCompra timestamp;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS dtUltimoMovimento timestamp;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS nrLancamentoUltimaCompra integer;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS sldValor numeric(22,8);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS vlUltimaCompra numeric(22,8);

ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS cdLocalFisico integer;

ALTER TABLE MovimentoLocalFisico ADD COLUMN IF NOT EXISTS vlCusto numeric(22,8);

ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS cdCFOP integer;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS inAplicacao smallint;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS inDoacao smallint;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS NR_NFE varchar(255);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS perICMS numeric(22,8);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlArredondamentoNota numeric(22,8);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlBaseDesconto numeric(22,8);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlBaseIPI numeric(22,8);

ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS cdFabricante integer;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS inIncideDesconto smallint;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS inIncideIPI smallint;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS perIPI numeric(22,8);

ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS cdLocalReduzido integer;
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS dtCompra timestamp;
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS qtdePedida numeric(22,8);
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS qtdeRecebida numeric(22,8);

ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS cdTipoProcesso integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dsGarantia varchar(255);
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dsPrazo varchar(255);
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtAnoPesquisa integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtAnoProcesso integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtPedido timestamp;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS inAplicacao smallint;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS nrPesquisa integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS nrProcesso integer;

ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS idOrigem integer;

ALTER TABLE NFE ADD COLUMN IF NOT EXISTS HR_PROCESSAMENTO timestamp;

ALTER TABLE Inventario ADD COLUMN IF NOT EXISTS cdMotivo integer;
ALTER TABLE Inventario ADD COLUMN IF NOT EXISTS dsObservacao varchar(255);
ALTER TABLE Inventario ADD COLUMN IF NOT EXISTS dsObservacaoAcerto varchar(255);
ALTER TABLE Inventario ADD COLUMN IF NOT EXISTS nmResponsavel varchar(255);
ALTER TABLE Inventario ADD COLUMN IF NOT EXISTS nrLivro integer;
ALTER TABLE Inventario ADD COLUMN IF NOT EXISTS nrPaginaInicial integer;

CREATE TABLE IF NOT EXISTS Recibo ();
ALTER TABLE Recibo ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE Recibo ADD COLUMN IF NOT EXISTS nrRecibo integer;
ALTER TABLE Recibo ADD COLUMN IF NOT EXISTS cdLocalReduzido integer;
ALTER TABLE Recibo ADD COLUMN IF NOT EXISTS nrRequisicao integer;
ALTER TABLE Recibo ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE Recibo ADD COLUMN IF NOT EXISTS dtRecibo timestamp;

CREATE TABLE IF NOT EXISTS BaixaInservivel ();
ALTER TABLE BaixaInservivel ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE BaixaInservivel ADD COLUMN IF NOT EXISTS nrBaixaInservivel integer;
ALTER TABLE BaixaInservivel ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE BaixaInservivel ADD COLUMN IF NOT EXISTS cdMotivo integer;

CREATE TABLE IF NOT EXISTS InventarioMaterial ();
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS cdInventario integer;
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS cdLocalFisico integer;
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS cdAlmoxarifadoNovo integer;
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS cdLocalFisicoNovo integer;
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS cdOperacao integer;
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS qtdeMaterial numeric(22,8);
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS qtdeOperacao numeric(22,8);
ALTER TABLE InventarioMaterial ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8);

CREATE TABLE IF NOT EXISTS MovimentoVencimentoInventario ();
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS cdInventario integer;
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS cdLocalFisico integer;
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS nrLote varchar(255);
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS dtValidade timestamp;
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS DATA_FABRICACAO timestamp;
ALTER TABLE MovimentoVencimentoInventario ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8);

CREATE TABLE IF NOT EXISTS ParametrosInventario ();
ALTER TABLE ParametrosInventario ADD COLUMN IF NOT EXISTS cdInventario integer;
ALTER TABLE ParametrosInventario ADD COLUMN IF NOT EXISTS nrPagina integer;
ALTER TABLE ParametrosInventario ADD COLUMN IF NOT EXISTS dsTermoAbertura varchar(255);
ALTER TABLE ParametrosInventario ADD COLUMN IF NOT EXISTS dsTermoEncerramento varchar(255);


-- One row: the database's version (the modules refuse to start when it is above their own) and
-- the entity's licence data, which only the licence screens read.
CREATE TABLE IF NOT EXISTS Parametros (nrVersao integer NOT NULL);
ALTER TABLE Parametros ADD COLUMN IF NOT EXISTS inUtilizacaoLog smallint DEFAULT 0;
ALTER TABLE Parametros ADD COLUMN IF NOT EXISTS dtExpiracao timestamp;
ALTER TABLE Parametros ADD COLUMN IF NOT EXISTS nmPrefeitura varchar(100);
ALTER TABLE Parametros ADD COLUMN IF NOT EXISTS nrSerie varchar(30);
ALTER TABLE Parametros ADD COLUMN IF NOT EXISTS nrUsuarios integer;
INSERT INTO Parametros (nrVersao) SELECT 5010401 WHERE NOT EXISTS (SELECT 1 FROM Parametros);

-- Entity parameters that Parâmetros Gerais and Localização read as numbers and flags.
INSERT INTO ParametrosGerais (dsChave, dsValor) SELECT 'inNrOrdemNotaRecebimento', '0' WHERE NOT EXISTS (SELECT 1 FROM ParametrosGerais WHERE dsChave = 'inNrOrdemNotaRecebimento');
INSERT INTO ParametrosGerais (dsChave, dsValor) SELECT 'inControlaOrgaoAno', '0' WHERE NOT EXISTS (SELECT 1 FROM ParametrosGerais WHERE dsChave = 'inControlaOrgaoAno');

-- UNIDADEGESTORACM is the management units' own table, written by the Unidade Gestora screen
-- (which takes it for a table, not a view, when the accounting system is not integrated);
-- UNIDADEGESTORA, which the rest of the code reads, shows it.
DO $$ BEGIN
  IF EXISTS (SELECT 1 FROM pg_class WHERE relname = 'unidadegestora' AND relkind = 'r') THEN DROP TABLE unidadegestora; END IF;
END $$;
CREATE TABLE IF NOT EXISTS UnidadeGestoraCM (cdUnidadeGestora integer NOT NULL, dtVigencia timestamp NOT NULL, PRIMARY KEY (cdUnidadeGestora, dtVigencia));
ALTER TABLE UnidadeGestoraCM ADD COLUMN IF NOT EXISTS dsUnidadeGestora varchar(100);
ALTER TABLE UnidadeGestoraCM ADD COLUMN IF NOT EXISTS idTipoInstituicao integer;
ALTER TABLE UnidadeGestoraCM ADD COLUMN IF NOT EXISTS idSituacao integer;
ALTER TABLE UnidadeGestoraCM ADD COLUMN IF NOT EXISTS nrCNPJ numeric(14,0);
ALTER TABLE UnidadeGestoraCM ADD COLUMN IF NOT EXISTS cdUnidadeGestoraTCE varchar(20);
CREATE OR REPLACE VIEW UnidadeGestora AS SELECT * FROM UnidadeGestoraCM;

-- Lots by physical place, written with each movement of a material controlled by lot.
CREATE TABLE IF NOT EXISTS MovimentoLoteLocal (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, nrLancamento integer NOT NULL);
ALTER TABLE MovimentoLoteLocal ADD COLUMN IF NOT EXISTS cdLocalFisicoReduzido integer;
ALTER TABLE MovimentoLoteLocal ADD COLUMN IF NOT EXISTS nrLote varchar(30);
ALTER TABLE MovimentoLoteLocal ADD COLUMN IF NOT EXISTS dtValidade timestamp;
ALTER TABLE MovimentoLoteLocal ADD COLUMN IF NOT EXISTS qtdeMovimentada numeric(22,8) DEFAULT 0;

ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS inNotaFiscal smallint DEFAULT 0;

-- Report settings, one row a report. CMINFORM clrRelatorioTCERJ.vb:283 inserts its row by position
-- (28 values), so the columns stand in that order; the code reads cdRelatorio, dsCabecalho1,
-- nmFonteDados and dsNomeArquivo by name, the rest are named by their position.
CREATE TABLE IF NOT EXISTS ParametrosRelatorio (cdRelatorio integer PRIMARY KEY, nmRelatorio varchar(60),
  nr03 integer, nr04 integer, nr05 integer, in06 varchar(1), in07 varchar(1), dsCabecalho1 varchar(255),
  nm09 varchar(40), nr10 integer, nr11 integer, nr12 integer, ds13 varchar(255),
  nm14 varchar(40), nr15 integer, nr16 integer, nr17 integer, ds18 varchar(255), ds19 varchar(255),
  nr20 integer, nr21 integer, nr22 integer, nmFonteDados varchar(40), nr24 integer, nr25 integer,
  dsNomeArquivo varchar(255), nr27 integer, nr28 integer);

-- Signature of the TCE/RJ Modelo 21 report (CMINFORM clsRodapeRelatorioModelo21TCERJ.vb): one row.
CREATE TABLE IF NOT EXISTS RODAPE_RELATORIO_MODELO21_TCE_RJ (ID serial PRIMARY KEY);
ALTER TABLE RODAPE_RELATORIO_MODELO21_TCE_RJ ADD COLUMN IF NOT EXISTS NOME_ELABORADO varchar(100);
ALTER TABLE RODAPE_RELATORIO_MODELO21_TCE_RJ ADD COLUMN IF NOT EXISTS MATRICULA_ELABORADO varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO21_TCE_RJ ADD COLUMN IF NOT EXISTS CARGO_FUNCAO_ELABORADO varchar(100);
ALTER TABLE RODAPE_RELATORIO_MODELO21_TCE_RJ ADD COLUMN IF NOT EXISTS DATA_ELABORADO timestamp;

-- Log of the blocks of a storeroom's movements (GARTATOR clrBloqueio, whfrmBloqueio.ctl.vb) and of
-- retroactive movements (CMMOVTO modCMMOVTO.funGravaLogMovtoRetroativo): both insert every column;
-- the block screen's Leave reads the latest dsMotivo by chMovimento. nrLacamento is spelled so.
CREATE TABLE IF NOT EXISTS MovimentoBloqueio (chMovimento integer PRIMARY KEY);
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS inTipoMovimento smallint;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS cdUsuario integer;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS dtBloqueio timestamp;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS dsMotivo varchar(255);
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS nrLacamento integer;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS nrDocumento varchar(20);
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS nrSerie varchar(10);
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS cdOperacao integer;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS dtMovtoRet timestamp;
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS qtdeMaterial numeric(22,8);
ALTER TABLE MovimentoBloqueio ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8);

-- ---------------------------------------------------------------- tables and columns the jobs reach
-- Operação Fiscal (GARTATOR clrcfop): the CFOP code and its description (txtCFOP holds up to 500).
CREATE TABLE IF NOT EXISTS OperacaoFiscal (cdCFOP integer PRIMARY KEY);
ALTER TABLE OperacaoFiscal ADD COLUMN IF NOT EXISTS dsCFOP varchar(500);

-- Exclusive materials: the órgãos that alone may request a material (requisições, Órgão
-- Requisitante, Produtos Exclusivos, reports of materials).
CREATE TABLE IF NOT EXISTS ProdutoOrgao (cdMaterial integer NOT NULL, cdLocalReduzido integer NOT NULL);

-- Log of the changes of the consumption quotas (GARTATOR clrCotasConsumo): one row a change, numbered
-- by nrSequencia; a material row holds cdMaterial/qtMaterial, a class row cdClasse/vlClasse.
CREATE TABLE IF NOT EXISTS CotasConsumoAutorizacao (nrSequencia integer PRIMARY KEY);
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS cdUsuario integer;
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS cdLocal varchar(30);
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS qtMaterial numeric(22,8);
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS cdClasse varchar(30);
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS vlClasse numeric(18,2);
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS nrAno integer;
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS nrMes integer;
ALTER TABLE CotasConsumoAutorizacao ADD COLUMN IF NOT EXISTS tpMovimento varchar(1);

-- Labels (GARTATOR clrParametroEtiqueta, CMINFORM clrRelatorioMaterialEtiqueta): the layout of a label
-- report, the catalogue of the fields a label may show and the fields placed on each report.
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nrLinhaEtiqueta integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nrColunaEtiqueta integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nrOcorrenciaEtiqueta integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nrLinhaEntreEtiqueta integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nrColunaEntreEtiqueta integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nrVias integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS cdTipoImpressora integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS cdTipoImpressao integer;
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nrEtiquetaVertical integer;
CREATE TABLE IF NOT EXISTS CampoEtiqueta (nrCampoBoletim integer PRIMARY KEY);
ALTER TABLE CampoEtiqueta ADD COLUMN IF NOT EXISTS dsLabelTela varchar(60);
ALTER TABLE CampoEtiqueta ADD COLUMN IF NOT EXISTS dsLabelRelatorio varchar(60);
ALTER TABLE CampoEtiqueta ADD COLUMN IF NOT EXISTS tpCampo varchar(1);
ALTER TABLE CampoEtiqueta ADD COLUMN IF NOT EXISTS vlTamanhoCampo integer;
ALTER TABLE CampoEtiqueta ADD COLUMN IF NOT EXISTS vlDecimaisCampo integer;
ALTER TABLE CampoEtiqueta ADD COLUMN IF NOT EXISTS idConsistencia varchar(10);
ALTER TABLE CampoEtiqueta ADD COLUMN IF NOT EXISTS dsIdentificacaoCampo varchar(60);
CREATE TABLE IF NOT EXISTS PosicaoCampoEtiqueta (cdRelatorio integer NOT NULL, nrCampoBoletim integer NOT NULL);
ALTER TABLE PosicaoCampoEtiqueta ADD COLUMN IF NOT EXISTS nrLinha integer;
ALTER TABLE PosicaoCampoEtiqueta ADD COLUMN IF NOT EXISTS nrColuna integer;
ALTER TABLE PosicaoCampoEtiqueta ADD COLUMN IF NOT EXISTS dsConteudoInformado varchar(255);
ALTER TABLE PosicaoCampoEtiqueta ADD COLUMN IF NOT EXISTS vlTamanhoCampo integer;
ALTER TABLE PosicaoCampoEtiqueta ADD COLUMN IF NOT EXISTS vlDecimaisCampo integer;
ALTER TABLE PosicaoCampoEtiqueta ADD COLUMN IF NOT EXISTS inImprimeDescricao integer DEFAULT 0;
ALTER TABLE PosicaoCampoEtiqueta ADD COLUMN IF NOT EXISTS inMascaraCampo varchar(20);
-- The screen keeps a field's mask there ('#', '#0.00', 'DD/MM/YYYY'): widened on an existing database.
ALTER TABLE PosicaoCampoEtiqueta ALTER COLUMN inMascaraCampo TYPE varchar(20);

-- Address tables of Consulta/Impressão de Tabelas (CMINFORM) and of the suppliers' addresses.
ALTER TABLE Pais ADD COLUMN IF NOT EXISTS sgPais varchar(3);
ALTER TABLE Municipio ADD COLUMN IF NOT EXISTS sgMunicipio varchar(10);
ALTER TABLE Logradouro ADD COLUMN IF NOT EXISTS naLogradouro varchar(30);
ALTER TABLE TipoLogradouro ADD COLUMN IF NOT EXISTS nmTipoLogradouro varchar(30);
CREATE TABLE IF NOT EXISTS PosicaoLogradouro (cdPais integer NOT NULL, cdUF integer NOT NULL, cdMunicipio integer NOT NULL, cdLogradouro integer NOT NULL, nrSegmento integer NOT NULL, PRIMARY KEY (cdPais, cdUF, cdMunicipio, cdLogradouro, nrSegmento));
ALTER TABLE PosicaoLogradouro ADD COLUMN IF NOT EXISTS dsSegmento varchar(60);
ALTER TABLE PosicaoLogradouro ADD COLUMN IF NOT EXISTS cdBairro integer;
ALTER TABLE PosicaoLogradouro ADD COLUMN IF NOT EXISTS cdCEP integer;
ALTER TABLE PosicaoLogradouro ADD COLUMN IF NOT EXISTS cdTipoLogradouro integer;
CREATE TABLE IF NOT EXISTS Banco (cdBanco integer PRIMARY KEY);
ALTER TABLE Banco ADD COLUMN IF NOT EXISTS nmBanco varchar(60);
CREATE TABLE IF NOT EXISTS Agencia (cdBanco integer NOT NULL, cdAgencia integer NOT NULL, PRIMARY KEY (cdBanco, cdAgencia));
ALTER TABLE Agencia ADD COLUMN IF NOT EXISTS dgAgencia varchar(2);
ALTER TABLE Agencia ADD COLUMN IF NOT EXISTS nmAgencia varchar(60);

-- Signatures of the TCE/RJ Modelo 24 and Modelo 30 reports (CMINFORM clsRodapeRelatorioModelo24TCERJ,
-- clsRodapeRelatorioModelo30TCERJ): one row each, its ID read back through @@IDENTITY.
CREATE TABLE IF NOT EXISTS RODAPE_RELATORIO_MODELO24_TCE_RJ (ID serial PRIMARY KEY);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS NOME_RESPONSAVEL_SUBSTITUIDO varchar(100);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS MATRICULA_RESPONSAVEL_SUBSTITUIDO varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS DATA_RESPONSAVEL_SUBSTITUIDO timestamp;
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS NOME_RESPONSAVEL_SUBSTITUTO varchar(100);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS MATRICULA_RESPONSAVEL_SUBSTITUTO varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS DATA_RESPONSAVEL_SUBSTITUTO timestamp;
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS NOME_RESPONSAVEL_CONTABIL varchar(100);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS MATRICULA_RESPONSAVEL_CONTABIL varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS CRC_RJ_RESPONSAVEL_CONTABIL varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS DATA_RESPONSAVEL_CONTABIL timestamp;
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS FL_POSSUI_PARIDADE smallint;
ALTER TABLE RODAPE_RELATORIO_MODELO24_TCE_RJ ADD COLUMN IF NOT EXISTS DS_DECLARACAO varchar(1000);
CREATE TABLE IF NOT EXISTS RODAPE_RELATORIO_MODELO30_TCE_RJ (ID serial PRIMARY KEY);
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS NOME_RESPONSAVEL_ALMOXARIFADO varchar(100);
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS MATRICULA_RESPONSAVEL_ALMOXARIFADO varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS DATA_RESPONSAVEL_ALMOXARIFADO timestamp;
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS NOME_RESPONSAVEL_CONTABIL varchar(100);
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS MATRICULA_RESPONSAVEL_CONTABIL varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS CRC_RJ_RESPONSAVEL_CONTABIL varchar(30);
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS DATA_RESPONSAVEL_CONTABIL timestamp;
ALTER TABLE RODAPE_RELATORIO_MODELO30_TCE_RJ ADD COLUMN IF NOT EXISTS FL_POSSUI_PARIDADE smallint;

-- Future transfers (CMMOVTO Transferência, Recebimento, Cancelamento do Recebimento): the transfer sent
-- (pending until fully received), its receipts, the storerooms' transfer document, the
-- cancellations and the movements each cancellation made. Movimento.ID is the movement's own key
-- (CANCELAMENTO_TRANSF_MOVIMENTO.ID_MOVIMENTO); MovimentoEstorno holds every column of Movimento,
-- as the reversals copy a movement with the column list of Movimento (funRetornaCamposTabela).
CREATE TABLE IF NOT EXISTS TransferenciaFuturaEnvio (ID serial PRIMARY KEY);
ALTER TABLE TransferenciaFuturaEnvio ADD COLUMN IF NOT EXISTS cdAlmoxarifadoOrigem integer;
ALTER TABLE TransferenciaFuturaEnvio ADD COLUMN IF NOT EXISTS cdAlmoxarifadoDestino integer;
ALTER TABLE TransferenciaFuturaEnvio ADD COLUMN IF NOT EXISTS nrTransfEnvio varchar(20);
ALTER TABLE TransferenciaFuturaEnvio ADD COLUMN IF NOT EXISTS idPendente smallint;
ALTER TABLE TransferenciaFuturaEnvio ADD COLUMN IF NOT EXISTS dtEmissao timestamp;
CREATE TABLE IF NOT EXISTS TransferenciaFuturaRecebimento (cdAlmoxarifadoOrigem integer NOT NULL, cdAlmoxarifadoDestino integer NOT NULL, nrTransfEnvio varchar(20) NOT NULL, nrTransfRecebimento varchar(20) NOT NULL);
CREATE TABLE IF NOT EXISTS TRANSFERENCIA_ALMOXARIFADO (ID serial PRIMARY KEY);
ALTER TABLE TRANSFERENCIA_ALMOXARIFADO ADD COLUMN IF NOT EXISTS CODIGO_ALMOXARIFADO_ORIGEM integer;
ALTER TABLE TRANSFERENCIA_ALMOXARIFADO ADD COLUMN IF NOT EXISTS CODIGO_ALMOXARIFADO_DESTINO integer;
ALTER TABLE TRANSFERENCIA_ALMOXARIFADO ADD COLUMN IF NOT EXISTS NUMERO_DOCUMENTO varchar(20);
ALTER TABLE TRANSFERENCIA_ALMOXARIFADO ADD COLUMN IF NOT EXISTS DS_OBSERVACAO_TRANSFERENCIA varchar(500);
CREATE TABLE IF NOT EXISTS CANCELAMENTO_TRANSFERENCIA (ID serial PRIMARY KEY);
ALTER TABLE CANCELAMENTO_TRANSFERENCIA ADD COLUMN IF NOT EXISTS ID_TRANSFERENCIAFUTURAENVIO integer;
ALTER TABLE CANCELAMENTO_TRANSFERENCIA ADD COLUMN IF NOT EXISTS NUMERO_DOCUMENTO varchar(20);
ALTER TABLE CANCELAMENTO_TRANSFERENCIA ADD COLUMN IF NOT EXISTS DATA_MOVIMENTO timestamp;
ALTER TABLE CANCELAMENTO_TRANSFERENCIA ADD COLUMN IF NOT EXISTS DATA_EMISSAO timestamp;
ALTER TABLE CANCELAMENTO_TRANSFERENCIA ADD COLUMN IF NOT EXISTS DATA_CANCELAMENTO timestamp;
ALTER TABLE CANCELAMENTO_TRANSFERENCIA ADD COLUMN IF NOT EXISTS CODIGO_USUARIO integer;
ALTER TABLE CANCELAMENTO_TRANSFERENCIA ADD COLUMN IF NOT EXISTS OBSERVACAO varchar(500);
CREATE TABLE IF NOT EXISTS CANCELAMENTO_TRANSF_MOVIMENTO (ID serial PRIMARY KEY);
ALTER TABLE CANCELAMENTO_TRANSF_MOVIMENTO ADD COLUMN IF NOT EXISTS ID_CANCELAMENTO_TRANSFERENCIA integer;
ALTER TABLE CANCELAMENTO_TRANSF_MOVIMENTO ADD COLUMN IF NOT EXISTS ID_MOVIMENTO integer;
ALTER TABLE SolicitacaoTransferencia ADD COLUMN IF NOT EXISTS cdAlmoxarifadoSolicitado integer;
ALTER TABLE SolicitacaoTransferencia ADD COLUMN IF NOT EXISTS nrTransfEnvio varchar(20);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS ID serial;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS ID_TRANSFERENCIA_ALMOXARIFADO integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS nrLancamentoContabil integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS ID integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS ID_TRANSFERENCIA_ALMOXARIFADO integer;
ALTER TABLE MovimentoEstorno ADD COLUMN IF NOT EXISTS nrLancamentoContabil integer;

-- Multi-user control: Pedido de Bens and de Obras lock this table for the length of their
-- transaction (LOCK TABLE); it holds nothing.
CREATE TABLE IF NOT EXISTS CtrlMultiUsuario ();

-- Commitments of a note's items, their settlement by the accounting system and the conference of
-- the note (CMMOVTO Conferência da Nota, Nota, Devolução; CMINFORM Consulta de Nota, Movimento por Período).
CREATE TABLE IF NOT EXISTS ItemNotaEmpenho (cdAlmoxarifado integer NOT NULL, cdFornecedor integer NOT NULL, nrNota varchar(20) NOT NULL, nrSerie varchar(10), cdMaterial integer NOT NULL);
ALTER TABLE ItemNotaEmpenho ADD COLUMN IF NOT EXISTS nrEmpenho varchar(20);
ALTER TABLE ItemNotaEmpenho ADD COLUMN IF NOT EXISTS qtdeEmpenho numeric(22,8);
CREATE TABLE IF NOT EXISTS MovimentoLiquidacaoEmp (nrLancamento integer NOT NULL);
ALTER TABLE MovimentoLiquidacaoEmp ADD COLUMN IF NOT EXISTS inConferencia smallint DEFAULT 0;
ALTER TABLE MovimentoLiquidacaoEmp ADD COLUMN IF NOT EXISTS vlDevolucao numeric(18,2) DEFAULT 0;
ALTER TABLE MovimentoLiquidacaoEmp ADD COLUMN IF NOT EXISTS chMovimentoCP integer;
CREATE TABLE IF NOT EXISTS MovimentoConferencia (nrLancamento integer NOT NULL);
ALTER TABLE MovimentoConferencia ADD COLUMN IF NOT EXISTS dtConferencia timestamp;
ALTER TABLE MovimentoConferencia ADD COLUMN IF NOT EXISTS cdUsuarioResponsavel integer;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlLiquidado numeric(18,2);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS ID serial;
CREATE TABLE IF NOT EXISTS ARQUIVO_NOTAFISCAL (FK_NOTAFISCAL integer NOT NULL);

-- The management unit of a note of goods (CMMOVTO Recepção de Bens, CMINFORM TCE/RJ), and the receipt
-- numbering of notes by storeroom and year (CMMOVTO Nota/Doação, GARTATOR Parâmetros Gerais).
CREATE TABLE IF NOT EXISTS NotaFiscalBens_UG_TCE (cdAlmoxarifado integer NOT NULL, cdFornecedor integer NOT NULL, nrNota varchar(20) NOT NULL, nrSerie varchar(10), cdUG integer);
CREATE TABLE IF NOT EXISTS AlmoxarifadoNrOrdemNota (dtAno integer NOT NULL, cdAlmoxarifado integer NOT NULL, PRIMARY KEY (dtAno, cdAlmoxarifado));
ALTER TABLE AlmoxarifadoNrOrdemNota ADD COLUMN IF NOT EXISTS nrOrdemNota integer;

-- Manufacturers (GARTATOR Fabricante): CNPJ and CEP as numbers (Val), the rest as typed.
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS nrCNPJ numeric(14,0);
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS nrFoneFabricante varchar(30);
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS nmPessoaContato varchar(100);
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS dsLogradouro varchar(60);
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS nrCEPFabricante integer;
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS sgFabricante varchar(5);
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS nmCidadeFabricante varchar(30);
ALTER TABLE Fabricante ADD COLUMN IF NOT EXISTS sgUFFabricante varchar(2);

-- Classes of goods and works (levels as Classificacao has them), physical places' level, the
-- storekeeper flag of a permission ('S'/'N'), stock parameters, the IPI of a material.
ALTER TABLE Classificacao_Bens ADD COLUMN IF NOT EXISTS inNatureza varchar(1);
ALTER TABLE Classificacao_Bens ADD COLUMN IF NOT EXISTS nrNivel integer;
ALTER TABLE Classificacao_Obras ADD COLUMN IF NOT EXISTS inNatureza varchar(1);
ALTER TABLE Classificacao_Obras ADD COLUMN IF NOT EXISTS nrNivel integer;
ALTER TABLE LocalFisico ADD COLUMN IF NOT EXISTS nrNivel integer;
ALTER TABLE PermissaoAlmoxarifado ADD COLUMN IF NOT EXISTS inAlmoxarife varchar(1);
ALTER TABLE ParametroEstoque ADD COLUMN IF NOT EXISTS qtdeEstoqueMedio numeric(22,8) DEFAULT 0;
ALTER TABLE ParametroEstoque ADD COLUMN IF NOT EXISTS perReposicao numeric(22,8) DEFAULT 0;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS perIPI numeric(22,8);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS inIncideIPI smallint;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS vlUltimaCompra numeric(22,8);
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS dtUltimaCompra timestamp;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS cdUltimoFornecedor integer;
-- Entrega de Materiais keeps the pending requisitions and the quantity still to deliver by material (clrEntregaMaterial.Grava.vb:786).
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS qtdeRequisicaoPendente numeric(22,8) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS qtdePedida numeric(22,8) DEFAULT 0;

-- Suppliers as the Fornecedor consulta and its detailed report read them: person kind (1 CPF,
-- 2 CNPJ, else a foreign document number), registrations, address and contacts.
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS inPessoaFisicaJuridica smallint;
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS NrDocumentoEstrangeiro bigint;
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS nrInscricaoEstadual varchar(20);
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS nrInscricaoMunicipal varchar(20);
ALTER TABLE Fornecedor ADD COLUMN IF NOT EXISTS inContribuinte varchar(1);
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS cdPais integer;
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS cdUF integer;
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS cdMunicipio integer;
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS cdLogradouro integer DEFAULT 0;
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS nrSegmento integer;
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS nrImovel varchar(10);
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS dsComplementoLogradouro varchar(60);
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS dsEndereco varchar(100);
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS cdCEP integer;
ALTER TABLE EnderecoFornecedor ADD COLUMN IF NOT EXISTS nmBairro varchar(60);
ALTER TABLE ContatosFornecedor ADD COLUMN IF NOT EXISTS cdTipoContato integer;
ALTER TABLE ContatosFornecedor ADD COLUMN IF NOT EXISTS dsNumDescContato varchar(100);
ALTER TABLE ContatosFornecedor ADD COLUMN IF NOT EXISTS nmPessoaContato varchar(100);
CREATE TABLE IF NOT EXISTS TipoContato (cdTipoContato integer PRIMARY KEY);
ALTER TABLE TipoContato ADD COLUMN IF NOT EXISTS inPadrao varchar(1);

-- A storeroom's situation and validity: the reports join the storeroom's current row
-- (idSituacao -1 at its dtVigencia); a storeroom the register writes is current.
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS idSituacao integer DEFAULT -1;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS dtVigencia timestamp DEFAULT '1900-01-01';

-- The processing time of an electronic note is written as text 'hh:mm:ss' (CONVERT style 108).
ALTER TABLE NFSE ADD COLUMN IF NOT EXISTS HR_PROCESSAMENTO varchar(8);

-- Columns an existing database may hold with another type than the code writes: the application of
-- a note or order ('C' consumo, 'B' bens, 'O' obras), write-off, receipt and requisition numbers
-- ('n/yyyy'), the processing time of an NF-e. Changed once where the type differs.
DO $$
DECLARE c record;
BEGIN
  FOR c IN SELECT * FROM (VALUES ('notafiscal', 'inaplicacao', 'varchar(1)', 'NULL'), ('pedido', 'inaplicacao', 'varchar(1)', 'NULL'),
                                 ('movimento', 'nrbaixainservivel', 'varchar(20)', 'nrbaixainservivel::text'),
                                 ('movimentoestorno', 'nrbaixainservivel', 'varchar(20)', 'nrbaixainservivel::text'),
                                 ('baixainservivel', 'nrbaixainservivel', 'varchar(20)', 'nrbaixainservivel::text'),
                                 ('recibo', 'nrrecibo', 'varchar(20)', 'nrrecibo::text'), ('recibo', 'nrrequisicao', 'varchar(15)', 'nrrequisicao::text'),
                                 ('nfe', 'hr_processamento', 'varchar(8)', 'to_char(hr_processamento, ''HH24:MI:SS'')')) AS v(tabela, coluna, tipo, valor)
  LOOP
    -- the numbers an application column held can't be read as 'C', 'B' or 'O': they go
    IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = c.tabela
               AND column_name = c.coluna AND data_type <> 'character varying') THEN
      EXECUTE format('ALTER TABLE %I ALTER COLUMN %I TYPE %s USING %s', c.tabela, c.coluna, c.tipo, c.valor);
    END IF;
  END LOOP;
END $$;

-- The receipt counter of a storeroom (CMMOVTO Nota with immediate application and a receipt number
-- typed: UPDATE ProximoRecibo), the accounting entries of the storeroom's movements (GARTATOR
-- Almoxarifado changing its management unit, CMMOVTO reversal of a write-off: MovimentoContabilCP).
CREATE TABLE IF NOT EXISTS ProximoRecibo (cdAlmoxarifado integer NOT NULL, dtAno integer NOT NULL DEFAULT 0, PRIMARY KEY (cdAlmoxarifado, dtAno));
ALTER TABLE ProximoRecibo ADD COLUMN IF NOT EXISTS nrRecibo integer;
CREATE TABLE IF NOT EXISTS MovimentoContabilCP (cdAlmoxarifado integer NOT NULL, nrLancamentoContabil integer NOT NULL, AnoExercicioContabil integer NOT NULL);
ALTER TABLE MovimentoContabilCP ADD COLUMN IF NOT EXISTS nrLancamentoContabilCP integer;
ALTER TABLE MovimentoContabilCP ADD COLUMN IF NOT EXISTS vlLancamento numeric(18,2);
-- What a nota received against each order or contract item (CMMOVTO clsItemEntregueService, read back when a
-- nota is viewed or reversed) and the orders a nota served (clsNotaFiscalPedidoService; the Pedido screens
-- refuse to change an order already served).
CREATE TABLE IF NOT EXISTS ItemEntregue (cdAlmoxarifado integer NOT NULL, nrPedido varchar(15), cdMaterial integer NOT NULL, cdFornecedor integer, nrNota varchar(20), nrSerie varchar(10));
ALTER TABLE ItemEntregue ADD COLUMN IF NOT EXISTS nrRequisicao varchar(15);
ALTER TABLE ItemEntregue ADD COLUMN IF NOT EXISTS qtdeRecebida numeric(22,8) DEFAULT 0;
ALTER TABLE ItemEntregue ADD COLUMN IF NOT EXISTS nrInstrumentoContratual integer DEFAULT 0;
ALTER TABLE ItemEntregue ADD COLUMN IF NOT EXISTS dtAnoInstrumentoContratual integer DEFAULT 0;
ALTER TABLE ItemEntregue ADD COLUMN IF NOT EXISTS LoteAC integer DEFAULT 0;
ALTER TABLE ItemEntregue ADD COLUMN IF NOT EXISTS nrItemAC integer DEFAULT 0;
CREATE TABLE IF NOT EXISTS NotaFiscalPedido (cdAlmoxarifado integer NOT NULL, nrNota varchar(20), nrSerie varchar(10), cdFornecedor integer, nrPedido varchar(15));
-- The purchase processes of a nota's items (CMMOVTO clrNota.funProcesso writes and reads them back).
CREATE TABLE IF NOT EXISTS NotaProcesso (cdAlmoxarifado integer NOT NULL, cdFornecedor integer NOT NULL, nrNota varchar(20) NOT NULL, nrSerie varchar(10), nrPedido varchar(15));
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS nrAutorizacao varchar(20);
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS qtdeMaterial numeric(22,8);
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS dtAnoProcesso integer;
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS nrProcesso integer;
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS nrModalidade integer;
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS cdTipoProcesso integer;
ALTER TABLE NotaProcesso ADD COLUMN IF NOT EXISTS cdTipoModalidade integer;
-- vlCustoItem is a line's unit cost (the programs write prices and average costs there, CMINFORM's
-- Balancete prints it as 'Vl. Unit.' with 8 decimals): as many decimals as vlCustoMedio.
ALTER TABLE Movimento ALTER COLUMN vlCustoItem TYPE numeric(22,8);
ALTER TABLE MovimentoEstorno ALTER COLUMN vlCustoItem TYPE numeric(22,8);
