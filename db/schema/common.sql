-- ==========================================================================================
--   共通テーブル（端末・販売年度・採番・プログラム・起動PG・運用設定・操作ログ・会社・担当者・権限）
--   Columns as the common layer (025 FK01*) and the menu (017, 034) read and write them.
--   Codes, names and yyyyMMdd dates are varchar, amounts numeric, flags and counters integer,
--   TRK_YMD/MNT_YMD timestamps. Loaded by db/setup.sh; safe to load again.
-- ==========================================================================================

-- 端末管理
CREATE TABLE IF NOT EXISTS C01_TANMATU (
    RISID           varchar     NOT NULL,               -- ライセンスID
    ACTKBN          integer     NOT NULL DEFAULT 0,     -- 稼動区分 (1:稼動中)
    TANID           varchar     NOT NULL DEFAULT ' ',   -- 端末ID
    NETBIOS         varchar     NOT NULL DEFAULT ' ',   -- PC名
    PG_ID           varchar     NOT NULL DEFAULT ' ',
    PG_NM           varchar     NOT NULL DEFAULT ' ',
    KAISYA_CD       varchar     NOT NULL DEFAULT ' ',
    KETDAY          varchar     NOT NULL DEFAULT ' ',
    INPMAN          varchar     NOT NULL DEFAULT ' ',
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    PRIMARY KEY (RISID)
);

-- 販売年度
CREATE TABLE IF NOT EXISTS C02_HANB_NDO (
    KAISYA_CD       varchar     NOT NULL,
    SETL_YMD        varchar     NOT NULL,               -- 決算年月日 (月末は日 99)
    KISU            integer     NOT NULL DEFAULT 0,     -- 期数
    FROM_YMD        varchar     NOT NULL DEFAULT '',
    TO_YMD          varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_1    varchar     NOT NULL DEFAULT '',    -- 月次締日
    MON_SIMYMD_2    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_3    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_4    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_5    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_6    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_7    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_8    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_9    varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_10   varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_11   varchar     NOT NULL DEFAULT '',
    MON_SIMYMD_12   varchar     NOT NULL DEFAULT '',
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, SETL_YMD)
);

-- 採番管理親（伝票分類ごとのデータNo）
CREATE TABLE IF NOT EXISTS C03_SAIBANOYA (
    KAISYA_CD       varchar     NOT NULL,
    DEN_BNR_CD      varchar     NOT NULL,               -- 伝票分類
    DEN_BNR_NM      varchar     NOT NULL DEFAULT '',
    SAIBANHOU       integer     NOT NULL DEFAULT 0,     -- 採番方法 (FKDef.genmSaibanHou)
    DATA_NO         integer     NOT NULL DEFAULT 0,
    EIQ_NO          integer     NOT NULL DEFAULT 0,
    MIN_NO          integer     NOT NULL DEFAULT 0,
    MAX_NO          integer     NOT NULL DEFAULT 0,
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DEN_BNR_CD)
);

-- 採番管理子（決算期ごとの伝票No）
CREATE TABLE IF NOT EXISTS C04_SAIBANKO (
    KAISYA_CD       varchar     NOT NULL,
    DEN_BNR_CD      varchar     NOT NULL,
    SETL_YMD        varchar     NOT NULL,
    TUKI_NO_1       integer     NOT NULL DEFAULT 0,
    TUKI_NO_2       integer     NOT NULL DEFAULT 0,
    TUKI_NO_3       integer     NOT NULL DEFAULT 0,
    TUKI_NO_4       integer     NOT NULL DEFAULT 0,
    TUKI_NO_5       integer     NOT NULL DEFAULT 0,
    TUKI_NO_6       integer     NOT NULL DEFAULT 0,
    TUKI_NO_7       integer     NOT NULL DEFAULT 0,
    TUKI_NO_8       integer     NOT NULL DEFAULT 0,
    TUKI_NO_9       integer     NOT NULL DEFAULT 0,
    TUKI_NO_10      integer     NOT NULL DEFAULT 0,
    TUKI_NO_11      integer     NOT NULL DEFAULT 0,
    TUKI_NO_12      integer     NOT NULL DEFAULT 0,
    NEN_NO          integer     NOT NULL DEFAULT 0,
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DEN_BNR_CD, SETL_YMD)
);

-- 伝票区分
CREATE TABLE IF NOT EXISTS C06_DENKU (
    KAISYA_CD       varchar     NOT NULL,
    DENKU_CD        varchar     NOT NULL,
    DENKU_RM        varchar     NOT NULL DEFAULT '',
    DEN_BNR_CD      varchar     NOT NULL DEFAULT '',
    SIYO_KBN        integer     NOT NULL DEFAULT 1,
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DENKU_CD)
);

-- プログラム
CREATE TABLE IF NOT EXISTS C12_PROGRAM (
    KAISYA_CD       varchar     NOT NULL,
    PG_ID           varchar     NOT NULL,
    PG_NM           varchar     NOT NULL DEFAULT '',
    BUNRUI_NO       integer     NOT NULL DEFAULT 0,
    HYOJI_ITI       integer     NOT NULL DEFAULT 0,
    PG_TYPE         integer     NOT NULL DEFAULT 0,
    KINOU_MAX       integer     NOT NULL DEFAULT 0,
    SIYO_KBN        integer     NOT NULL DEFAULT 1,
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, PG_ID)
);

-- 同時起動禁止プログラム
CREATE TABLE IF NOT EXISTS C13_KINSI_PG (
    KAISYA_CD       varchar     NOT NULL,
    PG_ID           varchar     NOT NULL,
    KINSI_PGID      varchar     NOT NULL,
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, PG_ID, KINSI_PGID)
);

-- 起動中プログラム
CREATE TABLE IF NOT EXISTS C14_ACTIVE_PG (
    KAISYA_CD       varchar     NOT NULL,
    TANID           varchar     NOT NULL,
    PG_ID           varchar     NOT NULL,
    HWND            integer     NOT NULL DEFAULT 0,     -- 画面のウィンドウハンドル
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TANID, PG_ID)
);

-- 運用設定（PG_ID/TAN_CD が '' の行は会社共通、PG_ID 'Kinou' は伝票機能）
CREATE TABLE IF NOT EXISTS C15_UNYO (
    KAISYA_CD       varchar     NOT NULL,
    PG_ID           varchar     NOT NULL DEFAULT '',
    TAN_CD          varchar     NOT NULL DEFAULT '',
    UNYO_KEY        varchar     NOT NULL,
    KEY_NM          varchar     NOT NULL DEFAULT '',
    UNYO_VAL        varchar     NOT NULL DEFAULT '',
    HENKO_OK        integer     NOT NULL DEFAULT 1,
    HYOJI_OK        integer     NOT NULL DEFAULT 1,
    BIKOU_1         varchar     NOT NULL DEFAULT '',
    BIKOU_2         varchar     NOT NULL DEFAULT '',
    BIKOU_3         varchar     NOT NULL DEFAULT '',
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY)
);

-- 操作ログ（FK01_WriteOpeLog(区分, 内容) が書き、メニューの操作ログ C16 が見る）
CREATE TABLE IF NOT EXISTS C16_OPE_LOG (
    KAISYA_CD       varchar     NOT NULL DEFAULT '',
    TANMATU         varchar     NOT NULL DEFAULT '',
    INPMAN          varchar     NOT NULL DEFAULT '',
    PG_ID           varchar     NOT NULL DEFAULT '',
    OPE_KBN         varchar     NOT NULL DEFAULT '',    -- 起動、終了 …
    OPE_NAIYOU      varchar     NOT NULL DEFAULT '',
    OPE_DATE        timestamp   NOT NULL DEFAULT localtimestamp(0)
);
CREATE INDEX IF NOT EXISTS C16_OPE_LOG_DATE ON C16_OPE_LOG (KAISYA_CD, OPE_DATE);

-- 課税区分
CREATE TABLE IF NOT EXISTS M01_KAZEI_HD (
    KAZEI           varchar     NOT NULL,
    KAZEI_RM        varchar     NOT NULL DEFAULT '',
    ZEIBUN          integer     NOT NULL DEFAULT 0,     -- 1:売上 2:仕入
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAZEI)
);

-- 会社
CREATE TABLE IF NOT EXISTS M02_KAISYA (
    KAISYA_CD       varchar     NOT NULL,
    KAISYA_KM       varchar     NOT NULL DEFAULT '',
    KAISYA_NM       varchar     NOT NULL DEFAULT '',
    KAISYA_RM       varchar     NOT NULL DEFAULT '',
    POST_NO         varchar     NOT NULL DEFAULT '',
    ADR1            varchar     NOT NULL DEFAULT '',
    ADR2            varchar     NOT NULL DEFAULT '',
    TELNO           varchar     NOT NULL DEFAULT '',
    FAXNO           varchar     NOT NULL DEFAULT '',
    MAIL            varchar     NOT NULL DEFAULT '',
    URL             varchar     NOT NULL DEFAULT '',
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD)
);

-- 担当者
CREATE TABLE IF NOT EXISTS M29_TANTO (
    KAISYA_CD       varchar     NOT NULL,
    TAN_CD          varchar     NOT NULL,
    TAN_NM          varchar     NOT NULL DEFAULT '',
    TAN_RM          varchar     NOT NULL DEFAULT '',
    BUKA_CD         varchar     NOT NULL DEFAULT '',
    PASS            varchar     NOT NULL DEFAULT '',
    MAIL            varchar     NOT NULL DEFAULT '',
    MAIL_ACCOUNT    varchar     NOT NULL DEFAULT '',
    MAIL_PASS       varchar     NOT NULL DEFAULT '',
    SIYO_KBN        integer     NOT NULL DEFAULT 1,
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TAN_CD)
);

-- 権限（TAN_CD '' はプログラム既定）
CREATE TABLE IF NOT EXISTS M30_KENGEN (
    KAISYA_CD       varchar     NOT NULL,
    PG_ID           varchar     NOT NULL,
    TAN_CD          varchar     NOT NULL DEFAULT '',
    KYOKA_KBN       integer     NOT NULL DEFAULT 0,     -- 許可区分（GC_KENGEN_MASK_* のビット）
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, PG_ID, TAN_CD)
);
