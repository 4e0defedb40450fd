-- ==========================================================================================
--   メインメニュー: 承認待ち伝票の通知（MDL_Menu_001.MakeSql_*/CountSql_*_Tanto）が数える伝票ヘッダと、
--   担当者マスタの承認者（担当者登録 M29 の承認設定と同じ列名）。伝票ヘッダはここで数える列だけを
--   持つ。伝票を書く部品は自分の列を ALTER TABLE ... ADD COLUMN IF NOT EXISTS で加える。
--   Loaded by db/setup.sh; safe to load again.
-- ==========================================================================================

-- 見積伝票ヘッダ
CREATE TABLE IF NOT EXISTS D01_MIT_HD (
    KAISYA_CD       varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    TAN_CD          varchar     NOT NULL DEFAULT '',    -- 担当者
    APPROVAL_FL     integer     NOT NULL DEFAULT 0,     -- 承認フラグ (FKDef.genmApprovalFl)
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);

-- 受注伝票ヘッダ
CREATE TABLE IF NOT EXISTS D06_JYU_HD (
    KAISYA_CD       varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    TAN_CD          varchar     NOT NULL DEFAULT '',    -- 担当者
    APPROVAL_FL     integer     NOT NULL DEFAULT 0,     -- 承認フラグ (FKDef.genmApprovalFl)
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);

-- 売上伝票ヘッダ
CREATE TABLE IF NOT EXISTS D11_URI_HD (
    KAISYA_CD       varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    TAN_CD          varchar     NOT NULL DEFAULT '',    -- 担当者
    APPROVAL_FL     integer     NOT NULL DEFAULT 0,     -- 承認フラグ (FKDef.genmApprovalFl)
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);

-- 発注伝票ヘッダ
CREATE TABLE IF NOT EXISTS D21_HTU_HD (
    KAISYA_CD       varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    TAN_CD          varchar     NOT NULL DEFAULT '',    -- 担当者
    APPROVAL_FL     integer     NOT NULL DEFAULT 0,     -- 承認フラグ (FKDef.genmApprovalFl)
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);

-- 仕入伝票ヘッダ
CREATE TABLE IF NOT EXISTS D31_SIR_HD (
    KAISYA_CD       varchar     NOT NULL,
    DATA_NO         integer     NOT NULL,
    TAN_CD          varchar     NOT NULL DEFAULT '',    -- 担当者
    APPROVAL_FL     integer     NOT NULL DEFAULT 0,     -- 承認フラグ (FKDef.genmApprovalFl)
    TRK_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    MNT_YMD         timestamp   NOT NULL DEFAULT localtimestamp(0),
    INPMAN          varchar     NOT NULL DEFAULT '',
    CNTER           integer     NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA_CD, DATA_NO)
);

-- 承認者（伝票の種類ごとに 承認レベル1・2 の承認者・代理承認者の担当者コード）
ALTER TABLE M29_TANTO
    ADD COLUMN IF NOT EXISTS MIT_FIRST_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS MIT_FIRST_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS MIT_END_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS MIT_END_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JYU_FIRST_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JYU_FIRST_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JYU_END_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS JYU_END_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS URI_FIRST_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS URI_FIRST_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS URI_END_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS URI_END_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HTU_FIRST_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HTU_FIRST_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HTU_END_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS HTU_END_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SIR_FIRST_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SIR_FIRST_APPROVER_SUB varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SIR_END_APPROVER_MAIN varchar NOT NULL DEFAULT '',
    ADD COLUMN IF NOT EXISTS SIR_END_APPROVER_SUB varchar NOT NULL DEFAULT '';
