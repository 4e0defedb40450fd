' Maintains three groups of company-scoped master data through SQL strings run on gcnnMain:
' sales-year rows in C02_HANB_NDO, number-allocation counters in C03_SAIBANOYA and C04_SAIBANKO,
' and the running-program table C14_ACTIVE_PG. FK01_Insert_C02_HANB_NDO adds one sales-year row
' per year until the requested closing date exists, calling FK01_CalcNenkanMonSimYmd to fill each
' row's twelve monthly closing dates. FK01_FncEntry_PGID registers a program for this terminal
' only when no program listed as conflicting in C13_KINSI_PG is running. When that insert adds
' nothing, it calls FK01_GetActiveKinsiPG to name the conflict. FK01_FncClear_PGID removes the
' registrations again. Every method shares the globals gstrKaiCd, gstrTanmatu and gstrInpMan,
' starts at -255 and reports failure through PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Public Module FK01
#Region "定数"

    '起動PGテーブル(C14_ACTIVE_PG)追加時に無ログインユーザーを示すID

#End Region

#Region "変数"

    ' データベース接続クラス
    ' 会社コード
    ' 入力担当者名
    ' 端末ID
    ' 決算区分

#End Region

#Region "販売年度M/決算期間M追加更新用メソッド"

    '********************************************************************************
    '*   処理概要    販売年度Mの追加処理を行う
    '*   関数名      FK01_Insert_C02_HANB_NDO
    '*
    '*   パラメータ  PI_SetlYmd  : 決算年月日
    '*               PO_ErrMsg   : エラーメッセージ
    '*   返り値      0           ：正常
    '*            -255           ：異常
    '*
    '********************************************************************************
    Private Function FK01_Insert_C02_HANB_NDO( _
                        ByVal PI_SetlYmd As String, _
                        ByRef PO_ErrMsg As String) _
                        As Integer

        Dim DS As DataSet = Nothing
        Dim ret As Integer
        Dim strSql As String
        Dim udtCom01Ret As Com01Def.Com01Err
        ' Must be declared with upper bound 11, because FK01_CalcNenkanMonSimYmd rejects any array
        ' whose UBound is not 11.
        Dim strMonSimYmd(11) As String
        Dim FncRtn As Integer
        Dim i As Integer
        Dim StrFromYmd As String
        Dim NtmpFromYmd As Date

        Dim strPreSetlYmd As String
        Dim strWkSetlYmd As String
        Dim strWkKISU As String

        ' Every Exit Try before the success assignments leaves this -255, so the caller only sees
        ' 0 from the paths that set it explicitly.
        FncRtn = -255

        Try
            PO_ErrMsg = ""

            DS = New DataSet

            ' 最新の販売年度Mレコードの取得
            ret = FK01_GetHanbInfoAll(DS, PO_ErrMsg)
            ' A negative result means the helper has already written PO_ErrMsg. If the call
            ' succeeds but returns no rows, Rows(0) below throws, and the Catch block reports the
            ' exception text instead.
            If ret < 0 Then
                Exit Try
            End If

            ' 年度加算処理

            If CStr(DS.Tables(0).Rows(0).Item("SETL_YMD")) < PI_SetlYmd Then
                ' Row 0 is treated as the newest sales year. The plain string comparison orders
                ' dates correctly only because both values are fixed-width yyyyMMdd-style strings.
                strWkSetlYmd = DS.Tables(0).Rows(0).Item("SETL_YMD")
                strWkKISU = DS.Tables(0).Rows(0).Item("KISU")

                ' 決算年月日が新しいレコードが出来るまでループ
                Do While strWkSetlYmd < PI_SetlYmd

                    ' Each pass moves the working closing date forward by one year. DateAdd clamps
                    ' to the month's last day, so 20240229 becomes 20250228.
                    NtmpFromYmd = Com06_ToDate(Com06_99toDD(strWkSetlYmd), Com06.DATESTR_TYPE.YMD)
                    NtmpFromYmd = DateAdd(DateInterval.Year, 1, NtmpFromYmd)

                    ' The third and fourth characters of gunyKESSAN_MD decide how the next closing
                    ' date is formatted. With "99" there, the day is written literally as 99 and
                    ' then passed through Com06_99toDD.
                    If gunyKESSAN_MD.Substring(2, 2) = "99" Then
                        strPreSetlYmd = Com06_99toDD(NtmpFromYmd.ToString("yyyyMM99", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                    Else
                        strPreSetlYmd = NtmpFromYmd.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) ' 本来の決算年月日は現実にはありえない日付が入っている場合があるので値を保存しておく
                    End If
                    ' Two forms are kept. strWkSetlYmd is stored in SETL_YMD and drives the loop
                    ' test against PI_SetlYmd. strPreSetlYmd is the converted date stored as
                    ' TO_YMD and used to derive FROM_YMD.
                    strWkSetlYmd = Com06_DDto99(strPreSetlYmd)       ' 次の決算年月日を初期値セット 12月決算で1月運用のよう月初開始の場合は誤りだが他に絡むロジックが多いため目を瞑る

                    ' Option Strict Off lets the integer result be stored back into the string
                    ' variable. It is written unquoted into the SQL as a number.
                    strWkKISU = CInt(strWkKISU) + 1                 ' 期数を1年分アップする

                    ' 次のFromYmdの成り立ちは次のとおり、1年プラスに一日進め、西暦の年から1年引く
                    NtmpFromYmd = DateAdd(DateInterval.Day, 1, Com06_ToDate(strPreSetlYmd, Com06.DATESTR_TYPE.YMD))
                    ' Example: a closing date of 20240331 plus one day is 20240401, and minus one
                    ' year is 20230401, which is the day after the previous year's closing date.
                    NtmpFromYmd = DateAdd(DateInterval.Year, -1, NtmpFromYmd)
                    StrFromYmd = NtmpFromYmd.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    '月次決算自動計算
                    ret = FK01_CalcNenkanMonSimYmd(strWkSetlYmd, StrFromYmd, strMonSimYmd, PO_ErrMsg)
                    If ret < 0 Then
                        Exit Try
                    End If

                    '販売年度M追加SQL作成
                    strSql = ""
                    ' The twelve MON_SIMYMD_1..12 columns are listed in order, so they line up
                    ' with array slots 0..11 in the VALUES list below.
                    strSql = strSql & "INSERT INTO C02_HANB_NDO ("
                    strSql = strSql & " KAISYA_CD, "
                    strSql = strSql & " SETL_YMD, KISU, FROM_YMD, TO_YMD, "
                    For i = 1 To 12
                        strSql = strSql & " MON_SIMYMD_" & i & ", "
                    Next i
                    strSql = strSql & " TRK_YMD, MNT_YMD,"
                    strSql = strSql & " INPMAN) VALUES ( "

                    '値設定
                    strSql = strSql & " '" & Replace(gstrKaiCd, "'", "''") & "', "
                    ' SETL_YMD gets the loop's working form of the closing date, and TO_YMD gets
                    ' the converted date strPreSetlYmd.
                    strSql = strSql & " '" & strWkSetlYmd & "', " & strWkKISU & ", '" & StrFromYmd & "', '" & strPreSetlYmd & "',"
                    For i = 0 To 11
                        strSql = strSql & " '" & strMonSimYmd(i) & "', "
                    Next i
                    ' TRK_YMD and MNT_YMD are both filled from separate calls for the database
                    ' server time, not the client clock.
                    strSql = strSql & " '" & gcnnMain.GetSvrTime(False) & "', '" & gcnnMain.GetSvrTime(False) & "',"
                    strSql = strSql & " '" & Replace(gstrInpMan, "'", "''") & "') "

                    ' Only a negative status is treated as failure here; the affected-row count is
                    ' not checked.
                    udtCom01Ret = gcnnMain.RunSql(strSql, 0)

                    ' A failure stops the loop. Years inserted in earlier passes are not removed
                    ' by this method.
                    If udtCom01Ret < 0 Then
                        PO_ErrMsg = "販売年度Mの追加に失敗しました"
                        Exit Try
                    End If
                Loop
            Else        ' 入力された会計年月日がDBの最新データより古い場合
                ' さかのぼっての実装は一斉処理の仕組み上できない

                For i = 0 To DS.Tables(0).Rows.Count - 1
                    ' When the requested date is not newer than row 0, success requires an exact
                    ' match with some existing SETL_YMD; nothing is inserted in that case.
                    If CStr(DS.Tables(0).Rows(i).Item("SETL_YMD")) = PI_SetlYmd Then
                        FncRtn = 0
                        Exit Try
                    End If
                Next i
                ' The last row is taken as the oldest sales year, and its date is shown formatted
                ' in the message explaining that earlier years cannot be added automatically.
                PO_ErrMsg = "販売年度マスタには決算年月日[" & Com06_DayFmt(DS.Tables(0).Rows(DS.Tables(0).Rows.Count - 1).Item("SETL_YMD")) & "]以降のレコードのみ登録されています" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "さかのぼって販売年度マスタを自動登録はできません" & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "正しい販売年度マスタを設定するためシステム管理者に連絡してください"
                Exit Try

            End If

            ' Reached once the loop has inserted rows until the working closing date is no longer
            ' below PI_SetlYmd.
            FncRtn = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 is this method itself, so the message carries the exception text followed by
            ' the declaring type and method name.
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        StackFrame.GetMethod.Name

        Finally
            Try
                ' The DataSet is disposed on every exit path, and any error raised while disposing
                ' it is swallowed.
                If DS IsNot Nothing Then
                    DS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return FncRtn

    End Function

    '********************************************************************************
    '*   処理概要    期間M・月間M作成時の月次決算年月日自動計算
    '*   関数名      FK01_CalcNenkanMonSimYmd()
    '*
    '*   パラメータ  PI_SetlYmd  : 決算年月日
    '*               PI_FromYmd  : 西暦自年月日
    '*               PO_MonSimYmd: 月次締切日(配列0～11)
    '*               PO_ErrMsg   : エラーメッセージ
    '*   返り値      0           ：正常
    '*            -255           ：異常
    '*
    '********************************************************************************
    Public Function FK01_CalcNenkanMonSimYmd( _
                        ByVal PI_SetlYmd As String, _
                        ByVal PI_FromYmd As String, _
                        ByRef PO_MonSimYmd() As String, _
                        ByRef PO_ErrMsg As String) _
                        As Integer

        Dim i As Integer
        Dim StrYmd As String
        Dim NtmpDate As Date
        Dim NtmpFromDate As Date
        Dim FncRtn As Integer
        Dim ymd As String

        ' The same convention applies here: only the path that reaches the end of the Try returns
        ' 0.
        FncRtn = -255

        Try
            PO_ErrMsg = ""

            '決算年月日のチェック
            If Trim(PI_SetlYmd) = "" Then
                PO_ErrMsg = "決算年月日が設定されていません"
                Exit Try
            End If
            ' The conversion result is only tested for blank to validate the input. The
            ' calculation below uses the original PI_SetlYmd.
            StrYmd = Com06_DDto99(PI_SetlYmd)
            If Trim(StrYmd) = "" Then
                PO_ErrMsg = "決算年月日を日付に変換できません"
                Exit Try
            End If

            '西暦自年月日のチェック
            If Trim(PI_FromYmd) = "" Then
                PO_ErrMsg = "西暦自年月日が設定されていません"
                Exit Try
            End If
            StrYmd = Com06_DDto99(PI_FromYmd)
            If Trim(StrYmd) = "" Then
                PO_ErrMsg = "西暦自年月日を日付に変換できません"
                Exit Try
            End If

            '月次締切日の配列チェック
            If (UBound(PO_MonSimYmd)) <> 11 Then
                PO_ErrMsg = "月次締切日の配列最大ｲﾝﾃﾞｯｸｽが１１ではありません"
                Exit Try
            End If
            ' Slots are cleared first, so months after the closing date stay blank when the loop
            ' exits early.
            For i = 0 To 11
                PO_MonSimYmd(i) = ""
            Next i

            ' 月次決算日を逆に計算し決算年月日と同じになった月で前月始が年度開始の年度というロジックで月次締め済みか取得する
            For i = 0 To 11
                ' When the closing date ends in "99", each month runs from the first of the start
                ' month. Month i ends the day before the first of month i+1, and that date is
                ' converted with Com06_DDto99 before comparison.
                If Right(PI_SetlYmd, 2) = "99" Then
                    NtmpFromDate = Com06_ToDate(Left(PI_FromYmd, 6) & "01", Com06.DATESTR_TYPE.YMD) ' 月初開始は開始年月日でなく開始月の初めから、ただし12月決算で1月運用のような月初開始の場合年度始期は11、12月の計算になってしまう
                    NtmpDate = DateAdd(DateInterval.Month, i + 1, NtmpFromDate)
                    ymd = Com06_DDto99(DateAdd(DateInterval.Day, -1, NtmpDate).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Else
                    ' Otherwise the months are counted from the day before the start date.
                    ' Example: From 20230421, Setl 20240420 gives 20230420; the day "21" > "20",
                    ' so i+1 months are added, giving 20230520 up to 20240420 in slot 11.
                    NtmpFromDate = Com06_ToDate(PI_FromYmd, Com06.DATESTR_TYPE.YMD)
                    NtmpFromDate = DateAdd(DateInterval.Day, -1, NtmpFromDate)
                    ' The day parts are compared as two-character strings, which matches numeric
                    ' order because both are zero-padded.
                    If Right(PI_FromYmd, 2) > Right(PI_SetlYmd, 2) Then ' 12月決算で1月運用のような月初開始の場合年度始期が12月になるため判定が必要
                        NtmpDate = DateAdd(DateInterval.Month, i + 1, NtmpFromDate)
                    Else
                        NtmpDate = DateAdd(DateInterval.Month, i, NtmpFromDate)
                    End If
                    ymd = NtmpDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                End If
                ' 日付が決算年月日を超えたらそこで終了し、以降は入れない
                If ymd > PI_SetlYmd Then
                    Exit For
                Else
                    PO_MonSimYmd(i) = ymd
                End If
            Next i

            ' Success does not require all twelve slots to be filled.
            FncRtn = 0
            Exit Try

        Catch ex As Exception
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        StackFrame.GetMethod.Name

        Finally

        End Try

        Return FncRtn

    End Function


    '********************************************************************************
    '*   処理概要    採番管理親マスターの更新処理
    '*   関数名      FK01_Update_C03_SAIBANOYA()
    '*
    '*   パラメータ  PI_DenBnrCd : 伝票番号分類
    '*               PI_DataNo   : データ№
    '*               PI_EiqNo    : 他の桁数
    '*               PO_ErrMsg   : [OUT]エラーメッセージ
    '*   返り値      0           ：正常
    '*            -255           ：異常
    '*             -25           : 排他エラー
    '*
    '********************************************************************************
    Private Function FK01_Update_C03_SAIBANOYA( _
                            ByVal PI_DenBnrCd As String, _
                            ByVal PI_DataNo As Integer, _
                            ByVal PI_EiqNo As Integer, _
                            ByRef PO_ErrMsg As String _
                            ) As Integer

        Dim strSql As String
        Dim udtCom01Ret As Com01Def.Com01Err
        Dim lngLoopCnt As Integer
        Dim FncRtn As Integer

        FncRtn = -255

        Try
            PO_ErrMsg = ""

            strSql = ""
            strSql = strSql & "UPDATE C03_SAIBANOYA "
            strSql = strSql & "SET"
            ' Both counters are written as absolute values, not increments. CNTER is bumped on
            ' every update.
            strSql = strSql & " DATA_NO = " & PI_DataNo & ","
            strSql = strSql & " EIQ_NO = " & PI_EiqNo & ","
            strSql = strSql & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSql = strSql & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "',"
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "WHERE"
            strSql = strSql & " DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' lngLoopCnt receives the number of affected rows from RunSql.
            udtCom01Ret = gcnnMain.RunSql(strSql, lngLoopCnt)

            ' Success requires exactly one updated row. No matching DEN_BNR_CD for the company
            ' falls through to the generic failure message.
            If udtCom01Ret = Com01Def.Com01Err.Ok And lngLoopCnt = 1 Then
            Else
                ' A lock error is reported separately as -25, so callers can tell contention apart
                ' from other failures, which return -255.
                If udtCom01Ret = Com01Def.Com01Err.LockErr Then
                    FncRtn = -25
                    PO_ErrMsg = "ロックエラー"
                    Exit Try
                End If
                PO_ErrMsg = "採番管理親マスタの更新に失敗しました。"
                Exit Try
            End If

            FncRtn = 0
            Exit Try

        Catch ex As Exception
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        StackFrame.GetMethod.Name

        Finally

        End Try

        Return FncRtn

    End Function

    '********************************************************************************
    '*   処理概要    採番管理子マスターの更新処理
    '*   関数名      FK01_Update_C04_SAIBANKO()
    '*
    '*   パラメータ  PI_DenBnrCd : 伝票番号分類
    '*               PI_SetlYmd  : 決算年月日
    '*               PI_KeikaTuki: 経過月
    '*               PI_DenNo    : 伝票№
    '*               PO_ErrMsg   : [OUT]エラーメッセージ
    '*   返り値      0           ：正常
    '*            -255           : 異常
    '*
    '********************************************************************************
    Private Function FK01_Update_C04_SAIBANKO( _
                            ByVal PI_DenBnrCd As String, _
                            ByVal PI_SetlYmd As String, _
                            ByVal PI_KeikaTuki As Integer, _
                            ByVal PI_DenNo As Integer, _
                            ByRef PO_ErrMsg As String _
                            ) As Integer

        Dim strSql As String
        Dim udtCom01Ret As Com01Def.Com01Err
        Dim lngLoopCnt As Integer
        Dim FncRtn As Integer

        FncRtn = -255

        Try
            PO_ErrMsg = ""

            strSql = ""
            strSql = strSql & "UPDATE C04_SAIBANKO "
            strSql = strSql & "SET"
            ' PI_KeikaTuki picks the column: 3 updates TUKI_NO_3. Any value outside 1 to 12,
            ' including 0 or negative, updates NEN_NO instead.
            Select Case (PI_KeikaTuki)
                Case 1
                    strSql = strSql & " TUKI_NO_1 = " & PI_DenNo & ","
                Case 2
                    strSql = strSql & " TUKI_NO_2 = " & PI_DenNo & ","
                Case 3
                    strSql = strSql & " TUKI_NO_3 = " & PI_DenNo & ","
                Case 4
                    strSql = strSql & " TUKI_NO_4 = " & PI_DenNo & ","
                Case 5
                    strSql = strSql & " TUKI_NO_5 = " & PI_DenNo & ","
                Case 6
                    strSql = strSql & " TUKI_NO_6 = " & PI_DenNo & ","
                Case 7
                    strSql = strSql & " TUKI_NO_7 = " & PI_DenNo & ","
                Case 8
                    strSql = strSql & " TUKI_NO_8 = " & PI_DenNo & ","
                Case 9
                    strSql = strSql & " TUKI_NO_9 = " & PI_DenNo & ","
                Case 10
                    strSql = strSql & " TUKI_NO_10 = " & PI_DenNo & ","
                Case 11
                    strSql = strSql & " TUKI_NO_11 = " & PI_DenNo & ","
                Case 12
                    strSql = strSql & " TUKI_NO_12 = " & PI_DenNo & ","
                Case Else
                    strSql = strSql & " NEN_NO = " & PI_DenNo & ","
            End Select
            strSql = strSql & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSql = strSql & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "',"
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "WHERE"
            strSql = strSql & " DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            ' The row is identified by document class, closing date and company together.
            strSql = strSql & " SETL_YMD = '" & Replace(PI_SetlYmd, "'", "''") & "' AND"
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            udtCom01Ret = gcnnMain.RunSql(strSql, lngLoopCnt)

            ' As with C03, anything other than exactly one updated row fails. A lock error returns
            ' -25.
            If udtCom01Ret = Com01Def.Com01Err.Ok And lngLoopCnt = 1 Then
            Else
                If udtCom01Ret = Com01Def.Com01Err.LockErr Then
                    FncRtn = -25
                    PO_ErrMsg = "ロックエラー"
                    Exit Try
                End If
                PO_ErrMsg = "採番管理子マスタの更新に失敗しました。"
                Exit Try
            End If

            FncRtn = 0
            Exit Try

        Catch ex As Exception
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        StackFrame.GetMethod.Name

        Finally

        End Try

        Return FncRtn

    End Function

#End Region

#Region "起動PGテーブル追加（FncEntry_PGID）"

    '********************************************************************************
    '*　処理概要：起動PGテーブルの追加処理
    '*
    '*　パラメータ説明：
    '*  PI_PgId(I)    :プログラムＩＤ
    '*  PO_KinsiPgID(O)   :禁止プログラムＩＤ
    '*  PO_KinsiPgNm(O)   :出力プログラム名
    '*  PO_ErrMsg(O)  :エラーメッセージ
    '*  PO_IsJiTanmatu(O) :禁止プログラムが自端末で起動されているか
    '*                      True:  自端末で起動中
    '*                      False: 他端末で起動中
    '*
    '*　戻り値:0 正常終了
    '*　　　: <0 エラー、警告、その他（Com01Defを参照）
    '*　　　:   15:起動中の禁止PGあり
    '********************************************************************************
    Public Function FK01_FncEntry_PGID( _
                        ByVal PI_PgId As String, _
                        ByRef PO_KinsiPgID As String, _
                        ByRef PO_KinsiPgNm As String, _
                        ByRef PO_ErrMsg As String, _
                        Optional ByRef PO_IsJiTanmatu As Boolean = False _
                        ) As Integer

        Dim strSql As String
        Dim udtCom01Ret As Com01Def.Com01Err
        Dim lngLoopCnt As Integer
        Dim intLoopCnt As Integer
        Dim intRet As Integer
        Dim FncRtn As Integer

        FncRtn = -255

        Try
            PO_ErrMsg = ""

            ' Trimming here means the ID is stored and compared without surrounding spaces.
            PI_PgId = Trim(PI_PgId)

            PO_KinsiPgID = ""
            PO_KinsiPgNm = ""

            PO_ErrMsg = ""

            '無ログインでの動作はロック等はせずに必ずリターン
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                ' For the no-login terminal ID, the method returns 0 at once, before even checking
                ' PI_PgId, and writes nothing to C14_ACTIVE_PG.
                FncRtn = 0
                Exit Try
            End If

            '//---INSERT文作成
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            ' A single INSERT ... SELECT inserts this terminal's row only when the derived count
            ' of running programs that C13_KINSI_PG lists as conflicting with PI_PgId is zero.
            ' Otherwise it inserts nothing, so the check and the insert happen in one statement.
            strSql = ""
            strSql = strSql & "INSERT INTO C14_ACTIVE_PG "
            strSql = strSql & "(KAISYA_CD,TANID,PG_ID,TRK_YMD, MNT_YMD,INPMAN) "
            strSql = strSql & "SELECT "
            strSql = strSql & "'" & Replace(gstrKaiCd, "'", "''") & "',"
            strSql = strSql & "'" & Replace(gstrTanmatu, "'", "''") & "',"
            strSql = strSql & "'" & Replace(PI_PgId, "'", "''") & "', "
            strSql = strSql & " '" & gcnnMain.GetSvrTime(False) & "', "
            strSql = strSql & " '" & gcnnMain.GetSvrTime(False) & "', "
            strSql = strSql & "'" & Replace(gstrInpMan, "'", "''") & "' "
            strSql = strSql & " FROM "
            strSql = strSql & "( "
            strSql = strSql & " SELECT COUNT(*) AS KINSI_CNT "
            ' The UPDLOCK hint takes update locks on the C14 rows read by the count, so that
            ' concurrent registrations contend on them instead of both seeing a zero count.
            strSql = strSql & " FROM C14_ACTIVE_PG WITH (UPDLOCK) "
            strSql = strSql & " WHERE "
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & " PG_ID IN ( "
            strSql = strSql & " SELECT KINSI_PGID FROM C13_KINSI_PG "
            strSql = strSql & " WHERE "
            strSql = strSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSql = strSql & ") "
            strSql = strSql & ") KINSI "
            strSql = strSql & "WHERE KINSI_CNT = 0"

            ' Up to three attempts are made, and only a lock error leads to another attempt.
            For intLoopCnt = 1 To 3
                '起動PGテーブル(C14_ACTIVE_PG)へ追加
                udtCom01Ret = gcnnMain.RunSql(strSql, lngLoopCnt)
                ' An Ok status with one inserted row means the registration succeeded. An Ok
                ' status with zero rows means the conflict filter blocked the insert.
                If udtCom01Ret = Com01Def.Com01Err.Ok Then

                    '起動PGテーブル(C14_ACTIVE_PG)追加成功
                    If lngLoopCnt = 1 Then      '追加した件数が１ならば処理終了
                        FncRtn = 0
                        Exit For
                    Else                        '追加した件数が１ではない場合、登録出来なかった理由があるはず
                        ' The same conflict query is rerun without locks to name the blocking
                        ' program. It fills PO_KinsiPgID, PO_KinsiPgNm and PO_IsJiTanmatu, and
                        ' returns 0 when a conflict is found.
                        intRet = FK01_GetActiveKinsiPG( _
                                    PI_PgId, _
                                    PO_KinsiPgID, _
                                    PO_KinsiPgNm, _
                                    PO_ErrMsg, _
                                    PO_IsJiTanmatu)
                        ' Return codes are remapped. The helper's 0 ("conflict found") becomes 15
                        ' here. The helper's 15 ("none found", e.g. the conflicting row vanished
                        ' meanwhile) becomes -255 with its own message. A negative result keeps
                        ' the helper's PO_ErrMsg.
                        Select Case intRet
                            Case 0  '合致レコードがあったが件数が0の場合、禁止PGがあったためのエラー
                                FncRtn = 15
                            Case Is < 0
                                FncRtn = -255
                            Case Else   '合致レコードがなかったが件数が０の場合ロジックエラー
                                FncRtn = -255
                                PO_ErrMsg = "起動PGテーブルに登録出来ませんでしたが競合PGを取得できません。"
                        End Select
                        Exit Try
                    End If
                Else
                    FncRtn = -255
                    '起動PGテーブル(C14_ACTIVE_PG)登録失敗

                    If udtCom01Ret = Com01Def.Com01Err.PrKeyErr Then   '重複エラー==すでに追加済みのPG
                        ' A duplicate-key error is taken to mean the row for this program and
                        ' terminal already exists, so it counts as success.
                        FncRtn = 0
                        Exit For
                    ElseIf udtCom01Ret = Com01Def.Com01Err.LockErr Then
                        ' On the third consecutive lock error, the method gives up with -255 and a
                        ' lock message.
                        If intLoopCnt >= 3 Then
                            PO_ErrMsg = "起動PGテーブルの追加に失敗しました。（ロックエラー）"
                            Exit Try
                        Else
                            '３回までは再問い合わせ
                            GoTo SaikaiIkoya
                        End If
                    Else
                        PO_ErrMsg = "起動PGテーブルの追加に失敗しました。"
                        Exit Try
                    End If
                End If
' The GoTo target sits just before Next, so a retry continues with the next attempt.
SaikaiIkoya:
            Next intLoopCnt
            ' Only reached after an Exit For from a success or a duplicate key, so the result is
            ' 0.
            FncRtn = 0
            Exit Try

        Catch ex As Exception
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        StackFrame.GetMethod.Name

        Finally

        End Try

        Return FncRtn

    End Function

#End Region

#Region "起動PGテーブル削除（FncClear_PGID）"

    '********************************************************************************
    '*　処理概要：起動PGテーブルの削除処理
    '*
    '*　パラメータ説明：
    '*  PI_KidouPGID(I)   :PG_ID
    '*  PO_ErrMsg(O)  :エラーメッセージ
    '*
    '*　戻り値:0 正常終了
    '*　　　: <0 エラー、（Com01Defを参照）
    '********************************************************************************
    Public Function FK01_FncClear_PGID( _
                        ByVal PI_KidouPGID As String, _
                        ByRef PO_ErrMsg As String _
                        ) As Integer

        Dim strSql As String
        Dim udtCom01Ret As Com01Def.Com01Err
        Dim lngLoopCnt As Integer
        Dim intLoopCnt As Integer
        Dim FncRtn As Integer

        FncRtn = -255

        Try
            PO_ErrMsg = ""

            '無ログインでの動作はロック等はせずに必ずリターン
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                ' The no-login terminal never registers rows, so there is nothing to delete and 0
                ' is returned.
                FncRtn = 0
                Exit Try
            End If

            strSql = ""
            '削除SQL
            If Trim(PI_KidouPGID) = "" Then
                ' A blank PGID deletes every registration this terminal holds for the company, not
                ' just one program.
                strSql = strSql & "DELETE FROM C14_ACTIVE_PG "
                strSql = strSql & "WHERE "
                strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
                strSql = strSql & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' "

            Else
                ' With a PGID given, only that program's row for this terminal and company is
                ' removed.
                strSql = strSql & "DELETE FROM C14_ACTIVE_PG "
                strSql = strSql & "WHERE "
                strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
                strSql = strSql & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
                strSql = strSql & " PG_ID = '" & Replace(Trim(PI_KidouPGID), "'", "''") & "' "

            End If

            ' Retried up to three times on lock errors only. An Ok status ends the loop even when
            ' no row matched, because the deleted count is not checked.
            For intLoopCnt = 1 To 3
                '起動PGテーブル(C14_ACTIVE_PG)内の該当レコード削除
                udtCom01Ret = gcnnMain.RunSql(strSql, lngLoopCnt)
                If udtCom01Ret = Com01Def.Com01Err.Ok _
                 Or FncRtn = 15 Then
                    Exit For
                ElseIf udtCom01Ret = Com01Def.Com01Err.LockErr Then
                    ' The third lock error ends the method with -255 and a lock message.
                    If intLoopCnt = 3 Then
                        PO_ErrMsg = "起動PGテーブルの削除に失敗しました。(ロックエラー)"
                        Exit Try
                    Else
                        '３回までは再問い合わせ
                        GoTo SaikaiIkoya
                    End If
                Else
                    PO_ErrMsg = "起動PGテーブルの削除に失敗しました。"
                    Exit Try
                End If
SaikaiIkoya:
            Next intLoopCnt
            FncRtn = 0
            Exit Try

        Catch ex As Exception
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        StackFrame.GetMethod.Name

        Finally

        End Try

        Return FncRtn

    End Function

#End Region

#Region "競合PGID取得（GetActiveKinsiPG）"

    '********************************************************************************
    '*　処理概要：起動中の同時稼動禁止PGの取得処理
    '*
    '*　パラメータ説明：
    '*  PI_PgId(I)    :プログラムＩＤ
    '*  PO_KinsiPgID(O)   :禁止プログラムＩＤ
    '*  PO_KinsiPgNm(O)   :出力プログラム名
    '*  PO_ErrMsg(O)  :エラーメッセージ
    '*  PO_IsJiTanmatu(O) :禁止プログラムが自端末で起動されているか
    '*                      True:  自端末で起動中
    '*                      False: 他端末で起動中
    '*
    '*　戻り値:0 正常終了（起動中の禁止PGあり）
    '*　　　: <0 エラー、警告、その他（Com01Defを参照）
    '*　　　:   15:起動中の禁止PGなし
    '********************************************************************************
    Public Function FK01_GetActiveKinsiPG( _
                        ByVal PI_PgId As String, _
                        ByRef PO_KinsiPgID As String, _
                        ByRef PO_KinsiPgNm As String, _
                        ByRef PO_ErrMsg As String, _
                        Optional ByRef PO_IsJiTanmatu As Boolean = False _
                        ) As Integer

        Dim strSql As String
        Dim udtCom01Ret As Com01Def.Com01Err
        Dim DS As DataSet = Nothing
        Dim FncRtn As Integer

        FncRtn = -255

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            PO_KinsiPgID = ""
            PO_KinsiPgNm = ""

            '無ログインでの動作はロック等はせずに必ずリターン
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                ' For the no-login terminal, the result is 0 with both output names left blank,
                ' and no query is run.
                FncRtn = 0
                Exit Try
            End If

            '//---SELECT文作成
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If
            strSql = ""
            ' Lists running programs of this company that C13_KINSI_PG names as conflicting with
            ' PI_PgId. It joins C12_PROGRAM to get each program's display name.
            strSql = strSql & "SELECT C14.TANID, C14.PG_ID, C12.PG_NM "
            strSql = strSql & "FROM "
            strSql = strSql & " C14_ACTIVE_PG AS C14 "
            strSql = strSql & " INNER JOIN C12_PROGRAM AS C12 ON "
            strSql = strSql & " C12.PG_ID = C14.PG_ID AND C12.KAISYA_CD = C14.KAISYA_CD "
            strSql = strSql & "WHERE"
            strSql = strSql & " C14.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & " C14.PG_ID IN ("
            strSql = strSql & " SELECT KINSI_PGID FROM C13_KINSI_PG "
            strSql = strSql & " WHERE "
            strSql = strSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSql = strSql & " )"
            ' Sorting by PG_ID makes the row reported below the conflicting program with the
            ' lowest ID.
            strSql = strSql & "ORDER BY C14.PG_ID"

            DS = New DataSet
            'SELECT文実行
            udtCom01Ret = gcnnMain.ExecuteAdapter(strSql, DS, "")
            ' Inv is accepted alongside Ok. The next check treats it as an empty result.
            If udtCom01Ret <> Com01Def.Com01Err.Ok And udtCom01Ret <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "起動中の同時稼動禁止PG名の取得に失敗しました。"
                Exit Try
            End If

            ' No running conflicting program gives 15. In this method, 0 means a conflict was
            ' found.
            If udtCom01Ret = Com01Def.Com01Err.Inv Then
                PO_KinsiPgID = ""
                PO_KinsiPgNm = ""
                FncRtn = 15
                Exit Try
            End If

            ' Only the first row is reported, even when several conflicting programs are running.
            PO_KinsiPgID = DS.Tables(0).Rows(0).Item("PG_ID")
            PO_KinsiPgNm = DS.Tables(0).Rows(0).Item("PG_NM")

            '起動されている端末
            If gstrTanmatu = CStr(DS.Tables(0).Rows(0).Item("TANID")) Then
                PO_IsJiTanmatu = True
            Else
                PO_IsJiTanmatu = False
            End If


            ' Setting DS to Nothing after disposing keeps the Finally block from disposing it a
            ' second time.
            DS.Dispose()
            DS = Nothing

            FncRtn = 0
            Exit Try

        Catch ex As Exception
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        StackFrame.GetMethod.Name

        Finally
            Try
                ' Covers the exit paths that leave before the explicit dispose above. Errors while
                ' disposing are swallowed.
                If DS IsNot Nothing Then
                    DS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return FncRtn

    End Function

#End Region

End Module
