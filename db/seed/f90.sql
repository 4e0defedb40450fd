-- ==========================================================================================
--   F90 BtoB受注インポート: the order slip kinds (伝区, 伝票分類 4 = 受注) that the import writes:
--   product lines 410 (掛) / 420 (現金), tax lines 961 (掛) / 971 (現金) / 981 (前受).
--   Loaded by db/setup.sh; rows already there are left as they are.
-- ==========================================================================================

INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIYO_KBN) VALUES
    ('0001', '410', '掛受注', '4', 1),
    ('0001', '420', '現金受注', '4', 1),
    ('0001', '961', '消費税(掛)', '4', 1),
    ('0001', '971', '消費税(現金)', '4', 1),
    ('0001', '981', '消費税(前受)', '4', 1)
ON CONFLICT DO NOTHING;
