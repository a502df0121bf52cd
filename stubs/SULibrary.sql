-- Table of the SULibrary stand-in (stubs/SULibrary/modSULIB.vb): the access/update log that
-- supLog and supLogAtualizacao write (who, which menu entry, what, when).
CREATE TABLE IF NOT EXISTS sulib_log (
  idlog     serial PRIMARY KEY,
  cdusuario integer,
  nmmenu    varchar(100),
  dsmenu    varchar(200),
  dslog     text,
  dtlog     timestamp NOT NULL DEFAULT localtimestamp
);

-- The users of the system (the library's user register), read by the sign-in stand-ins (the web
-- API's AccessTokenProvider: nmUsuario and dsSenha) and by the programs (cdUsuario, nmUsuario,
-- nmCompletoUsuario); database/schema.sql creates it too, with nmUsuario.
CREATE TABLE IF NOT EXISTS Usuario (cdUsuario integer PRIMARY KEY);
ALTER TABLE Usuario ADD COLUMN IF NOT EXISTS nmCompletoUsuario varchar(100);
ALTER TABLE Usuario ADD COLUMN IF NOT EXISTS dsSenha varchar(50);

-- Copies of files kept in the database (clsGravaArquivoDB: the balance-sheet report of CMINFORM),
-- listed, exported and deleted by CMINFORM's Consulta Balancete screen.
CREATE TABLE IF NOT EXISTS Arquivos (
  nrSequencia     integer PRIMARY KEY,
  dsTipo          varchar(20),
  dtReferencia    varchar(30),
  cdAlmoxarifado  integer,
  cdClassificacao varchar(30),
  cdMaterial      integer,
  nmArquivo       varchar(255),
  dsExtensao      varchar(20),
  nmArquivoOrigem varchar(500),
  nrSize          integer,
  dtArquivo       timestamp,
  dtInclusao      timestamp,
  cdUsuario       integer,
  inCompactado    boolean,
  sbArquivo       bytea
);

-- The data sources each formatted document's template uses (modSUFormatacao.supUtilizaQuery);
-- the templates are not here. A document without rows uses every source. TCE/RJ 2017: model 17
-- (document 37) takes the unit, model 21's footer and the model's name; model 20 (document 38)
-- the unit, model 24's footer and the name (clrRelatorioTCERJ2017.ImprimeDocumentoFormatado).
CREATE TABLE IF NOT EXISTS sulib_documento_query (cddocumento integer NOT NULL, nrquery integer NOT NULL, PRIMARY KEY (cddocumento, nrquery));
INSERT INTO sulib_documento_query (cddocumento, nrquery) VALUES (37, 25), (37, 26), (37, 28), (38, 25), (38, 27), (38, 28) ON CONFLICT DO NOTHING;
