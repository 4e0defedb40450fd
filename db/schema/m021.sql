-- ==========================================================================================
--   M021 決算年月日変換 (032): the tables whose settle-date column a change rewrites
--   (M021_CODE_CHANGE_TABLE), the work table of the run, and the change history.
--   Loaded by db/setup.sh; safe to load again.
-- ==========================================================================================

-- 決算年月日を書き換えるテーブルと列（LOCK_FL 0: そのテーブルをロック / それ以外: JOIN_TABLE_NM を
-- JOIN_JOKEN で結合してロック。DEN_USE_FL 1: DEN_YMD 列の日付が新しい期間に入る行だけ）
CREATE TABLE IF NOT EXISTS M021_CODE_CHANGE_TABLE (TABLE_NM varchar NOT NULL, CD_COL_NM varchar NOT NULL,
    PRIMARY KEY (TABLE_NM, CD_COL_NM));
ALTER TABLE M021_CODE_CHANGE_TABLE
    ADD COLUMN IF NOT EXISTS JOIN_TABLE_NM varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JOIN_JOKEN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS DEN_YMD varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS ITEM_LENGTH integer NOT NULL DEFAULT 8,
    ADD COLUMN IF NOT EXISTS LOCK_FL integer NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS RIREKI_FL integer NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS DEN_USE_FL integer NOT NULL DEFAULT 0;

-- 変換作業（1 回の実行の旧→新決算年月日と新しい期間）
CREATE TABLE IF NOT EXISTS WM021_CODE_CHANGE_CD (OLD_SETL_YMD varchar NOT NULL, PRIMARY KEY (OLD_SETL_YMD));
ALTER TABLE WM021_CODE_CHANGE_CD
    ADD COLUMN IF NOT EXISTS NEW_SETL_YMD varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS NEW_AD_START varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS NEW_AD_END varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS TRK_YMD timestamp NOT NULL DEFAULT localtimestamp(0);

-- 変換履歴
CREATE TABLE IF NOT EXISTS M021_RIREKI (KAISYA_CD varchar NOT NULL, UPD_YMD timestamp NOT NULL, OLD_SETL_YMD varchar NOT NULL,
    PRIMARY KEY (KAISYA_CD, UPD_YMD, OLD_SETL_YMD));
ALTER TABLE M021_RIREKI
    ADD COLUMN IF NOT EXISTS NEW_SETL_YMD varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS UPD_TAN_CD varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS BIKOU varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS UPD_FL integer NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS TRK_YMD timestamp NOT NULL DEFAULT localtimestamp(0);
