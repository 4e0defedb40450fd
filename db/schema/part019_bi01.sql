-- ==========================================================================================
--   BIデータエクスポート (019 BI01): the slips, masters and ledgers its three CSVs read, and its
--   work tables WBI01_* (rows of one terminal and company, deleted at each run). Tables that other
--   parts also use get only their key here; every other column is added with ADD COLUMN IF NOT
--   EXISTS. Loaded by db/setup.sh; safe to load again.
-- ==========================================================================================

-- 伝票区分: 単価更新フラグ
CREATE TABLE IF NOT EXISTS C06_DENKU (
    KAISYA_CD           varchar     NOT NULL,
    DENKU_CD            varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DENKU_CD)
);
ALTER TABLE C06_DENKU
    ADD COLUMN IF NOT EXISTS TANKA_UPD_FL        integer   NOT NULL DEFAULT 0;

-- 受注ヘッダ (menu.sql keys it by DATA_NO; the slips join on JDATA_NO)
CREATE TABLE IF NOT EXISTS D06_JYU_HD (
    KAISYA_CD           varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);
ALTER TABLE D06_JYU_HD
    ADD COLUMN IF NOT EXISTS JDATA_NO            integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS JYU_NO              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JYU_STATE           integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS GENKAKE_FL          integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SEQSK_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TOKSK_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JIGYOU_CD           varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS BUKA_CD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TAN_CD              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TIKU_CD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TUKA_CD             varchar   NOT NULL DEFAULT '';

-- 受注明細
CREATE TABLE IF NOT EXISTS D07_JYU_BD (
    KAISYA_CD           varchar     NOT NULL,
    JDATA_NO            integer     NOT NULL,
    JMEI_SEQ            integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, JDATA_NO, JMEI_SEQ)
);
ALTER TABLE D07_JYU_BD
    ADD COLUMN IF NOT EXISTS LINE_NO             integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SYUKKA_FL           integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HIN_CD              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS NOUKI_YMD           varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SUR                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEIOFF              numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEI                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS GEN_ZEIOFF          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS GAI_KIN             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS CHG_YMD             timestamp NOT NULL DEFAULT localtimestamp(0);

-- 受注出荷（受注明細と売上明細の対応）
CREATE TABLE IF NOT EXISTS D08_JYU_SYUKKA (
    KAISYA_CD           varchar     NOT NULL,
    JDATA_NO            integer     NOT NULL,
    JMEI_SEQ            integer     NOT NULL,
    URI_DATA_NO         integer     NOT NULL,
    MEI_SEQ             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, JDATA_NO, JMEI_SEQ, URI_DATA_NO, MEI_SEQ)
);
-- 売上伝票（CLS_D11_Uri）が出荷の行として書く列
ALTER TABLE D08_JYU_SYUKKA
    ADD COLUMN IF NOT EXISTS JYU_NO              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SYUKKA_NO           integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS URI_SUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS URI_JUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS URI_KIN             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TRK_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS MNT_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS CHG_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS INPMAN              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS CNTER               integer   NOT NULL DEFAULT 0;

-- 売上ヘッダ
CREATE TABLE IF NOT EXISTS D11_URI_HD (
    KAISYA_CD           varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);
ALTER TABLE D11_URI_HD
    ADD COLUMN IF NOT EXISTS DEN_NO              integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS DEN_YMD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SETL_YMD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SEQSK_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TOKSK_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JIGYOU_CD           varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS BUKA_CD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TAN_CD              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TIKU_CD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TUKA_CD             varchar   NOT NULL DEFAULT '',
    -- CLS_D11_Uri.Insert_D11_URI_HD: approval, import and contract of the slips made from contracts
    ADD COLUMN IF NOT EXISTS APPROVER_CD         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS IMPORT_FL           integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KYK_DATA_NO         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KYK_NO              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS KYK_URI_TYPE_FL     integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KYK_MEI_SEQ         integer   NOT NULL DEFAULT 0;

-- 売上明細
CREATE TABLE IF NOT EXISTS D12_URI_BD (
    KAISYA_CD           varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    MEI_SEQ             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO, MEI_SEQ)
);
ALTER TABLE D12_URI_BD
    ADD COLUMN IF NOT EXISTS LINE_NO             integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HIN_CD              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SOUKO_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS DENKU_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SUR                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEIOFF              numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEI                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS GEN_ZEIOFF          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS GAI_KIN             numeric   NOT NULL DEFAULT 0,
    -- CLS_D11_Uri.Insert_D12_URI_BD: the contract line a sales line was made from
    ADD COLUMN IF NOT EXISTS KYK_DATA_NO         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KYK_NO              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS KYK_URI_TYPE_FL     integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KYK_MEI_SEQ         integer   NOT NULL DEFAULT 0;

-- 発注ヘッダ (menu.sql keys it by DATA_NO; the slips join on HDATA_NO)
CREATE TABLE IF NOT EXISTS D21_HTU_HD (
    KAISYA_CD           varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);
ALTER TABLE D21_HTU_HD
    ADD COLUMN IF NOT EXISTS HDATA_NO            integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HTU_STATE           integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS GENKAKE_FL          integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SIHSK_CD            varchar   NOT NULL DEFAULT '';

-- 発注明細
CREATE TABLE IF NOT EXISTS D22_HTU_BD (
    KAISYA_CD           varchar     NOT NULL,
    HDATA_NO            integer     NOT NULL,
    HMEI_SEQ            integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, HDATA_NO, HMEI_SEQ)
);
ALTER TABLE D22_HTU_BD
    ADD COLUMN IF NOT EXISTS NYUUKA_FL           integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS NOUKI_YMD           varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS ZEIOFF              numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEI                 numeric   NOT NULL DEFAULT 0;

-- 発注入荷（発注明細と仕入明細の対応）
CREATE TABLE IF NOT EXISTS D23_HTU_NYUUKA (
    KAISYA_CD           varchar     NOT NULL,
    HDATA_NO            integer     NOT NULL,
    HMEI_SEQ            integer     NOT NULL,
    SIR_DATA_NO         integer     NOT NULL,
    MEI_SEQ             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, HDATA_NO, HMEI_SEQ, SIR_DATA_NO, MEI_SEQ)
);

-- 仕入ヘッダ
CREATE TABLE IF NOT EXISTS D31_SIR_HD (
    KAISYA_CD           varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);
ALTER TABLE D31_SIR_HD
    ADD COLUMN IF NOT EXISTS DEN_YMD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TAX_PROC_FL         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS CHG_YMD             timestamp NOT NULL DEFAULT localtimestamp(0);

-- 仕入明細
CREATE TABLE IF NOT EXISTS D32_SIR_BD (
    KAISYA_CD           varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    MEI_SEQ             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO, MEI_SEQ)
);
ALTER TABLE D32_SIR_BD
    ADD COLUMN IF NOT EXISTS LINE_NO             integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TANKA_FL            integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HIN_CD              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SOUKO_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS DENKU_CD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SUR                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TANKA               numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TANKA_ZEIOFF        numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEIOFF              numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEI                 numeric   NOT NULL DEFAULT 0;

-- 回収・支払方法: 金額帯と回収月日・配分
CREATE TABLE IF NOT EXISTS M23_KAISYU (
    KAISYA_CD           varchar     NOT NULL,
    KAISYU_CD           varchar     NOT NULL,
    LINE_NO             integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, KAISYU_CD, LINE_NO)
);
ALTER TABLE M23_KAISYU
    ADD COLUMN IF NOT EXISTS MIN_KIN             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS MAX_KIN             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KIJUN_KIN           numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_MON_1        integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_DAY_1        integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_SYU_FL_1     integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HAIBUN_HOU_FL       integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HAIBUN_RITU         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_MON_2        integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_DAY_2        integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_SYU_FL_2     integer   NOT NULL DEFAULT 0;

-- 得意先: 端数・税・分類
CREATE TABLE IF NOT EXISTS M32_TOKSK (
    KAISYA_CD           varchar     NOT NULL,
    TOKSK_CD            varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, TOKSK_CD)
);
ALTER TABLE M32_TOKSK
    ADD COLUMN IF NOT EXISTS KNG_HSU_FL          integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TAX_PROC_FL         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TAX_HSU_FL          integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TOKSK_BNR_CD1       varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TOKSK_BNR_CD2       varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TOKSK_BNR_CD3       varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TOKSK_BNR_CD4       varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TOKSK_BNR_CD5       varchar   NOT NULL DEFAULT '';

-- 仕入先: 端数・税・決済
CREATE TABLE IF NOT EXISTS M42_SIRSK (
    KAISYA_CD           varchar     NOT NULL,
    SIRSK_CD            varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, SIRSK_CD)
);
ALTER TABLE M42_SIRSK
    ADD COLUMN IF NOT EXISTS KNG_HSU_FL          integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TAX_PROC_FL         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TAX_HSU_FL          integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS CHUKET_MD           varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS CHUKET_KAISYU_CD    varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HONKET_MD           varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HONKET_KAISYU_CD    varchar   NOT NULL DEFAULT '';

-- 倉庫別商品: 期首在庫と適正在庫
CREATE TABLE IF NOT EXISTS M53_SOUKO_HIN (
    KAISYA_CD           varchar     NOT NULL,
    SOUKO_CD            varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, SOUKO_CD, HIN_CD)
);
ALTER TABLE M53_SOUKO_HIN
    ADD COLUMN IF NOT EXISTS ST_KAZN_YMD         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS ST_KAZN_SUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ST_KAZN_JUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ST_KAZN_KIN_NUKI    numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SAITEI_ZAI          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SAIDAI_ZAI          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TEKISEI_ZAI         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SYR_YMD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SYR_SUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SYR_JUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SYR_KIN_NUKI        numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TRK_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS MNT_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS INPMAN              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS CNTER               integer   NOT NULL DEFAULT 0;

-- 得意先別商品単価（売上伝票 CLS_D11_Uri が単価更新の伝区の行で書く最終単価）
CREATE TABLE IF NOT EXISTS M54_TOKSK_HIN_TNK (
    KAISYA_CD           varchar     NOT NULL,
    TOKSK_CD            varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    TANKA_FL            integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, TOKSK_CD, HIN_CD, TANKA_FL)
);
ALTER TABLE M54_TOKSK_HIN_TNK
    ADD COLUMN IF NOT EXISTS ENDU_TNK_NUKI       numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ENDU_TNK_KOMI       numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ENDU_DAY            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TRK_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS MNT_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS INPMAN              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS CNTER               integer   NOT NULL DEFAULT 0;

-- 商品別予算 (URI_ARA_FL 0:売上 1:粗利)
CREATE TABLE IF NOT EXISTS M95_HIN_YOSAN (
    KAISYA_CD           varchar     NOT NULL,
    SETL_YMD            varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    URI_ARA_FL          integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, SETL_YMD, HIN_CD, URI_ARA_FL)
);
ALTER TABLE M95_HIN_YOSAN
    ADD COLUMN IF NOT EXISTS NEN_YSN             numeric   NOT NULL DEFAULT 0;

-- 回収予定
CREATE TABLE IF NOT EXISTS R13_KAISYU_YOTEI (
    KAISYA_CD           varchar     NOT NULL,
    SEQSK_CD            varchar     NOT NULL,
    SIME_YMD            varchar     NOT NULL,
    KAISYU_YMD          varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD)
);
ALTER TABLE R13_KAISYU_YOTEI
    ADD COLUMN IF NOT EXISTS DATA_NO             integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_SYU_FL       integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_KIN          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TRK_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS MNT_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS INPMAN              varchar   NOT NULL DEFAULT '';

-- 支払予定
CREATE TABLE IF NOT EXISTS R23_KESAI_YOTEI (
    KAISYA_CD           varchar     NOT NULL,
    SIHSK_CD            varchar     NOT NULL,
    SIME_YMD            varchar     NOT NULL,
    KAISYU_YMD          varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, SIHSK_CD, SIME_YMD, KAISYU_YMD)
);
ALTER TABLE R23_KESAI_YOTEI
    ADD COLUMN IF NOT EXISTS DATA_NO             integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_SYU_FL       integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KAISYU_KIN          numeric   NOT NULL DEFAULT 0;

-- 倉庫別商品受払
CREATE TABLE IF NOT EXISTS R31_SOUKO_HIN (
    KAISYA_CD           varchar     NOT NULL,
    SOUKO_CD            varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    DEN_BNR_CD          varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    DENKU_CD            varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, DENKU_CD)
);
ALTER TABLE R31_SOUKO_HIN
    ADD COLUMN IF NOT EXISTS DEN_YMD             varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS INOUT_YMD           varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SUR                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS JUR                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEIOFF              numeric   NOT NULL DEFAULT 0;

-- BI01 ワーク: 得意先/仕入先別納期別締日
CREATE TABLE IF NOT EXISTS WBI01_SIME_YMD (
    TANID               varchar     NOT NULL,
    KAISYA_CD           varchar     NOT NULL,
    DATA_KBN            varchar     NOT NULL,
    DEN_KBN             varchar     NOT NULL,
    SEQSK_CD            varchar     NOT NULL,
    DEN_YMD             varchar     NOT NULL,
    PRIMARY KEY (TANID, KAISYA_CD, DATA_KBN, DEN_KBN, SEQSK_CD, DEN_YMD)
);
ALTER TABLE WBI01_SIME_YMD
    ADD COLUMN IF NOT EXISTS SIME_YMD            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS INPMAN              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TRK_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS MNT_YMD             timestamp NOT NULL DEFAULT localtimestamp(0);

-- BI01 ワーク: 受発注残の回収/支払予定
CREATE TABLE IF NOT EXISTS WBI01_KAISYU_YOTEI (
    TANID               varchar     NOT NULL,
    KAISYA_CD           varchar     NOT NULL,
    DATA_KBN            varchar     NOT NULL,
    DEN_KBN             varchar     NOT NULL,
    SEQSK_CD            varchar     NOT NULL,
    DATA_NO             integer     NOT NULL,
    SIME_YMD            varchar     NOT NULL,
    KAISYU_YMD          varchar     NOT NULL,
    KAISYU_SYU_FL       integer     NOT NULL,
    PRIMARY KEY (TANID, KAISYA_CD, DATA_KBN, DEN_KBN, SEQSK_CD, DATA_NO, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL)
);
ALTER TABLE WBI01_KAISYU_YOTEI
    ADD COLUMN IF NOT EXISTS KAISYU_KIN          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS INPMAN              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TRK_YMD             timestamp NOT NULL DEFAULT localtimestamp(0),
    ADD COLUMN IF NOT EXISTS MNT_YMD             timestamp NOT NULL DEFAULT localtimestamp(0);

-- BI01 ワーク: 決算期別 倉庫別商品の在庫
CREATE TABLE IF NOT EXISTS WBI01_ZAIKO_1 (
    TANID               varchar     NOT NULL,
    SETL_YMD            varchar     NOT NULL,
    KAISYA_CD           varchar     NOT NULL,
    SOUKO_CD            varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    PRIMARY KEY (TANID, SETL_YMD, KAISYA_CD, SOUKO_CD, HIN_CD)
);
ALTER TABLE WBI01_ZAIKO_1
    ADD COLUMN IF NOT EXISTS SETL_YMD_99         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SOUKO_RM            varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_NM              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_CD_HIHYOJI      varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_KM              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_CD1         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_NM1         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_CD2         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_NM2         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_CD3         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_NM3         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_CD4         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_NM4         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_CD5         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_NM5         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_CD6         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_BNR_NM6         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TANA_HOU_NM         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS ST_KAZN_YMD         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS LSR_SIR_YMD         varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS LSR_SIR_YMD_CASE    varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS LAST_SIR_YMD        varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS LAST_URI_YMD        varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS INPMAN              varchar   NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HIN_SIYO_KBN        integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TANA_HOU            integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KNG_HSU_FL          integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS LSR_DATA_NO         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS LSR_DATA_NO_CASE    integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS LSR_LINE_NO         integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS LSR_LINE_NO_CASE    integer   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ZEN_ZAN_SUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SAITEI_ZAI          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SAIDAI_ZAI          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ST_KAZN_SUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ST_KAZN_JUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS ST_KAZN_KIN_NUKI    numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HGEN_TNK_NUKI       numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HGEN_CASE_TNK_NUKI  numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS HIRI_SUR            numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS LSR_TANKA           numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS LSR_CASE_TANKA      numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS AVG_RUI_SUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS AVG_RUI_JUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS AVG_RUI_ZEIOFF      numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS AVG_TANKA           numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS AVG_CASE_TANKA      numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TANKA               numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS CASE_TANKA          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SIR_SUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS URI_SUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS NYU_SUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SYU_SUR             numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KON_ZAN_SUR         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS KON_ZAN_KIN         numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS CASE_KON_ZAN_KIN    numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS SUR                 numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS URI_ZEIOFF          numeric   NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS GEN_ZEIOFF          numeric   NOT NULL DEFAULT 0;
