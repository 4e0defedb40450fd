' Fills Ctl_GcColorCombo controls with code/name pairs read from master tables, finds the index of
' a given value in such a combo, and lists installed printers. Each fill function follows the same
' path: it clears every combo passed in, optionally adds a blank entry, builds one SELECT, runs it
' through gcnnMain.ExecuteAdapter into a DataSet, adds each row to every combo and selects index
' 0. Most of these queries are limited to the company held in gstrKaiCd. The fill functions share
' one return scheme: -255 on a read failure or exception, 15 when the query reports no rows, and 0
' on success, with the reason put in PO_ErrMsg. The index lookup and the printer list report
' problems through a message box instead.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


Public Module FK04
	''' <summary>
	''' Caption for the message boxes shown by FK04_GetComboSelectIndex and FK04_GetPrinter; the
	''' fill functions pass their messages back in PO_ErrMsg and never show them.
	''' </summary>
	Const C_MODULE_NAME As String = "MDL_FK04"

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(単位)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_Tani(ByVal PI_FirstBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer

		' Loads unit master rows into every combo passed in and returns 0, 15 or -255. The combos
		' are cleared before the query runs, so after any failure they hold at most the blank
		' entry.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		' Pessimistic default: any exit before the final assignment returns -255, including the
		' read-error branch and the Catch.
		FK04_SetCombo_Tani = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			' The upper bound of the ParamArray drives both loops. When no combos are passed it is
			' -1, so neither loop runs, but the query still executes.
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				' An argument that is not a Ctl_GcColorCombo makes CType throw; the Catch turns
				' this into -255 and puts the exception text in PO_ErrMsg.
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					' The blank entry is added before any data rows, so it sits at index 0 and the
					' later SelectedIndex = 0 selects it.
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.TANI_CD, A.TANI_NM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M21_TANI AS A "
			strSQL = strSQL & "WHERE"
			' Single quotes in the company code are doubled, so the value stays inside its SQL
			' string literal.
			strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.TANI_CD"

			rsMain_ds = New DataSet
			' ExecuteAdapter fills rsMain_ds, and its return value is tested next: a negative
			' value is handled as a read error, and Com01Err.Inv is handled as no matching rows.
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
				' The read failure keeps the -255 default and exits; Finally still disposes
				' rsMain_ds on this path.
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				' 15 lets callers tell an empty master apart from a real failure.
				FK04_SetCombo_Tani = 15
				PO_ErrMsg = "単位マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					' Rows are taken from the first table in the DataSet, in ORDER BY order. Each
					' item gets the trimmed name column and then the trimmed code column, so
					' padded values compare cleanly when they are looked up later.
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("TANI_NM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("TANI_CD").ToString().Trim())
					Next
					' Index 0 is the blank entry when PI_FirstBlank is True; otherwise it is the
					' row with the lowest code.
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			' Success is only reached after every combo has been filled and given a selection.
			FK04_SetCombo_Tani = 0
			Exit Function

		Catch ex As Exception
			' A new StackTrace created here has this method at frame 0, so the message names this
			' module type and this function.
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				' Finally runs on every exit, including the early Exit Function branches. An
				' exception from Dispose is swallowed, so it cannot escape from here.
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(伝区)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_Denku(ByVal PI_FirstBlank As Boolean, _
					ByVal PI_SiyoKbnCond As String, _
					ByRef PO_ErrMsg As String, _
					ByVal ParamArray PO_CboBox() As Object) As Integer

		' Same fill flow as the unit version, reading C06_DENKU rows; PI_SiyoKbnCond can narrow
		' the rows by their SIYO_KBN flag.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_Denku = -255
		Dim strSQL As String

		Try

			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.DENKU_CD, A.DENKU_RM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " C06_DENKU AS A "
			strSQL = strSQL & "WHERE"
			' 'ON' adds SIYO_KBN = 1 and 'OFF' adds SIYO_KBN = 0. Any other value, such as an
			' empty string or a lowercase 'on' under the default binary comparison, adds no flag
			' filter. Each added clause ends in AND, so the company condition below completes the
			' WHERE.
			If PI_SiyoKbnCond = "ON" Then
				strSQL = strSQL & " A.SIYO_KBN = 1 AND"
			ElseIf PI_SiyoKbnCond = "OFF" Then
				strSQL = strSQL & " A.SIYO_KBN = 0 AND"
			End If
			strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.DENKU_CD"

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_Denku = 15
				PO_ErrMsg = "伝区マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						' DENKU_RM is the first AddList argument and DENKU_CD the second, the same
						' name-then-code order used by the other fills.
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("DENKU_RM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("DENKU_CD").ToString().Trim())
					Next
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_Denku = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(伝区)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_Denku_2(ByVal PI_FirstBlank As Boolean, _
					ByVal PI_DenBnrCd As String, _
					ByVal PI_SiyoKbnCond As String, _
					ByRef PO_ErrMsg As String, _
					ByVal ParamArray PO_CboBox() As Object) As Integer

		' Extends the C06_DENKU fill with a DEN_BNR_CD filter placed before the SIYO_KBN filter.
		' Both filters are optional, and each is joined with AND ahead of the company condition.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_Denku_2 = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.DENKU_CD, A.DENKU_RM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " C06_DENKU AS A "
			strSQL = strSQL & "WHERE"
			' A blank or whitespace-only PI_DenBnrCd skips this filter and gives the same rows as
			' FK04_SetCombo_Denku. Example: '2' with 'ON' produces WHERE A.DEN_BNR_CD = '2' AND
			' A.SIYO_KBN = 1 AND A.KAISYA_CD = '...'.
			If Trim(PI_DenBnrCd) <> "" Then
				strSQL = strSQL & " A.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
			End If
			If PI_SiyoKbnCond = "ON" Then
				strSQL = strSQL & " A.SIYO_KBN = 1 AND"
			ElseIf PI_SiyoKbnCond = "OFF" Then
				strSQL = strSQL & " A.SIYO_KBN = 0 AND"
			End If
			strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.DENKU_CD"

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_Denku_2 = 15
				PO_ErrMsg = "伝区マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("DENKU_RM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("DENKU_CD").ToString().Trim())
					Next
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_Denku_2 = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(事業所)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_Jigyou(ByVal PI_FirstBlank As Boolean, _
										 ByRef PO_ErrMsg As String, _
										 ByVal ParamArray PO_CboBox() As Object) As Integer

		' Fills from M20_JIGYOUSYO, with JIGYOU_RM as the first AddList argument and JIGYOU_CD as
		' the second, limited to the company and ordered by code.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_Jigyou = -255
		Dim strSQL As String
		Dim arySubItem() As SubItem
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.JIGYOU_CD, A.JIGYOU_RM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M20_JIGYOUSYO AS A "
			strSQL = strSQL & "WHERE"
			strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.JIGYOU_CD"

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				' As in the other fills, a 15 result leaves the combos cleared, holding only the
				' optional blank entry.
				FK04_SetCombo_Jigyou = 15
				PO_ErrMsg = "事業所マスタにデータが登録されていません。"
				Exit Function
			End If

			ReDim arySubItem(rsMain_ds.Tables(0).Rows.Count - 1)

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("JIGYOU_RM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("JIGYOU_CD").ToString().Trim())
					Next
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_Jigyou = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(商品種別)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_HinSyu(ByVal PI_FirstBlank As Boolean, _
					ByVal PI_DenBnrCd As String, _
					ByRef PO_ErrMsg As String, _
					ByVal ParamArray PO_CboBox() As Object) As Integer

		' Product-type fill whose row filter and sort order both depend on PI_DenBnrCd. The code
		' is validated before any combo is touched.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_HinSyu = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			' Only 0, 1, 4, 5, 7 and A are accepted, after trimming; Trim turns Nothing into an
			' empty string, which is rejected too. A rejected code leaves the combos unchanged and
			' returns -255 with a message, so the two Select Case blocks below always find a
			' matching branch.
			If Trim(PI_DenBnrCd) <> "0" And Trim(PI_DenBnrCd) <> "1" And Trim(PI_DenBnrCd) <> "4" And Trim(PI_DenBnrCd) <> "5" And Trim(PI_DenBnrCd) <> "7" And Trim(PI_DenBnrCd) <> "A" Then
				PO_ErrMsg = "伝票分類の指定が間違っています"
				Exit Function
			End If
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.HIN_SYU_CD, A.HIN_SYU_RM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M62_HIN_SYU AS A "
			strSQL = strSQL & "WHERE"
			' Each accepted code maps to its own SIYO_ column, which must be 1 for a row to be
			' listed. For example, '5' adds A.SIYO_URI = 1 AND.
			Select Case Trim(PI_DenBnrCd)
				Case "0"
					strSQL = strSQL & " A.SIYO_HTU = 1 AND "
				Case "1"
					strSQL = strSQL & " A.SIYO_SIR = 1 AND "
				Case "4"
					strSQL = strSQL & " A.SIYO_JYU = 1 AND "
				Case "5"
					strSQL = strSQL & " A.SIYO_URI = 1 AND "
				Case "7"
					strSQL = strSQL & " A.SIYO_NSK = 1 AND "
				Case "A"
					strSQL = strSQL & " A.SIYO_PRD = 1 AND "
			End Select
			strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			' The same code picks the matching JUNJO_ column as the main sort key, with HIN_SYU_CD
			' breaking ties. For example, '5' sorts by JUNJO_URI and then HIN_SYU_CD.
			Select Case Trim(PI_DenBnrCd)
				Case "0"
					strSQL = strSQL & " A.JUNJO_HTU, A.HIN_SYU_CD"
				Case "1"
					strSQL = strSQL & " A.JUNJO_SIR, A.HIN_SYU_CD"
				Case "4"
					strSQL = strSQL & " A.JUNJO_JYU, A.HIN_SYU_CD"
				Case "5"
					strSQL = strSQL & " A.JUNJO_URI, A.HIN_SYU_CD"
				Case "7"
					strSQL = strSQL & " A.JUNJO_NSK, A.HIN_SYU_CD"
				Case "A"
					strSQL = strSQL & " A.JUNJO_PRD, A.HIN_SYU_CD"
			End Select

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_HinSyu = 15
				PO_ErrMsg = "商品種別マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("HIN_SYU_RM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("HIN_SYU_CD").ToString().Trim())
					Next
					' Items keep the JUNJO_ order from the query, so index 0 is either the blank
					' entry or the lowest-ordered type.
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_HinSyu = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(課税区分)売上
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_KazeiUri(ByVal PI_FirstBlank As Boolean, _
					ByRef PO_ErrMsg As String, _
					ByVal ParamArray PO_CboBox() As Object) As Integer

		' Fills from M01_KAZEI_HD rows that have ZEIBUN = 1, with KAZEI_RM first and KAZEI second.
		' Unlike the other master fills, this query has no KAISYA_CD condition.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_KazeiUri = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.KAZEI, A.KAZEI_RM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M01_KAZEI_HD AS A "
			strSQL = strSQL & "WHERE"
			' ZEIBUN = 1 is the only difference from FK04_SetCombo_KazeiSir, which selects ZEIBUN
			' = 2.
			strSQL = strSQL & " A.ZEIBUN = 1 "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.KAZEI "

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_KazeiUri = 15
				PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("KAZEI_RM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("KAZEI").ToString().Trim())
					Next
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_KazeiUri = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(課税区分)仕入
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_KazeiSir(ByVal PI_FirstBlank As Boolean, _
					ByRef PO_ErrMsg As String, _
					ByVal ParamArray PO_CboBox() As Object) As Integer

		' Same as FK04_SetCombo_KazeiUri except that it selects ZEIBUN = 2 rows; both functions
		' report failures with the same messages.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_KazeiSir = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.KAZEI, A.KAZEI_RM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M01_KAZEI_HD AS A "
			strSQL = strSQL & "WHERE"
			strSQL = strSQL & " A.ZEIBUN = 2 "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.KAZEI "

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_KazeiSir = 15
				PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("KAZEI_RM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("KAZEI").ToString().Trim())
					Next
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_KazeiSir = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : コンボボックスの指定の値が格納されているインデックスを取得する
	'
	' 返り値    : 指定された項目の位置（インデックス）
	'-------------------------------------------------------------------------------
	Public Function FK04_GetComboSelectIndex(ByRef PO_CboBox As Object, _
						ByVal PI_Value As String, _
						ByVal PI_SelectOn As Boolean, _
						Optional ByVal PI_DefaultIndex As Integer = -1, _
						Optional ByVal PI_TagOrText As Integer = 0) As Integer
		' Searches the combo's items for PI_Value, by Tag when PI_TagOrText is 0 and by Text for
		' any other value, comparing trimmed strings. It returns the first matching index or
		' PI_DefaultIndex, and when PI_SelectOn is True it also sets SelectedIndex.
		Dim iRet As Integer
		Dim Item_Myform As Ctl_GcColorCombo
		Dim wstrMsg As String = ""

		' This default is returned when no item matches or when an error occurs.
		FK04_GetComboSelectIndex = PI_DefaultIndex

		Try
			If PO_CboBox Is Nothing Then
				wstrMsg = "対象のコンボボックスがNothingです"
				' Exit Try jumps to Finally, which shows the message, and the default index is
				' returned.
				Exit Try
			End If

			Item_Myform = CType(PO_CboBox, Ctl_GcColorCombo)

			For iRet = 0 To Item_Myform.Items.Count - 1
				If PI_TagOrText = 0 Then
					' Items without a Tag are skipped rather than compared, so a Nothing tag never
					' matches.
					If Item_Myform.Items(iRet).Tag Is Nothing Then Continue For
					' Calling Trim on a PI_Value of Nothing throws here; the Catch shows the
					' exception text and the default index is returned.
					If Item_Myform.Items(iRet).Tag.ToString.Trim = PI_Value.Trim Then
						FK04_GetComboSelectIndex = iRet
						Exit For
					End If
				Else
					If Item_Myform.Items(iRet).Text Is Nothing Then Continue For
					If Item_Myform.Items(iRet).Text.Trim = PI_Value.Trim Then
						FK04_GetComboSelectIndex = iRet
						Exit For
					End If
				End If
			Next iRet

			'先頭を選択
			If PI_SelectOn = True Then
				' Cases with three items: a match at 1 selects index 1 and returns 1. No match
				' with default -1 passes the Count > -1 test, so SelectedIndex becomes -1 (no
				' selection). No match with default 5 fails the test, so the code falls back to
				' index 0 and returns 0.
				If Item_Myform.Items.Count > 0 Then
					If Item_Myform.Items.Count > FK04_GetComboSelectIndex Then
						Item_Myform.SelectedIndex = FK04_GetComboSelectIndex
					Else
						Item_Myform.SelectedIndex = 0
						FK04_GetComboSelectIndex = 0
					End If
				Else
					' An empty combo always ends with no selection and a return of -1, whatever
					' the default was.
					Item_Myform.SelectedIndex = -1
					FK04_GetComboSelectIndex = -1
				End If
			End If
		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			wstrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			' Errors reach the user only through this message box; the caller receives an index
			' and no error code.
			If wstrMsg <> "" Then
				MessageBox.Show(wstrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(口座)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_Koza(ByVal PI_FirstBlank As Boolean, _
									   ByRef PO_ErrMsg As String, _
									   ByVal ParamArray PO_CboBox() As Object) As Integer

		' Fills from M24_KOZA, with KOZA_NM first and KOZA_CD second, limited to the company and
		' ordered by code.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_Koza = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.KOZA_CD, A.KOZA_NM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M24_KOZA AS A "
			strSQL = strSQL & "WHERE"
			strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.KOZA_CD"

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_Koza = 15
				PO_ErrMsg = "口座マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("KOZA_NM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("KOZA_CD").ToString().Trim())
					Next
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_Koza = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(敬称)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_Keisyo(ByVal PI_FirstBlank As Boolean, _
										 ByRef PO_ErrMsg As String, _
										 ByVal ParamArray PO_CboBox() As Object) As Integer

		' Fills from M22_KEISYO, with KEISYO_NM first and KEISYO_CD second, limited to the company
		' and ordered by code.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_Keisyo = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			strSQL = strSQL & " A.KEISYO_CD, A.KEISYO_NM "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M22_KEISYO AS A "
			strSQL = strSQL & "WHERE"
			strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " A.KEISYO_CD"

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "敬称マスタの読み込みに失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_Keisyo = 15
				PO_ErrMsg = "敬称マスタにデータが登録されていません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						.AddList(rsMain_ds.Tables(0).Rows(i).Item("KEISYO_NM").ToString().Trim(), rsMain_ds.Tables(0).Rows(i).Item("KEISYO_CD").ToString().Trim())
					Next
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox

			FK04_SetCombo_Keisyo = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : GcColorComboへのリストデータセット(入金グループ)
	'
	' 返り値    : < 0 ：エラー
	'-------------------------------------------------------------------------------
	Public Function FK04_SetCombo_NyukinGrp(ByVal PI_FirstBlank As Boolean, _
			   ByRef PO_ErrMsg As String, _
			   ByVal ParamArray PO_CboBox() As Object) As Integer

		' Builds the list from the distinct NYUKIN_GRP_KBN values found in the company's M32_TOKSK
		' rows, not from a separate master table. Each value is used as both AddList arguments.
		Dim wkComboBox As Ctl_GcColorCombo
		Dim i_ComboBox As Integer
		Dim largeUBound As Integer
		Dim result As Com01Def.Com01Err
		Dim rsMain_ds As DataSet = Nothing
		Dim i As Integer

		FK04_SetCombo_NyukinGrp = -255
		Dim strSQL As String
		Try
			PO_ErrMsg = ""
			largeUBound = UBound(PO_CboBox)
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				wkComboBox.Items.Clear()
				If PI_FirstBlank Then
					wkComboBox.AddList("", "")
				End If
			Next i_ComboBox

			strSQL = ""
			strSQL = strSQL & "SELECT"
			' DISTINCT collapses repeated values, so each group value is listed once however many
			' rows share it.
			strSQL = strSQL & " DISTINCT NYUKIN_GRP_KBN "
			strSQL = strSQL & "FROM"
			strSQL = strSQL & " M32_TOKSK "
			strSQL = strSQL & "WHERE"
			strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
			strSQL = strSQL & "ORDER BY"
			strSQL = strSQL & " NYUKIN_GRP_KBN"

			rsMain_ds = New DataSet
			result = gcnnMain.ExecuteAdapter(strSQL, rsMain_ds, "")
			'エラー発生時
			If result < 0 Then
				PO_ErrMsg = "入金ｸﾞﾙｰﾌﾟの取得に失敗しました。"
				Exit Function
				'対象データなし
			ElseIf result = Com01Def.Com01Err.Inv Then
				FK04_SetCombo_NyukinGrp = 15
				PO_ErrMsg = "登録されている入金ｸﾞﾙｰﾌﾟはありません。"
				Exit Function
			End If

			'リストデータセット
			For i_ComboBox = 0 To largeUBound
				wkComboBox = CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo)
				With wkComboBox
					For i = 0 To rsMain_ds.Tables(0).Rows.Count - 1
						' Blank and whitespace-only group values are not added as items.
						If rsMain_ds.Tables(0).Rows(i).Item("NYUKIN_GRP_KBN").ToString().Trim() <> "" Then
							.AddList(rsMain_ds.Tables(0).Rows(i).Item("NYUKIN_GRP_KBN").ToString().Trim(), _
									 rsMain_ds.Tables(0).Rows(i).Item("NYUKIN_GRP_KBN").ToString().Trim())
						End If
					Next
					' When PI_FirstBlank is True, the leading blank entry is already counted, so
					' this only returns 15 for combos filled without it and in which every
					' distinct value was blank. The exit happens inside the loop, so combos later
					' in the argument list keep only what the first loop put in them.
					If .Items.Count = 0 Then
						FK04_SetCombo_NyukinGrp = 15
						PO_ErrMsg = "登録されている入金ｸﾞﾙｰﾌﾟはありません。"
						Exit Function
					End If
					CType(PO_CboBox(i_ComboBox), Ctl_GcColorCombo).SelectedIndex = 0
				End With
			Next i_ComboBox
			FK04_SetCombo_NyukinGrp = 0
			Exit Function

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			Try
				If rsMain_ds IsNot Nothing Then
					rsMain_ds.Dispose()
				End If
			Catch ex As Exception

			End Try
		End Try

	End Function

	'-------------------------------------------------------------------------------
	' 機能      : システムに登録されているプリンタドライバの情報を取得
	'
	' 返り値    : プリンタドライバ情報
	'-------------------------------------------------------------------------------
	Public Function FK04_GetPrinter(Optional ByRef PO_DefaultPrinter As String = Nothing) As String()
		' Returns the names of all installed printers in enumeration order, and never Nothing: the
		' array is empty when there are no printers or when enumeration throws. The default
		' printer name is written back only when the caller passes a non-Nothing
		' PO_DefaultPrinter, such as an empty string; omitting the argument skips that lookup.
		Dim wmsg As String = ""
		Dim sArray() As String = New String() {}

		Try
			Dim s As String
			For Each s In System.Drawing.Printing.PrinterSettings.InstalledPrinters
				'プリンタ名を配列に格納
				ReDim Preserve sArray(sArray.Length)
				sArray(sArray.Length - 1) = s
			Next

			If PO_DefaultPrinter IsNot Nothing Then
				' A new PrintDocument starts with the system default printer in its
				' PrinterSettings, so its PrinterName is the default printer's name.
				Dim pd As New PrintDocument
				' If reading the name throws, PO_DefaultPrinter keeps the value the caller passed
				' in, and the PrintDocument is still disposed.
				Try
					PO_DefaultPrinter = pd.PrinterSettings.PrinterName
				Catch oExcept As Exception
					'プリンターがない場合の実行時エラー回避
				Finally
					pd.Dispose()
				End Try
			End If

			' An empty list is reported through the message box but is still returned as a
			' zero-length array.
			If sArray.Length = 0 Then wmsg = "プリンタードライバがインストールされていません"
			Exit Try

		Catch ex As Exception
			Dim st As StackFrame = New StackTrace().GetFrame(0)
			wmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

		Finally
			If wmsg <> "" Then
				MessageBox.Show(wmsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
		' The return happens after Finally, so any message box has already been closed by the time
		' the caller receives the array.
		Return sArray
	End Function

End Module
