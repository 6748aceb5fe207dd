-- Server schema (MySQL dialect, MariaDB): the same tables as DATA/OA.sql. Loaded by .ci/mariadb.sh into database OA.
CREATE TABLE IF NOT EXISTS C_BANKY (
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
CREATE TABLE IF NOT EXISTS C_JAZYK (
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
CREATE TABLE IF NOT EXISTS C_KS (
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
CREATE TABLE IF NOT EXISTS C_MENA (
  MESIAC int,
  DEN int,
  MENO varchar(255),
  ID_PERSON int,
  PRIMARY KEY (MENO)
);
CREATE TABLE IF NOT EXISTS C_POMER (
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
CREATE TABLE IF NOT EXISTS C_RUCENIE (
  ID_RUCENIE int,
  NAZOV varchar(255),
  POZN1 varchar(255),
  POZN2 varchar(255),
  POZN3 varchar(255),
  POZN4 varchar(255),
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_RUCENIE)
);
CREATE TABLE IF NOT EXISTS C_SESSION (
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
CREATE TABLE IF NOT EXISTS C_SPOSOB_PLATBA (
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
CREATE TABLE IF NOT EXISTS C_STATE (
  MARK varchar(255),
  XSTATE varchar(255),
  XSOURCE varchar(255),
  ID_STATE int,
  XSTATE_SK varchar(255),
  STAMP_TICKS bigint,
  XFLAG longblob,
  PRIMARY KEY (ID_STATE)
);
CREATE TABLE IF NOT EXISTS C_TITUL (
  ID_TITUL int,
  SKR_TITUL varchar(255),
  ID_PERSON int,
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_TITUL)
);
CREATE TABLE IF NOT EXISTS C_ZARADENIE (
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
CREATE TABLE IF NOT EXISTS META_AUDIT (
  ID_AUDIT int,
  ID_TASK int,
  ID_META int,
  METANOTE2 varchar(255),
  METANOTE3 varchar(255),
  METANOTE4 varchar(255),
  METADATETIME datetime,
  METANOTE1 varchar(255),
  IDENTIFIKATOR varchar(255),
  METAOBJECT varchar(255),
  METATABLE varchar(255),
  METAEDITOR varchar(255),
  METADESCRIPTION longtext,
  METAFILE varchar(255),
  METAPC varchar(255),
  METAPCUSER varchar(255),
  METAPROGRAM varchar(255),
  METAVALUE int,
  ID_OSOBA int,
  METASPRACOVAT int,
  METASPRACOVATDATUM datetime,
  METASPRACOVANE int,
  METASPRACOVANEDATUM datetime,
  METASPRACOVATOSOBA int,
  METAPRIORITA int,
  METAZADAL int,
  METASPRACOVATDATUMTICKS bigint,
  METADATETIMETICKS bigint,
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_AUDIT)
);
CREATE TABLE IF NOT EXISTS META_OBJECT (
  ID_META int,
  METAFILE varchar(255),
  METATYPE varchar(255),
  METAVERSION varchar(255),
  METADATETIME datetime,
  METACREATOR varchar(255),
  METAEDITOR varchar(255),
  METANOTE1 varchar(255),
  METANOTE2 varchar(255),
  METANOTE3 varchar(255),
  METANOTE4 varchar(255),
  METACREATEDATE datetime,
  METAUPDATEDATE datetime,
  METATICKS bigint,
  METADIR varchar(255),
  METAFILEORIG varchar(255),
  METADIRORIG varchar(255),
  ID_PERSON int,
  META_SPECIAL_FOLDER varchar(255),
  STAMP_TICKS bigint,
  METABLOB longblob,
  PRIMARY KEY (ID_META)
);
CREATE TABLE IF NOT EXISTS META_OBJECT_DATAGRID (
  ID_META_DATAGRID int,
  NAMEFORM varchar(255),
  NAMEDATAGRID varchar(255),
  NAMEGRIDCOLUMN varchar(255),
  COLSTATUS int,
  ID_PERSON int,
  COLORDER int,
  COLSORT int,
  COLFROZEN int,
  METAHEADERTEXT varchar(255),
  METADATAPROPERTYNAME varchar(255),
  METATYPEWATCH varchar(255),
  METATYPE varchar(255),
  METAAUTOSIZE int,
  METAALLIGMENT int,
  STAMP_TICKS bigint,
  R int,
  G int,
  B int,
  METAHEADERTEXT_ENG varchar(255),
  METAHEADERTEXT_GE varchar(255),
  METAHEADERTEXT_CZ varchar(255),
  METAHEADERTEXT_PL varchar(255),
  METAHEADERTEXT_ES varchar(255),
  METAHEADERTEXT_RU varchar(255),
  PRIMARY KEY (ID_META_DATAGRID)
);
CREATE TABLE IF NOT EXISTS META_OBJECT_PRINT (
  ID_META int,
  METAOBJECT varchar(255),
  METANAME varchar(255),
  METAFILE varchar(255),
  METATYPE varchar(255),
  METAVERSION varchar(255),
  METADATETIME datetime,
  METACREATOR varchar(255),
  METAEDITOR varchar(255),
  METANOTE1 varchar(255),
  METANOTE2 varchar(255),
  METANOTE3 varchar(255),
  METANOTE4 varchar(255),
  METADELETE varchar(255),
  METACREATEDATE datetime,
  METAUPDATEDATE datetime,
  METATICKS bigint,
  METADIR varchar(255),
  METAWINPC varchar(255),
  METAWINOS varchar(255),
  METAWINUSER varchar(255),
  METAFILEORIG varchar(255),
  METADIRORIG varchar(255),
  ID_PERSON int,
  META_SPECIAL_FOLDER varchar(255),
  STAMP_TICKS bigint,
  METABLOB longblob,
  PRIMARY KEY (ID_META)
);
CREATE TABLE IF NOT EXISTS META_OBJECT_SQL_HISTORY (
  ID_SQL int,
  XSQL longtext,
  XDATE datetime,
  STAMP_TIME bigint,
  POZN1 varchar(255),
  POZN2 varchar(255),
  POZN3 varchar(255),
  POZN4 varchar(255),
  STAMP_TICKS bigint,
  PRIMARY KEY (ID_SQL)
);
CREATE TABLE IF NOT EXISTS META_OPTION (
  MYNAME varchar(255),
  MYVALUE varchar(255),
  NOTE1 varchar(255),
  NOTE2 varchar(255),
  NOTE3 varchar(255),
  NOTE4 varchar(255),
  PRIMARY KEY (MYNAME)
);
CREATE TABLE IF NOT EXISTS META_TEXT (
  ID_TEXT int,
  TEXTNAME varchar(255),
  TEXTCONTROL varchar(255),
  TEXTFORM varchar(255),
  PRIMARY KEY (ID_TEXT)
);
CREATE TABLE IF NOT EXISTS ZB_LIBARY_MENU (
  ID_MENU int,
  TREE_NAME varchar(255),
  TREE_CAPTION varchar(255),
  TREE_TAG varchar(255),
  TREE_NOTE1 varchar(255),
  TREE_NOTE2 varchar(255),
  TREE_NOTE3 varchar(255),
  TREE_NOTE4 varchar(255),
  ID_MENU_ROOT int,
  STAMP_TICKS bigint,
  ID_PERSON int,
  RANK int,
  PRIMARY KEY (ID_MENU)
);
CREATE TABLE IF NOT EXISTS ZB_LIBARY_MENU_MONEY (
  ID_MONEY int,
  ID_MENU int,
  NOTE1 varchar(255),
  NOTE2 varchar(255),
  NOTE3 varchar(255),
  NOTE4 varchar(255),
  ID_MENU_MONEY int,
  STAMP_TICKS bigint,
  ID_PERSON int,
  RANK int,
  PRIMARY KEY (ID_MENU_MONEY)
);
CREATE TABLE IF NOT EXISTS ZB_LIBARY_MONEY (
  ID_MONEY int,
  NOMINAL varchar(255),
  CREATOR varchar(255),
  DESIGN varchar(255),
  COUNTRY varchar(255),
  VALID varchar(255),
  CODE varchar(255),
  AKTUAL_PRICE varchar(255),
  PURCHASE_PRICE varchar(255),
  NOTE1 varchar(255),
  NOTE2 varchar(255),
  NOTE3 varchar(255),
  NOTE4 varchar(255),
  STAMP_TICKS bigint,
  ID_PERSON int,
  RESOURCE_FILE1 longblob,
  QUALITY varchar(255),
  RESOURCE_FILE2 longblob,
  RESOURCE_FILE3 varchar(255),
  RESOURCE_FILE4 varchar(255),
  COUNT_MONEY int,
  ISPICTURE1 int,
  ISPICTURE2 int,
  DATE_INCOMING datetime,
  M_WIDTH double,
  M_HEIGHT double,
  M_WEIGHT double,
  M_COMPOSITION varchar(255),
  SUPPLIER varchar(255),
  SUPPLIER_CONTACT varchar(255),
  POCET_KUSOV int,
  OBSERVE varchar(255),
  RESERVE varchar(255),
  STATUS varchar(255),
  DIAMETER double,
  SELL_DATE datetime,
  SELL_PRIZE double,
  SELL_NAME int,
  SELL_CONTACT varchar(255),
  RANK int,
  PRIMARY KEY (ID_MONEY)
);
-- Picture bytes of a collection item (015 iCZB_LIBARY_MONEY) are blobs also in a server made before they were.
ALTER TABLE ZB_LIBARY_MONEY MODIFY RESOURCE_FILE1 longblob, MODIFY RESOURCE_FILE2 longblob;
