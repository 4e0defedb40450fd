-- ==========================================================================================
--   契約入力（D45）: 起動時に FK14_SetKazeiInfo が読む売上の課税区分（空なら起動しない）。
--   A9 は税計算なしの契約に画面が固定で選ぶ非課税（FRM_D45_001.GridFillCalc）、A1 は標準税率。
--   ZEIBUN 1 = 売上（FK07_SetKazeiLst が読む区分）。
--   Loaded by db/setup.sh; rows already there are left as they are.
-- ==========================================================================================

INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN) VALUES
    ('A1', '課税', 1),
    ('A9', '非課税', 1)
ON CONFLICT DO NOTHING;

INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU, ZEIRIT) VALUES
    ('A1', '20191001', 10),
    ('A9', '20191001', 0)
ON CONFLICT DO NOTHING;
