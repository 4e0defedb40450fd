' Keeps the terminal master table C01_TANMATU and the active-program table C14_ACTIVE_PG in step
' with the menu session, running every statement through the shared connection FK01.gcnnMain and
' taking terminal, company and operator values from FK01. FncEntry_C01_TANMATU marks this
' terminal's row active and FncClear_C01_TANMATU blanks it again, while FncClear_C01_TANMATU_All
' blanks other terminals' rows and deletes their C14 rows in one transaction. SubAbortSys is the
' abnormal-exit path: it sets gblnAbortSys, releases this terminal's row, stamps the off date and
' time in the ini file and disposes the shared m_dsPg. The two read functions load C01 into a
' caller's DataSet or build a display list of a terminal's running programs from C14 joined to
' C12_PROGRAM.
Option Strict Off
Option Explicit On

Imports System.Text

''' <summary>
''' gblnAbortSys, gusrRegInfo and m_dsPg are module-level, so they are shared by every caller of
''' these routines for the life of the process.
''' </summary>
Public Module MDL_Menu_001
    '*******************************************************************************
    '*                              機能概要説明
    '*******************************************************************************
    '** 機能       : メニューシステム共通モジュール          ,JIS
    '*******************************************************************************
    '*                          履 歴 管 理
    '*******************************************************************************
    '** VER       : 01.00.00
    '** 作成/修正 :  H20.02.11
    '** 修正内容  : 新規作成
    '*******************************************************************************

    '============================================================================
    '=           CONST宣言                                                      =
    '============================================================================
    Private Const C_MSGBOX_TITLE As String = "メインメニュー"

    '============================================================================
    '                   構造体の箱上げ
    '============================================================================
    Public Structure typRegInfo
        ''' <summary>
        ''' All eight fields are Strings with no initializers, so in a fresh typRegInfo each one is
        ''' Nothing until it is assigned; gusrRegInfo below is the module-level instance.
        ''' </summary>
        Dim KaiCd As String
        Dim SetlYmd As String
        Dim SyoriYear As String
        Dim SyoriMonth As String
        Dim InpMan As String
        Dim OnDate As String
        Dim OnTime As String
        Dim Tanmatu As String
    End Structure

    '============================================================================
    '                   グローバル変数の確保
    '============================================================================
    Public gusrRegInfo As typRegInfo    'レジストリに記録したい情報

    '============================================================================
    '*    変数名    : gblnAbortSys
    '*    機能説明  : システム異常終了中
    '*    備    考  :
    '*
    '*    作成日付  : H20.02.04
    '============================================================================
    Public gblnAbortSys As Boolean      'システム異常終了中

    'データセット
    Public m_dsPg As DataSet

    '============================================================================
    '*    プロシージャ名 : SubAbortSys
    '*    処理説明  : システムを異常終了する
    '*    備    考  :
    '*
    '*    引数      : ARG1  - IN  - String    - エラーメッセージ
    '*
    '*    復帰値    : なし
    '*
    '*    作成日付  : H20.02.04
    '============================================================================
    Public Sub SubAbortSys(ByVal PI_ErrMsg As String)

        ' StrMsg gathers errors from FK01_FncClear_PGID and from the Catch block, and Finally
        ' shows it once; StrMsg2 only receives FncClear_C01_TANMATU's message and is not
        ' displayed, and that call's return code is not checked, so a failed terminal release does
        ' not stop the ini stamping.
        Dim StrMsg As String = ""       'MessageBoxに表示する文字列
        Dim TraceFrame As StackFrame    'トレース用
        Dim strYmd As String            '更新日付
        Dim strHms As String            '時間

        Dim StrMsg2 As String = ""

        ' gblnAbortSys is set first, so it is True even if a later step throws. Database and ini
        ' steps run only when FK01.gstrTanmatu is non-empty. OFF_DATE and OFF_TIME are built from
        ' separate Now calls without zero padding, so month 3 is written as 3 and minute 7 as 7.
        Try


            '異常終了フラグ=True
            gblnAbortSys = True

            'エラーメッセージ表示
            If PI_ErrMsg <> "" Then
                ' The caller's own message uses its own title, while internal errors further down
                ' use C_MSGBOX_TITLE; an empty PI_ErrMsg shows no box at all.
                MessageBox.Show(PI_ErrMsg & vbCrLf & "強制終了します。", "ふくろう販売", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If

            '端末IDが設定されている場合
            If FK01.gstrTanmatu <> "" Then
                'システム起動フラグクリア
                Call FK01.FK01_FncClear_PGID("", StrMsg)

                'C01 の端末区分 =0 クリア
                Call FncClear_C01_TANMATU(FK01.gstrTanmatu, StrMsg2)

                '終了日付をセット
                Call Com05.Com05_IniSet(FK01.gstrMyIniFullPath, "DATE_TIME", "OFF_DATE", Now.Year & "/" & Now.Month & "/" & Now.Day)
                '終了時間をセット
                Call Com05.Com05_IniSet(FK01.gstrMyIniFullPath, "DATE_TIME", "OFF_TIME", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            End If

            'データセット
            If Not m_dsPg Is Nothing Then
                ' Setting m_dsPg to Nothing after Dispose makes the Is Nothing check skip it on a
                ' second call, so SubAbortSys can run twice without disposing the DataSet again.
                m_dsPg.Dispose()
                m_dsPg = Nothing
            End If

        Catch ex As Exception
            ' GetFrame(0) is the frame of SubAbortSys itself, so the message names this module and
            ' method rather than the place where ex was thrown.
            TraceFrame = New StackTrace().GetFrame(0)
            StrMsg = ex.Message & vbCrLf & vbCrLf & TraceFrame.GetMethod.ReflectedType.ToString & vbCrLf & TraceFrame.GetMethod.Name

        Finally
            'エラーの場合
            If StrMsg <> "" Then
                ' Shown after all cleanup; if the Catch ran it replaced any message from
                ' FK01_FncClear_PGID, so at most one box appears here.
                MessageBox.Show(StrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '============================================================================
    '*    プロシージャ名 : FncClear_C01_TANMATU
    '*    処理説明  : C01 TANMATU 初期化 fK_MenuULog_IS更新にて使用
    '*    備    考  :
    '*
    '*    引数      : ARG1  - IN  - String    - 履歴ID
    '*                ARG2  - IN/OUT  - String  - エラーMg
    '*    復帰値    : 0:正常      0以外:エラー
    '*
    '*    作成日付  : H20.02.12
    '============================================================================
    Public Function FncClear_C01_TANMATU(ByVal PI_RisId As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' The row to blank is chosen by FK01.gstrTanmatu in the WHERE clause. It returns 0 only
        ' when exactly one row is updated and the commit succeeds, -20 after three lock errors in
        ' a row, and -255 for every other failure, with PO_ErrMsg set.
        Const FncNm As String = "FncClear_C01_TANMATU"

        Dim blnTrn As Boolean                   'トランザクション中フラグ
        Dim strSql As String                    'SQL文
        Dim cnnRet As Com01Def.Com01Err         'DB呼出結果
        Dim lngCnt As Integer                   'SQL処理結果格納
        Dim intRetryCount As Integer            'リトライカウンタ
        Dim intRtn As Integer                   '返却値


        'リターンコード初期化
        intRtn = -255

        'エラーメッセージ初期化
        PO_ErrMsg = ""

        Try

            ' blnTrn records whether a transaction is open so that Finally rolls back on every
            ' exit, including the GoTo PROC_EXIT jumps, which leave the Try block and still run
            ' Finally.
            blnTrn = False

            'トランザクション開始
            cnnRet = FK01.gcnnMain.BeginTrans()
            If cnnRet <> Com01Def.Com01Err.Ok Then
                'トランザクションの開始に失敗しました。
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            Else
                blnTrn = True
            End If

            strSql = ""

            '端末マスタ更新
            strSql = strSql & "UPDATE"
            strSql = strSql & " C01_TANMATU "                     'テーブル名
            strSql = strSql & "SET"
            ' ACTKBN goes to 0, the reverse of FncEntry_C01_TANMATU which sets 1, and the text
            ' columns are reset to a single space rather than an empty string.
            strSql = strSql & " ACTKBN = 0,"                            '利用可否区分
            strSql = strSql & " TANID = ' ',"                           '端末区分
            strSql = strSql & " NETBIOS = ' ',"                         '
            strSql = strSql & " PG_ID = ' ',"                           '
            strSql = strSql & " PG_NM = ' ',"                           'プログラム名
            strSql = strSql & " KAISYA_CD = ' ',"                       '会社コード
            strSql = strSql & " KETDAY = ' ',"                          '確定日付
            strSql = strSql & " INPMAN = ' ' "                          '処理担当者

            strSql = strSql & "WHERE"
            ' Both sides are trimmed (RTRIM in SQL, Trim in VB) so trailing padding in RISID still
            ' matches, and single quotes are doubled so the literal stays intact; an ID of A'1
            ' becomes 'A''1'.
            strSql = strSql & " RTRIM(RISID) = '" & Replace(Trim(FK01.gstrTanmatu), "'", "''") & "'"

            'SQL実行（ロックエラーリトライ処理付き）
            intRetryCount = 0
            ' Up to three attempts with no pause between them: lock, lock, Ok succeeds on the
            ' third try, while three lock errors stop with -20.
            Do While intRetryCount < 3
                cnnRet = FK01.gcnnMain.RunSql(strSql, lngCnt)
                Select Case cnnRet
                    Case Com01Def.Com01Err.Ok
                        ' No matching row, or more than one, counts as failure; the open
                        ' transaction is then rolled back in Finally, so a multi-row update is
                        ' never committed.
                        If lngCnt <> 1 Then
                            PO_ErrMsg = "端末マスタの更新に失敗しました。"
                            GoTo PROC_EXIT
                        End If
                        Exit Do
                    Case Com01Def.Com01Err.LockErr
                        intRetryCount += 1
                        If intRetryCount >= 3 Then
                            intRtn = -20
                            PO_ErrMsg = "他の端末で処理中のため、" _
                                      & "端末マスタを更新できません。"
                            GoTo PROC_EXIT
                        End If
                    Case Else
                        PO_ErrMsg = "端末マスタの更新に失敗しました。"
                        GoTo PROC_EXIT
                End Select
            Loop

            ' If Commit fails, blnTrn stays True, so Finally issues a rollback and intRtn is still
            ' -255.
            cnnRet = FK01.gcnnMain.Commit()
            If cnnRet <> Com01Def.Com01Err.Ok Then
                'トランザクションの確定に失敗しました。
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                GoTo PROC_EXIT
            Else
                blnTrn = False
            End If

            intRtn = 0

        Catch ex As Exception
            ' Any exception leaves intRtn at -255 and overwrites PO_ErrMsg with the exception text
            ' plus this module and method name.
            Dim TraceFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & TraceFrame.GetMethod.ReflectedType.ToString _
                            & vbCrLf & TraceFrame.GetMethod.Name

        Finally
            If blnTrn Then
                'トランザクション中の場合はロールバック
                FK01.gcnnMain.RollBack()
                blnTrn = False
            End If

        End Try

PROC_EXIT:
        Return (intRtn)

    End Function

    '==========================================================================
    '   関 数 名  :  FncEntry_C01_TANMATU
    '   機能説明  :  端末マスタのこの端末の行を稼動中にする（会社・担当者・PC名）
    '   備    考  :  メニューの起動時と会社選択の後。終了時は FncClear_C01_TANMATU で戻す
    '
    '   引    数  :   ARG1  -  IN/OUT  -  String : エラーメッセージ
    '
    '   復 帰 値  :   0:正常      0以外:エラー
    '==========================================================================
    Public Function FncEntry_C01_TANMATU(ByRef PO_ErrMsg As String) As Integer

        ' Unlike the clear routines, this runs without a transaction, retry or Try block, so a
        ' database exception reaches the caller. The four trailing values line up with @p0 to @p3
        ' in that order; KAISYA_CD is stored untrimmed while the others are trimmed, and MNT_YMD
        ' takes the server's GETDATE(). Passing 0 for the count means the result depends only on
        ' RunSql's return code, not on how many rows changed.
        PO_ErrMsg = ""
        If FK01.gcnnMain.RunSql("UPDATE C01_TANMATU SET ACTKBN = 1, NETBIOS = @p0, KAISYA_CD = @p1, INPMAN = @p2, MNT_YMD = GETDATE() " &
                                "WHERE RTRIM(RISID) = @p3", 0,
                                Trim(FK01.gstrTanmatuName), FK01.gstrKaiCd, Trim(FK01.gstrInpMan), Trim(FK01.gstrTanmatu)) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "端末マスタの更新に失敗しました。"
            Return -255
        End If
        Return 0

    End Function

    '==========================================================================
    '   関 数 名  :  FncRead_C01_TANMATU
    '   機能説明  :  端末マスタを読む
    '   備    考  :
    '
    '   引    数  :   ARG1  -  IN/OUT  -  DataSet : 取得先データセット
    '             :   ARG2  -  IN/OUT  -  String  : エラーメッセージ
    '
    '   復 帰 値  :   0:正常      0以外:エラー
    '
    '   作 成 日  :  H18/**/**     (****)
    '  更　　新   :
    '  備    考   :
    '==========================================================================
    Public Function FncRead_C01_TANMATU(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Const FncNm As String = "FncRead_C01_TANMATU"


        Dim cnnRet As Com01Def.Com01Err     'DB呼出結果
        Dim strSQL As New StringBuilder
        Dim strMsg As String                    'メッセージ格納域
        Dim lngIDX As Integer                   '要素数格納
        Dim lngCnt As Integer                   '作業用カウンタ
        Dim intRtn As Integer

        intRtn = -255
        Try
            PO_ErrMsg = ""

            ' A caller-created DataSet is required; Nothing returns -255 with a message instead of
            ' creating one, so the caller keeps ownership and disposal.
            If PO_ds Is Nothing Then
                PO_ErrMsg = "取得先DataSetがNothingです"
                GoTo PROC_EXIT
            End If

            ' Loads every column of every terminal row in RISID order, passing an empty table
            ' name; any negative result code counts as failure and leaves intRtn at -255.
            cnnRet = FK01.gcnnMain.ExecuteAdapter("SELECT * FROM C01_TANMATU ORDER BY RISID", PO_ds, "")

            If cnnRet < 0 Then
                PO_ErrMsg = "端末マスタの取得に失敗しました。"
                GoTo PROC_EXIT
            End If

            intRtn = 0

        Catch ex As Exception
            Dim TraceFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & TraceFrame.GetMethod.ReflectedType.ToString _
                                        & vbCrLf & TraceFrame.GetMethod.Name

        Finally

        End Try

PROC_EXIT:
        FncRead_C01_TANMATU = intRtn
    End Function

    '==========================================================================
    '   関 数 名  :  FncClear_C01_TANMATU_All
    '   機能説明  :  端末マスタと起動PGテーブルをクリアする
    '   備    考  :
    '
    '   引    数  :   ARG1  -  IN      -  String : 履歴ID
    '             :   ARG2  -  IN/OUT  -  String : エラーメッセージ
    '
    '   復 帰 値  :   0:正常      0以外:エラー
    '
    '   作 成 日  :  H18/**/**     (****)
    '  更　　新   :
    '  備    考   :
    '==========================================================================
    Public Function FncClear_C01_TANMATU_All(ByVal PI_RisId As String, _
                              ByRef PO_ErrMsg As String) As Integer

        ' Both statements share one transaction, so they commit together or, on a failure before
        ' Commit, are rolled back together. PI_RisId acts only as a switch: when it is non-blank,
        ' both statements exclude FK01.gstrTanmatu; when blank, every row in both tables is
        ' affected, this terminal's included.
        Const FncNm As String = "FncClear_C01_TANMATU_All"

        Dim blnTrn As Boolean                       'トランザクション中フラグ
        Dim strMsg As String                        'メッセージ格納域
        Dim strSql As StringBuilder = New StringBuilder
        Dim cnnRet As Com01Def.Com01Err             'DB呼出結果
        Dim lngCnt As Integer                       'SQL処理結果格納
        Dim intRetryCount As Integer                'リトライカウンタ
        Dim intRtn As Integer                       '返却値

        blnTrn = False
        intRtn = -255

        Try

            PO_ErrMsg = ""


            'トランザクション開始
            cnnRet = FK01.gcnnMain.BeginTrans()
            If cnnRet <> Com01Def.Com01Err.Ok Then
                'トランザクションの開始に失敗しました。
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            Else
                blnTrn = True
            End If

            ' One builder is reused for both statements, so its length is reset before each.
            strSql.Length = 0           '初期化

            '端末マスタ更新
            strSql.Append("UPDATE C01_TANMATU SET")
            strSql.Append(" ACTKBN = 0,")                            '利用可否区分
            strSql.Append(" TANID = ' ',")                           '端末区分
            strSql.Append(" NETBIOS = ' ',")                         '
            strSql.Append(" PG_ID = ' ',")                           '
            strSql.Append(" PG_NM = ' ',")                           'プログラム名
            strSql.Append(" KAISYA_CD = ' ',")                       '会社コード
            strSql.Append(" KETDAY = ' ',")                          '確定日付
            strSql.Append(" INPMAN = ' ' ")                          '処理担当者

            If Trim(PI_RisId) <> "" Then
                strSql.Append("WHERE")
                ' With gstrTanmatu set to T01, every other RISID is blanked while T01 keeps its
                ' values.
                strSql.Append(" RTRIM(RISID) <> '" & Replace(Trim(FK01.gstrTanmatu), "'", "''") & "'")
            End If

            'SQL実行（ロックエラーリトライ処理付き）
            intRetryCount = 0
            ' Passing 0 for the count means any number of updated rows, none included, is
            ' accepted; only lock errors are retried, up to three times, giving -20 on the third.
            Do While intRetryCount < 3
                cnnRet = FK01.gcnnMain.RunSql(strSql.ToString, 0)
                Select Case cnnRet
                    Case Com01Def.Com01Err.Ok
                        Exit Do
                    Case Com01Def.Com01Err.LockErr
                        intRetryCount += 1
                        If intRetryCount >= 3 Then
                            intRtn = -20
                            PO_ErrMsg = "他の端末で処理中のため、" _
                                      & "端末マスタを更新できません。"
                            GoTo PROC_EXIT
                        End If
                    Case Else
                        PO_ErrMsg = "端末マスタの更新に失敗しました。"
                        GoTo PROC_EXIT
                End Select
            Loop


            '起動PGテーブルの関連データを削除
            strSql.Length = 0           '初期化
            strSql.Append("DELETE FROM C14_ACTIVE_PG ")
            If Trim(PI_RisId) <> "" Then
                strSql.Append("WHERE")
                ' C14 is filtered on TANID with the same terminal value used against RISID in C01,
                ' so both tables are cleared for the same set of terminals.
                strSql.Append(" TANID <> '" & Replace(Trim(FK01.gstrTanmatu), "'", "''") & "'")
            End If

            'SQL実行（ロックエラーリトライ処理付き）
            intRetryCount = 0
            Do While intRetryCount < 3
                cnnRet = FK01.gcnnMain.RunSql(strSql.ToString, 0)
                Select Case cnnRet
                    Case Com01Def.Com01Err.Ok
                        Exit Do
                    Case Com01Def.Com01Err.LockErr
                        intRetryCount += 1
                        If intRetryCount >= 3 Then
                            intRtn = -20
                            PO_ErrMsg = "他の端末で処理中のため、" _
                                      & "起動PGﾃｰﾌﾞﾙを削除できません。"
                            GoTo PROC_EXIT
                        End If
                    Case Else
                        PO_ErrMsg = "起動PGﾃｰﾌﾞﾙの削除に失敗しました。"
                        GoTo PROC_EXIT
                End Select
            Loop

            'トランザクションのCommit
            FK01.gcnnMain.Commit()
            ' Commit is called without inspecting its result, and blnTrn is cleared right after,
            ' so Finally will not roll back from here on.
            blnTrn = False

            'リターンコード
            intRtn = 0

        Catch ex As Exception
            Dim TraceFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & TraceFrame.GetMethod.ReflectedType.ToString _
                            & vbCrLf & TraceFrame.GetMethod.Name

        Finally
            ' Rolls back only when an error code is set and the transaction is still open; after
            ' Commit, intRtn is 0 and nothing happens.
            If intRtn <> 0 And blnTrn Then
                'トランザクション中の場合はロールバック
                FK01.gcnnMain.RollBack()
                blnTrn = False
            End If
        End Try

PROC_EXIT:
        FncClear_C01_TANMATU_All = intRtn

    End Function

    '****************************************************************************************
    '   関数名      : FncRead_C14_ACTIVE_PG
    '   機能概要    :起動PGテーブルを読む
    '   備考        :
    '       引数    :   ARG1  -   IN        -   String    :端末ID
    '               :   ARG2  -   IN        -   String    :会社コード
    '       復帰値  :起動PG配列（先頭は空文字）
    '   変更履歴    :1.0.0   2009.**.** *** 新規作成
    '****************************************************************************************
    Public Function FncRead_C14_ACTIVE_PG(ByVal PI_RisId As String, ByVal PI_KaiCd As String) As String()

        ' Element 0 of the result is an empty string and each later element is PG_NM(PG_ID) for
        ' one C14 row, in PG_ID order. On a read failure or exception the message is shown in
        ' Finally and the result stays the one-element {""} array.
        Const FuncNm As String = "FncRead_C14_ACTIVE_PG"

        Dim cnnRet As Com01Def.Com01Err     'DB呼出結果
        Dim strSql As StringBuilder
        Dim objDs As DataSet                'データセット
        Dim strMsg As String                'エラーメッセージ
        Dim lngIDX As Integer                   '要素数格納
        Dim lngCnt As Integer                   '作業用カウンタ
        Dim strPgOUT() As String                '戻り値()

        strSql = New StringBuilder
        objDs = Nothing
        strMsg = ""
        strPgOUT = {""}

        Try
            'SQL文編集
            strSql.Length = 0   '初期化
            strSql.Append("SELECT ")
            ' IsNull turns missing values into '', and the LEFT JOIN keeps C14 rows with no
            ' C12_PROGRAM match for the same company, so such a program is listed as (PG_ID) with
            ' an empty name.
            strSql.Append(" IsNull(C14.PG_ID, '') AS PG_ID, ")
            strSql.Append(" IsNull(C12.PG_NM, '') AS PG_NM ")
            strSql.Append("FROM ")
            strSql.Append(" C14_ACTIVE_PG AS C14 ")
            strSql.Append(" LEFT JOIN C12_PROGRAM AS C12 ON ")
            strSql.Append(" C12.PG_ID = C14.PG_ID AND C12.KAISYA_CD = C14.KAISYA_CD ")
            strSql.Append("WHERE ")
            ' The terminal ID and company code are matched exactly as given, untrimmed, with
            ' single quotes doubled.
            strSql.Append(" C14.TANID = '" & Replace(PI_RisId, "'", "''") & "' AND ")
            strSql.Append(" C14.KAISYA_CD = '" & Replace(PI_KaiCd, "'", "''") & "' ")
            strSql.Append("ORDER BY C14.PG_ID")

            objDs = New DataSet
            cnnRet = FK01.gcnnMain.ExecuteAdapter(strSql.ToString, objDs, "")
            If cnnRet < 0 Then
                strMsg = "起動PGﾃｰﾌﾞﾙの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If
            ' ReDim to Rows.Count gives Rows.Count + 1 slots; with two rows found the array has
            ' three elements: "", "name1(ID1)" and "name2(ID2)".
            ReDim strPgOUT(objDs.Tables(0).Rows.Count)

            strPgOUT(0) = ""

            For lngCnt = 0 To (objDs.Tables(0).Rows.Count - 1)
                ' The CType conversions do not meet DBNull because the SELECT replaced nulls with
                ' ''.
                strPgOUT(lngCnt + 1) = CType(objDs.Tables(0).Rows(lngCnt)("PG_NM"), String) + "(" + CType(objDs.Tables(0).Rows(lngCnt)("PG_ID"), String) + ")"
            Next lngCnt

        Catch ex As Exception
            Dim TraceFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & TraceFrame.GetMethod.ReflectedType.ToString _
                                        & vbCrLf & TraceFrame.GetMethod.Name

        Finally
            'データセットがnothingでなければ
            'メモリ解放
            If Not objDs Is Nothing Then
                ' objDs is local, so it is disposed here on every path, including the GoTo after a
                ' failed read.
                objDs.Dispose()
                objDs = Nothing
            End If

            ' Errors are reported to the user here rather than returned, so callers only see the
            ' fallback {""} array.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:
        FncRead_C14_ACTIVE_PG = strPgOUT
    End Function

    '==========================================================================
    '   関 数 名  :  FncClear_C14_ACTIVE_PG
    '   機能説明  :  起動PGテーブルから指定データを削除する
    '   備    考  :
    '
    '   引    数  :   ARG1  -  IN      -  String : 端末ID
    '             :   ARG2  -  IN      -  String : プログラムID
    '             :   ARG3  -  IN/OUT  -  String : エラーメッセージ
    '
    '   復 帰 値  :   0:正常  15:該当データ無し  その他:エラー
    '
    '   作 成 日  :  H18/**/**     (****)
    '  更　　新   :
    '  備    考   :
    '==========================================================================
    Public Function FncClear_C14_ACTIVE_PG(ByVal PI_TanmatuId As String, ByVal PI_PgId As String,
                              ByRef PO_ErrMsg As String) As Integer

        ' Deletes one active-program row keyed by terminal, program and FK01.gstrKaiCd. It returns
        ' 0 when exactly one row is removed, 15 when the delete ran but removed some other count,
        ' -20 on a lock error and -255 otherwise.
        Const FncNm As String = "FncClear_C14_ACTIVE_PG(Ext)"

        Dim blnTrn As Boolean                       'トランザクション中フラグ

        Dim strSQL As StringBuilder = New StringBuilder
        Dim cnnRet As Com01Def.Com01Err             'DB呼出結果
        Dim lngCnt As Integer                       'SQL処理結果格納
        Dim intRetryCount As Integer                'リトライカウンタ
        Dim intRtn As Integer                       '返却値

        blnTrn = False
        intRtn = -255

        ' Blank IDs are rejected before any transaction starts, so those exits need no rollback; a
        ' Nothing argument makes .Trim throw, which the Catch turns into PO_ErrMsg with -255.
        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '引数変換
            If PI_TanmatuId.Trim = "" Then
                'エラーメッセージの編集を行う
                PO_ErrMsg = "端末IDを指定してください"
                GoTo PROC_EXIT
            End If
            If PI_PgId.Trim = "" Then
                'エラーメッセージの編集を行う
                PO_ErrMsg = "プログラムIDを指定してください"
                GoTo PROC_EXIT
            End If

            'トランザクション開始
            cnnRet = FK01.gcnnMain.BeginTrans()
            If cnnRet <> Com01Def.Com01Err.Ok Then
                'トランザクションの開始に失敗しました。
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            Else
                blnTrn = True
            End If


            strSQL.Length = 0           '初期化

            strSQL.Append("DELETE  FROM C14_ACTIVE_PG ")
            strSQL.Append("WHERE")
            strSQL.Append(" TANID = '" & Replace(Trim(PI_TanmatuId), "'", "''") & "' AND ")
            strSQL.Append(" PG_ID = '" & Replace(Trim(PI_PgId), "'", "''") & "' AND ")
            ' The company code comes from FK01.gstrKaiCd untrimmed while both IDs are trimmed, so
            ' the same program under another company is left alone.
            strSQL.Append(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            'SQL実行
            lngCnt = 0
            intRetryCount = 0
            ' There is a single attempt with no retry loop, unlike the C01 routines, so the first
            ' LockErr returns -20 and the transaction is rolled back.
            cnnRet = FK01.gcnnMain.RunSql(strSQL.ToString, lngCnt)
            Select Case cnnRet
                Case Com01Def.Com01Err.Ok
                    ' A count other than one still goes on to commit: no row, or two duplicate
                    ' rows deleted, both give 15 while the deletion stands.
                    If lngCnt <> 1 Then
                        '起動PGに該当データ無し
                        intRtn = 15
                    End If
                Case Com01Def.Com01Err.LockErr
                    intRetryCount += 1
                    PO_ErrMsg = "他の端末で処理中のため、起動プログラムデータを削除できません。"
                    intRtn = -20
                    GoTo PROC_EXIT
                Case Else
                    PO_ErrMsg = "起動プログラムデータの削除に失敗しました。"
                    GoTo PROC_EXIT
            End Select

            ' Commit's result is not inspected; blnTrn is cleared so Finally will not roll back
            ' afterwards.
            FK01.gcnnMain.Commit()
            blnTrn = False

            ' Only the untouched -255 becomes 0, so a 15 set above survives as the return value.
            If intRtn = -255 Then
                intRtn = 0
            End If

        Catch ex As Exception
            Dim TraceFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & TraceFrame.GetMethod.ReflectedType.ToString _
                            & vbCrLf & TraceFrame.GetMethod.Name

        Finally
            ' Rolls back on the -255 and -20 paths that opened a transaction; with 15 the work is
            ' already committed and blnTrn is False.
            If intRtn <> 0 And blnTrn Then
                'トランザクション中の場合はロールバック
                FK01.gcnnMain.RollBack()
                blnTrn = False
            End If

        End Try

PROC_EXIT:
        Return (intRtn)
    End Function

End Module
