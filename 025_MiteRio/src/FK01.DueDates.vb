' Date and numbering helpers. Two private lookups convert between weekday characters and day
' offsets. FK01_CalcYoteiYmd shifts a yyyymmdd closing date by months and picks a day.
' FK01_CheckSimeYmd tests a closing date against closing-type settings. FK01_GetSaiban allocates
' data and slip numbers. The three public functions share one convention: the result starts at
' -255 and reaches 0 only when every step succeeds, with details returned through ByRef outputs
' that are cleared first. Dates pass between the Com06 helpers as text. The allocator runs its
' steps in a fixed order: settlement date, fiscal-year row, parent numbering row, optional month
' index, child row, then write-back.
Option Strict On
Option Explicit On

Imports System.Globalization
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Module FK01

    '-------------------------------------------------------------------------------
    '　機能：	基準日と指定曜日情報から、日付の差を計算 
    '　引数：PI_KijyunYoubi
    '　　　：PI_TargetYoubi   
    '　戻値：正常終了:指定曜日情報に基準日から進めた時の日数（0が当日）
    '-------------------------------------------------------------------------------
    Private Function FK01_GetDateGap_Youbi_and_Youbi(PI_KijyunYoubi As String, PI_TargetYoubi As String) As Integer

        Dim lwkYoubiID As Integer           '引数PI_KijyunYoubiを数値に変換した値

        Try
            ' Holds the forward day count, 0 to 6, from the base weekday to the target weekday. It
            ' stays 0 when either string is not one of the seven weekday characters.
            lwkYoubiID = 0
            ' The outer case is the target and the inner case is the base. Each value equals
            ' (target - base + 7) Mod 7 with Monday as 0. For example, target 水 (2) and base 金 (4)
            ' give (2 - 4 + 7) Mod 7 = 5.
            Select Case PI_TargetYoubi
                Case "月"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            lwkYoubiID = 0
                        Case "火"
                            lwkYoubiID = 6
                        Case "水"
                            lwkYoubiID = 5
                        Case "木"
                            lwkYoubiID = 4
                        Case "金"
                            lwkYoubiID = 3
                        Case "土"
                            lwkYoubiID = 2
                        Case "日"
                            lwkYoubiID = 1
                    End Select

                Case "火"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            lwkYoubiID = 1
                        Case "火"
                            lwkYoubiID = 0
                        Case "水"
                            lwkYoubiID = 6
                        Case "木"
                            lwkYoubiID = 5
                        Case "金"
                            lwkYoubiID = 4
                        Case "土"
                            lwkYoubiID = 3
                        Case "日"
                            lwkYoubiID = 2
                    End Select

                Case "水"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            lwkYoubiID = 2
                        Case "火"
                            lwkYoubiID = 1
                        Case "水"
                            lwkYoubiID = 0
                        Case "木"
                            lwkYoubiID = 6
                        Case "金"
                            lwkYoubiID = 5
                        Case "土"
                            lwkYoubiID = 4
                        Case "日"
                            lwkYoubiID = 3
                    End Select

                Case "木"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            lwkYoubiID = 3
                        Case "火"
                            lwkYoubiID = 2
                        Case "水"
                            lwkYoubiID = 1
                        Case "木"
                            lwkYoubiID = 0
                        Case "金"
                            lwkYoubiID = 6
                        Case "土"
                            lwkYoubiID = 5
                        Case "日"
                            lwkYoubiID = 4
                    End Select

                Case "金"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            lwkYoubiID = 4
                        Case "火"
                            lwkYoubiID = 3
                        Case "水"
                            lwkYoubiID = 2
                        Case "木"
                            lwkYoubiID = 1
                        Case "金"
                            lwkYoubiID = 0
                        Case "土"
                            lwkYoubiID = 6
                        Case "日"
                            lwkYoubiID = 5
                    End Select

                Case "土"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            lwkYoubiID = 5
                        Case "火"
                            lwkYoubiID = 4
                        Case "水"
                            lwkYoubiID = 3
                        Case "木"
                            lwkYoubiID = 2
                        Case "金"
                            lwkYoubiID = 1
                        Case "土"
                            lwkYoubiID = 0
                        Case "日"
                            lwkYoubiID = 6
                    End Select

                Case "日"
                    Select Case PI_KijyunYoubi
                        Case "月"
                            lwkYoubiID = 6
                        Case "火"
                            lwkYoubiID = 5
                        Case "水"
                            lwkYoubiID = 4
                        Case "木"
                            lwkYoubiID = 3
                        Case "金"
                            lwkYoubiID = 2
                        Case "土"
                            lwkYoubiID = 1
                        Case "日"
                            lwkYoubiID = 0
                    End Select
            End Select

            ' If anything throws, the empty Catch leaves the implicit return value, which is
            ' Integer's default 0.
            FK01_GetDateGap_Youbi_and_Youbi = lwkYoubiID

        Catch ex As Exception
        Finally
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '　機能：	基準日の曜日と、指定曜日IDから、曜日情報を求める  
    '　引数：PI_KijyunYoubiNo
    '　　　：PI_AddDays   
    '　戻値：正常終了:曜日情報
    '　　　：	異常終了：""
    '-------------------------------------------------------------------------------
    Private Function FK01_GetYoubi_YoubiNo_and_DateGap(PI_KijyunYoubiNo As String, PI_AddDays As Integer) As String

        Dim lwkKekka As String

        ' Preset to empty, so an exception or an unrecognised code returns "".
        FK01_GetYoubi_YoubiNo_and_DateGap = ""
        Try
            lwkKekka = ""
            ' Codes 91 through 97 name the base weekday, Monday through Sunday. Each inner table
            ' steps forward from that day by PI_AddDays Mod 7. For example, base 93 (Wednesday)
            ' with PI_AddDays 10 gives 10 Mod 7 = 3, which is 土.
            Select Case PI_KijyunYoubiNo
                Case "91"
                    ' VB Mod keeps the sign of the dividend, so a PI_AddDays of -1 gives -1,
                    ' matches no Case and leaves the result empty. Any multiple of 7, positive or
                    ' negative, gives 0 and returns the base day itself.
                    Select Case (PI_AddDays Mod 7)
                        Case 0
                            lwkKekka = "月"
                        Case 1
                            lwkKekka = "火"
                        Case 2
                            lwkKekka = "水"
                        Case 3
                            lwkKekka = "木"
                        Case 4
                            lwkKekka = "金"
                        Case 5
                            lwkKekka = "土"
                        Case 6
                            lwkKekka = "日"
                    End Select
                Case "92"
                    Select Case (PI_AddDays Mod 7)
                        Case 0
                            lwkKekka = "火"
                        Case 1
                            lwkKekka = "水"
                        Case 2
                            lwkKekka = "木"
                        Case 3
                            lwkKekka = "金"
                        Case 4
                            lwkKekka = "土"
                        Case 5
                            lwkKekka = "日"
                        Case 6
                            lwkKekka = "月"
                    End Select
                Case "93"
                    Select Case (PI_AddDays Mod 7)
                        Case 0
                            lwkKekka = "水"
                        Case 1
                            lwkKekka = "木"
                        Case 2
                            lwkKekka = "金"
                        Case 3
                            lwkKekka = "土"
                        Case 4
                            lwkKekka = "日"
                        Case 5
                            lwkKekka = "月"
                        Case 6
                            lwkKekka = "火"
                    End Select
                Case "94"
                    Select Case (PI_AddDays Mod 7)
                        Case 0
                            lwkKekka = "木"
                        Case 1
                            lwkKekka = "金"
                        Case 2
                            lwkKekka = "土"
                        Case 3
                            lwkKekka = "日"
                        Case 4
                            lwkKekka = "月"
                        Case 5
                            lwkKekka = "火"
                        Case 6
                            lwkKekka = "水"
                    End Select
                Case "95"
                    Select Case (PI_AddDays Mod 7)
                        Case 0
                            lwkKekka = "金"
                        Case 1
                            lwkKekka = "土"
                        Case 2
                            lwkKekka = "日"
                        Case 3
                            lwkKekka = "月"
                        Case 4
                            lwkKekka = "火"
                        Case 5
                            lwkKekka = "水"
                        Case 6
                            lwkKekka = "木"
                    End Select
                Case "96"
                    Select Case (PI_AddDays Mod 7)
                        Case 0
                            lwkKekka = "土"
                        Case 1
                            lwkKekka = "日"
                        Case 2
                            lwkKekka = "月"
                        Case 3
                            lwkKekka = "火"
                        Case 4
                            lwkKekka = "水"
                        Case 5
                            lwkKekka = "木"
                        Case 6
                            lwkKekka = "金"
                    End Select
                Case "97"
                    Select Case (PI_AddDays Mod 7)
                        Case 0
                            lwkKekka = "日"
                        Case 1
                            lwkKekka = "月"
                        Case 2
                            lwkKekka = "火"
                        Case 3
                            lwkKekka = "水"
                        Case 4
                            lwkKekka = "木"
                        Case 5
                            lwkKekka = "金"
                        Case 6
                            lwkKekka = "土"
                    End Select
            End Select

            FK01_GetYoubi_YoubiNo_and_DateGap = lwkKekka

        Catch ex As Exception
        Finally
        End Try

    End Function

    '-----------------------------------------------------------------------------------------
    '  機能：	指定年月に伴い、指定日付を取得する
    '　引数：PI_SimeYmd      I/　締日（年月日　yyyymmdd)
    '         PO_KaisyuMon   I/　回収・支払猶予期間-月(指定した年月だけ締日を加算する)
    '         PO_KaisyuDay   I/　回収・支払日
    '         PO_KaisyuYmd   /O　回収・支払予定日
    '　戻値：0    : 正常
    '        -255 : 異常
    '-----------------------------------------------------------------------------------------
    Public Function FK01_CalcYoteiYmd(ByVal PI_SimeYmd As String,
                                      ByVal PI_KaisyuMon As Integer,
                                      ByVal PI_KaisyuDay As Integer,
                                      ByRef PO_KaisyuYmd As String) As Integer

        Dim lwkDate As Date
        Dim lwkStrKijyun As String


        ' Stays -255 unless the last statement of the Try is reached. An exception also clears the
        ' output.
        FK01_CalcYoteiYmd = -255

        Try
            PO_KaisyuYmd = ""

            ' When both values are zero there is no offset, and the closing date is only passed
            ' through Com06_99toDD at the end.
            If PI_KaisyuMon = 0 And PI_KaisyuDay = 0 Then
                '指定月・指定日がいずれも0なら、既存の締日をそのまま使用する。
                PO_KaisyuYmd = PI_SimeYmd
            Else
                'フォーマットを整える
                lwkStrKijyun = Format(CInt(PI_SimeYmd), "####/##/##")
                ' Format turns 20240131 into "2024/01/31". The first 8 characters, "2024/01/",
                ' plus "01" give the first of the month, so AddMonths starts from a day that
                ' exists in every month. A non-numeric PI_SimeYmd makes CInt throw, which ends in
                ' -255 and an empty output.
                lwkStrKijyun = Left(lwkStrKijyun, 8) & "01" '日付散逸チェック用に、日にちが日付に存在するものとする
                ' Com06_ToDate parses the slash form, and the Date it returns is what AddMonths
                ' shifts.
                lwkDate = Com06_ToDate(lwkStrKijyun, DATESTR_TYPE.SLASH_YMD)

                '月数を加算する
                lwkDate = lwkDate.AddMonths(PI_KaisyuMon)

                ''指定日付チェック
                If PI_KaisyuDay = 0 Then
                    '指定日付がない場合は、指定年月の締め日を採用する。
                    PO_KaisyuYmd = Com06_99toDD(lwkDate.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & PI_SimeYmd.Substring(6, 2))
                    ' Keeps the day of the original closing date. When that day does not exist in
                    ' the target month, it steps down one day at a time until Com06_DayFmt of the
                    ' string passes IsDate. For example, 20240131 plus one month starts at
                    ' 20240231 and settles on 20240229 after two steps.
                    Dim lwkDay As Integer = CInt(PI_SimeYmd.Substring(6, 2))
                    ' Each pass rebuilds the string from the shifted year-month and the
                    ' decremented day, without going through Com06_99toDD.
                    Do Until IsDate(Com06_DayFmt(PO_KaisyuYmd))
                        '31日指定の場合はループして日付有りにする
                        lwkDay = lwkDay - 1
                        PO_KaisyuYmd = lwkDate.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & lwkDay.ToString("00")
                    Loop

                Else
                    '指定月の指定日付で年月日を作成する
                    PO_KaisyuYmd = lwkDate.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & Format(PI_KaisyuDay, "00")
                End If
            End If

            ' Applied on every path, including the pass-through case, so any day code Com06_99toDD
            ' converts is converted before the function returns.
            PO_KaisyuYmd = Com06_99toDD(PO_KaisyuYmd)

            FK01_CalcYoteiYmd = 0

        Catch ex As Exception
            ' On failure the caller gets an empty date together with -255.
            PO_KaisyuYmd = ""
        Finally
        End Try


    End Function

    '-----------------------------------------------------------------------------------------
    '　機能：  指定された締日が、締日区分情報に該当しているかチェックする
    '　引数：  PI_SimeYmd   I/ 締日（年月日 yyyymmdd)
    '　　　：　PI_ChkArgs   I/ チェック条件
    '　　　：　PO_KaisyuCd  /O 該当した際の回収日区分（00：月末、01〜29）
    '         PO_KaisyuNm  /O 該当した際の回収区分名
    '         PO_ErrMsg   I/O 詳細エラー情報
    '　戻値:   正常終了：   0
    '     :   異常終了: < 0 : 異常
    '-----------------------------------------------------------------------------------------
    Public Function FK01_CheckSimeYmd(PI_SimeYmd As String,
                                     PI_ChkArgs As gtypSimeYmdChkArgs,
                                     ByRef PO_KaisyuCd As String,
                                     ByRef PO_KaisyuNm As String,
                                     ByRef PO_ErrMsg As String) As Integer

        Dim lwkKetaFind As Boolean

        Dim lwkDate As Date
        Dim luwkJotaiYoubi As DayOfWeek
        Dim lwkCdClass As String
        Dim lwkStr1 As String
        Dim lwkJotaiYoubiStr As String
        Dim i As Integer
        Dim j As Integer

        lwkJotaiYoubiStr = ""
        lwkKetaFind = False

        ' Defaults to -255. Unparseable input exits early with a message and keeps -255; a valid
        ' date that matches nothing returns -100; only a match returns 0.
        FK01_CheckSimeYmd = -255

        Try
            PO_ErrMsg = ""
            PO_KaisyuCd = ""
            PO_KaisyuNm = ""

            '入力された締日の数値チェック
            If IsNumeric(PI_SimeYmd) = False OrElse Com06_CheckYmd(PI_SimeYmd) < 0 Then
                ' OrElse skips Com06_CheckYmd whenever IsNumeric already failed.
                PO_ErrMsg = "指定された締日は日付として解釈できません。"
                Exit Function
            End If

            ' Two forms of the same date are kept. lwkStr1, from Com06_99toDD, builds the real
            ' Date used for the weekday test. lwkCdClass, from Com06_DDto99, is the form whose day
            ' and month-day substrings are compared with the configured codes.
            lwkStr1 = Com06_99toDD(PI_SimeYmd)
            lwkCdClass = Com06_DDto99(PI_SimeYmd)
            lwkDate = Com06_ToDate(lwkStr1, DATESTR_TYPE.YMD)

            ' SIME_TYPE decides how a match is found. Each branch copies KAISYU_CD and KAISYU_NM
            ' from the same index as the setting it matched.
            Select Case PI_ChkArgs.SIME_TYPE
                Case genmSimeType.Tudo
                    ' Tudo accepts any valid date and always uses index 0, so the fallback and
                    ' error paths below are never reached for it.
                    PO_KaisyuCd = PI_ChkArgs.KAISYU_CD(0)
                    '回収区分名に支払方法名を追加する
                    PO_KaisyuNm = PI_ChkArgs.KAISYU_NM(0)
                    lwkKetaFind = True
                Case genmSimeType.Syu
                    '曜日のIDから、対象日付を作成する
                    Select Case PI_ChkArgs.SIME_YMD(1)
                        Case "91"
                            luwkJotaiYoubi = DayOfWeek.Monday
                            lwkJotaiYoubiStr = "月曜"
                        Case "92"
                            luwkJotaiYoubi = DayOfWeek.Tuesday
                            lwkJotaiYoubiStr = "火曜"
                        Case "93"
                            luwkJotaiYoubi = DayOfWeek.Wednesday
                            lwkJotaiYoubiStr = "水曜"
                        Case "94"
                            luwkJotaiYoubi = DayOfWeek.Thursday
                            lwkJotaiYoubiStr = "木曜"
                        Case "95"
                            luwkJotaiYoubi = DayOfWeek.Friday
                            lwkJotaiYoubiStr = "金曜"
                        Case "96"
                            luwkJotaiYoubi = DayOfWeek.Saturday
                            lwkJotaiYoubiStr = "土曜"
                        Case Else
                            '想定しないが、Classを狂わせない
                            luwkJotaiYoubi = DayOfWeek.Sunday
                            lwkJotaiYoubiStr = "日曜"
                    End Select
                    ' The weekday comes from the real Date built from lwkStr1. On a match, index 1
                    ' of the result arrays is used.
                    If lwkDate.DayOfWeek = luwkJotaiYoubi Then
                        PO_KaisyuCd = PI_ChkArgs.KAISYU_CD(1)
                        '回収区分名に支払方法名を追加する
                        PO_KaisyuNm = PI_ChkArgs.KAISYU_NM(1)
                        lwkKetaFind = True
                    End If
                Case Else
                    ' The two-digit day of lwkCdClass is compared with SIME_YMD(1) to SIME_YMD(3);
                    ' index 0 is not consulted here. The first match wins, so a duplicate code
                    ' later in the list is never used.
                    For i = 1 To 3
                        If lwkCdClass.Substring(6, 2) = PI_ChkArgs.SIME_YMD(i) Then
                            PO_KaisyuCd = PI_ChkArgs.KAISYU_CD(i)
                            '回収区分名に支払方法名を追加する
                            PO_KaisyuNm = PI_ChkArgs.KAISYU_NM(i)
                            lwkKetaFind = True
                            Exit For
                        End If
                    Next i
            End Select
            ' For any type that has not matched yet, the MMDD part of lwkCdClass is compared with
            ' KET_MD(0) and KET_MD(1). The message below calls these the interim and year-end
            ' settlement dates. A match returns their own KET_KAISYU_CD and KET_KAISYU_NM.
            If lwkKetaFind = False Then
                For i = 0 To 1
                    If lwkCdClass.Substring(4, 4) = PI_ChkArgs.KET_MD(i) Then
                        PO_KaisyuCd = PI_ChkArgs.KET_KAISYU_CD(i)
                        '回収区分名に支払方法名を追加する
                        PO_KaisyuNm = PI_ChkArgs.KET_KAISYU_NM(i)
                        lwkKetaFind = True
                        Exit For
                    End If
                Next i
            End If
            If lwkKetaFind = False Then
                Select Case PI_ChkArgs.SIME_TYPE
                    Case genmSimeType.Syu
                        ' The Syu message reuses the weekday text chosen in the Syu branch.
                        PO_ErrMsg = "請求(支払)締日は" & lwkJotaiYoubiStr & "を指定してください。" & vbCrLf & vbCrLf _
                            & "中間決算日、本決算日を設定している場合は中間決算日、本決算日も指定できます。"
                    Case Else
                        ' Builds the allowed-day list from SIME_YMD(1) plus entries 2 and 3 that
                        ' are not "00", then replaces 99 with 月末. For example, codes 15, 99 and 00
                        ' give "15日または99", then "15日または月末", which becomes
                        ' "請求(支払)締日は15日または月末日を指定してください。"
                        PO_ErrMsg = PI_ChkArgs.SIME_YMD(1)
                        For j = 2 To 3
                            If PI_ChkArgs.SIME_YMD(j) <> "00" Then
                                PO_ErrMsg = PO_ErrMsg & "日または" & PI_ChkArgs.SIME_YMD(j)
                            End If
                        Next j
                        PO_ErrMsg = PO_ErrMsg.Replace("99", "月末")
                        PO_ErrMsg = "請求(支払)締日は" & PO_ErrMsg & "日を指定してください。" & vbCrLf & vbCrLf _
                            & "中間決算日、本決算日を設定している場合は中間決算日、本決算日も指定できます。"
                End Select
                ' -100 separates a valid date that fits no setting from the -255 of unparseable
                ' input or an exception.
                FK01_CheckSimeYmd = -100
                Exit Function
            End If

            FK01_CheckSimeYmd = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' declaring type and the method name.
            Dim lwkFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
          & lwkFrame.GetMethod().ReflectedType.ToString & vbCrLf _
          & lwkFrame.GetMethod().Name
        Finally
        End Try

    End Function

    '----------------------------------------------------------------------------------------
    '  機能：		伝票分類・伝票日付から伝票分類採番情報を取得する 
    '　引数：      PI_Update       I    排他処理する場合Trueを渡す
    '          　　PI_DenBnrCd 　I 伝票分類CD
    '                PI_DenYmd       I 採番するための伝票日付
    '                PO_SaibanHou    O 採番方法
    '         　　　 PO_DataNo     　O DataNo
    '                PO_DenNo        O 自動採番先頭伝票No
    '                PO_ErrMsg       I/Oエラーメッセージ
    '　戻値：  正常終了：   0
    '          異常終了: < 0 : 異常
    '----------------------------------------------------------------------------------------
    Public Function FK01_GetSaiban(PI_Update As Boolean,
                                   PI_DenBnrCd As String,
                                   PI_DenYmd As String,
                                   ByRef PO_SaibanHou As genmSaibanHou,
                                   ByRef PO_DataNo As Integer,
                                   ByRef PO_DenNo As Integer,
                                   ByRef PO_ErrMsg As String,
                                   Optional ByRef PO_MinNo As Integer = 0,
                                   Optional ByRef PO_MaxNo As Integer = 0) As Integer

        Dim mwkLngRow As Integer
        Dim lwkKessanYmd As String
        Dim lwkMonSimYmd As String
        Dim lwkHanbInfo As gtypHanbInfo
        Dim lwkDenBnrName As String = ""
        Dim lwkGYMon As Integer
        Dim lwkEikyuRenban As Integer
        Dim lwkStr As String


        lwkHanbInfo = Nothing
        ' Stays -255 on any early Exit Try, becomes -150 when a number passes PO_MaxNo, and
        ' becomes 0 only after all reads, and all writes when PI_Update is True, succeed.
        FK01_GetSaiban = -255

        Try

            ' Outputs are reset first, so values left in the caller's variables are not mistaken
            ' for results after an early exit.
            PO_SaibanHou = CType(0, genmSaibanHou)
            PO_DataNo = 0
            PO_DenNo = 0
            PO_ErrMsg = ""
            PO_MinNo = 0
            PO_MaxNo = 0

            '決算年月日と月次締日は毎回計算
            lwkKessanYmd = ""
            lwkMonSimYmd = ""
            lwkGYMon = 0

            ' The settlement date derived from PI_DenYmd keys the fiscal-year row, the month
            ' lookup and the child numbering row.
            mwkLngRow = FK01_CalcKessanYmd(PI_DenYmd, lwkKessanYmd)

            If mwkLngRow <> 0 Then
                PO_ErrMsg = "決算年月日の算出に失敗しました"
                Exit Try
            End If

            'C02_HANB_NDO に該当レコードがなければ、追加・再読込
            mwkLngRow = FK01_Insert_C02_HANB_NDO(lwkKessanYmd, PO_ErrMsg)
            If mwkLngRow <> 0 Then
                Exit Try
            End If

            '採番方法を取得
            mwkLngRow = FK01_Read_C03_SAIBANOYA(PI_DenBnrCd, PI_Update, lwkDenBnrName, PO_SaibanHou, PO_DataNo, lwkEikyuRenban, PO_ErrMsg, PO_MinNo, PO_MaxNo)
            If mwkLngRow <> 0 Then
                If mwkLngRow = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（採番管理親マスタのデータが不足しています。）"
                ElseIf mwkLngRow = -25 Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf _
                              & "（採番管理親マスタ）"
                End If
                Exit Try
            End If

            ' DataNo advances on every successful read. With PI_Update False, the incremented
            ' value is returned but never written back.
            PO_DataNo = PO_DataNo + 1

            '月次締日の算出
            If PO_SaibanHou = genmSaibanHou.Tuki Then
                ' Only Tuki needs a month index. For Nen, lwkGYMon stays 0, and that 0 is passed
                ' to the child read and update.
                mwkLngRow = FK01_CalcMonSimYmd(PI_DenYmd, lwkMonSimYmd)
                If mwkLngRow <> 0 Then
                    PO_ErrMsg = "月次締切日の算出に失敗しました"
                    Exit Try
                End If

                'C01_HANBEIの月次締日をセット
                lwkHanbInfo.Initialize()
                mwkLngRow = FK01_GetHanbInfo(lwkKessanYmd, lwkHanbInfo, PO_ErrMsg)

                If mwkLngRow <> 0 Then Exit Try

                ' Compares the monthly closing date with the eleven stored closings in order, and
                ' the first equal one gives its position; for example, the third stored closing
                ' gives 3. No match at all also yields 12.
                If lwkHanbInfo.MON_SIMYMD_1 = lwkMonSimYmd Then
                    lwkGYMon = 1
                ElseIf lwkHanbInfo.MON_SIMYMD_2 = lwkMonSimYmd Then
                    lwkGYMon = 2
                ElseIf lwkHanbInfo.MON_SIMYMD_3 = lwkMonSimYmd Then
                    lwkGYMon = 3
                ElseIf lwkHanbInfo.MON_SIMYMD_4 = lwkMonSimYmd Then
                    lwkGYMon = 4
                ElseIf lwkHanbInfo.MON_SIMYMD_5 = lwkMonSimYmd Then
                    lwkGYMon = 5
                ElseIf lwkHanbInfo.MON_SIMYMD_6 = lwkMonSimYmd Then
                    lwkGYMon = 6
                ElseIf lwkHanbInfo.MON_SIMYMD_7 = lwkMonSimYmd Then
                    lwkGYMon = 7
                ElseIf lwkHanbInfo.MON_SIMYMD_8 = lwkMonSimYmd Then
                    lwkGYMon = 8
                ElseIf lwkHanbInfo.MON_SIMYMD_9 = lwkMonSimYmd Then
                    lwkGYMon = 9
                ElseIf lwkHanbInfo.MON_SIMYMD_10 = lwkMonSimYmd Then
                    lwkGYMon = 10
                ElseIf lwkHanbInfo.MON_SIMYMD_11 = lwkMonSimYmd Then
                    lwkGYMon = 11
                Else
                    lwkGYMon = 12
                End If
            End If

            Select Case PO_SaibanHou
                Case genmSaibanHou.Nyuryoku
                    PO_DenNo = 0
                Case genmSaibanHou.Tuki, genmSaibanHou.Nen
                    ' A result of 15 means no child row exists yet. Any other nonzero code aborts,
                    ' with -25 reported as a lock held elsewhere.
                    mwkLngRow = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, lwkKessanYmd, PI_Update, lwkGYMon, PO_DenNo, PO_ErrMsg)
                    If mwkLngRow <> 0 And mwkLngRow <> 15 Then
                        If mwkLngRow = -25 Then
                            PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf _
                                      & "（採番管理子マスタ）"
                        End If
                        Exit Try
                    ElseIf mwkLngRow = 15 Then
                        PO_ErrMsg = ""
                        ' In update mode, child rows for this settlement date are inserted and
                        ' then read again. Otherwise the number 1 is returned at once, which skips
                        ' the range check and the parent write.
                        If PI_Update = True Then
                            mwkLngRow = FK01_Insert_C04_SAIBANKO(lwkKessanYmd, PO_ErrMsg)
                            If mwkLngRow <> 0 Then
                                PO_ErrMsg = "採番管理子マスタの追加に失敗しました。"
                                Exit Try
                            End If
                            mwkLngRow = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, lwkKessanYmd, PI_Update, lwkGYMon, PO_DenNo, PO_ErrMsg)
                            If mwkLngRow <> 0 Then
                                PO_ErrMsg = "追加した採番管理子マスタの読み込みに失敗しました。"
                                Exit Try
                            End If
                        Else
                            PO_DenNo = 1
                            FK01_GetSaiban = 0
                            Exit Try
                        End If
                    End If
                    ' The child row holds the last number used, so the new slip number is one
                    ' more; a stored 41 gives 42.
                    PO_DenNo = PO_DenNo + 1

                    If PI_Update = True Then
                        ' The child row is written before the parent row, so if this write fails
                        ' the parent's DataNo is not advanced.
                        mwkLngRow = FK01_Update_C04_SAIBANKO(PI_DenBnrCd, lwkKessanYmd, lwkGYMon, PO_DenNo, PO_ErrMsg)
                        If mwkLngRow <> 0 Then
                            If mwkLngRow = -25 Then
                                PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf _
                                          & "（採番管理子マスタ）"
                            End If
                            Exit Try
                        End If
                    End If

                ' EikyuRenban takes the counter read from the parent row and increments it. The
                ' new value is saved together with DataNo at the end.
                Case genmSaibanHou.EikyuRenban
                    lwkEikyuRenban = lwkEikyuRenban + 1
                    PO_DenNo = lwkEikyuRenban
                Case Else
                    ' Any other method value is reported as an invalid setting in the parent row.
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "（採番管理親マスタの採番方法の設定が不正です。）"
                    Exit Try
            End Select
            'DataNoチェック
            If PO_MaxNo <> 0 Then
                ' A PO_MaxNo of 0 disables both limit checks. DataNo is checked before DenNo, so
                ' when both exceed the limit, the DataNo message is the one returned.
                If PO_DataNo > PO_MaxNo Then
                    FK01_GetSaiban = -150
                    PO_ErrMsg = "伝票分類＝ " & lwkDenBnrName & " のデータNoが、" & vbCrLf _
                              & "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf _
                              & "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf _
                              & "（データNoはシステム内部で個々の伝票を識別するために割り振る" & vbCrLf _
                              & "　連番で伝票Noとは異なります。）" & vbCrLf & vbCrLf _
                              & "システム担当者に連絡して下さい。"
                    Exit Try
                End If
                If PO_DenNo > PO_MaxNo Then
                    FK01_GetSaiban = -150
                    ' The label names the numbering kind in the message. The Else covers
                    ' EikyuRenban, because Nyuryoku leaves PO_DenNo at 0.
                    Select Case PO_SaibanHou
                        Case genmSaibanHou.Tuki
                            lwkStr = "月次連番"
                        Case genmSaibanHou.Nen
                            lwkStr = "年次連番"
                        Case Else
                            lwkStr = "永久連番"
                    End Select

                    PO_ErrMsg = "伝票分類＝ " & lwkDenBnrName & " の伝票No（" & lwkStr & "）が、" & vbCrLf _
                              & "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf _
                              & "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf _
                              & "採番管理登録で、伝票分類＝ " & lwkDenBnrName & " の" & lwkStr & "を" & vbCrLf _
                              & "修正（巻き戻し）すれば、引き続きデータの登録を行えるように" & vbCrLf _
                              & "なりますが、その場合、伝票Noが不連続になります。" & vbCrLf & vbCrLf _
                              & "不明な場合はシステム担当者に連絡して下さい。"
                    Exit Try
                End If
            End If

            If PI_Update = True Then
                ' Only in update mode are the incremented DataNo and EikyuRenban counter saved. A
                ' call with PI_Update False leaves the parent and child numbering rows unchanged.
                mwkLngRow = FK01_Update_C03_SAIBANOYA(PI_DenBnrCd, PO_DataNo, lwkEikyuRenban, PO_ErrMsg)
                If mwkLngRow <> 0 Then
                    If mwkLngRow = -25 Then
                        PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf _
                                  & "（採番管理親マスタ）"
                    End If
                    Exit Try
                End If
            End If

            FK01_GetSaiban = 0

        Catch ex As Exception
            ' As in FK01_CheckSimeYmd, the message names this method using stack frame 0.
            Dim lwkFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
          & lwkFrame.GetMethod().ReflectedType.ToString & vbCrLf _
          & lwkFrame.GetMethod().Name
        Finally
        End Try

    End Function

End Module
