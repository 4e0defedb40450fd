''' <summary>
''' Builds the regular sales schedule query from the shared filter m_Joken and loads it into a
''' DataSet with a grand-total row appended. Callers fill m_Joken, usually starting from
''' Joken.Initialize, before calling GetData. GetData calls SubMakeSql, runs the SQL through
''' gcnnMain, then sums the quantity, amount and cost columns over all fetched rows. The Tyohyo
''' value of m_Joken selects the ORDER BY.
''' </summary>
Module SalesPlanData

	Public m_JokenSql As New System.Text.StringBuilder

	''' <summary>
	''' Blank string fields add no WHERE condition in SubMakeSql. The two Boolean type flags
	''' together decide the KYK_URI_TYPE_FL filter.
	''' </summary>
	Public Structure Joken
		Dim Tyohyo As PrintTarget
		Dim UriYmFr As String					   '売上年月自
		Dim UriYmTo As String					   '売上年月至
		Dim TokskCd As String					   '得意先コード
		Dim HinCd As String						   '商品コード
		Dim KykNoFr As String					   '契約№自
		Dim KykNoTo As String					   '契約№至
		Dim DenJigyouCd As String				   '伝票事業所コード
		Dim DenTanCd As String					   '伝票担当者コード
		Dim SoukoCd As String					   '倉庫コード
		Dim IncludeStop As Boolean                 '中止も表示する
		Dim KYK_URI_TYPE_teikiUri As Boolean       '定期売上の契約
		Dim KYK_URI_TYPE_maeSeiq As Boolean        '前請け約定の契約

		Public Sub Initialize()

			Tyohyo = PrintTarget.UriYmd
			UriYmFr = ""
			UriYmTo = ""
			TokskCd = ""
			HinCd = ""
			KykNoFr = ""
			KykNoTo = ""
			' The office filter defaults to the login office only when the system setting asks for
			' it; otherwise it starts blank, which means all offices.
			If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
				DenJigyouCd = gstrInpJigyou
			Else
				DenJigyouCd = ""
			End If
			DenTanCd = ""
			SoukoCd = ""
			IncludeStop = False
			' Both contract types start selected, which adds no contract-type condition.
			KYK_URI_TYPE_teikiUri = True
			KYK_URI_TYPE_maeSeiq = True
		End Sub
	End Structure

	''' <summary>
	''' Each value picks a leading sort key in SubMakeSql; every order ends with DATA_NO and
	''' LINE_NO.
	''' </summary>
	Public Enum PrintTarget
		UriYmd = 0
		KykNoUriYmd = 1
		TokskUriYmd = 2
		HinUriYmd = 3
	End Enum

	''' <summary>
	''' データの読み込み
	''' </summary>
	''' <param name="PO_ds">データセット</param>
	''' <param name="PO_ErrMsg">エラーメッセージ</param>
	''' <returns>0以上:成功,0:データなし,0以下:失敗</returns>
	Public Function GetData(ByRef PO_ds As DataSet, _
							ByRef PO_ErrMsg As String _
							) As Integer

		Dim L_SbSql As New System.Text.StringBuilder
		Dim L_Ret As Integer = -255
		Dim L_Row As DataRow
		Dim L_Ytei_Sur As Decimal = 0
		Dim L_Ytei_Kin As Decimal = 0
		Dim L_Ytei_Gen_ZeiOff As Decimal = 0

		Try
			''エラーメッセージの初期化
			PO_ErrMsg = ""

			''SQL生成
			L_SbSql.Append(SubMakeSql(PO_ErrMsg))
			' A non-empty message from SQL generation stops the method before the query runs,
			' leaving the result at -255.
			If Not PO_ErrMsg = "" Then
				''SQL生成失敗
				Exit Try
			End If

			''SQL実行
			If gcnnMain.ExecuteAdapter(L_SbSql.ToString, PO_ds, _
									   "定期売上予定表") < 0 Then
				PO_ErrMsg = "定期売上予定表データの読み込みに失敗しました"
				Exit Try
			End If
			' An empty result returns 0 without a total row, so callers can tell "no data" from a
			' single real row.
			If PO_ds.Tables(0).Rows.Count = 0 Then
				''0件処理
				L_Ret = 0
				Exit Try
			End If
			''計の追加
			For L_Lngi As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1
				L_Row = PO_ds.Tables(0).Rows(L_Lngi)
				''小計
				L_Ytei_Sur += CDec(L_Row("YOTEI_SUR"))
				' CDec on a DBNull value throws, which the Catch turns into an error message with
				' a -255 result.
				L_Ytei_Kin += CDec(L_Row("YOTEI_KIN"))
				L_Ytei_Gen_ZeiOff += CDec(L_Row("YOTEI_GEN_ZEIOFF"))
			Next
			''計の追加
			L_Row = PO_ds.Tables(0).NewRow
			''フィールドを0でクリア
			For CNT As Integer = 0 To PO_ds.Tables(0).Columns.Count - 1
				Dim L_ColType As String = PO_ds.Tables(0).Columns(CNT).GetType.ToString
				If L_ColType = "" Then
					L_Row(CNT) = 0
				End If
			Next
			''ヘッダー
			L_Row("GOKEI_ROW") = 1
			L_Row("HIN_NM1") = "＊ " & gstrKaiRyk & " 計 ＊"
			''金額
			L_Row("YOTEI_SUR") = L_Ytei_Sur
			L_Row("YOTEI_KIN") = L_Ytei_Kin
			L_Row("YOTEI_GEN_ZEIOFF") = L_Ytei_Gen_ZeiOff
			''レコードの追加
			PO_ds.Tables(0).Rows.Add(L_Row)

			L_Ret = 0

		Catch ex As Exception

			Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			' The message names the declaring type and method. L_Ret keeps its initial -255.
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name

		End Try
		Return L_Ret
	End Function

	''' <summary>
	''' SQL文の生成
	''' </summary>
	''' <param name="PO_ErrMsg">エラーメッセージ</param>
	''' <returns>SQL文字列</returns>
	Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String

		Dim L_SbSql As New System.Text.StringBuilder
		L_SbSql.Length = 0
		' Shown as the first column of each row, GOKEI_ROW is the marker GetData uses to tell data
		' rows from its total row.
		L_SbSql.AppendLine("SELECT ")
		L_SbSql.AppendLine(" 0 AS GOKEI_ROW, ")
		L_SbSql.AppendLine(" B.DATA_NO, ")					 '契約データ番号
		L_SbSql.AppendLine(" B.KYK_NO, ")
		L_SbSql.AppendLine(" B.URI_YMD, ")
		L_SbSql.AppendLine(" B.YOTEI_SUR, ")
		L_SbSql.AppendLine(" B.YOTEI_TANKA, ")
		L_SbSql.AppendLine(" B.YOTEI_KIN, ")
		L_SbSql.AppendLine(" B.YOTEI_GENTANKA, ")
		L_SbSql.AppendLine(" B.YOTEI_GEN_ZEIOFF, ")
		L_SbSql.AppendLine(" B.BIKOU, ")
		L_SbSql.AppendLine(" B.STOP_FL, ")
		L_SbSql.AppendLine(" H.TOKSK_CD, ")
		L_SbSql.AppendLine(" H.HIN_CD, ")
		L_SbSql.AppendLine(" H.HIN_NM1, ")
		L_SbSql.AppendLine(" H.KIKAKU, ")
		' The sales slip number is empty when no sales header references this contract line.
		L_SbSql.AppendLine(" IsNull(CONVERT(varchar,UH.DEN_NO),'')AS URI_DEN_NO, ")
		L_SbSql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
		L_SbSql.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM ")
		L_SbSql.AppendLine("FROM ")
		L_SbSql.AppendLine(" D46_KYK_BD AS B ")
		L_SbSql.AppendLine(" LEFT JOIN D45_KYK_HD AS H ON ")
		L_SbSql.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
		' Matching the customer against H.TOKSK_CD with an inner join drops body rows that have no
		' header or whose customer has no master row.
		L_SbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
		L_SbSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
		L_SbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
		L_SbSql.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
		L_SbSql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
		L_SbSql.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
		L_SbSql.AppendLine(" LEFT JOIN D11_URI_HD AS UH ON ")
		L_SbSql.AppendLine(" UH.KYK_MEI_SEQ = B.MEI_SEQ AND ")
		L_SbSql.AppendLine(" UH.KYK_DATA_NO = B.DATA_NO AND ")
		L_SbSql.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
		L_SbSql.AppendLine("WHERE ")
		' Opening with a fixed condition lets every optional filter end in AND. The company
		' condition then closes the chain.
		L_SbSql.AppendLine(" H.KYK_YMD <> '' AND ")
		If m_Joken.UriYmFr.Trim <> "" Then
			' Month bounds get day suffixes: "01" for the start, and "99" for the end so that
			' every day of the final month compares below it. Single quotes are doubled.
			L_SbSql.AppendLine(" B.URI_YMD >= '" & m_Joken.UriYmFr.Trim.Replace("'", "''") & "01' AND ")
		End If
		If m_Joken.UriYmTo.Trim <> "" Then
			L_SbSql.AppendLine(" B.URI_YMD <= '" & m_Joken.UriYmTo.Trim.Replace("'", "''") & "99' AND ")
		End If
		If m_Joken.TokskCd.Trim <> "" Then
			L_SbSql.AppendLine(" H.TOKSK_CD = '" & m_Joken.TokskCd.Trim.Replace("'", "''") & "' AND ")
		End If
		If m_Joken.HinCd.Trim <> "" Then
			L_SbSql.AppendLine(" H.HIN_CD = '" & m_Joken.HinCd.Trim.Replace("'", "''") & "' AND ")
		End If
		If m_Joken.KykNoFr.Trim <> "" Then
			L_SbSql.AppendLine(" H.KYK_NO >= '" & Com06.Com06_ForSql(m_Joken.KykNoFr, False) & "' AND ")
		End If
		If m_Joken.KykNoTo.Trim <> "" Then
			L_SbSql.AppendLine(" H.KYK_NO <= '" & Com06.Com06_ForSql(m_Joken.KykNoTo, False) & "' AND ")
		End If
		If m_Joken.DenJigyouCd.Trim <> "" Then
			L_SbSql.AppendLine(" H.JIGYOU_CD = '" & m_Joken.DenJigyouCd.Trim.Replace("'", "''") & "' AND ")
		End If
		If m_Joken.DenTanCd.Trim <> "" Then
			L_SbSql.AppendLine(" H.TAN_CD = '" & m_Joken.DenTanCd.Trim.Replace("'", "''") & "' AND ")
		End If
		If m_Joken.SoukoCd.Trim <> "" Then
			L_SbSql.AppendLine(" B.SOUKO_CD = '" & m_Joken.SoukoCd.Trim.Replace("'", "''") & "' AND ")
		End If
		' Stopped lines are excluded unless IncludeStop is set.
		If m_Joken.IncludeStop = False Then
			L_SbSql.AppendLine(" B.STOP_FL = 0 AND ")
		End If

		' Trace: only teikiUri set gives FL = 0; only maeSeiq set gives FL = 1. Both set skips
		' this block, and both cleared matches no Case, so neither adds a filter.
		If (m_Joken.KYK_URI_TYPE_teikiUri = False OrElse m_Joken.KYK_URI_TYPE_maeSeiq = False) Then
			Select Case True
				Case m_Joken.KYK_URI_TYPE_teikiUri
					L_SbSql.AppendLine(" H.KYK_URI_TYPE_FL = " & CStr(0) & " AND ")
				Case m_Joken.KYK_URI_TYPE_maeSeiq
					L_SbSql.AppendLine(" H.KYK_URI_TYPE_FL = " & CStr(1) & " AND ")
			End Select
		End If
		L_SbSql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")

		L_SbSql.AppendLine("ORDER BY ")
		' Each branch ends with a comma because DATA_NO and LINE_NO follow as the final
		' tie-breakers. Case Else also covers UriYmd.
		Select Case m_Joken.Tyohyo
			Case PrintTarget.KykNoUriYmd
				L_SbSql.AppendLine(" H.KYK_NO, B.URI_YMD, ")
			Case PrintTarget.TokskUriYmd
				L_SbSql.AppendLine(" H.TOKSK_CD, B.URI_YMD, H.KYK_NO, ")
			Case PrintTarget.HinUriYmd
				L_SbSql.AppendLine(" H.HIN_CD, B.URI_YMD, H.KYK_NO, ")
			Case Else   '日付順
				L_SbSql.AppendLine(" B.URI_YMD, H.KYK_NO, ")
		End Select
		L_SbSql.AppendLine(" H.DATA_NO, B.LINE_NO ")

		Return L_SbSql.ToString

	End Function
End Module
