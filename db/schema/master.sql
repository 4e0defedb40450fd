-- ==========================================================================================
--   マスタ（FK02 の検索、FK04 のコンボ、検索画面 FRM_FK02_001 と Ctl_GcCdBox が読むもの）
--   Columns as 025's FK02.vb/FK04.vb/FRM_FK02_001*/Ctl_GcCdBox read them (SetTokskRec,
--   SetSirskRec, SetHinRec read every column they list, so none may be NULL). Loaded by
--   db/setup.sh; safe to load again.
-- ==========================================================================================

-- 見積摘要
CREATE TABLE IF NOT EXISTS M07_MIT_TEKIYO (
    KAISYA_CD           varchar     NOT NULL,
    MITTEKI_CD          varchar     NOT NULL,
    MITTEKI_NM          varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, MITTEKI_CD)
);

-- 摘要
CREATE TABLE IF NOT EXISTS M08_TEKIYOU (
    KAISYA_CD           varchar     NOT NULL,
    TEKI_CD             varchar     NOT NULL,
    TEKI_NM1            varchar     NOT NULL DEFAULT '',
    TEKI_NM2            varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TEKI_CD)
);

-- 得意先別商品印刷名
CREATE TABLE IF NOT EXISTS M09_TOKSK_HIN_INSATU (
    KAISYA_CD           varchar     NOT NULL,
    TOKSK_CD            varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    HIN_NM              varchar     NOT NULL DEFAULT '',
    HIN_NM2             varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TOKSK_CD, HIN_CD)
);

-- 仕入先別商品印刷名
CREATE TABLE IF NOT EXISTS M10_SIRSK_HIN_INSATU (
    KAISYA_CD           varchar     NOT NULL,
    SIRSK_CD            varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    HIN_NM              varchar     NOT NULL DEFAULT '',
    HIN_NM2             varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, SIRSK_CD, HIN_CD)
);

-- 事業所
CREATE TABLE IF NOT EXISTS M20_JIGYOUSYO (
    KAISYA_CD           varchar     NOT NULL,
    JIGYOU_CD           varchar     NOT NULL,
    JIGYOU_NM           varchar     NOT NULL DEFAULT '',
    JIGYOU_RM           varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, JIGYOU_CD)
);

-- 単位
CREATE TABLE IF NOT EXISTS M21_TANI (
    KAISYA_CD           varchar     NOT NULL,
    TANI_CD             varchar     NOT NULL,
    TANI_NM             varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TANI_CD)
);

-- 敬称
CREATE TABLE IF NOT EXISTS M22_KEISYO (
    KAISYA_CD           varchar     NOT NULL,
    KEISYO_CD           varchar     NOT NULL,
    KEISYO_NM           varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, KEISYO_CD)
);

-- 回収・支払方法
CREATE TABLE IF NOT EXISTS M23_KAISYU (
    KAISYA_CD           varchar     NOT NULL,
    KAISYU_CD           varchar     NOT NULL,
    LINE_NO             integer     NOT NULL,
    KAISYU_NM           varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, KAISYU_CD, LINE_NO)
);

-- 口座
CREATE TABLE IF NOT EXISTS M24_KOZA (
    KAISYA_CD           varchar     NOT NULL,
    KOZA_CD             varchar     NOT NULL,
    KOZA_NM             varchar     NOT NULL DEFAULT '',
    BANK_CD             varchar     NOT NULL DEFAULT '',
    BANK_KM             varchar     NOT NULL DEFAULT '',
    SITEN_CD            varchar     NOT NULL DEFAULT '',
    SITEN_KM            varchar     NOT NULL DEFAULT '',
    KOZA_SYU            integer     NOT NULL DEFAULT 0,
    KOZA_NO             varchar     NOT NULL DEFAULT '',
    KANAMEIGI           varchar     NOT NULL DEFAULT '',
    YAYOI_HJO           varchar     NOT NULL DEFAULT '',
    BUGYO_HJO           varchar     NOT NULL DEFAULT '',
    DAIJIN_HJO          varchar     NOT NULL DEFAULT '',
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, KOZA_CD)
);

-- 地区
CREATE TABLE IF NOT EXISTS M27_TIKU (
    KAISYA_CD           varchar     NOT NULL,
    TIKU_CD             varchar     NOT NULL,
    TIKU_NM             varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TIKU_CD)
);

-- 部課
CREATE TABLE IF NOT EXISTS M28_BUKA (
    KAISYA_CD           varchar     NOT NULL,
    BUKA_CD             varchar     NOT NULL,
    BUKA_NM             varchar     NOT NULL DEFAULT '',
    BUKA_RM             varchar     NOT NULL DEFAULT '',
    JIGYOU_CD           varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, BUKA_CD)
);

-- 得意先分類
CREATE TABLE IF NOT EXISTS M31_TOKSK_BNR (
    KAISYA_CD           varchar     NOT NULL,
    TOKSK_BNR_KBN       varchar     NOT NULL,
    TOKSK_BNR_CD        varchar     NOT NULL,
    TOKSK_BNR_NM        varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TOKSK_BNR_KBN, TOKSK_BNR_CD)
);

-- 得意先（請求先は SEQSK_CD の行、OYA_FL 1）
CREATE TABLE IF NOT EXISTS M32_TOKSK (
    KAISYA_CD           varchar     NOT NULL,
    TOKSK_CD            varchar     NOT NULL,
    TOKSK_KM            varchar     NOT NULL DEFAULT '',
    TOKSK_NM1           varchar     NOT NULL DEFAULT '',
    TOKSK_NM2           varchar     NOT NULL DEFAULT '',
    TOKSK_RM            varchar     NOT NULL DEFAULT '',
    JIGYOU_CD           varchar     NOT NULL DEFAULT '',
    EIG_TNT_CD          varchar     NOT NULL DEFAULT '',
    TOKSK_SYUBETU       varchar     NOT NULL DEFAULT '',
    SEQSK_CD            varchar     NOT NULL DEFAULT '',
    OYA_FL              integer     NOT NULL DEFAULT 0,
    SIME_TYPE           integer     NOT NULL DEFAULT 0,
    KAISYU_CD_TUDO      varchar     NOT NULL DEFAULT '',
    SIME_YMD1           integer     NOT NULL DEFAULT 0,
    KAISYU_CD1          varchar     NOT NULL DEFAULT '',
    SIME_YMD2           integer     NOT NULL DEFAULT 0,
    KAISYU_CD2          varchar     NOT NULL DEFAULT '',
    SIME_YMD3           integer     NOT NULL DEFAULT 0,
    KAISYU_CD3          varchar     NOT NULL DEFAULT '',
    CHUKET_MD           varchar     NOT NULL DEFAULT '',
    CHUKET_KAISYU_CD    varchar     NOT NULL DEFAULT '',
    HONKET_MD           varchar     NOT NULL DEFAULT '',
    HONKET_KAISYU_CD    varchar     NOT NULL DEFAULT '',
    YAYOI_HJO           varchar     NOT NULL DEFAULT '',
    BUGYO_TORISK        varchar     NOT NULL DEFAULT '',
    BUGYO_HJO           varchar     NOT NULL DEFAULT '',
    DAIJIN_HJO          varchar     NOT NULL DEFAULT '',
    YSN_T_DAY           varchar     NOT NULL DEFAULT '',
    YSN_T_GAK           numeric     NOT NULL DEFAULT 0,
    YSN_R_DAY           varchar     NOT NULL DEFAULT '',
    YSN_R_GAK           numeric     NOT NULL DEFAULT 0,
    SOUSAI_SIRSK_CD     varchar     NOT NULL DEFAULT '',
    NYUKIN_GRP_KBN      varchar     NOT NULL DEFAULT '',
    GAIKOKU_FL          integer     NOT NULL DEFAULT 0,
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TOKSK_CD)
);

-- 納入先
CREATE TABLE IF NOT EXISTS M33_NOUNYUSAKI (
    KAISYA_CD           varchar     NOT NULL,
    NOUNYU_CD           varchar     NOT NULL,
    TOKSK_CD            varchar     NOT NULL DEFAULT '',
    NOUNYU_KM           varchar     NOT NULL DEFAULT '',
    NOUNYU_NM1          varchar     NOT NULL DEFAULT '',
    NOUNYU_NM2          varchar     NOT NULL DEFAULT '',
    NOUNYU_RM           varchar     NOT NULL DEFAULT '',
    POST_NO             varchar     NOT NULL DEFAULT '',
    ADR1                varchar     NOT NULL DEFAULT '',
    ADR2                varchar     NOT NULL DEFAULT '',
    ADR3                varchar     NOT NULL DEFAULT '',
    ADR4                varchar     NOT NULL DEFAULT '',
    TELNO               varchar     NOT NULL DEFAULT '',
    FAXNO               varchar     NOT NULL DEFAULT '',
    JIGYOU_CD           varchar     NOT NULL DEFAULT '',
    GOTANTOU            varchar     NOT NULL DEFAULT '',
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, NOUNYU_CD)
);
-- 使用頻度（売上伝票 CLS_D11_Uri が納入先の伝票ごとに数える）
ALTER TABLE M33_NOUNYUSAKI ADD COLUMN IF NOT EXISTS HINDO integer NOT NULL DEFAULT 0;

-- 直送先
CREATE TABLE IF NOT EXISTS M34_CHOKUSOSAKI (
    KAISYA_CD           varchar     NOT NULL,
    CHOKUSO_CD          varchar     NOT NULL,
    SIRSK_CD            varchar     NOT NULL DEFAULT '',
    CHOKUSO_KM          varchar     NOT NULL DEFAULT '',
    CHOKUSO_NM1         varchar     NOT NULL DEFAULT '',
    CHOKUSO_NM2         varchar     NOT NULL DEFAULT '',
    CHOKUSO_RM          varchar     NOT NULL DEFAULT '',
    POST_NO             varchar     NOT NULL DEFAULT '',
    ADR1                varchar     NOT NULL DEFAULT '',
    ADR2                varchar     NOT NULL DEFAULT '',
    ADR3                varchar     NOT NULL DEFAULT '',
    ADR4                varchar     NOT NULL DEFAULT '',
    TELNO               varchar     NOT NULL DEFAULT '',
    FAXNO               varchar     NOT NULL DEFAULT '',
    JIGYOU_CD           varchar     NOT NULL DEFAULT '',
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, CHOKUSO_CD)
);

-- 運送会社
CREATE TABLE IF NOT EXISTS M35_UNSOU (
    KAISYA_CD           varchar     NOT NULL,
    UNSOU_CD            varchar     NOT NULL,
    UNSOU_KM            varchar     NOT NULL DEFAULT '',
    UNSOU_NM            varchar     NOT NULL DEFAULT '',
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, UNSOU_CD)
);

-- 送付先
CREATE TABLE IF NOT EXISTS M36_SOUFU (
    KAISYA_CD           varchar     NOT NULL,
    SOUFU_CD            varchar     NOT NULL,
    SOUFU_KM            varchar     NOT NULL DEFAULT '',
    SOUFU_NM1           varchar     NOT NULL DEFAULT '',
    SOUFU_NM2           varchar     NOT NULL DEFAULT '',
    SOUFU_RM            varchar     NOT NULL DEFAULT '',
    POST_NO             varchar     NOT NULL DEFAULT '',
    ADR1                varchar     NOT NULL DEFAULT '',
    ADR2                varchar     NOT NULL DEFAULT '',
    TELNO               varchar     NOT NULL DEFAULT '',
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, SOUFU_CD)
);

-- 仕入先分類
CREATE TABLE IF NOT EXISTS M41_SIRSK_BNR (
    KAISYA_CD           varchar     NOT NULL,
    SIRSK_BNR_KBN       varchar     NOT NULL,
    SIRSK_BNR_CD        varchar     NOT NULL,
    SIRSK_BNR_NM        varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, SIRSK_BNR_KBN, SIRSK_BNR_CD)
);

-- 仕入先（支払先は SIHSK_CD の行、OYA_FL 1）
CREATE TABLE IF NOT EXISTS M42_SIRSK (
    KAISYA_CD           varchar     NOT NULL,
    SIRSK_CD            varchar     NOT NULL,
    SIRSK_KM            varchar     NOT NULL DEFAULT '',
    SIRSK_NM1           varchar     NOT NULL DEFAULT '',
    SIRSK_NM2           varchar     NOT NULL DEFAULT '',
    SIRSK_RM            varchar     NOT NULL DEFAULT '',
    JIGYOU_CD           varchar     NOT NULL DEFAULT '',
    EIG_TNT_CD          varchar     NOT NULL DEFAULT '',
    SIRSK_SYUBETU       varchar     NOT NULL DEFAULT '',
    SIHSK_CD            varchar     NOT NULL DEFAULT '',
    OYA_FL              integer     NOT NULL DEFAULT 0,
    SIME_TYPE           integer     NOT NULL DEFAULT 0,
    KAISYU_CD_TUDO      varchar     NOT NULL DEFAULT '',
    SIME_YMD1           integer     NOT NULL DEFAULT 0,
    KAISYU_CD1          varchar     NOT NULL DEFAULT '',
    SIME_YMD2           integer     NOT NULL DEFAULT 0,
    KAISYU_CD2          varchar     NOT NULL DEFAULT '',
    SIME_YMD3           integer     NOT NULL DEFAULT 0,
    KAISYU_CD3          varchar     NOT NULL DEFAULT '',
    YAYOI_HJO           varchar     NOT NULL DEFAULT '',
    BUGYO_TORISK        varchar     NOT NULL DEFAULT '',
    BUGYO_HJO           varchar     NOT NULL DEFAULT '',
    DAIJIN_HJO          varchar     NOT NULL DEFAULT '',
    SOUSAI_TOKSK_CD     varchar     NOT NULL DEFAULT '',
    GAIKOKU_FL          integer     NOT NULL DEFAULT 0,
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, SIRSK_CD)
);

-- 倉庫分類
CREATE TABLE IF NOT EXISTS M49_SOUKO_BNR (
    KAISYA_CD           varchar     NOT NULL,
    SOUKO_BNR_CD        varchar     NOT NULL,
    SOUKO_BNR_NM        varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, SOUKO_BNR_CD)
);

-- 倉庫
CREATE TABLE IF NOT EXISTS M50_SOUKO (
    KAISYA_CD           varchar     NOT NULL,
    SOUKO_CD            varchar     NOT NULL,
    SOUKO_NM            varchar     NOT NULL DEFAULT '',
    SOUKO_RM            varchar     NOT NULL DEFAULT '',
    JIGYOU_CD           varchar     NOT NULL DEFAULT '',
    SOUKO_BNR_CD        varchar     NOT NULL DEFAULT '',
    EIG_TNT_CD          varchar     NOT NULL DEFAULT '',
    SOUKO_KBN           varchar     NOT NULL DEFAULT '',
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, SOUKO_CD)
);

-- 商品分類
CREATE TABLE IF NOT EXISTS M51_HIN_BNR (
    KAISYA_CD           varchar     NOT NULL,
    HIN_BNR_KBN         varchar     NOT NULL,
    HIN_BNR_CD          varchar     NOT NULL,
    HIN_BNR_NM          varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD)
);

-- 商品
CREATE TABLE IF NOT EXISTS M52_HIN (
    KAISYA_CD           varchar     NOT NULL,
    HIN_CD              varchar     NOT NULL,
    HIN_KM              varchar     NOT NULL DEFAULT '',
    HIN_NM              varchar     NOT NULL DEFAULT '',
    HIN_NM2             varchar     NOT NULL DEFAULT '',
    HIN_RM              varchar     NOT NULL DEFAULT '',
    MEKAHIN             varchar     NOT NULL DEFAULT '',
    JIGYOU_CD           varchar     NOT NULL DEFAULT '',
    JAN_CD              varchar     NOT NULL DEFAULT '',
    SOUKO_CD            varchar     NOT NULL DEFAULT '',
    HIN_BNR_CD1         varchar     NOT NULL DEFAULT '',
    HIN_BNR_CD2         varchar     NOT NULL DEFAULT '',
    HIN_BNR_CD3         varchar     NOT NULL DEFAULT '',
    HIN_BNR_CD4         varchar     NOT NULL DEFAULT '',
    HIN_BNR_CD5         varchar     NOT NULL DEFAULT '',
    HIN_BNR_CD6         varchar     NOT NULL DEFAULT '',
    TUKA_CD             varchar     NOT NULL DEFAULT '',
    SYOKEIHI_FL         integer     NOT NULL DEFAULT 0,
    BUGYO_KARI_KMK      varchar     NOT NULL DEFAULT '',
    BUGYO_KARI_HJO_FL   integer     NOT NULL DEFAULT 0,
    BUGYO_KARI_HJO      varchar     NOT NULL DEFAULT '',
    YAYOI_KARI_KMK      varchar     NOT NULL DEFAULT '',
    YAYOI_KARI_HJO_FL   integer     NOT NULL DEFAULT 0,
    YAYOI_KARI_HJO      varchar     NOT NULL DEFAULT '',
    ZAIKO_YOUHI         integer     NOT NULL DEFAULT 0,
    KAKERITU_YOUHI      integer     NOT NULL DEFAULT 0,
    HIN_SYU_CD_HTU      varchar     NOT NULL DEFAULT '',
    HIN_SYU_CD_SIR      varchar     NOT NULL DEFAULT '',
    HIN_SYU_CD_JYU      varchar     NOT NULL DEFAULT '',
    HIN_SYU_CD_URI      varchar     NOT NULL DEFAULT '',
    HIN_SYU_CD_NSK      varchar     NOT NULL DEFAULT '',
    HIN_SYU_CD_PRD      varchar     NOT NULL DEFAULT '',
    HIN_SYU_CD_AZK      varchar     NOT NULL DEFAULT '',
    KOUSEI_FL           integer     NOT NULL DEFAULT 0,
    HIN_KBN1            varchar     NOT NULL DEFAULT '',
    HIN_KBN2            varchar     NOT NULL DEFAULT '',
    HIN_KBN3            varchar     NOT NULL DEFAULT '',
    HIN_KBN4            varchar     NOT NULL DEFAULT '',
    HIN_KBN5            varchar     NOT NULL DEFAULT '',
    KAZEI_URICD         varchar     NOT NULL DEFAULT '',
    KAZEI_SIRCD         varchar     NOT NULL DEFAULT '',
    TANA_HOU            integer     NOT NULL DEFAULT 0,
    GENKA_HOU           integer     NOT NULL DEFAULT 0,
    YOTEI_SUR_YOUHI     integer     NOT NULL DEFAULT 0,
    YOTEI_SUR           numeric     NOT NULL DEFAULT 0,
    HGEN_TNK_NUKI       numeric     NOT NULL DEFAULT 0,
    HGEN_TNK_KOMI       numeric     NOT NULL DEFAULT 0,
    HGEN_CASE_TNK_NUKI  numeric     NOT NULL DEFAULT 0,
    HGEN_CASE_TNK_KOMI  numeric     NOT NULL DEFAULT 0,
    HSIR_TNK_NUKI       numeric     NOT NULL DEFAULT 0,
    HSIR_TNK_KOMI       numeric     NOT NULL DEFAULT 0,
    HSIR_CASE_TNK_NUKI  numeric     NOT NULL DEFAULT 0,
    HSIR_CASE_TNK_KOMI  numeric     NOT NULL DEFAULT 0,
    HURI_TNK_NUKI       numeric     NOT NULL DEFAULT 0,
    HURI_TNK_KOMI       numeric     NOT NULL DEFAULT 0,
    HURI_CASE_TNK_NUKI  numeric     NOT NULL DEFAULT 0,
    HURI_CASE_TNK_KOMI  numeric     NOT NULL DEFAULT 0,
    URI_TNK1_NUKI       numeric     NOT NULL DEFAULT 0,
    URI_TNK1_KOMI       numeric     NOT NULL DEFAULT 0,
    URI_TNK2_NUKI       numeric     NOT NULL DEFAULT 0,
    URI_TNK2_KOMI       numeric     NOT NULL DEFAULT 0,
    URI_TNK3_NUKI       numeric     NOT NULL DEFAULT 0,
    URI_TNK3_KOMI       numeric     NOT NULL DEFAULT 0,
    URI_TNK4_NUKI       numeric     NOT NULL DEFAULT 0,
    URI_TNK4_KOMI       numeric     NOT NULL DEFAULT 0,
    ENDS_TNK_NUKI       numeric     NOT NULL DEFAULT 0,
    ENDS_TNK_KOMI       numeric     NOT NULL DEFAULT 0,
    ENDS_DAY            varchar     NOT NULL DEFAULT '',
    ENDS_CASE_TNK_NUKI  numeric     NOT NULL DEFAULT 0,
    ENDS_CASE_TNK_KOMI  numeric     NOT NULL DEFAULT 0,
    ENDS_CASE_DAY       varchar     NOT NULL DEFAULT '',
    ENDU_TNK_NUKI       numeric     NOT NULL DEFAULT 0,
    ENDU_TNK_KOMI       numeric     NOT NULL DEFAULT 0,
    ENDU_DAY            varchar     NOT NULL DEFAULT '',
    ENDU_CASE_TNK_NUKI  numeric     NOT NULL DEFAULT 0,
    ENDU_CASE_TNK_KOMI  numeric     NOT NULL DEFAULT 0,
    ENDU_CASE_DAY       varchar     NOT NULL DEFAULT '',
    TANI_NM             varchar     NOT NULL DEFAULT '',
    TOKSK_CD            varchar     NOT NULL DEFAULT '',
    SIRSK_CD            varchar     NOT NULL DEFAULT '',
    HATU_LOTTO          numeric     NOT NULL DEFAULT 0,
    LEAD_TIME           integer     NOT NULL DEFAULT 0,
    TANKA_FL            integer     NOT NULL DEFAULT 0,
    HIRI_SUR            numeric     NOT NULL DEFAULT 0,
    TANI_JUR            numeric     NOT NULL DEFAULT 0,
    JUR_TANI_NM         varchar     NOT NULL DEFAULT '',
    KNG_HSU_FL          integer     NOT NULL DEFAULT 0,
    HINDO               integer     NOT NULL DEFAULT 0,
    SIYO_KBN            integer     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, HIN_CD)
);

-- 品種
CREATE TABLE IF NOT EXISTS M62_HIN_SYU (
    KAISYA_CD           varchar     NOT NULL,
    HIN_SYU_CD          varchar     NOT NULL,
    HIN_SYU_RM          varchar     NOT NULL DEFAULT '',
    SIYO_HTU            integer     NOT NULL DEFAULT 0,
    SIYO_SIR            integer     NOT NULL DEFAULT 0,
    SIYO_JYU            integer     NOT NULL DEFAULT 0,
    SIYO_URI            integer     NOT NULL DEFAULT 0,
    SIYO_NSK            integer     NOT NULL DEFAULT 0,
    SIYO_PRD            integer     NOT NULL DEFAULT 0,
    JUNJO_HTU           integer     NOT NULL DEFAULT 0,
    JUNJO_SIR           integer     NOT NULL DEFAULT 0,
    JUNJO_JYU           integer     NOT NULL DEFAULT 0,
    JUNJO_URI           integer     NOT NULL DEFAULT 0,
    JUNJO_NSK           integer     NOT NULL DEFAULT 0,
    JUNJO_PRD           integer     NOT NULL DEFAULT 0,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, HIN_SYU_CD)
);

-- 通貨
CREATE TABLE IF NOT EXISTS M65_TUKA (
    KAISYA_CD           varchar     NOT NULL,
    TUKA_CD             varchar     NOT NULL,
    TUKA_NM             varchar     NOT NULL DEFAULT '',
    TUKA_KIGO           varchar     NOT NULL DEFAULT '',
    TANKA_KETA          integer     NOT NULL DEFAULT 0,
    KIN_KETA            integer     NOT NULL DEFAULT 0,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TUKA_CD)
);

-- 為替レート
CREATE TABLE IF NOT EXISTS M66_RATE (
    KAISYA_CD           varchar     NOT NULL,
    TUKA_CD             varchar     NOT NULL,
    YM                  varchar     NOT NULL,
    RATE                numeric     NOT NULL DEFAULT 1,
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, TUKA_CD, YM)
);

-- 部署
CREATE TABLE IF NOT EXISTS M81_BUSYO (
    KAISYA_CD           varchar     NOT NULL,
    BUSYO_CD            varchar     NOT NULL,
    BUSYO_NM            varchar     NOT NULL DEFAULT '',
    BUSYO_KM            varchar     NOT NULL DEFAULT '',
    TRK_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD             timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN              varchar     NOT NULL DEFAULT '',
    CNTER               integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, BUSYO_CD)
);
