-- The product's tables that the programs' own SQL reads and writes, on PostgreSQL standing in
-- for SQL Server. Only the tables and columns the code uses; plain types. Each table is created
-- when missing and each column added when missing, so the other files in this folder compose
-- with it in any order. Names are unquoted: PostgreSQL folds them to lower case, and the data
-- layer finds fields whatever their case.

SET client_min_messages = warning;

CREATE TABLE IF NOT EXISTS Almoxarifado (cdAlmoxarifado integer PRIMARY KEY);
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS dsAlmoxarifado varchar(60);
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS dtBloqueio timestamp;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS inTransferencia smallint DEFAULT 0;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS cdUnidadeGestora integer DEFAULT -1;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMaximo integer NOT NULL DEFAULT 0;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMinimo integer NOT NULL DEFAULT 0;
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS numeroMesesCalculoMediaConsumo integer NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS UnidadeGestoraXAlmoxarifado (cdUnidadeGestora integer NOT NULL, cdAlmoxarifado integer NOT NULL, PRIMARY KEY (cdUnidadeGestora, cdAlmoxarifado));

CREATE TABLE IF NOT EXISTS Saldo (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial));
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;

CREATE TABLE IF NOT EXISTS SaldoMensal (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, mesAnoSaldo integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial, mesAnoSaldo));
ALTER TABLE SaldoMensal ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE SaldoMensal ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;
ALTER TABLE SaldoMensal ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;

CREATE TABLE IF NOT EXISTS SaldoLocalFisico (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, cdLocalFisicoReduzido integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido));
ALTER TABLE SaldoLocalFisico ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE SaldoLocalFisico ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;

CREATE TABLE IF NOT EXISTS SaldoLocalFisicoMensal (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, cdLocalFisicoReduzido integer NOT NULL, mesAnoSaldo integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, mesAnoSaldo));
ALTER TABLE SaldoLocalFisicoMensal ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE SaldoLocalFisicoMensal ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;

CREATE TABLE IF NOT EXISTS DataMovimento (cdAlmoxarifado integer NOT NULL, dtMovimento timestamp NOT NULL);

CREATE TABLE IF NOT EXISTS Movimento (nrLancamento integer PRIMARY KEY);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS dtMovimento timestamp;

CREATE TABLE IF NOT EXISTS ParametroEstoqueMeses (cdMaterial integer NOT NULL, cdAlmoxarifado integer NOT NULL, PRIMARY KEY (cdMaterial, cdAlmoxarifado));
ALTER TABLE ParametroEstoqueMeses ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMaximo integer NOT NULL DEFAULT 0;
ALTER TABLE ParametroEstoqueMeses ADD COLUMN IF NOT EXISTS numeroMesesEstoqueMinimo integer NOT NULL DEFAULT 0;
ALTER TABLE ParametroEstoqueMeses ADD COLUMN IF NOT EXISTS numeroMesesCalculoMediaConsumo integer NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS IntegraParametrosCMSP (idIntegracao integer PRIMARY KEY);
ALTER TABLE IntegraParametrosCMSP ADD COLUMN IF NOT EXISTS dsCaminho varchar(255);

CREATE TABLE IF NOT EXISTS Categoria (cdCategoria integer PRIMARY KEY);
ALTER TABLE Categoria ADD COLUMN IF NOT EXISTS dsCategoria varchar(60);

CREATE TABLE IF NOT EXISTS Projeto (cdProjeto integer PRIMARY KEY);
ALTER TABLE Projeto ADD COLUMN IF NOT EXISTS dsProjeto varchar(60);

CREATE TABLE IF NOT EXISTS Localizacao (cdLocalReduzido integer NOT NULL, dtAno integer NOT NULL DEFAULT 0);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS cdLocalizacao varchar(30);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS inNatureza varchar(1);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS nrNivel integer;
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS dsLocalizacao varchar(100);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS dsResponsavel varchar(60);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS sgLocalizacao varchar(20);

CREATE TABLE IF NOT EXISTS UnidadeFederacao (cdPais integer NOT NULL, cdUF integer NOT NULL, PRIMARY KEY (cdPais, cdUF));
ALTER TABLE UnidadeFederacao ADD COLUMN IF NOT EXISTS nmUF varchar(60);
ALTER TABLE UnidadeFederacao ADD COLUMN IF NOT EXISTS sgUF varchar(2);

-- Tables and columns the module Movimentações (CMMOVTO) writes.

CREATE TABLE IF NOT EXISTS Movimento ();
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

CREATE TABLE IF NOT EXISTS Produto ();
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS dtUltimaCompra timestamp;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS dtUltimoMovimento timestamp;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS nrLancamentoUltimaCompra integer;
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS sldValor numeric(22,8);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS vlUltimaCompra numeric(22,8);

CREATE TABLE IF NOT EXISTS Saldo ();
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS cdLocalFisico integer;

CREATE TABLE IF NOT EXISTS MovimentoLocalFisico ();
ALTER TABLE MovimentoLocalFisico ADD COLUMN IF NOT EXISTS vlCusto numeric(22,8);

CREATE TABLE IF NOT EXISTS NotaFiscal ();
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS cdCFOP integer;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS inAplicacao smallint;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS inDoacao smallint;
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS NR_NFE varchar(255);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS perICMS numeric(22,8);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlArredondamentoNota numeric(22,8);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlBaseDesconto numeric(22,8);
ALTER TABLE NotaFiscal ADD COLUMN IF NOT EXISTS vlBaseIPI numeric(22,8);

CREATE TABLE IF NOT EXISTS ItemNota ();
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS cdFabricante integer;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS inIncideDesconto smallint;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS inIncideIPI smallint;
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS perIPI numeric(22,8);
ALTER TABLE ItemNota ADD COLUMN IF NOT EXISTS InNecessitaConferencia smallint;

CREATE TABLE IF NOT EXISTS ItemPedido ();
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS cdLocalReduzido integer;
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS dtCompra timestamp;
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS qtdePedida numeric(22,8);
ALTER TABLE ItemPedido ADD COLUMN IF NOT EXISTS qtdeRecebida numeric(22,8);

CREATE TABLE IF NOT EXISTS Pedido ();
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS cdTipoProcesso integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dsGarantia varchar(255);
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dsPrazo varchar(255);
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtAnoPesquisa integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtAnoProcesso integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS dtPedido timestamp;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS inAplicacao smallint;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS nrPesquisa integer;
ALTER TABLE Pedido ADD COLUMN IF NOT EXISTS nrProcesso integer;

CREATE TABLE IF NOT EXISTS Requisicao ();
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE Requisicao ADD COLUMN IF NOT EXISTS idOrigem integer;

CREATE TABLE IF NOT EXISTS NFE ();
ALTER TABLE NFE ADD COLUMN IF NOT EXISTS HR_PROCESSAMENTO timestamp;

CREATE TABLE IF NOT EXISTS Inventario ();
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
