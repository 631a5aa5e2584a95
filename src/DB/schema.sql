-- SK0550 品番割引入力: the tables it reads and writes (Oracle DDL)

-- 店舗
create table TENPO (
  KAISYA  NUMBER(5),
  CD      NUMBER(5),
  NM      VARCHAR2(40),
  primary key (KAISYA, CD)
);

-- 担当者 (PASSWD 0 = なし)
create table TANTO (
  KAISYA  NUMBER(5),
  CD      NUMBER(10),
  NM      VARCHAR2(40),
  PASSWD  NUMBER(9),
  TLEVEL  NUMBER(3),
  primary key (KAISYA, CD)
);

-- メーカー
create table MAKER (
  KAISYA  NUMBER(5),
  CD      NUMBER(9),
  NM      VARCHAR2(40),
  primary key (KAISYA, CD)
);

-- 部門/アイテム
create table BUMON (
  KAISYA  NUMBER(5),
  CD      NUMBER(4),
  NM      VARCHAR2(40),
  primary key (KAISYA, CD)
);

-- その他名
create table SNAME (
  KAISYA  NUMBER(5),
  MAIN    NUMBER(5),
  SUB     NUMBER(10),
  NM      VARCHAR2(40),
  VALUE1  NUMBER(15,3),
  primary key (KAISYA, MAIN, SUB)
);

-- 商品 (DELDATE 0 = 有効)
create table SYOHN (
  KAISYA  NUMBER(5),
  TENPO   NUMBER(5),
  MAKER   NUMBER(9),
  HINBAN  VARCHAR2(30),
  NM      VARCHAR2(60),
  BUMON   NUMBER(4),
  DKIN    NUMBER(11),
  DKINS   NUMBER(11),
  UKIN    NUMBER(11),
  UKINS   NUMBER(11),
  ZKOSU   NUMBER(9),
  DELDATE NUMBER(8),
  primary key (KAISYA, TENPO, MAKER, HINBAN)
);

-- 品番割引 明細
create table HINWARI (
  KAISYA  NUMBER(5),
  TENPO   NUMBER(5),
  CD      NUMBER(6),
  MAKER   NUMBER(9),
  HINBAN  VARCHAR2(30),
  STRDATE NUMBER(8),
  ENDDATE NUMBER(8),
  WARITU  NUMBER(9),
  TAISYO  NUMBER(1),
  TNMTNO  NUMBER(5),
  PGMID   VARCHAR2(10),
  primary key (KAISYA, TENPO, CD, MAKER, HINBAN)
);

-- 品番割引 見出し
create table HINWANM (
  KAISYA  NUMBER(5),
  TENPO   NUMBER(5),
  CD      NUMBER(6),
  NM      VARCHAR2(60),
  STRDATE NUMBER(8),
  ENDDATE NUMBER(8),
  TNMTNO  NUMBER(5),
  PGMID   VARCHAR2(10),
  primary key (KAISYA, TENPO, CD)
);
