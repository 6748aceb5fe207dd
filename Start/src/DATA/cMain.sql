-- Schema of the code-list file DATA\cMain.mdb (the C_* tables, reached through Connect.ConnectionCiselnik). The OLE DB
-- stand-in (stubs/OleDb) creates the file from this script when it does not exist yet. Same columns as in OA.sql.
CREATE TABLE C_BANKY (
  ID_BANKY int,
  NAZ_BANKY varchar(255),
  KOD_BANKY varchar(255),
  POZN1 varchar(255),
  POZN2 varchar(255),
  POZN3 varchar(255),
  POZN4 varchar(255),
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_BANKY)
);
CREATE TABLE C_JAZYK (
  ID_JAZYK int,
  N_JAZYK varchar(255),
  POZN varchar(255),
  ZRUS int,
  STAMP_TIME datetime,
  STAMP_USER int,
  SKR varchar(255),
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_JAZYK)
);
CREATE TABLE C_KS (
  ID_KS int,
  NAZ_KS varchar(255),
  KOD_KS varchar(255),
  POZN1 varchar(255),
  POZN2 varchar(255),
  POZN3 varchar(255),
  POZN4 varchar(255),
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_KS)
);
CREATE TABLE C_MENA (
  MESIAC int,
  DEN int,
  MENO varchar(255),
  ID_PERSON int,
  PRIMARY KEY (MENO)
);
CREATE TABLE C_POMER (
  ID_POMER int,
  NAZOV varchar(255),
  POZN1 varchar(255),
  POZN2 varchar(255),
  POZN3 varchar(255),
  POZN4 varchar(255),
  ID_PERSON int,
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_POMER)
);
CREATE TABLE C_RUCENIE (
  ID_RUCENIE int,
  NAZOV varchar(255),
  POZN1 varchar(255),
  POZN2 varchar(255),
  POZN3 varchar(255),
  POZN4 varchar(255),
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_RUCENIE)
);
CREATE TABLE C_SESSION (
  ID_SESSION int,
  ID_PERSON int,
  NOTE1 varchar(255),
  NOTE2 varchar(255),
  NOTE3 varchar(255),
  NOTE4 varchar(255),
  DATE_START datetime,
  DATE_STOP datetime,
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_SESSION)
);
CREATE TABLE C_SPOSOB_PLATBA (
  ID_SPOSOB_PLATBA int,
  N_SPOSOB_PLATBA varchar(255),
  POZN varchar(255),
  ZRUS int,
  STAMP_TIME datetime,
  STAMP_USER int,
  ID_PERSON int,
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_SPOSOB_PLATBA)
);
CREATE TABLE C_STATE (
  MARK varchar(255),
  XSTATE varchar(255),
  XSOURCE varchar(255),
  ID_STATE int,
  XSTATE_SK varchar(255),
  STAMP_TICKS bigint,
  XFLAG blob,
  PRIMARY KEY (ID_STATE)
);
CREATE TABLE C_TITUL (
  ID_TITUL int,
  SKR_TITUL varchar(255),
  ID_PERSON int,
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_TITUL)
);
CREATE TABLE C_ZARADENIE (
  ID_ZARADENIE int,
  NAZOV varchar(255),
  POZN2 varchar(255),
  POZN1 varchar(255),
  POZN3 varchar(255),
  POZN4 varchar(255),
  SKR varchar(255),
  ID_PERSON int,
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_ZARADENIE)
);
