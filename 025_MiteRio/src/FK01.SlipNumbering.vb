' Issues document numbers from two counter tables: a parent row per classification code and
' company holding the internal data number, the permanent serial, the numbering method and the
' allowed range, and a child row per settlement date holding one yearly and twelve monthly
' counters. FK01_GetSaiban_JyuHtu and FK01_GetSaiban_Oya are the entry points; they read the
' parent row (with an update lock when writing), add one to the counters they need, check them
' against MAX_NO, and write back only when PI_Update is True. The child row is created by
' FK01_Insert_C04_SAIBANKO when the read reports none, then read again. Failures come back as a
' return code plus a message in PO_ErrMsg, never as a thrown exception, and Option Strict Off lets
' database values be assigned to Integer and enum outputs without explicit conversion.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Module FK01

#Region "採番処理関数群"

    '採番処理関数  FK01_GetSaiban_JyuHtu()
    ' 概  要      伝票の採番処理を行う（月次および年次連番、永久連番共用）。
    '             伝票のデータNoおよび伝票Noの採番を行う。
    ' 戻り値      0     正常終了
    '             <> 0  エラー発生時のエラーコード
    ' 備  考

    Public Function FK01_GetSaiban_JyuHtu(ByVal PI_Update As Boolean, _
                                   ByVal PI_DenBnrCd As String, _
                                   ByVal PI_IsGetNewDataNo As Boolean, _
                                   ByVal PI_IsGetNewDenNo As Boolean, _
                                   ByVal PI_DenYmd As String, _
                                   ByRef PO_SaibanHou As FKDef.genmSaibanHou, _
                                   ByRef PO_DataNo As Integer, _
                                   ByRef PO_DenNo As Integer, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByRef PO_MinNo As Integer = 0, _
                                   Optional ByRef PO_MaxNo As Integer = 0) As Integer

        ' Returns 0 on success, -150 when a new number passes MAX_NO, and -255 for every other
        ' failure. The 15 and -25 codes of the helpers only pick the message here and are not
        ' passed on. With PI_Update True the counters are read under lock and saved; with False
        ' the same steps compute the next numbers without saving them. The order matters: the
        ' settlement date comes first because it keys the child row, and the parent row must be
        ' read before any child row because it supplies the numbering method.
        Dim intRtn As Integer
        Dim intRtnCd As Integer
        Dim strKessanYmd As String
        Dim strMonSimYmd As String
        Dim intKeikaTuki As Integer
        ' Permanent serial read from EIQ_NO. It is incremented only for EikyuRenban, but it is
        ' always passed back to the parent update, unchanged when it was not incremented.
        Dim intiEiqNo As Integer
        Dim typHanbInfo As gtypHanbInfo

        ' Every Exit Try before the final assignment therefore returns -255, except where a branch
        ' sets its own code first (-150, or 0 on the preview path).
        intRtnCd = -255
        strKessanYmd = ""
        strMonSimYmd = ""
        typHanbInfo = Nothing
        ' Stays 0 unless the method is Tuki; FK01_Read_C04_SAIBANKO maps 0 to the NEN_NO column
        ' through its Case Else, so yearly numbering needs no branch of its own.
        intKeikaTuki = 0

        Try
            ' Outputs are cleared first so an early failure hands back zeros and an empty message
            ' instead of values left from an earlier call.
            PO_SaibanHou = 0
            PO_DataNo = 0
            PO_DenNo = 0
            PO_ErrMsg = ""
            PO_MinNo = 0
            PO_MaxNo = 0

            '呼び出し引数のチェック
            If PI_Update = True Then
                ' In update mode at least one number must be requested; a preview with both flags
                ' False is accepted and still runs the date and parent-read steps.
                If PI_IsGetNewDataNo = False And PI_IsGetNewDenNo = False Then
                    PO_ErrMsg = "FK01_GetSaiban_Jyu 呼び出し引数が不正です。" & vbCrLf & _
                                "（PI_IsGetNewDataNo＝" & PI_IsGetNewDataNo & "、PI_IsGetNewDenNo＝" & PI_IsGetNewDenNo & "）"
                    Exit Try
                End If
            End If

            '決算年月日の算出
            intRtn = FK01_CalcKessanYmd(PI_DenYmd, strKessanYmd)

            ' The helper's own message is replaced by a fixed one; the return stays -255.
            If intRtn <> 0 Then
                PO_ErrMsg = "決算年月日の算出に失敗しました"
                Exit Try
            End If

            '法人年度マスタ（採番用）から月次資料集計日時を格納
            intRtn = FK01_Insert_C02_HANB_NDO(strKessanYmd, PO_ErrMsg)

            ' The helper fills PO_ErrMsg itself, so it is passed through unchanged.
            If intRtn <> 0 Then Exit Try

            '採番管理親マスタから採番に関する情報を取得する
            intRtn = FK01_Read_C03_SAIBANOYA(PI_DenBnrCd, PI_Update, "", PO_SaibanHou, PO_DataNo, _
                                             intiEiqNo, PO_ErrMsg, PO_MinNo, PO_MaxNo)

            ' 15 means no parent row exists for this classification code and company, and -25
            ' means the locked read was refused; for any other code the message set by the read
            ' helper is kept.
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（採番管理親マスタのデータが不足しています。）"
                ElseIf intRtn = -25 Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                "（採番管理親マスタ）"
                End If
                Exit Try
            End If

            'データNoの採番
            If PI_IsGetNewDataNo = True Then
                ' DATA_NO holds the last number issued, so the next one is one higher: a stored 41
                ' gives 42. It is only saved by the parent update near the end, and only in update
                ' mode.
                PO_DataNo = PO_DataNo + 1
            End If

            '伝票Noの採番
            If PO_SaibanHou = FKDef.genmSaibanHou.Tuki Then
                '法人年度を加味した計上月12ヶ月数を算出する

                '月次資料集計日を算出
                intRtn = FK01_CalcMonSimYmd(PI_DenYmd, strMonSimYmd)

                ' The month-closing date found here is compared below with the closing dates of
                ' the fiscal year to find which month column to use.
                If intRtn <> 0 Then
                    PO_ErrMsg = "月次締切日の算出に失敗しました"
                    Exit Try
                End If

                '集計表示有無情報取得
                typHanbInfo.Initialize()

                ' Fills the month-closing dates of the fiscal year that ends on strKessanYmd; the
                ' match below uses the first eleven.
                intRtn = FK01_GetHanbInfo(strKessanYmd, typHanbInfo, PO_ErrMsg)

                If intRtn <> 0 Then Exit Try

                ' Plain string comparison; the first equal case wins. Example: a closing date
                ' equal to MON_SIMYMD_3 gives 3, which selects TUKI_NO_3. A date that matches none
                ' of the eleven, including the last month of the year, gives 12.
                Select Case strMonSimYmd
                    Case typHanbInfo.MON_SIMYMD_1
                        intKeikaTuki = 1
                    Case typHanbInfo.MON_SIMYMD_2
                        intKeikaTuki = 2
                    Case typHanbInfo.MON_SIMYMD_3
                        intKeikaTuki = 3
                    Case typHanbInfo.MON_SIMYMD_4
                        intKeikaTuki = 4
                    Case typHanbInfo.MON_SIMYMD_5
                        intKeikaTuki = 5
                    Case typHanbInfo.MON_SIMYMD_6
                        intKeikaTuki = 6
                    Case typHanbInfo.MON_SIMYMD_7
                        intKeikaTuki = 7
                    Case typHanbInfo.MON_SIMYMD_8
                        intKeikaTuki = 8
                    Case typHanbInfo.MON_SIMYMD_9
                        intKeikaTuki = 9
                    Case typHanbInfo.MON_SIMYMD_10
                        intKeikaTuki = 10
                    Case typHanbInfo.MON_SIMYMD_11
                        intKeikaTuki = 11
                    Case Else
                        intKeikaTuki = 12
                End Select
            End If


            If PI_IsGetNewDenNo = True Then
                Select Case PO_SaibanHou
                    ' For this method no counter is read or written and PO_DenNo stays 0, so the
                    ' range check below cannot fire for it while MAX_NO is positive.
                    Case FKDef.genmSaibanHou.Nyuryoku
                        PO_DenNo = 0
                    Case FKDef.genmSaibanHou.Tuki, FKDef.genmSaibanHou.Nen
                        '採番管理子マスタから伝票Noを取得
                        intRtn = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, _
                                                        PI_Update, _
                                                        intKeikaTuki, _
                        PO_DenNo, PO_ErrMsg)
                        ' 15 means the child row for this settlement date does not exist yet; it
                        ' is not treated as a failure but handled in the Else branch.
                        If intRtn <> 0 And intRtn <> 15 Then
                            If intRtn = -25 Then
                                PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                            "（採番管理子マスタ）"
                            End If
                            Exit Try
                        Else
                            ' In update mode the child rows are inserted, read again with the
                            ' lock, and then incremented by the line below. In preview mode there
                            ' is no stored counter yet, so the first number is 1 and the function
                            ' returns 0 at once, which skips both the range check and the parent
                            ' update.
                            If intRtn = 15 Then
                                PO_ErrMsg = ""
                                If PI_Update = True Then
                                    '採番管理子マスタを追加
                                    intRtn = FK01_Insert_C04_SAIBANKO( _
                                                strKessanYmd, PO_ErrMsg)

                                    If intRtn <> 0 Then
                                        PO_ErrMsg = "採番管理子マスタの追加に失敗しました。"
                                        Exit Try
                                    End If

                                    intRtn = FK01_Read_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, _
                                                                    PI_Update, _
                                                                    intKeikaTuki, _
                                                                    PO_DenNo, PO_ErrMsg)

                                    If intRtn <> 0 Then
                                        PO_ErrMsg = "追加した採番管理子マスタの読み込みに失敗しました。"
                                        Exit Try
                                    End If
                                Else
                                    '初めて採番を行うので１で採番
                                    PO_DenNo = 1
                                    ' Success is set explicitly here because Exit Try would
                                    ' otherwise leave -255.
                                    intRtnCd = 0
                                    Exit Try
                                End If
                            End If

                            ' The stored column holds the last number issued: TUKI_NO_3 = 17 gives
                            ' 18. On the insert path the increment applies to whatever value the
                            ' re-read returned.
                            PO_DenNo = PO_DenNo + 1
                        End If


                        '採番管理子マスタを更新
                        If PI_Update = True Then
                            ' Writes the new number back into the column chosen by intKeikaTuki; 0
                            ' means the yearly column, matching the read above.
                            intRtn = FK01_Update_C04_SAIBANKO(PI_DenBnrCd, strKessanYmd, intKeikaTuki, _
                                                                PO_DenNo, PO_ErrMsg)
                            If intRtn <> 0 Then
                                If intRtn = -25 Then
                                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                                "（採番管理子マスタ）"
                                End If
                                Exit Try
                            End If
                        End If

                    Case FKDef.genmSaibanHou.EikyuRenban
                        ' The permanent serial is taken from the parent row, not from the child
                        ' row, so it keeps counting across settlement dates. The parent update
                        ' below is what saves it.
                        intiEiqNo = intiEiqNo + 1
                        PO_DenNo = intiEiqNo

                    Case Else
                        ' A SAIBANHOU value outside the four handled methods ends the call with
                        ' -255.
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                    "（採番管理親マスタの採番方法の設定が不正です。）"
                        Exit Try
                End Select
            End If

            '採番範囲上限チェック
            If PO_MaxNo <> 0 Then
                '外部改造－－－－－－－－－－－－－－－－－
                If PI_IsGetNewDataNo = True Then
                    'データNoチェック
                    If PO_DataNo > PO_MaxNo Then
                        ' The check runs only when MAX_NO is non-zero, so 0 means no upper limit.
                        ' Example: MAX_NO 9999 and stored DATA_NO 9999 give 10000, which returns
                        ' -150 before the parent row is written.
                        intRtnCd = -150
                        PO_ErrMsg = "伝票分類コード＝ " & PI_DenBnrCd & " のデータNoが、" & vbCrLf & _
                                    "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                    "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf & _
                                    "（データNoはシステム内部で個々の伝票を識別するために割り振る" & vbCrLf & _
                                    "　連番で伝票Noとは異なります。）" & vbCrLf & vbCrLf & _
                                    "システム担当者に連絡して下さい。"
                        Exit Try
                    End If
                End If
                '外部改造－－－－－－－－－－－－－－－－－

                '伝票Noチェック
                If PI_IsGetNewDenNo = True Then
                    ' The new document number is checked against the same MAX_NO as the data
                    ' number.
                    If PO_DenNo > PO_MaxNo Then
                        Dim strKBN As String

                        intRtnCd = -150

                        ' Else covers EikyuRenban; Nyuryoku never gets here because its number is
                        ' 0.
                        Select Case PO_SaibanHou
                            Case FKDef.genmSaibanHou.Tuki
                                strKBN = "月次連番"
                            Case FKDef.genmSaibanHou.Nen
                                strKBN = "年次連番"
                            Case Else
                                strKBN = "永久連番"
                        End Select

                        PO_ErrMsg = "伝票分類コード＝ " & PI_DenBnrCd & " の伝票No（" & strKBN & "）が、" & vbCrLf & _
                                    "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                    "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf & _
                                    "採番管理登録で、伝票分類コード＝ " & PI_DenBnrCd & " の" & strKBN & "を" & vbCrLf & _
                                    "修正（巻き戻し）すれば、引き続きデータの登録を行えるように" & vbCrLf & _
                                    "なりますが、その場合、伝票Noが不連続になります。" & vbCrLf & vbCrLf & _
                                    "不明な場合はシステム担当者に連絡して下さい。"
                        Exit Try
                    End If
                End If
            End If

            '採番管理親マスタを更新
            If PI_Update = True Then
                ' The parent row is rewritten only when one of its own counters changed: a new
                ' data number, or a new permanent serial. A monthly or yearly number alone touches
                ' only the child row.
                If PI_IsGetNewDataNo = True _
                        Or (PI_IsGetNewDenNo = True And _
                            PO_SaibanHou = FKDef.genmSaibanHou.EikyuRenban) Then

                    intRtn = FK01_Update_C03_SAIBANOYA(PI_DenBnrCd, PO_DataNo, intiEiqNo, PO_ErrMsg)

                    If intRtn <> 0 Then
                        If intRtn = -25 Then
                            PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                        "（採番管理親マスタ）"
                        End If
                        Exit Try
                    End If
                End If
            End If

            intRtnCd = 0
        Catch ex As Exception
            ' A stack trace built here has this method as frame 0, so the message names this
            ' method and its module after the exception text; the return value stays -255.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            .GetMethod.ReflectedType.ToString & vbCrLf & _
                            .GetMethod.Name
            End With
        Finally
        End Try

        Return intRtnCd

    End Function

    '採番処理関数  FK01_GetSaiban_Oya()
    ' 概  要      伝票のデータNoの採番処理を行う。
    '             採番管理親マスタのデータNoの採番を行う。
    ' 戻り値      0     正常終了
    '             <> 0  エラー発生時のエラーコード
    ' 備  考

    Public Function FK01_GetSaiban_Oya(ByVal PI_Update As Boolean, _
                                ByVal PI_DenBnrCd As String, _
                                ByRef PO_SaibanHou As FKDef.genmSaibanHou, _
                                ByRef PO_DataNo As Integer, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByRef PO_MinNo As Integer = 0, _
                                Optional ByRef PO_MaxNo As Integer = 0) As Integer

        ' Issues only a new data number. DATA_NO is always incremented, so PI_Update False acts as
        ' a preview that reads without lock and saves nothing. Unlike FK01_GetSaiban_JyuHtu, it
        ' reads the classification name and uses it in the range messages, and it returns 0, -150
        ' or -255 in the same way.
        Dim intRtn As Integer
        Dim intRtnCd As Integer
        Dim strDenBnrNm As String
        Dim intiEiqNo As Integer

        strDenBnrNm = ""

        intRtnCd = -255

        Try
            ' Outputs are cleared first so an early failure returns zeros and an empty message.
            PO_SaibanHou = 0
            PO_DataNo = 0
            PO_ErrMsg = ""
            PO_MinNo = 0
            PO_MaxNo = 0


            '採番管理親マスタから採番に関する情報を取得する
            intRtn = FK01_Read_C03_SAIBANOYA(PI_DenBnrCd, PI_Update, strDenBnrNm, _
                                             PO_SaibanHou, PO_DataNo, _
                                             intiEiqNo, _
                                             PO_ErrMsg, PO_MinNo, PO_MaxNo)

            ' 15 and -25 only pick the message; the function still returns -255.
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（採番管理親マスタのデータが不足しています。）"
                ElseIf intRtn = -25 Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                "（採番管理親マスタ）"
                End If
                Exit Try
            End If

            'データNoの採番
            PO_DataNo = PO_DataNo + 1

            ' The data number is checked first, then EIQ_NO as stored, since it is not incremented
            ' here. Only one message is produced: if DATA_NO is already over the limit, the
            ' permanent serial is not examined.
            If PO_MaxNo <> 0 Then
                '外部改造－－－－－－－－－－－－－－－－－
                'データNoチェック
                If PO_DataNo > PO_MaxNo Then
                    intRtnCd = -150
                    PO_ErrMsg = "伝票分類＝ " & strDenBnrNm & " のデータNoが、" & vbCrLf & _
                                "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf & _
                                "（データNoはシステム内部で個々の伝票を識別するために割り振る" & vbCrLf & _
                                "　連番で伝票Noとは異なります。）" & vbCrLf & vbCrLf & _
                                "システム担当者に連絡して下さい。"
                    Exit Try
                    '外部改造－－－－－－－－－－－－－－－－－

                    '伝票Noチェック
                ElseIf intiEiqNo > PO_MaxNo Then
                    Const strKBN As String = "永久連番"

                    intRtnCd = -150

                    PO_ErrMsg = "伝票分類＝ " & strDenBnrNm & " の伝票No（" & strKBN & "）が、" & vbCrLf & _
                                "採番管理マスタの採番範囲上限を超えるため、" & vbCrLf & _
                                "これ以上データを登録することができなくなりました。" & vbCrLf & vbCrLf & _
                                "採番管理登録で、伝票分類＝ " & strDenBnrNm & " の" & strKBN & "を" & vbCrLf & _
                                "修正（巻き戻し）すれば、引き続きデータの登録を行えるように" & vbCrLf & _
                                "なりますが、その場合、伝票Noが不連続になります。" & vbCrLf & vbCrLf & _
                                "不明な場合はシステム担当者に連絡して下さい。"
                    Exit Try
                End If
            End If

            '採番管理親マスタを更新
            If PI_Update = True Then

                ' Writes the new data number and the permanent serial exactly as it was read.
                intRtn = FK01_Update_C03_SAIBANOYA(PI_DenBnrCd, PO_DataNo, intiEiqNo, PO_ErrMsg)

                If intRtn <> 0 Then
                    If intRtn = -25 Then
                        PO_ErrMsg = "他の端末で処理中のため、更新処理を行えませんでした。" & vbCrLf & _
                                    "（採番管理親マスタ）"
                    End If
                    Exit Try
                End If
            End If

            intRtnCd = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names it; the return stays -255.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            .GetMethod.ReflectedType.ToString & vbCrLf & _
                            .GetMethod.Name
            End With
        Finally
        End Try

        Return intRtnCd

    End Function

    '採番処理関数  FK01_Read_C03_SAIBANOYA()
    ' 概  要      採番管理親マスタの読み込み。
    ' 戻り値      0     正常終了
    '             15    該当レコードなし
    '             <> 0  エラー発生時のエラーコード
    ' 備  考

    Private Function FK01_Read_C03_SAIBANOYA(ByVal PI_DenBnrCd As String, _
                                            ByVal PI_Lock As Boolean, _
                                            ByRef PO_DenBnrNm As String, _
                                            ByRef PO_SaibanHou As FKDef.genmSaibanHou, _
                                            ByRef PO_DataNo As Integer, _
                                            ByRef PO_EiqNo As Integer, _
                                            ByRef PO_ErrMsg As String, _
                                            Optional ByRef PO_MinNo As Integer = 0, _
                                            Optional ByRef PO_MaxNo As Integer = 0) As Integer

        ' Reads one parent row by classification code and the company in gstrKaiCd. It returns 0,
        ' 15 when there is no row, -25 on a lock error, and -255 otherwise. When PI_Lock is True
        ' the row is read with an update lock so two callers cannot both take the same counter
        ' value. Only the first row of the result is used.
        Dim objAdapter As DataSet = Nothing
        Dim strSql As String
        Dim intRtnCd As Integer
        Dim intRtn As Com01Def.Com01Err

        intRtnCd = -255

        Try
            PO_DenBnrNm = ""
            PO_SaibanHou = 0
            PO_DataNo = 0
            PO_EiqNo = 0
            PO_ErrMsg = ""
            PO_MinNo = 0
            PO_MaxNo = 0

            '採番管理親マスタから採番に関する情報を取得する
            '・’※パフォーマンス対策
            '  　採番管理親マスタの伝票分類コードはVarCharで定義されているため、
            '   　SQLを実行する前にシングルコートを追加する必要がある。'※はいらない

            strSql = ""
            strSql = strSql & "SELECT"
            strSql = strSql & " A.DEN_BNR_NM, A.SAIBANHOU, A.DATA_NO, A.EIQ_NO, A.MIN_NO, A.MAX_NO "
            strSql = strSql & "FROM"
            strSql = strSql & " C03_SAIBANOYA AS A "

            ' UPDLOCK is a SQL Server table hint: the update lock lasts to the end of the current
            ' transaction, and another reader asking for the same lock on the row must wait.
            If PI_Lock = True Then
                strSql = strSql & "WITH (UPDLOCK) "
            End If

            strSql = strSql & "WHERE"
            ' Single quotes are doubled so the value can sit inside the SQL string literal.
            strSql = strSql & " A.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            strSql = strSql & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            objAdapter = New DataSet
            intRtn = gcnnMain.ExecuteAdapter(strSql, objAdapter, "")

            ' Inv from ExecuteAdapter is treated as an empty result and becomes 15; every other
            ' failure apart from LockErr keeps -255 with a generic message.
            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn = Com01Def.Com01Err.Inv Then
                    intRtnCd = 15  '該当レコードなし
                    PO_ErrMsg = "該当レコードなし"
                ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                    intRtnCd = -25  'ロックエラー
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "採番管理親マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' The name is trimmed because it is shown inside the range messages of
            ' FK01_GetSaiban_Oya.
            PO_DenBnrNm = CStr(objAdapter.Tables(0).Rows(0).Item("DEN_BNR_NM")).Trim
            ' With Option Strict Off these assignments convert implicitly; a NULL column value
            ' cannot be converted and ends in the Catch block with -255.
            PO_SaibanHou = objAdapter.Tables(0).Rows(0).Item("SAIBANHOU")
            PO_DataNo = objAdapter.Tables(0).Rows(0).Item("DATA_NO")
            PO_EiqNo = objAdapter.Tables(0).Rows(0).Item("EIQ_NO")

            PO_MinNo = objAdapter.Tables(0).Rows(0).Item("MIN_NO")
            PO_MaxNo = objAdapter.Tables(0).Rows(0).Item("MAX_NO")

            ' Setting the reference to Nothing after disposing keeps the Finally block from
            ' disposing it a second time.
            objAdapter.Dispose()
            objAdapter = Nothing

            intRtnCd = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            .GetMethod.ReflectedType.ToString & vbCrLf & _
                            .GetMethod.Name
            End With
        Finally
            ' Errors from Dispose are ignored so they cannot replace the return code or the
            ' message already set.
            Try
                If (objAdapter Is Nothing = False) Then
                    objAdapter.Dispose()
                End If
            Catch ex As Exception
                'dispose時のエラーは無視する
            End Try
        End Try

        Return intRtnCd

    End Function

    '採番処理関数  FK01_Read_C04_SAIBANKO()
    ' 概  要      採番管理子マスタの読み込み。
    ' 戻り値      0     正常終了
    '             15    該当レコードなし
    '             <> 0  エラー発生時のエラーコード
    ' 備  考

    Private Function FK01_Read_C04_SAIBANKO(ByVal PI_DenBnrCd As String, _
                                             ByVal PI_SetlYmd As String, _
                                             ByVal PI_Lock As Boolean, _
                                             ByVal PI_KeikaTuki As Integer, _
                                             ByRef PO_DenNo As Integer, _
                                             ByRef PO_ErrMsg As String) As Integer

        ' Reads one counter from the child row keyed by classification code, settlement date and
        ' company, choosing the column by PI_KeikaTuki. It returns 0, 15 when there is no row, -25
        ' on a lock error and -255 otherwise, and it can lock the row the same way as the parent
        ' read.
        Dim objAdapter As DataSet = Nothing
        Dim strSql As String
        Dim intRtnCd As Integer
        Dim intRtn As Com01Def.Com01Err

        intRtnCd = -255

        Try
            PO_DenNo = 0
            PO_ErrMsg = ""

            '採番管理子マスタから伝票Noの情報を取得する
            strSql = ""
            strSql = strSql & "SELECT"

            ' The column depends on the month: 3 selects TUKI_NO_3, and 0, or any value outside 1
            ' to 12, selects NEN_NO. Aliasing every choice as DEN_NO lets one line below read the
            ' result whatever the column.
            Select Case PI_KeikaTuki
                Case 1
                    strSql = strSql & " A.TUKI_NO_1 AS DEN_NO "
                Case 2
                    strSql = strSql & " A.TUKI_NO_2 AS DEN_NO "
                Case 3
                    strSql = strSql & " A.TUKI_NO_3 AS DEN_NO "
                Case 4
                    strSql = strSql & " A.TUKI_NO_4 AS DEN_NO "
                Case 5
                    strSql = strSql & " A.TUKI_NO_5 AS DEN_NO "
                Case 6
                    strSql = strSql & " A.TUKI_NO_6 AS DEN_NO "
                Case 7
                    strSql = strSql & " A.TUKI_NO_7 AS DEN_NO "
                Case 8
                    strSql = strSql & " A.TUKI_NO_8 AS DEN_NO "
                Case 9
                    strSql = strSql & " A.TUKI_NO_9 AS DEN_NO "
                Case 10
                    strSql = strSql & " A.TUKI_NO_10 AS DEN_NO "
                Case 11
                    strSql = strSql & " A.TUKI_NO_11 AS DEN_NO "
                Case 12
                    strSql = strSql & " A.TUKI_NO_12 AS DEN_NO "
                Case Else
                    strSql = strSql & " A.NEN_NO AS DEN_NO "
            End Select

            strSql = strSql & "FROM"
            strSql = strSql & " C04_SAIBANKO AS A "

            If PI_Lock = True Then
                strSql = strSql & "WITH (UPDLOCK) "
            End If

            strSql = strSql & "WHERE"
            strSql = strSql & " A.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            ' The settlement date is part of the key, so each fiscal year has its own set of
            ' counters.
            strSql = strSql & " A.SETL_YMD = '" & Replace(PI_SetlYmd, "'", "''") & "' AND"
            strSql = strSql & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            objAdapter = New DataSet
            intRtn = gcnnMain.ExecuteAdapter(strSql, objAdapter, "")

            ' 15 is the expected case when a year is used for the first time; the caller responds
            ' by inserting the row.
            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn = Com01Def.Com01Err.Inv Then
                    intRtnCd = 15  '該当レコードなし
                    PO_ErrMsg = "該当レコードなし"
                    Exit Try
                ElseIf intRtn = Com01Def.Com01Err.LockErr Then
                    intRtnCd = -25  'ロックエラー
                    PO_ErrMsg = "ロックエラー"
                    Exit Try
                End If

                PO_ErrMsg = "採番管理子マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first row is read; with Option Strict Off the value converts implicitly to
            ' Integer.
            PO_DenNo = objAdapter.Tables(0).Rows(0).Item("DEN_NO")

            objAdapter.Dispose()
            objAdapter = Nothing

            intRtnCd = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            .GetMethod.ReflectedType.ToString & vbCrLf & _
                            .GetMethod.Name
            End With
        Finally
            Try
                If (objAdapter Is Nothing = False) Then
                    objAdapter.Dispose()
                End If
            Catch ex As Exception
                'dispose時のエラーは無視する
            End Try
        End Try

        Return intRtnCd

    End Function

    '採番処理関数  FK01_Insert_C04_SAIBANKO()
    ' 概  要      採番管理子マスタに新しい決算年月日のレコードを登録する。
    '             該当レコードがないときに呼び出される。
    ' 戻り値      0     正常終了
    '             <> 0  エラー発生時のエラーコード
    ' 備  考

    Private Function FK01_Insert_C04_SAIBANKO(ByVal PI_SetlYmd As String, _
                                             ByRef PO_ErrMsg As String) As Integer

        ' One INSERT ... SELECT copies a row for every parent classification of the company except
        ' code '9', all with the given settlement date. A single call therefore creates child rows
        ' for every classification, not just the one being numbered, which is why no
        ' classification code is passed in. The counter columns are not listed, so they take
        ' whatever the table supplies; TRK_YMD and MNT_YMD come from the parent row and INPMAN
        ' from gstrInpMan.
        Dim strSQL As String
        Dim intRtnCd As Integer
        Dim intRtn As Com01Def.Com01Err
        Dim intDBAccessCnt As Integer   'データベースアクセス回数


        intRtnCd = -255

        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "INSERT INTO C04_SAIBANKO ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " DEN_BNR_CD, "
            strSQL = strSQL & " SETL_YMD, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN)  "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " '" & Replace(gstrKaiCd, "'", "''") & "', "
            strSQL = strSQL & " A.DEN_BNR_CD, "
            strSQL = strSQL & " '" & Replace(PI_SetlYmd, "'", "''") & "', "
            strSQL = strSQL & " A.TRK_YMD, "
            strSQL = strSQL & " A.MNT_YMD, "
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C03_SAIBANOYA AS A "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " A.DEN_BNR_CD <> '9' AND "
            strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' No-row results are not mapped here: a lock error gives -25, and any other failure
            ' gives -255 with a generic message.
            intRtn = gcnnMain.RunSql(strSQL, intDBAccessCnt)

            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn = Com01Def.Com01Err.LockErr Then
                    intRtnCd = -25  'ロックエラー
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "採番管理子マスタの更新に失敗しました。"
                End If
                Exit Try
            End If

            intRtnCd = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                ' Frame 0 is this method, so the message names it; the return stays -255.
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            .GetMethod.ReflectedType.ToString & vbCrLf & _
                            .GetMethod.Name
            End With
        Finally
        End Try

        Return intRtnCd

    End Function

#End Region

End Module
