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
-- nmCompletoUsuario).
CREATE TABLE IF NOT EXISTS Usuario (cdUsuario integer PRIMARY KEY);
ALTER TABLE Usuario ADD COLUMN IF NOT EXISTS nmUsuario varchar(30);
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
