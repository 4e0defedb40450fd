-- ==========================================================================================
--   M021 決算年月日変換: the tables keyed by settle date that a change rewrites: the numbering
--   rows (採番管理子 C04) and the order slips (受注 D06, those dated in the new period).
--   Loaded by db/setup.sh; rows already there are left as they are.
-- ==========================================================================================

INSERT INTO M021_CODE_CHANGE_TABLE (TABLE_NM, CD_COL_NM, DEN_YMD, ITEM_LENGTH, LOCK_FL, RIREKI_FL, DEN_USE_FL) VALUES
    ('C04_SAIBANKO', 'SETL_YMD', '', 8, 0, 0, 0),
    ('D06_JYU_HD', 'SETL_YMD', 'DEN_YMD', 8, 0, 0, 1)
ON CONFLICT DO NOTHING;
