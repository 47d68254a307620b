-- The licence store (a Jet database on Windows), reached through stubs/System.Data.OleDb.
CREATE TABLE ZALTAREX (
  CODI_APLICACIO varchar(50) NOT NULL,
  EQUIP varchar(50) NOT NULL,
  LLICENCIA varchar(255) NOT NULL DEFAULT '',
  ESTAT varchar(50) NOT NULL DEFAULT '',
  CONSULTA timestamp,
  RESULTAT boolean NOT NULL DEFAULT false,
  LLICENCIA_ACCEPTADA boolean NOT NULL DEFAULT false,
  INTENTS integer NOT NULL DEFAULT 0
);
