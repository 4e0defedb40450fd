-- ==========================================================================================
--   初期データ: only what the program needs to start (no demo data).
--   Company 0001, terminal PC01, the administrator 9999 (FK01.GC_ADMIN_TAN_CD, all rights)
--   with a department and an office, the programs that have code in the repository, the
--   fiscal year covering 2026-12 (March year end, stored with day 99 = month end as FK01
--   does), the settings FK01_Initialize requires, and the numbering rows.
--   Loaded by db/setup.sh; rows already there are left as they are.
-- ==========================================================================================

INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_KM, KAISYA_NM, KAISYA_RM)
VALUES ('0001', 'ｼﾞｼｬ', '自社', '自社')
ON CONFLICT DO NOTHING;

INSERT INTO C01_TANMATU (RISID, ACTKBN, TANID, NETBIOS, PG_ID, PG_NM, KAISYA_CD, KETDAY, INPMAN)
VALUES ('PC01', 0, ' ', ' ', ' ', ' ', ' ', ' ', ' ')
ON CONFLICT DO NOTHING;

INSERT INTO M20_JIGYOUSYO (KAISYA_CD, JIGYOU_CD, JIGYOU_NM, JIGYOU_RM)
VALUES ('0001', '001', '本社', '本社')
ON CONFLICT DO NOTHING;

INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM, BUKA_RM, JIGYOU_CD)
VALUES ('0001', '001', 'システム管理', 'システム', '001')
ON CONFLICT DO NOTHING;

INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, SIYO_KBN)
VALUES ('0001', '9999', 'システム管理者', '管理者', '001', 1)
ON CONFLICT DO NOTHING;

-- 決算月日 (99 = 月末) と運用開始日。伝票機能 (PG_ID 'Kinou') は一つ以上が '1' でないと
-- FK01_GetKinou が失敗し FK01_Initialize が止まる。
INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL) VALUES
    ('0001', '', '', 'KESSAN_MD', '決算月日', '0399'),
    ('0001', '', '', 'KAISI_YMD', '運用開始日', '20260401'),
    ('0001', 'Kinou', '', 'URI_USE_TEKIYOU', '売上_摘要使用', '1')
ON CONFLICT DO NOTHING;

INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, KISU, FROM_YMD, TO_YMD,
    MON_SIMYMD_1, MON_SIMYMD_2, MON_SIMYMD_3, MON_SIMYMD_4, MON_SIMYMD_5, MON_SIMYMD_6,
    MON_SIMYMD_7, MON_SIMYMD_8, MON_SIMYMD_9, MON_SIMYMD_10, MON_SIMYMD_11, MON_SIMYMD_12)
VALUES ('0001', '20270399', 1, '20260401', '20270331',
    '20260499', '20260599', '20260699', '20260799', '20260899', '20260999',
    '20261099', '20261199', '20261299', '20270199', '20270299', '20270399')
ON CONFLICT DO NOTHING;

-- 採番 (SAIBANHOU 2 = FKDef.genmSaibanHou.Nen, 年度ごとの連番)
INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, DEN_BNR_NM, SAIBANHOU, DATA_NO, EIQ_NO, MIN_NO, MAX_NO) VALUES
    ('0001', '0', '発注',   2, 0, 0, 1, 99999999),
    ('0001', '1', '仕入',   2, 0, 0, 1, 99999999),
    ('0001', '3', '支払',   2, 0, 0, 1, 99999999),
    ('0001', '4', '受注',   2, 0, 0, 1, 99999999),
    ('0001', '5', '売上',   2, 0, 0, 1, 99999999),
    ('0001', '6', '入金',   2, 0, 0, 1, 99999999),
    ('0001', '7', '入出庫', 2, 0, 0, 1, 99999999),
    ('0001', 'A', '生産',   2, 0, 0, 1, 99999999),
    ('0001', 'C', '見積',   2, 0, 0, 1, 99999999),
    ('0001', 'H', '契約',   2, 0, 0, 1, 99999999)
ON CONFLICT DO NOTHING;

INSERT INTO C04_SAIBANKO (KAISYA_CD, DEN_BNR_CD, SETL_YMD)
SELECT KAISYA_CD, DEN_BNR_CD, '20270399' FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001'
ON CONFLICT DO NOTHING;

-- プログラム（コードのあるもの）
INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN) VALUES
    ('0001', 'D16',  '個別消込', 1),
    ('0001', 'D45',  '契約入力', 1),
    ('0001', 'D51',  '棚卸', 1),
    ('0001', 'D71',  '入金', 1),
    ('0001', 'D73',  'FB入金インポート', 1),
    ('0001', 'DR45', '契約履歴', 1),
    ('0001', 'DL11', '納品書', 1),
    ('0001', 'DL18', '請求書', 1),
    ('0001', 'DL22', '海外文書（発注）', 1),
    ('0001', 'LU04', '契約明細表', 1),
    ('0001', 'LU08', '売上入金日計表', 1),
    ('0001', 'LU20', '回収予定表', 1),
    ('0001', 'LU25', '定期売上予定表', 1),
    ('0001', 'LU33', '月次元帳', 1),
    ('0001', 'LU44', '取引日計表', 1),
    ('0001', 'LU54', '伝票リレー一覧', 1),
    ('0001', 'LZ21', '商品損益一覧表', 1),
    ('0001', 'M021', '決算年月日変換', 1),
    ('0001', 'M29',  '担当者登録', 1),
    ('0001', 'MR32', '得意先ﾏｽﾀ', 1),
    ('0001', 'C15',  '運用設定', 1),
    ('0001', 'C30',  'ﾃﾞｰﾀ削除', 1),
    ('0001', 'C82',  '奉行仕訳科目設定', 1),
    ('0001', 'F09',  '与信限度額自動更新', 1),
    ('0001', 'F22',  '奉行仕訳作成', 1),
    ('0001', 'F35',  '定期売上作成', 1),
    ('0001', 'F90',  'BtoB受注インポート', 1),
    ('0001', 'BI01', 'BIデータエクスポート', 1)
ON CONFLICT DO NOTHING;
