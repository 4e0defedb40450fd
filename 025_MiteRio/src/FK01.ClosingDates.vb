' Date and permission helpers for the FK01 module. One function loads the program master table
' into the module's shared m_dtC12 for lookup by PG_ID. A set of functions each tests one bit of a
' permission value. The rest derive settlement, processing and closing dates. Dates pass between
' functions as eight-character yyyyMMdd strings and are compared as strings, so string order
' matches date order only while they keep that fixed width. FK01_CalcMonSimYmd builds on
' FK01_CalcKessanYmd, which reads settlement periods through FK01_GetHanbInfoAll, and
' FK01_CalcSimeYmd uses the private weekday-gap table at the end.
Option Strict On
Option Explicit On

Partial Public Module FK01

#Region "定数"
    '↓↓2014/08/25 ADD BEGIN
    '↑↑2014/08/25 ADD END
#End Region

#Region "入出力項目テーブル用定数(C09_IOPARAM)"

    '03/03/17 add
    '03/03/17 add end
#End Region


    '***************************************************************************
    '*                              モジュール内関数
    '***************************************************************************


    '***************************************************************************
    '関数名: FK01_GetC12ProgramTable
    '機能  : C12_PROGRAMの「m_dtC12」テーブルへのロード
    'return: 0:正常終了 -1:エラー -255:その他のエラー
    '備考  : 
    '***************************************************************************
    Public Function FK01_GetC12ProgramTable(ByRef PO_ErrMsg As String) As Integer
        Dim ds As DataSet = Nothing
        Dim inRtn As Integer = -255
        Dim strSQL As String
        Dim err As Com01Def.Com01Err

        Try
            ' The message is cleared first so callers can treat return 0 with a blank message as
            ' success; inRtn stays -255 until the table is in place.
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " PG_ID, "
            strSQL = strSQL & " PG_NM, "
            strSQL = strSQL & " BUNRUI_NO, "
            strSQL = strSQL & " HYOJI_ITI, "
            strSQL = strSQL & " PG_TYPE, "
            strSQL = strSQL & " KINOU_MAX, "
            strSQL = strSQL & " SIYO_KBN "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " C12_PROGRAM "

            ''WHERE区
            strSQL = strSQL & "WHERE"
            ' Rows are limited to the current company in gstrKaiCd; Replace doubles any single
            ' quote so the value stays inside the SQL literal.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ''DataSet準備
            ds = New DataSet

            ''SQL投入
            err = gcnnMain.ExecuteAdapter(strSQL, ds, "")

            ' Both Ok and Inv count as a usable result; any other status sets the message and
            ' returns -255.
            If err <> Com01Def.Com01Err.Ok And err <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました。"
                Return inRtn
            Else
                ' Table 0 of the adapter result becomes the module's shared m_dtC12, replacing any
                ' earlier load.
                m_dtC12 = ds.Tables(0)

                With m_dtC12
                    Dim Key(0) As DataColumn
                    ' Making PG_ID the primary key lets other code find rows by program ID through
                    ' Rows.Find; if PG_ID holds duplicates or nulls, setting the key throws and
                    ' the Catch below reports it.
                    Key(0) = .Columns("PG_ID")
                    'プライマリーキー()
                    .PrimaryKey = Key
                End With

                inRtn = 0
            End If

        Catch ex As Exception
            ' The message adds the type and name of the method in the top stack frame, and inRtn
            ' stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name

        Finally
            '後処理
            Try
                ' Disposal runs whether or not the load succeeded, and its own Try keeps a
                ' disposal error from changing the result.
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return inRtn
    End Function

    ''├─────────────────────────────────────┤
    ''│起動内容の取得                        │
    ''└─────────────────────────────────────┘

    ''***************************************************************************
    '関数名: FK01_Kengen_CanUse
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanUse(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        ' Every Kengen function follows this pattern: the default -1 means the current permission
        ' value in glngKyokaKbn is used, so an explicit -1 also reads the global rather than
        ' testing an all-bits value. This one tests bit value 1; e.g. 5 (4+1) gives True and 6
        ' (4+2) gives False.
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And 1) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanExecute
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanExecute(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        ' Same default as FK01_Kengen_CanUse; bit value 2 is tested, so 6 gives True and 5 gives
        ' False.
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And 2) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanAdd
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanAdd(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        ' Tests bit value 4: 12 (8+4) gives True, 11 (8+2+1) gives False.
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And 4) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanEdit
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanEdit(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        ' Tests bit value 8: 9 gives True, 7 gives False.
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And 8) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanDelete
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanDelete(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        ' The delete, export, print, Excel and inquiry checks use named mask constants instead of
        ' literal bits; any positive overlap between the value and the mask yields True.
        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And GC_KENGEN_MASK_DELETE) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanExport
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanExport(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        ' Same test against GC_KENGEN_MASK_EXPORT, with glngKyokaKbn used when no value is passed.
        If (PO_KyokaVal And GC_KENGEN_MASK_EXPORT) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanPrint
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanPrint(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And GC_KENGEN_MASK_PRINT) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanExcel
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanExcel(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And GC_KENGEN_MASK_EXCEL) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''***************************************************************************
    '関数名: FK01_Kengen_CanSyokai
    '機能  : 権限区分に対象の権限ビットが立っているかどうか
    'return: TRUE/FALSE
    '備考  : 
    '***************************************************************************
    Public Function FK01_Kengen_CanSyokai(Optional ByVal PO_KyokaVal As Integer = -1) As Boolean

        If PO_KyokaVal = -1 Then
            PO_KyokaVal = glngKyokaKbn
        End If

        If (PO_KyokaVal And GC_KENGEN_MASK_SYOKAI) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''***************************************************************************
    '関数名: FK01_CalcKessanYmd
    '機能  : 期間から決算年月日を求める
    'return: 0:正常終了 -1:エラー -100:日付エラー -255:その他のエラー
    '備考  : 
    '***************************************************************************
    Public Function FK01_CalcKessanYmd(ByVal PI_Ymd As String, _
                                       ByRef PO_KessanYmd As String) As Integer

        Dim inRtn As Integer = -255
        Dim strErr As String = ""
        Dim strDD As String = ""
        Dim ds As DataSet = Nothing
        Dim ret As Integer
        Dim i As Integer

        Try
            ' The output starts blank so every early exit returns it empty.
            PO_KessanYmd = ""

            ' An input whose converted form is blank ends the call with -255 before any table is
            ' read.
            strDD = Com06.Com06_99toDD(PI_Ymd)
            If Trim(strDD) = "" Then Exit Try

            ds = New DataSet
            ' FK01_GetHanbInfoAll fills ds with the settlement periods, and a negative result
            ' exits with -255. strErr is passed to it, and whatever text it holds at the end is
            ' shown by the Finally block.
            ret = FK01_GetHanbInfoAll(ds, strErr)
            If ret < 0 Then
                Exit Try
            Else
                ' The last row's FROM_YMD is treated as the earliest start, and an earlier date
                ' returns -100. If the table is empty, Rows(-1) throws, which is caught and shown,
                ' returning -255.
                If CStr(ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)("FROM_YMD")) > PI_Ymd Then
                    inRtn = -100
                    Exit Try
                Else
                    ' The first row whose FROM_YMD to TO_YMD range includes the date supplies
                    ' SETL_YMD and returns 0; e.g. FROM 20240401, TO 20250331, SETL 20250331
                    ' covers 20240815.
                    For i = 0 To ds.Tables(0).Rows.Count - 1
                        If (CStr(ds.Tables(0).Rows(i)("FROM_YMD")) <= PI_Ymd) And (CStr(ds.Tables(0).Rows(i)("TO_YMD")) >= PI_Ymd) Then
                            PO_KessanYmd = CStr(ds.Tables(0).Rows(i)("SETL_YMD"))
                            inRtn = 0
                            Exit Try
                        End If
                    Next
                End If
            End If

            ' Row 0's settlement date is the starting point for projecting forward in whole years.
            Dim strSetlYMD As String = CStr(ds.Tables(0).Rows(0)("SETL_YMD"))

            ' Both values become Date objects so years can be added. E.g. row 0 at 20240331 and a
            ' date of 20260515 step through 20250331, 20260331 and 20270331, and 20270331 is
            ' returned. A Feb 29 base drops to Feb 28 on the first step and stays there.
            Dim dtmPI_Ymd As Date = Com06.Com06_ToDate(Com06.Com06_DayFmt(PI_Ymd), Com06.DATESTR_TYPE.YMD)
            Dim dtmSetlYmd As Date = Com06.Com06_ToDate(Com06.Com06_DayFmt(Com06.Com06_99toDD(strSetlYMD)), Com06.DATESTR_TYPE.YMD)
            ' This is reached only when no period covers the date. Row 0's SETL_YMD moves on one
            ' year, e.g. SETL_YMD 20240331 gives dtmSetlYmd 20250331.
            dtmSetlYmd = DateAdd(DateInterval.Year, 1, dtmSetlYmd)

            ' The loop moves dtmSetlYmd on one year at a time until it falls on or after the
            ' date, so the period ending at dtmSetlYmd covers it.
            Do While dtmSetlYmd < dtmPI_Ymd
                dtmSetlYmd = DateAdd(DateInterval.Year, 1, dtmSetlYmd)
            Loop

            ' InvariantInfo keeps the yyyyMMdd digits the same whatever the user's culture, before
            ' the result goes through Com06_DDto99.
            PO_KessanYmd = dtmSetlYmd.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_KessanYmd = Com06.Com06_DDto99(PO_KessanYmd)

            inRtn = 0

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf & _
                         (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                         (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod().Name

        Finally
            ' Errors are shown here in a warning box rather than returned, so callers only see
            ' -255. The box appears for exceptions and for any text left in strErr by the period
            ' read.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return inRtn

    End Function

    ''***************************************************************************
    '関数名: FK01_CalcSyoriYmd
    '機能  : 年月から処理日を求める
    'return: 0:正常終了 -1:エラー -100:日付エラー -255:その他のエラー
    '備考  : 要注意：廃止にならないように（メッセージはオーナーフォームにて表示）
    '***************************************************************************
    Public Function FK01_CalcSyoriYmd(ByVal PI_Ym As String, _
                                      ByRef PO_SyoriYmd As String) As Integer

        Dim inRtn As Integer = -255

        Dim newDate As Date
        Try

            ' The output starts as eight spaces, and every failure path leaves or resets it that
            ' way.
            PO_SyoriYmd = Space(8)
            PI_Ym = Trim(PI_Ym)

            ' A blank settlement month-day setting returns -100 without looking at PI_Ym.
            If gunyKESSAN_MD = "" Then
                inRtn = -100
                Exit Try
            End If

            ' A six-character year-month is checked as the first of that month, and an impossible
            ' month returns -255.
            If Len(PI_Ym) = 6 Then
                If Not IsDate(Microsoft.VisualBasic.Left$(PI_Ym, 4) & "/" & Microsoft.VisualBasic.Mid$(PI_Ym, 5, 2) & "/01") Then
                    Exit Try
                End If
            End If

            ' When the setting ends in "99", the processing date is the month's last day, found as
            ' the first of the next month minus one day: 202402 gives 2024/03/01 minus 1 =
            ' 20240229, and 202412 gives 20241231.
            If Microsoft.VisualBasic.Right(gunyKESSAN_MD, 2) = "99" Then
                newDate = DateAdd("m", 1, Microsoft.VisualBasic.Left$(PI_Ym, 4) & "/" & Microsoft.VisualBasic.Mid$(PI_Ym, 5, 2) & "/01")
                PO_SyoriYmd = DateAdd("d", -1, newDate).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                ' Otherwise the setting's last two characters are appended as they are; e.g.
                ' 202402 with a setting ending in "20" gives "20240220".
                PO_SyoriYmd = PI_Ym & Microsoft.VisualBasic.Right(gunyKESSAN_MD, 2)
            End If

            inRtn = 0

        Catch ex As Exception
            PO_SyoriYmd = Space(8)

        Finally
            '関数戻り

        End Try

        Return inRtn

    End Function

    ''***************************************************************************
    '関数名: FK01_CalcMonSimYmd
    '機能  : 期間から月度締め年月（YYYYMM)を求める
    'return: 0:正常終了 -100:決算日エラー -255:その他のエラー
    '備考  : 
    '***************************************************************************
    Public Function FK01_CalcMonSimYmd(ByVal PI_Ymd As String, _
                                       ByRef PO_MonSimYmd As String) As Integer

        Dim inRtn As Integer = -255
        Dim strWrk1 As String = ""
        Dim strWrk2 As String = ""
        Dim inRet As Integer

        Try
            ' The output starts as eight spaces, and failures return it unchanged.
            PO_MonSimYmd = Space(8)

            ' Any non-zero result from FK01_CalcKessanYmd, including its -255, is reported as
            ' -100.
            inRet = FK01_CalcKessanYmd(PI_Ymd, strWrk1)

            If inRet <> 0 Then
                inRtn = -100
                Exit Try
            End If

            ' A date whose converted form is blank returns -255.
            strWrk2 = Com06.Com06_99toDD(PI_Ymd)
            If Trim(strWrk2) = "" Then Exit Try

            ' Two-character day strings compare like numbers. A day on or before the settlement
            ' day keeps the same month: 20240315 with settlement day 20 gives 20240320.
            If Microsoft.VisualBasic.Right$(strWrk2, 2) <= Microsoft.VisualBasic.Right$(strWrk1, 2) Then
                PO_MonSimYmd = Microsoft.VisualBasic.Left$(strWrk2, 6) & Microsoft.VisualBasic.Right$(strWrk1, 2)
            Else
                ' A later day moves to the next month through AddMonths, which also rolls December
                ' into January: 20241225 with settlement day 20 gives 20250120.
                PO_MonSimYmd = Com06.Com06_ToDate((strWrk2.Substring(0, 6) & "01"), Com06.DATESTR_TYPE.YMD).AddMonths(1).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & Microsoft.VisualBasic.Right$(strWrk1, 2)
            End If

            inRtn = 0

        Catch ex As Exception
            PO_MonSimYmd = Space(8)

        Finally

        End Try

        Return inRtn

    End Function

    '***************************************************************************
    '関数名: FK01_CalcSimeYmd
    '機能  : 期間から自動的に締め日を更新する
    '備考  : 
    '***************************************************************************
    Public Function FK01_CalcSimeYmd( _
            ByVal PI_DenYmd As String, _
            ByRef PI_SimeType As FKDef.genmSimeType, _
            ByRef PI_SimeDD() As String, _
            ByRef PI_KetMMDD() As String, _
            ByRef PO_SimeYmd As String _
        ) As Integer

        Dim inRtn As Integer = -255

        Dim intGap As Integer                '日付差
        Dim i As Integer                     'ループ用
        Dim intHitIndex As Integer           '該当締日インデックス
        Dim arrKetDD(1) As String            '決算日付
        Dim strDen As String                 '伝票日付（年月）
        Dim strSimeDD As String              '締日付
        Dim strYoubi As String               '曜日
        Dim strWrk As String                 '伝票日付（書式変換後）
        Dim strMsg As String
        Dim hitIndex2 As Integer

        Try
            strMsg = ""
            ' The output starts as eight spaces; a date that is not eight characters or not a real
            ' date returns -255 with the output unchanged.
            PO_SimeYmd = Space(8)

            ''== パラメータチェック ======================================
            If Len(PI_DenYmd) = 8 Then
                ' CInt and the mask turn 20240315 into "2024/03/15". A non-numeric input makes
                ' CInt throw, and the Catch blanks the result and returns -255.
                strWrk = Format(CInt(PI_DenYmd), "####/##/##")
                If Not IsDate(strWrk) Then
                    '戻り値セット
                    Exit Try
                End If

            Else
                '戻り値セット
                Exit Try

            End If

            ''== 伝票日付より年月／日／曜日を導く =======================
            strDen = Microsoft.VisualBasic.Left$(strWrk, 7)
            ' strWrk splits into strDen "2024/03" and strSimeDD "15"; the day stays a
            ' two-character string for the comparisons below.
            strSimeDD = Microsoft.VisualBasic.Right$(strWrk, 2)

            ' With Sunday as the first day, Weekday returns 1 for Sunday through 7 for Saturday.
            ' The day name feeds FK01_GetDateGap_Youbi_and_YoubiNo.
            Select Case DateAndTime.Weekday(Com06.Com06_ToDate(strWrk, Com06.DATESTR_TYPE.SLASH_YMD), FirstDayOfWeek.Sunday)
                Case 1
                    strYoubi = "日"
                Case 2
                    strYoubi = "月"
                Case 3
                    strYoubi = "火"
                Case 4
                    strYoubi = "水"
                Case 5
                    strYoubi = "木"
                Case 6
                    strYoubi = "金"
                Case Else
                    strYoubi = "土"
            End Select


            ''== 締切日付を求める ========================================
            Select Case PI_SimeType

                ' For Tudo the slip date is its own closing date.
                Case FKDef.genmSimeType.Tudo
                    '次回入力へ
                    PO_SimeYmd = PI_DenYmd

                Case FKDef.genmSimeType.Syu
                    '締日付を求める
                    intGap = FK01_GetDateGap_Youbi_and_YoubiNo(strYoubi, PI_SimeDD(1))
                    ' For weekly closing, PI_SimeDD(1) holds a weekday code and a gap of 0 to 6
                    ' days is added. E.g. Wednesday 20240313 with code "95" gets 2 days and gives
                    ' 20240315.
                    PO_SimeYmd = Com06.Com06_ToDate(strWrk, Com06.DATESTR_TYPE.SLASH_YMD).AddDays(intGap).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                Case Else
                    ' Otherwise up to three closing days in PI_SimeDD(1) to (3) are tried in
                    ' order, and the first one not before the slip day wins; index 0 is not read.
                    ' Comparison is on two-character strings, so "15" against "10", "20", "30"
                    ' picks "20".
                    hitIndex2 = 0
                    For i = 1 To 3
                        If strSimeDD <= PI_SimeDD(i) Then
                            hitIndex2 = i
                            Exit For

                        End If
                    Next
                    If hitIndex2 > 0 Then
                        ' The hit is joined to the slip's year and month, e.g. 202403 & "20" =
                        ' "20240320", then passed through Com06_99toDD.
                        PO_SimeYmd = Microsoft.VisualBasic.Left$(PI_DenYmd, 6) & PI_SimeDD(hitIndex2)
                        PO_SimeYmd = Com06.Com06_99toDD(PO_SimeYmd)

                    Else
                        ' When no closing day falls on or after the slip day, the first closing
                        ' day of the next month is used: slip day 25 with days "10" and "20" gives
                        ' "2024/03/10" plus one month = 20240410.
                        PO_SimeYmd = strDen & "/" & PI_SimeDD(1)
                        PO_SimeYmd = Com06.Com06_ToDate(PO_SimeYmd, Com06.DATESTR_TYPE.SLASH_YMD).AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        hitIndex2 = 1

                    End If

            End Select

            ''== 決算年月日を求める（連続決算対応：v2.0.0） =====
            For i = 0 To 1
                ' Each of up to two settlement month-days (MMDD) becomes the next settlement date
                ' on or after the slip: 20241115 with "0331" gives 20250331, and with "1231" gives
                ' 20241231. Blank entries become eight spaces.
                If Trim(PI_KetMMDD(i)) <> "" Then
                    If Microsoft.VisualBasic.Right$(PI_DenYmd, 4) <= PI_KetMMDD(i) Then
                        arrKetDD(i) = Microsoft.VisualBasic.Left$(PI_DenYmd, 4) & PI_KetMMDD(i)
                    Else
                        arrKetDD(i) = CStr(CInt(Microsoft.VisualBasic.Left$(PI_DenYmd, 4)) + 1) & PI_KetMMDD(i)
                    End If
                    arrKetDD(i) = Com06.Com06_99toDD(arrKetDD(i))
                Else
                    arrKetDD(i) = Space(8)
                End If
            Next

            ''== 次計上年月日を求める =====================================
            intHitIndex = -1
            ' Tudo keeps the slip date; the other types may pull the closing date back to a
            ' settlement date.
            Select Case PI_SimeType
                Case FKDef.genmSimeType.Tudo
                    '１．締めないの場合，次回入力へ
                    '処理なし

                Case Else
                    ''２．締めるの場合，次計上年月を求める
                    For i = 0 To 1
                        If Trim(arrKetDD(i)) <> "" Then '決算年月があり
                            ' A settlement date on or after the slip and before the current
                            ' closing date replaces it. E.g. slip 20240325, closing 20240410 and
                            ' settlement 20240331 give 20240331. Index 0 is checked before 1, and
                            ' the first match ends the loop.
                            If PI_DenYmd <= arrKetDD(i) And arrKetDD(i) < PO_SimeYmd Then
                                PO_SimeYmd = arrKetDD(i)
                                intHitIndex = i

                                Exit For

                            End If

                        End If

                    Next

            End Select

            ''== 戻り値セット =============================================
            inRtn = 0

        Catch ex As Exception
            ''エラー発生時は締日データは消去
            PO_SimeYmd = Space(8)

            Exit Try

        Finally

        End Try

        ' inRtn is 0 only when every step above completed; invalid input or an exception returns
        ' -255.
        Return inRtn

    End Function

    '***************************************************************************
    '関数名: FK01_GetDateGap_Youbi_and_YoubiNo
    '機能  : ある曜日と別の曜日までの日付差を求める
    'return: 何日上がればTARGET曜日の後を通過するか？後を通過した場合は必要無し。
    '***************************************************************************
    Private Function FK01_GetDateGap_Youbi_and_YoubiNo( _
            ByVal PI_KijyunYoubi As String, _
            ByVal PI_TargetYoubiNo As String _
        ) As Integer

        ' Returns how many days forward from the base weekday reach the target, from 0 to 6. Each
        ' code's zero row shows its day, so "91" to "97" stand for Monday to Sunday. An unknown
        ' code or weekday name leaves the result at 0.
        Dim Rtn As Integer = 0
        Dim intGap As Integer

        Try
            intGap = 0

            ' Each row counts forward modulo 7; e.g. target "93" (Wednesday) from 金 (Friday) is 5
            ' days.
            Select Case PI_TargetYoubiNo
                Case "91"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            intGap = 0
                        Case "火"
                            intGap = 6
                        Case "水"
                            intGap = 5
                        Case "木"
                            intGap = 4
                        Case "金"
                            intGap = 3
                        Case "土"
                            intGap = 2
                        Case "日"
                            intGap = 1
                    End Select
                Case "92"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            intGap = 1
                        Case "火"
                            intGap = 0
                        Case "水"
                            intGap = 6
                        Case "木"
                            intGap = 5
                        Case "金"
                            intGap = 4
                        Case "土"
                            intGap = 3
                        Case "日"
                            intGap = 2
                    End Select
                Case "93"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            intGap = 2
                        Case "火"
                            intGap = 1
                        Case "水"
                            intGap = 0
                        Case "木"
                            intGap = 6
                        Case "金"
                            intGap = 5
                        Case "土"
                            intGap = 4
                        Case "日"
                            intGap = 3
                    End Select
                Case "94"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            intGap = 3
                        Case "火"
                            intGap = 2
                        Case "水"
                            intGap = 1
                        Case "木"
                            intGap = 0
                        Case "金"
                            intGap = 6
                        Case "土"
                            intGap = 5
                        Case "日"
                            intGap = 4
                    End Select
                Case "95"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            intGap = 4
                        Case "火"
                            intGap = 3
                        Case "水"
                            intGap = 2
                        Case "木"
                            intGap = 1
                        Case "金"
                            intGap = 0
                        Case "土"
                            intGap = 6
                        Case "日"
                            intGap = 5
                    End Select
                Case "96"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            intGap = 5
                        Case "火"
                            intGap = 4
                        Case "水"
                            intGap = 3
                        Case "木"
                            intGap = 2
                        Case "金"
                            intGap = 1
                        Case "土"
                            intGap = 0
                        Case "日"
                            intGap = 6
                    End Select
                Case "97"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            intGap = 6
                        Case "火"
                            intGap = 5
                        Case "水"
                            intGap = 4
                        Case "木"
                            intGap = 3
                        Case "金"
                            intGap = 2
                        Case "土"
                            intGap = 1
                        Case "日"
                            intGap = 0
                    End Select
            End Select

            Rtn = intGap

        Catch ex As Exception
            ''エラー発生

        End Try
        Return Rtn

    End Function

End Module
