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
