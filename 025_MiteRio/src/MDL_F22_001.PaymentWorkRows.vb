' Copies purchase and payment slip lines into the journal work tables WF22_SIWAKE_SIR and
' WF22_SIWAKE_SHA, each with a single INSERT ... SELECT statement built as text and run through
' gcnnMain.RunSql. The two reversal (赤) routines read one logged version of a slip, picked by data
' number and update date, and tag every row with the data kind the caller passes. The posting (黒)
' routine reads the current payment tables instead, filtered by transfer state and slip date range
' from module-level settings. All three keep only slip kinds with SIWAKE_FL = 1, the matching
' transfer kind and the current company. All three return 0 only when RunSql reports Ok, and
' otherwise return -255 with the reason in PO_ErrMsg.
Imports CASTCommon
Partial Module MDL_F22_001

#Region "奉行仕訳ワーク登録（仕入 赤処理）"
	'********************************************************************************
	'機能      : 奉行仕訳ワーク登録（仕入 赤処理）
	'
	'引数      : PI_DataNo     - [IN]データNO
	'            PI_MntYmd     - [IN]更新日付
	'            PI_DataKbn    - [IN]データ区分
	'                                Rireki:履歴データ
	'                                Rireki_Del:履歴データ（削除データ）
	'            PO_ErrMsg     - [OUT]エラーメッセージ
	'            PI_MntYmd_Del - [IN]更新日付（削除時）
	'
	'返り値    :  0:正常終了、0以外:異常終了
	'********************************************************************************
	Private Function Insert_WF22_SIWAKE_SIR_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByVal PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, Optional ByVal PI_MntYmd_Del As String = "") As Integer

		' Starting at -255 means every Exit Try path, including the Catch, returns nonzero; only
		' the step after a successful Select Case sets 0.
		Dim intRtn As Integer = -255		'戻り値
		Dim strSQL As String				'SQL
		Dim rtn As Com01Def.Com01Err

		Try
			' Cleared first so a caller sees empty text whenever the function returns 0.
			PO_ErrMsg = ""
			strSQL = ""

			' INSERT ... SELECT maps columns by position, so this list and the SELECT list below
			' must stay in the same order; a new column needs an edit at the same index in both.
			strSQL &= "INSERT INTO WF22_SIWAKE_SIR ("
			strSQL &= " DATA_KBN, "				'データ区分
			strSQL &= " DATA_NO, "				'データNO
			strSQL &= " MEI_SEQ,"				'明細SEQ

			strSQL &= " DEN_YMD, "				'伝票日付
			strSQL &= " DEN_NO, "				'伝票番号
			strSQL &= " SIRSK_CD, "				'仕入先コード
			strSQL &= " TAX_PROC_FL, "			'消費税処理
			strSQL &= " M42_BUGYO_HJO, "		'奉行補助科目（仕入先マスタ）
			strSQL &= " M28_BUGYO_BMN, "		'奉行部門（部課マスタ）
			strSQL &= " TEKI_NM1, "				'摘要名１
			strSQL &= " TEKI_NM2, "				'摘要名２
			strSQL &= " KEIJO_FL, "				'検収済フラグ
			strSQL &= " TENSO_FL, "				'転送済フラグ
			strSQL &= " LOG_FL, "				'ログ済フラグ
			strSQL &= " MNT_YMD, "				'更新日付
			strSQL &= " DENKU_CD, "				'伝区コード
			strSQL &= " DENKU_RM, "				'伝区略名
			strSQL &= " ZEIDEN_FL, "			'税伝票印字区分
			strSQL &= " GENKAKE_FL, "			'現金掛区分
			strSQL &= " SUR_FUGO, "				'数量符号
			strSQL &= " TANKA_FUGO, "			'単価符号
			strSQL &= " KNG_FUGO, "				'金額符号
			strSQL &= " KIN, "					'金額
			strSQL &= " ZEIOFF, "				'税込区分
			strSQL &= " ZEI, "					'消費税
			strSQL &= " IKKATUZEI,"				'一括消費税額
			strSQL &= " KARI_KMK, "				'借方科目コード
			strSQL &= " KASI_KMK "				'貸方科目コード
			strSQL &= ") "

			'データ区分あり
			strSQL &= "SELECT "
			' The data kind is spliced in as a literal, so every row inserted by one call carries
			' the same DATA_KBN.
			strSQL &= " " & PI_DataKbn & " AS DATA_KBN, "
			strSQL &= " SHL.DATA_NO, "
			strSQL &= " SBL.MEI_SEQ,"
			strSQL &= " SHL.DEN_YMD, "
			strSQL &= " SHL.DEN_NO, "
			strSQL &= " SHL.SIRSK_CD, "
			strSQL &= " SHL.TAX_PROC_FL, "
			strSQL &= " SR.BUGYO_HJO AS M42_BUGYO_HJO, "
			strSQL &= " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
			strSQL &= " SHL.TEKI_NM1, "
			strSQL &= " SHL.TEKI_NM2, "
			strSQL &= " SHL.KEIJO_FL, "

			'削除データの場合
			If PI_DataKbn = enmDataKbn.Rireki_Del Then
				' For deleted-slip history, the transfer and log flags are forced to 2 and 4, and
				' the update date is replaced by PI_MntYmd_Del; for other kinds the three values
				' are copied from the log header.
				strSQL &= " " & 2 & " AS TENSO_FL, "
				strSQL &= " " & 4 & " AS LOG_FL, "
				' Single quotes are doubled so the value stays inside its SQL string literal.
				strSQL &= " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
			Else
				strSQL &= " SHL.TENSO_FL, "
				strSQL &= " SHL.LOG_FL, "
				strSQL &= " SHL.MNT_YMD, "
			End If

			strSQL &= " SBL.DENKU_CD, "
			strSQL &= " DK.DENKU_RM, "
			strSQL &= " DK.ZEIDEN_FL, "
			strSQL &= " DK.GENKAKE_FL, "
			strSQL &= " DK.SUR_FUGO, "
			strSQL &= " DK.TANKA_FUGO, "
			strSQL &= " DK.KNG_FUGO, "
			strSQL &= " SBL.KIN, "
			strSQL &= " SBL.ZEIOFF, "
			strSQL &= " SBL.ZEI, "
			strSQL &= " SBL.IKKATUZEI, "
			strSQL &= " BSM.KARI_KMK, "
			strSQL &= " BSM.KASI_KMK "

			strSQL &= "FROM "
			' Header and detail logs are joined on company, data number and update date, so only
			' the detail lines saved with that same header version are copied.
			strSQL &= " DR31_SIR_HD_LOG AS SHL "						'(ログ)仕入ヘッダデータ
			strSQL &= " INNER JOIN DR32_SIR_BD_LOG AS SBL ON "			'(ログ)仕入明細データ
			strSQL &= "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
			strSQL &= "   SHL.DATA_NO = SBL.DATA_NO AND "
			strSQL &= "   SHL.MNT_YMD = SBL.MNT_YMD) "
			' All joins are INNER, so a line whose slip kind, C82_BUGYO entry, supplier or
			' department has no match is dropped from the insert; this code does not report the
			' dropped line.
			strSQL &= " INNER JOIN C06_DENKU AS DK ON "					'伝区マスタ
			strSQL &= "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
			strSQL &= "   SBL.DENKU_CD = DK.DENKU_CD) "
			strSQL &= " INNER JOIN C82_BUGYO AS BSM ON "
			strSQL &= "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
			strSQL &= "   DK.DENKU_CD = BSM.DENKU_CD) "
			strSQL &= " INNER JOIN M42_SIRSK AS SR ON "					'仕入先マスタ
			strSQL &= "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
			strSQL &= "   SHL.SIRSK_CD = SR.SIRSK_CD) "
			strSQL &= " INNER JOIN M28_BUKA AS BK ON "					'部課マスタ
			strSQL &= "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
			strSQL &= "   SHL.BUKA_CD = BK.BUKA_CD) "

			strSQL &= "WHERE "
			' SIWAKE_FL = 1 keeps only slip kinds flagged for journaling, and DATA_NO plus MNT_YMD
			' select exactly one logged version of the slip.
			strSQL &= " DK.SIWAKE_FL = " & 1 & " AND "
			strSQL &= " SHL.DATA_NO = " & PI_DataNo & " AND "
			strSQL &= " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
			' The purchase transfer kind narrows C82_BUGYO to the entry used for purchases; the
			' payment routines use g_nShaTenkiKbn instead.
			strSQL &= " BSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "
			strSQL &= " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

			'SQL実行
			rtn = gcnnMain.RunSql(strSQL, 0)
			' Primary-key and lock conflicts get their own messages, and any other result gets a
			' generic failure text; each case leaves by Exit Try with the return value still -255.
			Select Case rtn
				Case Com01Def.Com01Err.Ok
					'Nothing
				Case Com01Def.Com01Err.PrKeyErr
					PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(仕入))"
					Exit Try
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(仕入))"
					Exit Try
				Case Else
					PO_ErrMsg = "奉行仕訳ワーク(仕入)の追加に失敗しました。"
					Exit Try
			End Select

			intRtn = 0

		Catch ex As Exception
			' Frame 0 of a StackTrace created here is this method, so the message adds the
			' declaring type and method name after the exception text.
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
			Exit Try
		Finally
		End Try

		Return intRtn

	End Function
#End Region

#Region "奉行仕訳ワーク登録（支払 黒処理）"
	'********************************************************************************
	'機能      : 奉行仕訳ワーク登録（支払 黒処理）
	'
	'引数      : PO_ErrMsg     - [OUT]エラーメッセージ
	'
	'返り値    : 0:正常終了、0以外:異常終了
	'********************************************************************************
	Private Function Insert_WF22_SIWAKE_SHA_Kuro(ByRef PO_ErrMsg As String) As Integer

		Dim intRtn As Integer = -255		'戻り値
		Dim strSQL As String				'SQL
		Dim rtn As Com01Def.Com01Err

		Try
			PO_ErrMsg = ""
			strSQL = ""

			' Unlike the purchase table, this column list has no tax-processing or inspection
			' flags, and adds the account-master sub-account plus the note number and settlement
			' date.
			strSQL &= "INSERT INTO WF22_SIWAKE_SHA ("
			strSQL &= " DATA_KBN, "				'データ区分
			strSQL &= " DATA_NO, "				'データNO
			strSQL &= " MEI_SEQ,"				'明細SEQ

			strSQL &= " DEN_YMD, "				'伝票日付
			strSQL &= " DEN_NO, "				'伝票番号
			strSQL &= " SIRSK_CD, "				'仕入先コード
			strSQL &= " M42_BUGYO_HJO, "		'奉行補助科目（仕入先マスタ）
			strSQL &= " M28_BUGYO_BMN, "		'奉行部門（部課マスタ）
			strSQL &= " TEKI_NM1, "				'摘要名１
			strSQL &= " TEKI_NM2, "				'摘要名２
			strSQL &= " TENSO_FL, "				'転送済フラグ
			strSQL &= " LOG_FL, "				'ログ済フラグ
			strSQL &= " MNT_YMD, "				'更新日付
			strSQL &= " DENKU_CD, "				'伝区コード
			strSQL &= " DENKU_RM, "				'伝区略名
			strSQL &= " KNG_FUGO, "				'金額符号
			strSQL &= " M24_BUGYO_HJO, "		'奉行補助科目（口座マスタ）
			strSQL &= " TEG_NO, "				'持出手形番号
			strSQL &= " TEG_YMD, "				'手形決済日付
			strSQL &= " KIN, "					'金額
			strSQL &= " ZEIOFF, "				'税込区分
			strSQL &= " ZEI, "					'消費税
			strSQL &= " KARI_KMK, "				'借方科目コード
			strSQL &= " KASI_KMK "				'貸方科目コード
			strSQL &= ") "

			'データ区分あり
			strSQL &= "SELECT "
			' Rows from this routine are always tagged as the Real data kind, and LOG_FL is fixed
			' to 0 below.
			strSQL &= " " & enmDataKbn.Real & " AS DATA_KBN, "
			strSQL &= " SH.DATA_NO, "
			strSQL &= " SB.MEI_SEQ,"
			strSQL &= " SH.DEN_YMD, "
			strSQL &= " SH.DEN_NO, "
			strSQL &= " SH.SIRSK_CD, "
			strSQL &= " SR.BUGYO_HJO AS M42_BUGYO_HJO, "
			strSQL &= " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
			strSQL &= " SH.TEKI_NM1, "
			strSQL &= " SH.TEKI_NM2, "
			strSQL &= " SH.TENSO_FL, "
			strSQL &= " " & 0 & " AS LOG_FL, "
			strSQL &= " SH.MNT_YMD, "
			strSQL &= " SB.DENKU_CD, "
			strSQL &= " DK.DENKU_RM, "
			strSQL &= " DK.KNG_FUGO, "
			' The account master is LEFT JOINed, so a line with no matching account is still
			' inserted, and ISNULL turns its missing sub-account into an empty string.
			strSQL &= " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
			strSQL &= " SB.TEG_NO, "
			strSQL &= " SB.TEG_YMD, "
			strSQL &= " SB.KIN, "
			strSQL &= " SB.ZEIOFF, "
			strSQL &= " SB.ZEI, "
			strSQL &= " BSM.KARI_KMK, "

			'貸方科目
			strSQL &= " CASE BSM.KASI_BUN_FL "
			strSQL &= "  WHEN 1 THEN "
			strSQL &= "   CASE KZ.KOZA_SYU "
			strSQL &= "    WHEN " & 2 & " THEN BSM.KASI_BUN_KMK1 "
			strSQL &= "    WHEN " & 1 & " THEN BSM.KASI_BUN_KMK2 "
			strSQL &= "    ELSE BSM.KASI_KMK "
			strSQL &= "   END "
			strSQL &= "  ELSE BSM.KASI_KMK "
			strSQL &= " END AS KASI_KMK "


			strSQL &= "FROM "
			' The current tables are joined on company and data number only, since they hold no
			' update-date versions.
			strSQL &= " D81_SHA_HD AS SH "								'支払ヘッダデータ
			strSQL &= " INNER JOIN D82_SHA_BD AS SB ON "				'支払明細データ
			strSQL &= "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
			strSQL &= "   SH.DATA_NO = SB.DATA_NO) "
			strSQL &= " INNER JOIN C06_DENKU AS DK ON "					'伝区マスタ
			strSQL &= "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
			strSQL &= "   SB.DENKU_CD = DK.DENKU_CD) "
			strSQL &= " INNER JOIN C82_BUGYO AS BSM ON "
			strSQL &= "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
			strSQL &= "   DK.DENKU_CD = BSM.DENKU_CD) "
			strSQL &= " INNER JOIN M42_SIRSK AS SR ON "					'仕入先マスタ
			strSQL &= "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
			strSQL &= "   SH.SIRSK_CD = SR.SIRSK_CD) "
			strSQL &= " INNER JOIN M28_BUKA AS BK ON "					'部課マスタ
			strSQL &= "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
			strSQL &= "   SH.BUKA_CD = BK.BUKA_CD) "
			strSQL &= " LEFT JOIN M24_KOZA AS KZ ON "					'口座マスタ
			strSQL &= "  (SB.KAISYA_CD = KZ.KAISYA_CD AND "
			strSQL &= "   SB.KOZA_CD = KZ.KOZA_CD) "

			strSQL &= "WHERE "
			strSQL &= " DK.SIWAKE_FL = " & 1 & " AND "

			' Sumi selects slips with TENSO_FL = 1, and any other output kind selects those with
			' TENSO_FL <> 1; under SQL comparison rules, a NULL TENSO_FL matches neither branch.
			If g_nOutKbn = genmOutKbn.Sumi Then
				strSQL &= " SH.TENSO_FL = " & 1 & " AND "
			Else
				strSQL &= " SH.TENSO_FL <> " & 1 & " AND "
			End If

			' Each bound is inclusive and is applied only when it is non-blank after trimming, so
			' with both bounds blank every slip date qualifies.
			If g_sDenYmdFr.Trim <> "" Then strSQL &= " SH.DEN_YMD >= '" & Replace(g_sDenYmdFr, "'", "''") & "' AND "
			If g_sDenYmdTo.Trim <> "" Then strSQL &= " SH.DEN_YMD <= '" & Replace(g_sDenYmdTo, "'", "''") & "' AND "
			strSQL &= " BSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "
			' Each optional clause above ends in " AND ", so this company condition, which has
			' none, must stay last to close the chain.
			strSQL &= " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

			'SQL実行
			rtn = gcnnMain.RunSql(strSQL, 0)
			Select Case rtn
				Case Com01Def.Com01Err.Ok
					'Nothing
				Case Com01Def.Com01Err.PrKeyErr
					PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(支払))"
					Exit Try
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(支払))"
					Exit Try
				Case Else
					PO_ErrMsg = "奉行仕訳ワーク(支払)の追加に失敗しました。"
					Exit Try
			End Select

			intRtn = 0

		Catch ex As Exception
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
			Exit Try
		Finally
		End Try

		Return intRtn

	End Function
#End Region

#Region "奉行仕訳ワーク登録（支払 赤処理）"
	'********************************************************************************
	'機能      : 奉行仕訳ワーク登録（支払 赤処理）
	'
	'引数      : PI_DataNo     - [IN]データNO
	'            PI_MntYmd     - [IN]更新日付
	'            PI_DataKbn    - [IN]データ区分
	'                                Rireki:履歴データ
	'                                Rireki_Del:履歴データ（削除データ）
	'            PO_ErrMsg     - [OUT]エラーメッセージ
	'            PI_MntYmd_Del - [IN]更新日付（削除時）
	'
	'返り値    : 0:正常終了、0以外:異常終了
	'********************************************************************************
	Private Function Insert_WF22_SIWAKE_SHA_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByVal PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, Optional ByVal PI_MntYmd_Del As String = "") As Integer

		Dim intRtn As Integer = -255		'戻り値
		Dim strSQL As String				'SQL
		Dim rtn As Com01Def.Com01Err

		Try
			PO_ErrMsg = ""
			strSQL = ""

			' Rows go into the same table and column order as the posting routine, and DATA_KBN
			' tells the two sources apart.
			strSQL &= "INSERT INTO WF22_SIWAKE_SHA ("
			strSQL &= " DATA_KBN, "				'データ区分
			strSQL &= " DATA_NO, "				'データNO
			strSQL &= " MEI_SEQ,"				'明細SEQ

			strSQL &= " DEN_YMD, "				'伝票日付
			strSQL &= " DEN_NO, "				'伝票番号
			strSQL &= " SIRSK_CD, "				'仕入先コード
			strSQL &= " M42_BUGYO_HJO, "		'奉行補助科目（仕入先マスタ）
			strSQL &= " M28_BUGYO_BMN, "		'奉行部門（部課マスタ）
			strSQL &= " TEKI_NM1, "				'摘要名１
			strSQL &= " TEKI_NM2, "				'摘要名２
			strSQL &= " TENSO_FL, "				'転送済フラグ
			strSQL &= " LOG_FL, "				'ログ済フラグ
			strSQL &= " MNT_YMD, "				'更新日付
			strSQL &= " DENKU_CD, "				'伝区コード
			strSQL &= " DENKU_RM, "				'伝区略名
			strSQL &= " KNG_FUGO, "				'金額符号
			strSQL &= " M24_BUGYO_HJO, "		'奉行補助科目（口座マスタ）
			strSQL &= " TEG_NO, "				'持出手形番号
			strSQL &= " TEG_YMD, "				'手形決済日付
			strSQL &= " KIN, "					'金額
			strSQL &= " ZEIOFF, "				'税込区分
			strSQL &= " ZEI, "					'消費税
			strSQL &= " KARI_KMK, "				'借方科目コード
			strSQL &= " KASI_KMK "				'貸方科目コード
			strSQL &= ") "

			'データ区分あり
			strSQL &= "SELECT "
			strSQL &= " " & PI_DataKbn & " AS DATA_KBN, "
			strSQL &= " SHL.DATA_NO, "
			strSQL &= " SBL.MEI_SEQ,"
			strSQL &= " SHL.DEN_YMD, "
			strSQL &= " SHL.DEN_NO, "
			strSQL &= " SHL.SIRSK_CD, "
			strSQL &= " SR.BUGYO_HJO AS M42_BUGYO_HJO, "
			strSQL &= " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
			strSQL &= " SHL.TEKI_NM1, "
			strSQL &= " SHL.TEKI_NM2, "

			'削除データの場合
			If PI_DataKbn = enmDataKbn.Rireki_Del Then
				' Same forced flag and date values as in the purchase reversal, so both routines
				' mark deleted history the same way.
				strSQL &= " " & 2 & " AS TENSO_FL, "
				strSQL &= " " & 4 & " AS LOG_FL, "
				strSQL &= " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
			Else
				strSQL &= " SHL.TENSO_FL, "
				strSQL &= " SHL.LOG_FL, "
				strSQL &= " SHL.MNT_YMD, "
			End If

			strSQL &= " SBL.DENKU_CD, "
			strSQL &= " DK.DENKU_RM, "
			strSQL &= " DK.KNG_FUGO, "
			' Same LEFT JOIN and ISNULL handling as the posting routine, so lines with no account
			' still insert with an empty sub-account.
			strSQL &= " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
			strSQL &= " SBL.TEG_NO, "
			strSQL &= " SBL.TEG_YMD, "
			strSQL &= " SBL.KIN, "
			strSQL &= " SBL.ZEIOFF, "
			strSQL &= " SBL.ZEI, "
			strSQL &= " BSM.KARI_KMK, "

			'貸方科目
			strSQL &= " CASE BSM.KASI_BUN_FL "
			strSQL &= "  WHEN 1 THEN "
			strSQL &= "   CASE KZ.KOZA_SYU "
			strSQL &= "    WHEN " & 2 & " THEN BSM.KASI_BUN_KMK1 "
			strSQL &= "    WHEN " & 1 & " THEN BSM.KASI_BUN_KMK2 "
			strSQL &= "    ELSE BSM.KASI_KMK "
			strSQL &= "   END "
			strSQL &= "  ELSE BSM.KASI_KMK "
			strSQL &= " END AS KASI_KMK "


			strSQL &= "FROM "
			' Log header and detail are matched on update date as well, so lines from other saved
			' versions of the same slip are excluded.
			strSQL &= " DR81_SHA_HD_LOG AS SHL "						'(ログ)支払ヘッダデータ
			strSQL &= " INNER JOIN DR82_SHA_BD_LOG AS SBL ON "			'(ログ)支払明細データ
			strSQL &= "  (SHL.KAISYA_CD = SBL.KAISYA_CD AND "
			strSQL &= "   SHL.DATA_NO = SBL.DATA_NO AND "
			strSQL &= "   SHL.MNT_YMD = SBL.MNT_YMD) "
			strSQL &= " INNER JOIN C06_DENKU AS DK ON "					'伝区マスタ
			strSQL &= "  (SBL.KAISYA_CD = DK.KAISYA_CD AND "
			strSQL &= "   SBL.DENKU_CD = DK.DENKU_CD) "
			strSQL &= " INNER JOIN C82_BUGYO AS BSM ON "
			strSQL &= "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
			strSQL &= "   DK.DENKU_CD = BSM.DENKU_CD) "
			strSQL &= " INNER JOIN M42_SIRSK AS SR ON "					'仕入先マスタ
			strSQL &= "  (SHL.KAISYA_CD = SR.KAISYA_CD AND "
			strSQL &= "   SHL.SIRSK_CD = SR.SIRSK_CD) "
			strSQL &= " INNER JOIN M28_BUKA AS BK ON "					'部課マスタ
			strSQL &= "  (SHL.KAISYA_CD = BK.KAISYA_CD AND "
			strSQL &= "   SHL.BUKA_CD = BK.BUKA_CD) "
			strSQL &= " LEFT JOIN M24_KOZA AS KZ ON "					'口座マスタ
			strSQL &= "  (SBL.KAISYA_CD = KZ.KAISYA_CD AND "
			strSQL &= "   SBL.KOZA_CD = KZ.KOZA_CD) "

			strSQL &= "WHERE "
			strSQL &= " DK.SIWAKE_FL = " & 1 & " AND "
			' No transfer-state or date-range filter applies here; the caller's data number and
			' update date alone choose the slip version.
			strSQL &= " SHL.DATA_NO = " & PI_DataNo & " AND "
			strSQL &= " SHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
			strSQL &= " BSM.TENKI_KBN = " & g_nShaTenkiKbn & " AND "
			strSQL &= " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

			'SQL実行
			rtn = gcnnMain.RunSql(strSQL, 0)
			' The outcome handling matches the other routines, with messages naming the payment
			' work table.
			Select Case rtn
				Case Com01Def.Com01Err.Ok
					'Nothing
				Case Com01Def.Com01Err.PrKeyErr
					PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(支払))"
					Exit Try
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(支払))"
					Exit Try
				Case Else
					PO_ErrMsg = "奉行仕訳ワーク(支払)の追加に失敗しました。"
					Exit Try
			End Select

			intRtn = 0

		Catch ex As Exception
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
			Exit Try
		Finally
		End Try

		' This is the single exit point: 0 after Ok, otherwise -255 with PO_ErrMsg set.
		Return intRtn

	End Function
#End Region

End Module
