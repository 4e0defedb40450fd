' Reads the purchase journal work rows from the database, summed per slip and per posting-setting
' combination, and appends them to the shared g_SirSiwake array for slip-level transfer. One query
' joins the work table to the company's slip-level settings and returns rows ordered so that each
' DATA_NO group is contiguous. When PI_IsAkaTenki is set, the query also negates the summed
' amounts. The loop fills one array element per row: it marks where each group starts, picks
' auxiliary and department codes from either the supplier and department values or the settings,
' resolves the description, and flags reversed entries for GyakuSiwake. Progress goes to the
' caller's form between rows, and the form can cancel. The step's progress base is advanced in
' Finally whatever the outcome.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports MiteRio.FKCom.G_COM
Imports MiteRio.FKCom.GCom
Imports ADODB
Imports System.Data.SqlClient
Imports ZyCOND
Imports WindowsApplication1.FRM_COM09_001
Imports WindowsApplication1.COM09Com
Imports MiteRio.FKCom
Imports MiteRio.FKCom.CustomDataGridViewColumns
Imports MiteRio.FKCom.CustomDataGridView
Imports WindowsApplication1
Imports MiteRio.FKCom.CustomDataGridViewColumns.FKZyouhou
Imports MiteRio.FKCom.CustomDataGridView.FKZyouhou
Imports MiteRio.FKCom.CustomDataGridView.S_DataGridView
Imports MiteRio.FKCom.CustomDataGridViewColumns.S_LornefenDataGridViewColumns


Partial Module MDL_F22_001

#Region "グローバル変数"
	' ワークに読み込んだ奉行用仕訳情報

#End Region

#Region "変数"
#End Region

#Region "仮訳ワークの読み込み"

	' 機能      : 仮訳ワーク(仕入)読込処理
	' 
	' 返り値    : 0 = 正常終了, 0以外 = エラー
	'
	' 機能説明  : 仮訳ワークからのデータ読み込みを行う
	Private Function ReadWkData_Sir_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001,
										PI_IsAkaTenki As Boolean,
										ByRef PO_ErrMsg As String) As Integer

		Dim udt_SyoriJyoukyou As Com01Def.Com01Err

		Dim sql As String
		Dim rs As System.Data.DataSet = Nothing
		Dim rowData As System.Data.DataRow

		Dim startCnt As Integer
		Dim IsDenpyoFirst As Boolean
		' Holds the header values of the current DATA_NO group; they are copied only at a group
		' break and reused for every row of that group.
		Dim GrpKey As typGrpKey = New typGrpKey
		' Rows written so far for the current group, used to fix the DENPYO_FL of the group's last
		' row.
		Dim DenCnt As Integer
		Dim IsReverseSiwake As Boolean
		Dim i As Integer

		Try
			' Result codes: -255 stays for a query failure or any exception, 15 when
			' ExecuteAdapter reports Inv, -100 on cancel, 0 on success.
			ReadWkData_Sir_1_Denpyo = -255
			PO_ErrMsg = ""
			sql = ""

			sql = sql & "SELECT "
			sql = sql & " WK.* "
			sql = sql & "FROM "
			sql = sql & " ("
			sql = sql & "SELECT "
			sql = sql & " SW.DATA_NO, "
			sql = sql & " SW.DEN_YMD, "
			sql = sql & " SW.TEKI_NM1, "
			sql = sql & " SW.TEKI_NM2, "
			sql = sql & " SW.DEN_NO, "
			sql = sql & " SW.SIRSK_CD, "
			sql = sql & " SW.TAX_PROC_FL, "
			sql = sql & " SW.M42_BUGYO_HJO, "
			sql = sql & " SW.M28_BUGYO_BMN, "
			sql = sql & " SW.DENKU_CD, "
			sql = sql & " SW.DENKU_RM, "
			sql = sql & " SW.ZEIDEN_FL, "
			sql = sql & " SW.GENKAKE_FL, "
			sql = sql & " SW.SUR_FUGO, "
			sql = sql & " SW.TANKA_FUGO, "
			sql = sql & " SW.KNG_FUGO, "
			sql = sql & " SW.KARI_KMK, "
			sql = sql & " SW.KASI_KMK, "
			sql = sql & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
			sql = sql & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
			sql = sql & " BSM.KARI_HJO AS C82_KARI_HJO, "
			sql = sql & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
			sql = sql & " BSM.KARI_BMN AS C82_KARI_BMN, "
			sql = sql & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
			sql = sql & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
			sql = sql & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
			sql = sql & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
			sql = sql & " BSM.KASI_HJO AS C82_KASI_HJO, "
			sql = sql & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
			sql = sql & " BSM.KASI_BMN AS C82_KASI_BMN, "
			sql = sql & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
			sql = sql & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
			sql = sql & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
			sql = sql & " BSM.TEKIYOU AS C82_TEKIYOU, "

			' With PI_IsAkaTenki every summed amount is negated and only rows whose DATA_KBN is
			' not Real are read (see the WHERE below); otherwise sums keep their sign and only
			' Real rows are read.
			If PI_IsAkaTenki Then
				sql = sql & " SUM(SW.KIN) * -1 AS KIN, "
				sql = sql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
				sql = sql & " SUM(SW.ZEI) * -1 AS ZEI, "
				sql = sql & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
				sql = sql & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
				sql = sql & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
				sql = sql & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
				sql = sql & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
			Else
				sql = sql & " SUM(SW.KIN) AS KIN, "
				sql = sql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
				sql = sql & " SUM(SW.ZEI) AS ZEI, "
				sql = sql & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
				sql = sql & " SUM(SW.KARI_GAK) AS KARI_GAK, "
				sql = sql & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
				sql = sql & " SUM(SW.KASI_GAK) AS KASI_GAK, "
				sql = sql & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
			End If

			sql = sql & "FROM "
			sql = sql & " WF22_SIWAKE_SIR AS SW "
			sql = sql & " INNER JOIN C82_BUGYO AS BSM ON "
			sql = sql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
			' The company code is embedded as a literal with single quotes doubled, so O'K becomes
			' 'O''K'.
			sql = sql & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
			' Only settings rows for slip-level transfer are joined; a DENKU_CD with no such row
			' drops out through the inner join.
			sql = sql & "   BSM.TENKI_KBN = " & genmTenkiKbn.Denpyo & ") "

			sql = sql & "WHERE "
			sql = sql & " SW.KEIJO_FL = " & 1 & " AND "
			' Rows are excluded only when TAX_PROC_FL is 1 or 3 and ZEIDEN_FL is 1 together;
			' either condition alone keeps the row.
			sql = sql & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "
			If PI_IsAkaTenki Then
				sql = sql & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
			Else
				sql = sql & " SW.DATA_KBN = " & enmDataKbn.Real & " "
			End If

			' Each output row is one distinct combination of these columns, so a single DATA_NO
			' can yield several rows, for example one per debit/credit account pair.
			sql = sql & "GROUP BY "
			sql = sql & " SW.DATA_NO, "
			sql = sql & " SW.DEN_YMD, "
			sql = sql & " SW.TEKI_NM1, "
			sql = sql & " SW.TEKI_NM2, "
			sql = sql & " SW.DEN_NO, "
			sql = sql & " SW.SIRSK_CD, "
			sql = sql & " SW.TAX_PROC_FL, "
			sql = sql & " SW.M42_BUGYO_HJO, "
			sql = sql & " SW.M28_BUGYO_BMN, "
			sql = sql & " SW.DENKU_CD, "
			sql = sql & " SW.DENKU_RM, "
			sql = sql & " SW.ZEIDEN_FL, "
			sql = sql & " SW.GENKAKE_FL, "
			sql = sql & " SW.SUR_FUGO, "
			sql = sql & " SW.TANKA_FUGO, "
			sql = sql & " SW.KNG_FUGO, "
			sql = sql & " SW.KARI_KMK, "
			sql = sql & " SW.KASI_KMK, "
			sql = sql & " BSM.KESSAN_FL, "
			sql = sql & " BSM.KARI_HJO_FL, "
			sql = sql & " BSM.KARI_HJO, "
			sql = sql & " BSM.KARI_BMN_FL, "
			sql = sql & " BSM.KARI_BMN, "
			sql = sql & " BSM.KARI_ZEIKEISAN, "
			sql = sql & " BSM.KARI_ZEIKBN, "
			sql = sql & " BSM.KARI_JIGYO, "
			sql = sql & " BSM.KASI_HJO_FL, "
			sql = sql & " BSM.KASI_HJO, "
			sql = sql & " BSM.KASI_BMN_FL, "
			sql = sql & " BSM.KASI_BMN, "
			sql = sql & " BSM.KASI_ZEIKEISAN, "
			sql = sql & " BSM.KASI_ZEIKBN, "
			sql = sql & " BSM.KASI_JIGYO, "
			sql = sql & " BSM.TEKIYOU "
			sql = sql & ") AS WK "

			sql = sql & "WHERE "
			' The outer query drops aggregated rows whose debit and credit amounts and taxes all
			' net to zero, which needs the sums and so cannot be tested inside the grouped query.
			sql = sql & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

			'ソート順の設定
			sql = sql & "ORDER BY "
			' DATA_NO comes right after DEN_YMD so that rows of one DATA_NO sit next to each
			' other; the loop's break test compares each row only with the previous one.
			sql = sql & " WK.DEN_YMD, WK.DATA_NO, WK.KASI_KMK, WK.DENKU_CD "

			rs = New System.Data.DataSet
			udt_SyoriJyoukyou = gcnnMain.ExecuteAdapter(sql, rs, "")
			Select Case udt_SyoriJyoukyou
				Case Com01Def.Com01Err.Ok
				Case Com01Def.Com01Err.Inv
					' Inv returns 15 and leaves PO_ErrMsg empty.
					ReadWkData_Sir_1_Denpyo = 15
					Exit Function
				Case Else
					PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
					Exit Function
			End Select

			'配列にデータを格納する
			startCnt = g_SirSiwake.Length - 1
			' Grows the shared array by exactly the row count while keeping earlier entries: with
			' 5 existing elements startCnt is 4, 3 rows set the upper bound to 7, and the loop
			' writes indexes 5, 6 and 7.
			ReDim Preserve g_SirSiwake(startCnt + rs.Tables(0).Rows.Count)

			'仕訳グループブレイク項目の初期化
			GrpKey.DATA_NO = Short.MinValue

			' Because GrpKey.DATA_NO starts at Short.MinValue, the first row triggers a break
			' unless its DATA_NO equals that value; DenCnt of 0 means nothing is fixed up at that
			' first break.
			DenCnt = 0
			IsDenpyoFirst = False
			'移送データ数分だけループする
			For i = 0 To rs.Tables(0).Rows.Count - 1
				rowData = rs.Tables(0).Rows(i)

				'//------------------------------------------------------------------------------------------------
				'仕訳のグループコードから変わればグループブレイク
				'//------------------------------------------------------------------------------------------------
				If CType(rowData("DATA_NO"), Integer) <> GrpKey.DATA_NO Then

					IsDenpyoFirst = True

					'仕訳のグループコードの更新
					GrpKey.DATA_NO = CType(rowData("DATA_NO"), Integer)

					'伝票番号の更新
					GrpKey.DEN_NO = CType(rowData("DEN_NO"), String).PadLeft(6)

					'伝票日付
					GrpKey.DEN_YMD = CType(rowData("DEN_YMD"), String).Trim()

					'摘要名称１
					GrpKey.TEKI_NM1 = CType(rowData("TEKI_NM1"), String).Trim()

					'摘要名称２
					GrpKey.TEKI_NM2 = CType(rowData("TEKI_NM2"), String).Trim()

					'取引先コード
					GrpKey.TORISK_CD = CType(rowData("SIRSK_CD"), String).Trim()

					'EＤＩ取引の税抜計上フラグ
					GrpKey.TAX_PROC_FL = CType(rowData("TAX_PROC_FL"), genmTaxProcFl)

					'取引先部門補助
					GrpKey.TORISK_BUGYO_HJO = CType(rowData("M42_BUGYO_HJO"), String).Trim()

					'会計部門部門
					GrpKey.BUKA_BUGYO_BMN = CType(rowData("M28_BUGYO_BMN"), String).Trim()

					'一伝票内での伝票数が1より大きい場合→伝票の切れ目情報を修正する
					If DenCnt > 0 Then
						' At a break startCnt still points at the previous group's last row,
						' because it is incremented only after this block; a one-row group keeps
						' "*", while a longer group's last row gets " " (its first row already
						' carries "*").
						If DenCnt = 1 Then
							'一行しか出力されていない場合、伝票の切れ目="*"
							g_SirSiwake(startCnt).DENPYO_FL = "*"
						Else
							'複数行であればすべて" "
							g_SirSiwake(startCnt).DENPYO_FL = " "
						End If
					End If
					' The count restarts for the new group and is incremented for the current row
					' below.
					DenCnt = 0
				End If

				'逆仕訳かどうか判断する
				If (CType(rowData("SUR_FUGO"), Integer) * CType(rowData("TANKA_FUGO"), Integer)) = -1 Then
					' 数量×単価の符号=-1の場合は逆仕訳
					IsReverseSiwake = True
				ElseIf CType(rowData("SUR_FUGO"), Integer) = 0 AndAlso CType(rowData("TANKA_FUGO"), Integer) = 0 AndAlso CType(rowData("KNG_FUGO"), Integer) = -1 Then
					' 単価の符号=0で、金額の符号がマイナスの場合は逆仕訳
					IsReverseSiwake = True
				Else
					' それ以外は逆転仕訳なし
					IsReverseSiwake = False
				End If

				'どのグループコードでも出力用配列をインクリメントする
				startCnt += 1

				'同じグループならカウンタをインクリメントする
				DenCnt = DenCnt + 1

				'書き出し行 (データ部分) 
				With g_SirSiwake(startCnt)

					'伝票切れ目フラグ
					If IsDenpyoFirst Then
						' A group's first row gets "*" and later rows " "; the last row is
						' adjusted at the next break or after the loop.
						.DENPYO_FL = "*"
					Else
						.DENPYO_FL = " "
					End If

					'決算調整分仕訳フラグ
					.KESSAN_FL = rowData("C82_KESSAN_FL")

					'データ№
					.DATA_NO = GrpKey.DATA_NO

					'伝票日付
					.DENPYO_YMD = GrpKey.DEN_YMD

					'伝票番号
					.DENPYO_NO = GrpKey.DEN_NO

					'借方科目
					.KARI_KMK = rowData("KARI_KMK")

					'借方補助
					If CType(rowData("C82_KARI_HJO_FL"), Integer) = 1 Then
						'事前設定情報「借方補助」が手入力の場合は補助コードを読み込む
						.KARI_HJO = GrpKey.TORISK_BUGYO_HJO.Trim().PadLeft(4)
					Else
						'事前設定情報「借方補助」は手入力以外の場合は部門情報から読み込む
						.KARI_HJO = rowData("C82_KARI_HJO")
					End If

					'借方部門
					If CType(rowData("C82_KARI_BMN_FL"), Integer) = 1 Then
						'事前設定情報「借方部門」が手入力の場合は部門コードを読み込む
						.KARI_BMN = GrpKey.BUKA_BUGYO_BMN.Trim().PadLeft(4)
					Else
						'事前設定情報「借方部門」は手入力以外の場合は部門情報から読み込む
						.KARI_BMN = rowData("C82_KARI_BMN")
					End If

					'借方金額
					.KARI_GAK = CType(rowData("KARI_GAK"), Decimal)

					'借方消費税額
					.KARI_ZEI = CType(rowData("KARI_ZEI"), Decimal)

					'課税区分(借)
					.KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, GrpKey.TAX_PROC_FL, CType(rowData("ZEIDEN_FL"), genmZeidenFl), IsReverseSiwake)

					'事業区分(借)
					.KARI_ZEIKBN = Space(2)

					'事業部コード（借方）
					.KARI_JIGYO = Space(1)

					'貸方科目
					.KASI_KMK = rowData("KASI_KMK")

					'貸方補助
					If CType(rowData("C82_KASI_HJO_FL"), Integer) = 1 Then
						'事前設定情報「貸方補助」が手入力の場合は補助コードを読み込む
						.KASI_HJO = GrpKey.TORISK_BUGYO_HJO.Trim().PadLeft(4)
					Else
						'事前設定情報「貸方補助」は手入力以外の場合は部門情報から読み込む
						.KASI_HJO = rowData("C82_KASI_HJO")
					End If

					'貸方部門
					If CType(rowData("C82_KASI_BMN_FL"), Integer) = 1 Then
						'事前設定情報「貸方部門」が手入力の場合は部門コードを読み込む
						.KASI_BMN = GrpKey.BUKA_BUGYO_BMN.Trim().PadLeft(4)
					Else
						'事前設定情報「貸方部門」は手入力以外の場合は部門情報から読み込む
						.KASI_BMN = rowData("C82_KASI_BMN")
					End If

					'貸方金額
					.KASI_GAK = CType(rowData("KASI_GAK"), Decimal)

					'貸方消費税額
					.KASI_ZEI = CType(rowData("KASI_ZEI"), Decimal)

					'課税区分(貸)
					.KASI_ZEIKEISAN = " "

					'事業区分(貸)
					.KASI_ZEIKBN = Space(2)

					'事業部コード（貸方)
					.KASI_JIGYO = Space(1)

					'摘要
					.TEKIYOU = CType(rowData("C82_TEKIYOU"), String).Trim()
					' A settings TEKIYOU that is blank after trimming falls back to the
					' description style chosen in g_nSirTekiyou.
					If .TEKIYOU = "" Then
						'事前設定で摘要の設定が行われていない場合は
						'COM09の摘要設定にしたがって摘要を設定する
						Select Case g_nSirTekiyou
							Case genmTekiyou.DataNo
								' Example: TORISK_CD "A01", auxiliary "5", DEN_NO "   123" and
								' DATA_NO 7 give "A01 5    123(7)", because DEN_NO keeps its
								' six-character left padding.
								.TEKIYOU = Trim(GrpKey.TORISK_CD) & " " & Trim(GrpKey.TORISK_BUGYO_HJO) & " " & GrpKey.DEN_NO & "(" & CStr(GrpKey.DATA_NO) & ")"
							Case genmTekiyou.TekiNm
								' The two names are joined with no separator between them.
								.TEKIYOU = Trim(GrpKey.TEKI_NM1) & Trim(GrpKey.TEKI_NM2)
							Case Else
								' Any other setting leaves the description empty.
								.TEKIYOU = ""
						End Select
					End If

					'逆転仕訳フラグ
					.GyakuSiwakeFlg = IsReverseSiwake

				End With

				'逆転仕訳なら貸借反転する
				If g_SirSiwake(startCnt).GyakuSiwakeFlg Then
					' IsReverseSiwake is true when SUR_FUGO and TANKA_FUGO have opposite signs (1
					' × -1 = -1), or when both are 0 and KNG_FUGO is -1; the same flag already
					' went into GetKariZeiKeisan, so it is computed before the record is filled.
					GyakuSiwake(g_SirSiwake(startCnt))
				End If

				' Cleared so that later rows of the same group get " ".
				IsDenpyoFirst = False

				'プログレスバーの値を増やす
				PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / rs.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
				' Progress is the step base plus the share of rows done: with a base of 200 and 3
				' rows, the first row shows 200 + CInt(33.33) = 233 and the last shows 300.
				' DoEvents lets the form repaint and register a cancel click before CancelClicked
				' is read.
				Application.DoEvents()

				If PI_frmSyori.CancelClicked Then
					' Cancelling returns before the trailing DENPYO_FL fix-up; elements already
					' written stay in g_SirSiwake and unwritten slots keep their default values.
					ReadWkData_Sir_1_Denpyo = -100

					PO_ErrMsg = "処理を中止しました。"
					Exit Function
				End If
			Next

			'一伝票内での伝票数が1より大きい場合→伝票の切れ目情報を修正する
			If DenCnt > 0 Then
				' Same fix-up for the final group, which no later break reaches.
				If DenCnt = 1 Then
					'一行しか出力されていない場合、伝票の切れ目="*"
					g_SirSiwake(startCnt).DENPYO_FL = "*"
				Else
					'複数行であればすべて" "
					g_SirSiwake(startCnt).DENPYO_FL = " "
				End If
			End If

			ReadWkData_Sir_1_Denpyo = 0

		Catch ex As Exception
			' Frame 0 of a new StackTrace is this method, so the message names its type and
			' method, and the result stays -255.
			Dim trace As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & trace.GetMethod.ReflectedType.ToString & vbCrLf & trace.GetMethod.Name
		Finally
			Try
				' rs is Nothing only if the failure came before the DataSet was created; disposal
				' errors are swallowed so the progress update below still runs.
				If Not rs Is Nothing Then
					rs.Dispose()
					rs = Nothing
				End If
			Catch ex1 As Exception

			End Try

			' PbrVal advances by 100 on success, error or cancel alike, so the next progress
			' values start past this step's range.
			m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
			PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
		End Try
	End Function

#End Region

End Module
