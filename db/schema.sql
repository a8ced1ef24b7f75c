-- MT0525 database: every table the program and its libraries use.
-- Codes are integers; dates are yyyyMMdd integers; 0 in DELDATE means not deleted.

DROP TABLE IF EXISTS BHNZAIHYO, SYOHN, BUMON, TANTO, TENPO, KBN_MST, KAISYA;
DROP SEQUENCE IF EXISTS BHNZYSEQ_999;

-- The company's rules. Rounding codes: 0 round down, 1 half up, 2 round up.
CREATE TABLE KAISYA (
    CD               INTEGER PRIMARY KEY,
    NM               VARCHAR(40) NOT NULL DEFAULT '',
    HASU_SYORI       INTEGER NOT NULL DEFAULT 0,   -- tax rounding (gint端数処理)
    ROUND_BAIKA      INTEGER NOT NULL DEFAULT 1,   -- price rounding (gintRound売価)
    NEBIKI_HASU      INTEGER NOT NULL DEFAULT 0,   -- discount rounding (gint値引端数処理)
    SENMONTEN        INTEGER NOT NULL DEFAULT 0,   -- 1 = specialty store (colour and size)
    COLOR_NAME_TYPE  INTEGER NOT NULL DEFAULT 0,   -- 1 = colour name kept on the product
    SIZE_NAME_TYPE   INTEGER NOT NULL DEFAULT 0,   -- 1 = size name kept on the product
    SYOHN_TENPO_LOCK INTEGER NOT NULL DEFAULT 0    -- 1 = products are not kept per store (TENPO 0)
);

CREATE TABLE TENPO (
    KAISYA INTEGER NOT NULL,
    CD     INTEGER NOT NULL,
    NM     VARCHAR(40) NOT NULL DEFAULT '',
    PRIMARY KEY (KAISYA, CD)
);

CREATE TABLE TANTO (
    KAISYA   INTEGER NOT NULL,
    CD       BIGINT NOT NULL,
    NM       VARCHAR(40) NOT NULL DEFAULT '',
    PASSWORD INTEGER NOT NULL DEFAULT 0,           -- 0 = no password
    TLEVEL   INTEGER NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, CD)
);

CREATE TABLE BUMON (
    KAISYA  INTEGER NOT NULL,
    CD      INTEGER NOT NULL,
    NM      VARCHAR(40) NOT NULL DEFAULT '',
    URITAX  INTEGER NOT NULL DEFAULT 1,            -- 0 tax free, 1 tax included, 2 tax added
    TAXRITU NUMERIC(5,2) NOT NULL DEFAULT 0,       -- tax rate in percent
    ZKUBN   INTEGER NOT NULL DEFAULT 0,            -- 3 = no price change
    PRIMARY KEY (KAISYA, CD)
);

-- Shared code master (13): KBN 6 sizes, 8 colours, 39 price-change reasons.
CREATE TABLE KBN_MST (
    KAISYA INTEGER NOT NULL,
    KBN    INTEGER NOT NULL,
    CD     INTEGER NOT NULL,
    NM     VARCHAR(40) NOT NULL DEFAULT '',
    PRIMARY KEY (KAISYA, KBN, CD)
);

CREATE TABLE SYOHN (
    KAISYA  INTEGER NOT NULL,
    TENPO   INTEGER NOT NULL,
    CD      BIGINT NOT NULL,
    NM      VARCHAR(60) NOT NULL DEFAULT '',
    HINBAN  VARCHAR(30) NOT NULL DEFAULT '',
    BUMON   INTEGER NOT NULL DEFAULT 0,
    COLOR   VARCHAR(20) NOT NULL DEFAULT '',
    SSIZE   VARCHAR(20) NOT NULL DEFAULT '',
    COLONO  INTEGER NOT NULL DEFAULT 0,
    SIZENO  INTEGER NOT NULL DEFAULT 0,
    ZKOSU   NUMERIC(12,2) NOT NULL DEFAULT 0,      -- stock
    DKIN    NUMERIC(12,2) NOT NULL DEFAULT 0,      -- cost without tax
    DKINS   NUMERIC(12,2) NOT NULL DEFAULT 0,      -- cost with tax
    UKIN    NUMERIC(12,2) NOT NULL DEFAULT 0,      -- price without tax
    UKINS   NUMERIC(12,2) NOT NULL DEFAULT 0,      -- price with tax
    URITAX  INTEGER NOT NULL DEFAULT 9,            -- 9 = as the department
    DELDATE INTEGER NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, TENPO, CD)
);

-- Price-change slips, one row a product.
CREATE TABLE BHNZAIHYO (
    KAISYA      INTEGER NOT NULL,
    TENPO       INTEGER NOT NULL,
    S_DATE      INTEGER NOT NULL,                  -- apply date
    DENP        INTEGER NOT NULL,                  -- slip number
    GYO         INTEGER NOT NULL,                  -- line number
    JAN         BIGINT NOT NULL,
    TANTO       BIGINT NOT NULL DEFAULT 0,
    RIYU        INTEGER NOT NULL DEFAULT 0,
    KOSU        NUMERIC(12,2) NOT NULL DEFAULT 0,
    DKIN        NUMERIC(12,2) NOT NULL DEFAULT 0,
    DKINS       NUMERIC(12,2) NOT NULL DEFAULT 0,
    OLD_UKIN    NUMERIC(12,2) NOT NULL DEFAULT 0,
    OLD_UKINS   NUMERIC(12,2) NOT NULL DEFAULT 0,
    UKIN        NUMERIC(12,2) NOT NULL DEFAULT 0,
    UKINS       NUMERIC(12,2) NOT NULL DEFAULT 0,
    OLD_UKEI    NUMERIC(14,2) NOT NULL DEFAULT 0,
    OLD_UKEIS   NUMERIC(14,2) NOT NULL DEFAULT 0,
    UKEI        NUMERIC(14,2) NOT NULL DEFAULT 0,
    UKEIS       NUMERIC(14,2) NOT NULL DEFAULT 0,
    SA_UKEI     NUMERIC(14,2) NOT NULL DEFAULT 0,
    SA_UKEIS    NUMERIC(14,2) NOT NULL DEFAULT 0,
    TEKIYO_FLAG INTEGER NOT NULL DEFAULT 0,        -- 1 = applied to the product master
    TNMTNO      INTEGER NOT NULL DEFAULT 0,        -- terminal
    PGMID       VARCHAR(20) NOT NULL DEFAULT '',
    PRIMARY KEY (KAISYA, TENPO, S_DATE, DENP, GYO)
);

CREATE SEQUENCE BHNZYSEQ_999 MINVALUE 1 MAXVALUE 99999999 CYCLE;
