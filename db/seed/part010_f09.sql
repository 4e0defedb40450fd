-- ==========================================================================================
--   与信限度額自動更新 (F09): the mail server its notices go through (C15_UNYO, company-wide).
--   Points at the SMTP stand-in on this machine: `mono Bin/SmtpSink.exe 2525 <folder>`.
--   Loaded by db/setup.sh; rows already there are left as they are.
-- ==========================================================================================

INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL) VALUES
    ('0001', '', '', 'SMTP_SERVER', 'メール送信SMTPサーバ', 'localhost'),
    ('0001', '', '', 'MAIL_PORT', 'メール送信ポート番号', '2525')
ON CONFLICT DO NOTHING;
