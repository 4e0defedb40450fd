-- ==========================================================================================
--   与信限度額自動更新 (F09, 010's MDL_F09_001): what JikkoYosinGendoUpdate reads and writes.
--   Reads the billing customers' opening balances (M63), the posted receivables (R11) and the
--   notes received (D71/D72 lines of DENKU_CD 614/684/61D/61F with their settlement date
--   TEG_YMD_HEN); writes M32_TOKSK.YSN_T_DAY/YSN_T_GAK (columns in master.sql).
--   Tables other parts share are declared merge-safe: key columns here, the rest added.
--   Loaded by db/setup.sh; safe to load again.
-- ==========================================================================================

-- 請求先残高（前回繰越）
CREATE TABLE IF NOT EXISTS M63_SEQSK_ZAN (
    KAISYA_CD       varchar     NOT NULL,
    SEQSK_CD        varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, SEQSK_CD)
);
ALTER TABLE M63_SEQSK_ZAN ADD COLUMN IF NOT EXISTS ST_URZN_YMD varchar NOT NULL DEFAULT '';
ALTER TABLE M63_SEQSK_ZAN ADD COLUMN IF NOT EXISTS ST_URZN_KIN numeric NOT NULL DEFAULT 0;

-- 売上入金（売掛の増減。伝票ごと、伝票区分ごと）
CREATE TABLE IF NOT EXISTS R11_URINYUKN (
    KAISYA_CD       varchar     NOT NULL,
    DEN_BNR_CD      varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    DENKU_CD        varchar     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD)
);
ALTER TABLE R11_URINYUKN ADD COLUMN IF NOT EXISTS SEQSK_CD varchar NOT NULL DEFAULT '';
ALTER TABLE R11_URINYUKN ADD COLUMN IF NOT EXISTS DEN_YMD varchar NOT NULL DEFAULT '';
ALTER TABLE R11_URINYUKN ADD COLUMN IF NOT EXISTS ZEIOFF numeric NOT NULL DEFAULT 0;
ALTER TABLE R11_URINYUKN ADD COLUMN IF NOT EXISTS ZEI numeric NOT NULL DEFAULT 0;
ALTER TABLE R11_URINYUKN ADD COLUMN IF NOT EXISTS KEIJO_FL integer NOT NULL DEFAULT 0;

-- 入金伝票
CREATE TABLE IF NOT EXISTS D71_NYUKN_HD (
    KAISYA_CD       varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);
ALTER TABLE D71_NYUKN_HD ADD COLUMN IF NOT EXISTS SEQSK_CD varchar NOT NULL DEFAULT '';
ALTER TABLE D71_NYUKN_HD ADD COLUMN IF NOT EXISTS DEN_YMD varchar NOT NULL DEFAULT '';

CREATE TABLE IF NOT EXISTS D72_NYUKN_BD (
    KAISYA_CD       varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    MEI_SEQ         integer     NOT NULL,
    PRIMARY KEY (KAISYA_CD, DATA_NO, MEI_SEQ)
);
ALTER TABLE D72_NYUKN_BD ADD COLUMN IF NOT EXISTS DENKU_CD varchar NOT NULL DEFAULT '';
ALTER TABLE D72_NYUKN_BD ADD COLUMN IF NOT EXISTS KIN numeric NOT NULL DEFAULT 0;
ALTER TABLE D72_NYUKN_BD ADD COLUMN IF NOT EXISTS TEG_YMD_HEN varchar NOT NULL DEFAULT '';
