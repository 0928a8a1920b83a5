-- Stand-in for the company's Oracle server: the tables the program and its shared library read and write.
DROP TABLE IF EXISTS tenpo, bumon, tanto, siire, systm, maker, class, hinban, sname, syohn, taxmf, msg, sitzt, sitzm CASCADE;
CREATE TABLE tenpo  (kaisya int, cd int, name varchar(40), PRIMARY KEY (kaisya, cd));
CREATE TABLE bumon  (kaisya int, cd int, name varchar(40), taxno int DEFAULT 1, sirtax int DEFAULT 0, PRIMARY KEY (kaisya, cd));
CREATE TABLE tanto  (kaisya int, cd bigint, name varchar(40), password int DEFAULT 0, level int DEFAULT 0, PRIMARY KEY (kaisya, cd));
CREATE TABLE siire  (kaisya int, cd int, name varchar(40), cyouai int DEFAULT 0, sougaku int DEFAULT 0, PRIMARY KEY (kaisya, cd));
CREATE TABLE systm  (kaisya int PRIMARY KEY, hasu int DEFAULT 0, sidengyo int DEFAULT 0);
CREATE TABLE maker  (kaisya int, cd int, name varchar(40), PRIMARY KEY (kaisya, cd));
CREATE TABLE class  (kaisya int, cd int, name varchar(40), PRIMARY KEY (kaisya, cd));
CREATE TABLE hinban (kaisya int, maker int, hinban varchar(20), name varchar(40), PRIMARY KEY (kaisya, maker, hinban));
CREATE TABLE sname  (kaisya int, main int, sub int, name varchar(40), value1 numeric(12,2) DEFAULT 0, PRIMARY KEY (kaisya, main, sub));
CREATE TABLE syohn  (kaisya int, tenpo int, jan bigint, name varchar(40),
  dkin numeric(12,2) DEFAULT 0, dkins numeric(12,2) DEFAULT 0, ukin numeric(12,2) DEFAULT 0, ukins numeric(12,2) DEFAULT 0,
  siire int DEFAULT 0, tanto bigint DEFAULT 0, maker int DEFAULT 0, bumon int DEFAULT 0, itak int DEFAULT 0,
  hinban varchar(20) DEFAULT '', colono int DEFAULT 0, sizeno int DEFAULT 0, kisetu int DEFAULT 0,
  color varchar(20) DEFAULT '', ssize varchar(20) DEFAULT '', sirtax int DEFAULT 0, delflg int DEFAULT 0,
  PRIMARY KEY (kaisya, tenpo, jan));
CREATE TABLE taxmf  (kaisya int, cd int, zdate int DEFAULT 0, ritu1 numeric(5,2), ritu2 numeric(5,2), PRIMARY KEY (kaisya, cd));
CREATE TABLE msg    (no int PRIMARY KEY, msg varchar(100));
-- purchase slips: header and lines
CREATE TABLE sitzt  (kaisya int, s_date int, tenpo int, kubn int, siire int, seq int, ddate int, denp int, cyouai int,
  tanto bigint, tkosu numeric(14,2), tdkei numeric(14,2), tdkeis numeric(14,2), tdkein numeric(14,2),
  tukei numeric(14,2), tukeis numeric(14,2), tukein numeric(14,2),
  szei_taisyo_d numeric(14,2), szei_taisyo_u numeric(14,2), uzei_taisyo_d numeric(14,2), uzei_taisyo_u numeric(14,2),
  hzei_taisyo_d numeric(14,2), hzei_taisyo_u numeric(14,2), nebiki numeric(14,2), soryo numeric(14,2), taxkin numeric(14,2),
  gyosu int, pgmid varchar(10), tnmtno int, insdate timestamp DEFAULT now(),
  PRIMARY KEY (kaisya, s_date, tenpo, kubn, siire, seq));
CREATE TABLE sitzm  (kaisya int, s_date int, tenpo int, kubn int, siire int, seq int, gyo int, line int,
  tanto bigint, maker int, bumon int, jan bigint, tokubai int, hahou int, itak int, taxkubn int,
  kosu numeric(14,2), dkin numeric(14,2), dkins numeric(14,2), dkinn numeric(14,2), ukin numeric(14,2), ukins numeric(14,2), ukinn numeric(14,2),
  dkei numeric(14,2), dkeis numeric(14,2), dkein numeric(14,2), ukei numeric(14,2), ukeis numeric(14,2), ukein numeric(14,2),
  zkosin int, hinban varchar(20), colono int, sizeno int, kisetu int, coloname varchar(20), sizename varchar(20), err int,
  PRIMARY KEY (kaisya, s_date, tenpo, kubn, siire, seq, gyo));
