-- ==========================================================================================
--   024 D73 FB入金インポート・D71 売上伝票指定 が要るもの: 和暦の年号（FBデータの日付は年号なしの和暦）と
--   自国通貨（入金伝票の伝区 610・611・617・680 は c06_denku.sql）。
--   Loaded by db/setup.sh; rows already there are left as they are.
-- ==========================================================================================

INSERT INTO C21_NENGO (NENGO_CD, NENGO_NM, START_YMD) VALUES
    ('S', '昭和', '19261225'),
    ('H', '平成', '19890108'),
    ('R', '令和', '20190501')
ON CONFLICT DO NOTHING;

-- 通貨: 入金入力の売上伝票指定（FRM_D71_002）は通貨マスタの通貨で伝票を絞るため、自国通貨が要る
INSERT INTO M65_TUKA (KAISYA_CD, TUKA_CD, TUKA_NM, TUKA_KIGO, TANKA_KETA, KIN_KETA)
VALUES ('0001', 'JPY', '日本円', '￥', 0, 0)
ON CONFLICT DO NOTHING;
