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
