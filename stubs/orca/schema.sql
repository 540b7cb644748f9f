-- Stand-in for the ORCA (日医標準レセプトソフト) PostgreSQL database: only the tables and
-- columns that ORCA_Syohosen reads, with ORCA's column types (codes as character/varchar,
-- dates as yyyyMMdd text). No rows: the tests and users insert their own.

CREATE TABLE IF NOT EXISTS tbl_ptnum (
    hospnum     numeric(2)   NOT NULL,
    ptid        numeric(10)  NOT NULL,
    ptnum       character(20) NOT NULL,
    PRIMARY KEY (hospnum, ptid)
);

CREATE TABLE IF NOT EXISTS tbl_ptinf (
    hospnum     numeric(2)   NOT NULL,
    ptid        numeric(10)  NOT NULL,
    kananame    character varying(100),
    name        character varying(100),
    sex         character(1),
    birthday    character(8),
    home_adrs   character varying(200),
    home_banti  character varying(200),
    home_tel1   character(15),
    PRIMARY KEY (hospnum, ptid)
);

-- 保険組合せ: tekedymd '99999999' marks a combination that has not expired.
CREATE TABLE IF NOT EXISTS tbl_hkncombi (
    hospnum     numeric(2)   NOT NULL,
    ptid        numeric(10)  NOT NULL,
    hkncombinum character(4) NOT NULL,
    hknid       numeric(10),
    koh1id      numeric(10),
    koh2id      numeric(10),
    tekedymd    character(8),
    PRIMARY KEY (hospnum, ptid, hkncombinum)
);

CREATE TABLE IF NOT EXISTS tbl_pthkninf (
    hospnum     numeric(2)   NOT NULL,
    ptid        numeric(10)  NOT NULL,
    hknid       numeric(10)  NOT NULL,
    hknjanum    character(8),
    honkzkkbn   character(1),
    kigo        character varying(80),
    num         character varying(80),
    PRIMARY KEY (hospnum, ptid, hknid)
);

CREATE TABLE IF NOT EXISTS tbl_ptkohinf (
    hospnum     numeric(2)   NOT NULL,
    ptid        numeric(10)  NOT NULL,
    kohid       numeric(10)  NOT NULL,
    ftnjanum    character(8),
    jkysnum     character(7),
    PRIMARY KEY (hospnum, ptid, kohid)
);

-- システム管理マスタ: kanritbl is a fixed-width record whose layout depends on kanricd
-- (1001 basic data, 1002 address, 1005 departments, 1010 staff); byte positions count a
-- full-width character as 2 bytes.
CREATE TABLE IF NOT EXISTS tbl_syskanri (
    hospnum     numeric(2)   NOT NULL,
    kanricd     character(4) NOT NULL,
    kbncd       character(8) NOT NULL,
    styukymd    character(8) NOT NULL,
    edyukymd    character(8) NOT NULL,
    kanritbl    character varying(3000),
    PRIMARY KEY (hospnum, kanricd, kbncd, styukymd)
);
