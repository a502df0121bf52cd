-- Tables and columns that CMComum (CM.Comum / Torravo.CM, the product's shared code) reads and
-- writes. Each table is created when missing and each column added when missing, so this file
-- composes with database/schema.sql whichever runs first. Plain types; keys where the code relies
-- on them (Movimento.nrLancamento identifies a movement; Saldo is one row per storeroom/material).

SET client_min_messages = warning;

CREATE TABLE IF NOT EXISTS ParametrosGerais (dsChave varchar(50) PRIMARY KEY);
ALTER TABLE ParametrosGerais ADD COLUMN IF NOT EXISTS dsValor varchar(255);

CREATE TABLE IF NOT EXISTS Pais (cdPais integer PRIMARY KEY);
ALTER TABLE Pais ADD COLUMN IF NOT EXISTS nmPais varchar(60);

CREATE TABLE IF NOT EXISTS UnidadeFederacao (cdPais integer NOT NULL, cdUF integer NOT NULL, PRIMARY KEY (cdPais, cdUF));
ALTER TABLE UnidadeFederacao ADD COLUMN IF NOT EXISTS nmUF varchar(60);
ALTER TABLE UnidadeFederacao ADD COLUMN IF NOT EXISTS sgUF varchar(2);

CREATE TABLE IF NOT EXISTS Municipio (cdPais integer NOT NULL, cdUF integer NOT NULL, cdMunicipio integer NOT NULL, PRIMARY KEY (cdPais, cdUF, cdMunicipio));
ALTER TABLE Municipio ADD COLUMN IF NOT EXISTS nmMunicipio varchar(60);

CREATE TABLE IF NOT EXISTS Localizacao (cdLocalReduzido integer NOT NULL, dtAno integer NOT NULL DEFAULT 0);
ALTER TABLE Localizacao ADD COLUMN IF NOT EXISTS dsLocalizacao varchar(100);

CREATE TABLE IF NOT EXISTS Produto (cdMaterial integer PRIMARY KEY);
ALTER TABLE Produto ADD COLUMN IF NOT EXISTS dsMaterial varchar(255);

CREATE TABLE IF NOT EXISTS Motivo (cdMotivo integer PRIMARY KEY);
ALTER TABLE Motivo ADD COLUMN IF NOT EXISTS dsMotivo varchar(60);

CREATE TABLE IF NOT EXISTS ParametroEtiqueta (cdRelatorio integer PRIMARY KEY);
ALTER TABLE ParametroEtiqueta ADD COLUMN IF NOT EXISTS nmRelatorio varchar(60);

CREATE TABLE IF NOT EXISTS ParametroRelatorioVariavel (tpRelatorio varchar(1) NOT NULL, cdRelatorio integer NOT NULL, PRIMARY KEY (tpRelatorio, cdRelatorio));
ALTER TABLE ParametroRelatorioVariavel ADD COLUMN IF NOT EXISTS nmRelatorio varchar(60);

CREATE TABLE IF NOT EXISTS Almoxarifado (cdAlmoxarifado integer PRIMARY KEY);
ALTER TABLE Almoxarifado ADD COLUMN IF NOT EXISTS dtBloqueio timestamp;

CREATE TABLE IF NOT EXISTS PermissaoAlmoxarifado (cdUsuario integer NOT NULL, cdAlmoxarifado integer NOT NULL, PRIMARY KEY (cdUsuario, cdAlmoxarifado));

CREATE TABLE IF NOT EXISTS ParametrosIntegracaoCMCP (dtExercicio integer NOT NULL, cdUnidadeGestora integer NOT NULL, PRIMARY KEY (dtExercicio, cdUnidadeGestora));
ALTER TABLE ParametrosIntegracaoCMCP ADD COLUMN IF NOT EXISTS idIntegracao integer;

CREATE TABLE IF NOT EXISTS FabricanteMaterial (cdFabricante integer NOT NULL, cdMaterial integer NOT NULL);

CREATE TABLE IF NOT EXISTS Movimento (nrLancamento integer PRIMARY KEY);
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdAlmoxarifado integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdMaterial integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS dtMovimento timestamp;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS cdMotivo integer;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeEntrada numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS qtdeSaida numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS vlCustoItem numeric(18,2) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE Movimento ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;

CREATE TABLE IF NOT EXISTS Saldo (cdAlmoxarifado integer NOT NULL, cdMaterial integer NOT NULL, PRIMARY KEY (cdAlmoxarifado, cdMaterial));
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS sldQuantidade numeric(22,8) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS sldValor numeric(18,2) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS vlCustoMedio numeric(22,8) DEFAULT 0;
ALTER TABLE Saldo ADD COLUMN IF NOT EXISTS dtUltimoMovimento timestamp;

CREATE TABLE IF NOT EXISTS MensagemErro (dsFuncao char(20) NOT NULL, tpMensagem char(10) NOT NULL, dsMensagem varchar(1000) NULL);
