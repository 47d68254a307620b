-- The FacturaPlus tables and columns that DalriLix reads and writes, in PostgreSQL. Loaded into each
-- data database (general and per company). Character fields are padded as in FoxPro, blank rather
-- than null; empty dates are 1899-12-30, as the FoxPro driver gives them.

-- FoxPro's DATE(y, m, d), which DataSqlVFP writes.
CREATE FUNCTION date(integer, integer, integer) RETURNS date
  AS 'SELECT make_date($1, $2, $3)' LANGUAGE sql IMMUTABLE;

CREATE TABLE EMPRESA (
  CODEMP char(2) PRIMARY KEY,
  CNOMBRE char(40) NOT NULL DEFAULT ''
);

CREATE TABLE IVAS (
  CTIPOIVA char(1) PRIMARY KEY,
  NPORCIVA numeric(5,2) NOT NULL DEFAULT 0
);

CREATE TABLE FAMILIAS (
  CCODFAM char(5) PRIMARY KEY,
  CNOMFAM char(40) NOT NULL DEFAULT ''
);

CREATE TABLE GRUPCLI (
  CCODIGO char(5) PRIMARY KEY,
  CDESCRIP char(40) NOT NULL DEFAULT ''
);

CREATE TABLE ARTICULO (
  CREF char(18) PRIMARY KEY,
  CDETALLE char(50) NOT NULL DEFAULT '',
  CCODFAM char(5) NOT NULL DEFAULT '',
  CTIPOIVA char(1) NOT NULL DEFAULT '',
  NPVP numeric(15,4) NOT NULL DEFAULT 0,
  NPCONIVA numeric(15,4) NOT NULL DEFAULT 0,
  NPREMAYOR numeric(15,4) NOT NULL DEFAULT 0,
  NPMCONIVA numeric(15,4) NOT NULL DEFAULT 0,
  LPRECPROP1 smallint NOT NULL DEFAULT 0,
  LPRECPROP2 smallint NOT NULL DEFAULT 0,
  DACTUALIZA date NOT NULL DEFAULT '1899-12-30'
);

CREATE TABLE ATIPICAS (
  CCLAVEC char(1) NOT NULL DEFAULT '',
  CCODCLI char(5) NOT NULL DEFAULT '',
  CCLAVEA char(1) NOT NULL DEFAULT '',
  CREF char(18) NOT NULL DEFAULT '',
  NMODOP numeric(1) NOT NULL DEFAULT 0,
  NPRECIO numeric(15,4) NOT NULL DEFAULT 0,
  NMODOD numeric(1) NOT NULL DEFAULT 0,
  NDTO numeric(6,2) NOT NULL DEFAULT 0,
  DFECINI date NOT NULL DEFAULT '1899-12-30',
  DFECFIN date NOT NULL DEFAULT '1899-12-30',
  CCODDIV char(3) NOT NULL DEFAULT '',
  CPROP1 char(10) NOT NULL DEFAULT '',
  CPROP2 char(10) NOT NULL DEFAULT ''
);
