-- Tables and columns the AS.Comum stand-in (stubs/AS.Comum: lookups, look-ups, parameters,
-- units of measure, start-up) reads and writes, on PostgreSQL standing in for SQL Server. Each
-- table is created when missing (with the same key as database/schema.sql) and each column added
-- when missing, so this file composes with the others in any order. Plain types.

SET client_min_messages = warning;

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

CREATE TABLE IF NOT EXISTS UnidadeGestora (cdUnidadeGestora integer NOT NULL, dtVigencia timestamp NOT NULL, PRIMARY KEY (cdUnidadeGestora, dtVigencia));
ALTER TABLE UnidadeGestora ADD COLUMN IF NOT EXISTS dsUnidadeGestora varchar(80);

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
-- The launch numbers taken (modXLIB.funProcuraProximoLancamento; CM.Comum's cm_comum.sql has the same table).
CREATE TABLE IF NOT EXISTS ControleLancamento (idControle integer PRIMARY KEY, nrUltimoLancamento bigint NOT NULL DEFAULT 0);
