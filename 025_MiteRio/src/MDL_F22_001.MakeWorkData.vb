' Builds progress-bar budgets for five processing steps, then fills the work journal tables for
' sales, receipts and purchases. SetStepInfo must run before any MakeWkData_* function: those
' functions add to m_Step_MakeWk.PbrVal and report against the PbrMax it computes. Each
' MakeWkData_* function first calls its Insert_..._Kuro routine. Only when g_nOutKbn is Mi and
' gunyAKAKUROTENKI_KBN is Ari does it also read two sets of DATA_NO values, look each one up in
' the matching header log table, and write Insert_..._Aka rows. All of them return 0 on success,
' -100 on cancel and -255 on error, with PO_ErrMsg carrying the text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win

Partial Module MDL_F22_001

#Region "変数（入力パラメータ）"

    '----- 出力区分

#End Region

    'ステップ情報セット 2018/10/23 add 
    Private Function SetStepInfo(ByRef PO_ErrMsg As String) As Integer

        Const Namespace_Name_const As String = "MiteRio.MDL_F22_001"      '当関数を含むネームスペース名称
        Const Function_Name_const As String = "SetStepInfo"                 '当関数名

        Dim lngIdx As Integer       'LOOP Index

        Try

            '変数初期化
            SetStepInfo = -255
            ' The result stays -255 until every step record below has been filled, so an exception
            ' part-way through reports an error while some m_Step_* records already hold new
            ' values.
            PO_ErrMsg = ""

            ' -------------------------------------
            ' STEP No.0
            '   STEP名：奉行仕訳ワーク(売上/入金/仕入) 2018/10/23 add
            ' -------------------------------------
            Dim lngPbrMax1 As Integer
            Dim lngKensu1 As Integer

            '伝票単位の件数を求める
            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then
                ' 300 matches what each MakeWkData_* function commits to PbrVal in the Mi/Ari
                ' case: 100 after the Kuro insert, 100 after the first loop and 100 after the
                ' second. Otherwise only the first 100 is committed, hence 100.
                lngKensu1 = 300                '赤黒転記区分あり
            Else
                lngKensu1 = 100
            End If

            '--- プログレスバーの最大値をセット
            lngPbrMax1 = 0
            '--- 売上
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax1 += lngKensu1
            End If
            '--- 入金
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax1 += lngKensu1
            End If
            '--- 仕入
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax1 += lngKensu1
            End If
            '--- 車両仕入
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax1 += lngKensu1
            End If

            m_Step_MakeWk.StepNo = 0
            m_Step_MakeWk.PbrVal = 0
            ' Example: sales, receipts, purchases and vehicle purchases all enabled with Mi/Ari
            ' gives PbrMax = 4 * 300 = 1200. The same four kinds without Ari give 400, and none
            ' enabled gives 0.
            m_Step_MakeWk.PbrMax = lngPbrMax1

            ' -------------------------------------
            ' STEP No.1
            '   STEP名：金額項目  2018/10/23 add
            ' -------------------------------------
            Dim lngPbrMax2 As Integer

            ' The amount step budgets 500 each for sales and purchases only. Receipts and vehicle
            ' purchases add nothing, so with both sales and purchases enabled PbrMax is 1000.
            lngPbrMax2 = 0

            '--- プログレスバーの最大値をセット
            '--- 売上
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax2 += 500
            End If
            '--- 仕入
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax2 += 500
            End If

            m_Step_SetKin.StepNo = 1
            m_Step_SetKin.PbrVal = 0
            m_Step_SetKin.PbrMax = lngPbrMax2

            ' -------------------------------------
            ' STEP No.2
            '   STEP名：会計システムデータファイルレイアウト(売上/入金/仕入/商品)  2018/10/23 add
            ' -------------------------------------
            Dim lngPbrMax3 As Integer
            Dim lngKensu3 As Integer

            '明細単位の件数を取得する
            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then
                ' The per-detail unit is 200 under Mi/Ari and 100 otherwise. For example, three
                ' enabled kinds under Mi/Ari give 3 * 200 = 600.
                lngKensu3 = 200                '赤黒転記区分あり
            Else
                lngKensu3 = 100
            End If

            '--- プログレスバーの最大値をセット
            lngPbrMax3 = 0
            '--- 売上
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax3 += (1 * lngKensu3)
            End If
            '--- 入金
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax3 += (1 * lngKensu3)
            End If
            '--- 仕入
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax3 += (1 * lngKensu3)
            End If
            '--- 車両仕入
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                '伝票計上区分あり
                lngPbrMax3 += (1 * lngKensu3)
            End If

            m_Step_ReadWk.StepNo = 2
            m_Step_ReadWk.PbrVal = 0
            m_Step_ReadWk.PbrMax = lngPbrMax3

            ' -------------------------------------
            ' STEP No.3
            '   STEP名：ＤＢ更新処理 2018/10/23 add
            ' -------------------------------------
            Dim lngPbrMax4 As Integer

            ' The DB update step always starts at 100. The extra amounts below apply only when
            ' g_nOutKbn is Mi, so any other output mode leaves PbrMax at 100 whatever kinds are
            ' enabled.
            lngPbrMax4 = 100

            '--- プログレスバーの最大値をセット
            If g_nOutKbn = genmOutKbn.Mi Then
                '売上
                If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                    lngPbrMax4 += 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        ' Under Ari, sales and purchases add 200 extra, while receipts and vehicle
                        ' purchases add only 100. Example: sales and receipts enabled under Mi/Ari
                        ' gives 100 + (100 + 200) + (100 + 100) = 600.
                        lngPbrMax4 += 200
                    End If
                End If
                '入金
                If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                    lngPbrMax4 += 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        lngPbrMax4 += 100
                    End If
                End If
                '仕入
                If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                    lngPbrMax4 += 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        lngPbrMax4 += 200
                    End If
                End If
                '車両仕入
                If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                    lngPbrMax4 += 100
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        lngPbrMax4 += 100
                    End If
                End If
            End If

            m_Step_UpdateDb.StepNo = 3
            m_Step_UpdateDb.PbrVal = 0
            m_Step_UpdateDb.PbrMax = lngPbrMax4

            ' -------------------------------------
            ' STEP No.4
            '   STEP名：会計テキストファイル出力  2018/10/23 add
            ' -------------------------------------

            m_Step_WriteTxt.StepNo = 4
            m_Step_WriteTxt.PbrVal = 0
            ' The text-output step gets PbrMax 0 here, so it carries no precomputed budget from
            ' this function.
            m_Step_WriteTxt.PbrMax = 0


            ' This is the only place the function reports success; an exception skips it and
            ' leaves -255.
            SetStepInfo = 0

        Catch objException As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message ends with its reflected
            ' type and method name, each separated by blank lines from the exception text.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = objException.Message _
                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name
        Finally

        End Try

    End Function

    'フレーム名  ：車両仕入（奉行会計)
    '処理名      ：奉行仕訳ワーク(売上）（履歴データの書込）
    '機能        ：PI_nSnKbn区分の奉行仕訳ワーク（売上/入金/仕入/車両仕入）に書き込む
    'パラメータ  ：PI_frmSyori      (I) 処理情報画面(ポインタ)            2018/10/23 add
    '            ：PO_ErrMsg        (O) エラー時メッセージ

    '戻り値      ：   0 = 正常
    '            ：-100 = キャンセル
    '            ：-255 = エラー
    '機能詳細    ：
    'その他      ：
    Private Function MakeWkData_Uri(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        Const Namespace_Name_const As String = "MiteRio.MDL_F22_001"      '当関数を含むネームスペース名称
        Const Function_Name_const As String = "MakeWkData_Uri"              '当関数名

        Dim rs As Com01Def.Com01Err
        Dim ds1 As DataSet
        Dim ds2 As DataSet
        Dim intRtn As Integer

        'レコードセット
        Dim intKey As Integer
        Dim strLogCd As String = ""             '伝票
        Dim strSql As String                    'SQL文
        Dim strSql2 As String                    'SQL文
        Dim lngIdx1 As Integer
        Dim lngIdx2 As Integer                  'LOOPインデックス


        ' The result defaults to -255, so every early Exit Function after a failed call or read
        ' returns an error. Only the cancel branch sets -100 and only the end of the Try sets 0.
        MakeWkData_Uri = -255

        ' Both DataSets start as Nothing so the Finally block disposes only those that were
        ' actually created.
        ds2 = Nothing
        ds1 = Nothing


        Try

            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '------------------------------------------------------
            '   1.奉行仕訳ワーク(売上)に書き込む
            '------------------------------------------------------
            intRtn = Insert_WF22_SIWAKE_URI_Kuro(PO_ErrMsg)
            ' A nonzero result from the insert leaves PO_ErrMsg as the callee set it, and the
            ' function returns -255 before touching the progress bar.
            If intRtn <> 0 Then
                'エラーメッセージ初期設定済
                Exit Function
            End If

            '--- プログレスバー（STEP No.0）
            m_Step_MakeWk.PbrVal += 100
            ' This first 100 of step 0 is committed in every mode. It is the whole per-kind budget
            ' when not Mi/Ari (lngKensu1 = 100).
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)


            '------------------------------------------------------
            '   2.売上データの描画
            '------------------------------------------------------
            '会計データの作成
            '赤黒ありの場合はDR11_URI_HD_LOG,DR12_URI_DT_LOG

            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then

                '赤黒データの作成
                strSql = ""
                strSql += "SELECT "
                ' DISTINCT makes a DATA_NO that appears on several work rows get one lookup and
                ' one insert. The filter takes rows with LOG_FL 0, TENSO_FL 2 and DATA_KBN Real.
                strSql += " DISTINCT SW.DATA_NO "
                strSql += "FROM "
                strSql += " WF22_SIWAKE_URI AS SW "
                strSql += "WHERE "
                strSql += " SW.LOG_FL = " & 0 & " AND "                                             '処理区分
                strSql += " SW.TENSO_FL = " & 2 & " AND "                                           '転送FL
                strSql += " SW.DATA_KBN = " & enmDataKbn.Real & " "                                               'データ区分

                ds2 = New DataSet

                rs = gcnnMain.ExecuteAdapter(strSql, ds2, "")
                Select Case rs
                    ' Ok and Inv both continue into the loop; any other result sets the
                    ' read-failure message and returns -255.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                        Exit Function
                End Select

                '赤黒データを描く
                For lngIdx1 = 0 To ds2.Tables(0).Rows.Count - 1
                    ' Each DATA_NO is looked up in DR11_URI_HD_LOG. The strLogCd variable passed
                    ' here is the same one handed to the insert below and is reused across
                    ' iterations and by the second loop.
                    intRtn = Seek_DR11_URI_HD_LOG(ds2.Tables(0).Rows(lngIdx1)("DATA_NO"), strLogCd, PO_ErrMsg)
                    If intRtn <> 0 Then
                        'エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '奉行仕訳ワーク(売上)に書き込む
                    intRtn = Insert_WF22_SIWAKE_URI_Aka(ds2.Tables(0).Rows(lngIdx1)("DATA_NO"), strLogCd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")
                    If intRtn <> 0 Then
                        ' エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '--- プログレスバー（STEP No.0）
                    Dim lngPbrVal As Integer
                    ' The shown value is the committed PbrVal plus this loop's share of 100.
                    ' Example: with 3 rows, row 1 gives CInt(100/3) = 33, row 2 gives CInt(200/3)
                    ' = 67 and row 3 gives 100. PbrVal itself is not changed, so the display falls
                    ' back if nothing commits. The division cannot be by zero because the loop
                    ' body runs only when Rows.Count is at least 1.
                    lngPbrVal = m_Step_MakeWk.PbrVal + CInt(((lngIdx1 + 1) * 100) / ds2.Tables(0).Rows.Count)
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, lngPbrVal, m_Step_MakeWk.PbrMax)

                    ' DoEvents lets the form repaint and register a Cancel click, so cancellation
                    ' is noticed only between rows, after that row's insert has finished.
                    Application.DoEvents()
                    '--- キャンセルボタンが押された？
                    If PI_frmSyori.CancelClicked Then
                        ' Cancel returns -100 with its own message, and the Finally block still
                        ' disposes the DataSets.
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '--- プログレスバー（STEP No.0）
                m_Step_MakeWk.PbrVal += 100
                ' This commits the first loop's 100 (PbrVal is now base + 200), even when the loop
                ' ran zero times.
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)


                '履歴データ削除により履歴テーブルに残っている削除データ
                strSql = ""
                strSql += "SELECT "
                ' Deleted-history headers are the DR11_URI_HD_LOG rows with LOG_FL 4 and TENSO_FL
                ' 2 for the current company. Single quotes in gstrKaiCd are doubled so the value
                ' stays one SQL string literal.
                strSql += " UHL.DATA_NO, UHL.MNT_YMD "
                strSql += "FROM "
                strSql += " DR11_URI_HD_LOG AS UHL "
                strSql += "WHERE "
                strSql += " UHL.LOG_FL = " & 4 & " AND "
                strSql += " UHL.TENSO_FL = " & 2 & " AND "
                strSql += " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                ds1 = New DataSet

                rs = gcnnMain.ExecuteAdapter(strSql, ds1, "")
                Select Case rs
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select

                '削除データを描く
                For lngIdx2 = 0 To ds1.Tables(0).Rows.Count - 1
                    ' The DATA_NO found in the header log is looked up again through
                    ' Seek_DR11_URI_HD_LOG so that strLogCd is refreshed for this row before the
                    ' insert.
                    intRtn = Seek_DR11_URI_HD_LOG(ds1.Tables(0).Rows(lngIdx2)("DATA_NO"), strLogCd, PO_ErrMsg)
                    If intRtn <> 0 Then
                        'エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '奉行仕訳ワーク(売上)に書き込む
                    intRtn = Insert_WF22_SIWAKE_URI_Aka(ds1.Tables(0).Rows(lngIdx2)("DATA_NO"), strLogCd, enmDataKbn.Rireki_Del, PO_ErrMsg, ds1.Tables(0).Rows(lngIdx2)("MNT_YMD"))
                    If intRtn <> 0 Then
                        ' エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '--- プログレスバー（STEP No.0）
                    Dim lngPbrVal As Integer
                    ' The progress arithmetic matches the first loop but is based on ds1's row
                    ' count, so this loop again spans 100 units above the committed PbrVal.
                    lngPbrVal = m_Step_MakeWk.PbrVal + CInt(((lngIdx2 + 1) * 100) / ds1.Tables(0).Rows.Count)
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, lngPbrVal, m_Step_MakeWk.PbrMax)

                    Application.DoEvents()
                    '--- キャンセルボタンが押された？
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Uri = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '--- プログレスバー（STEP No.0）
                m_Step_MakeWk.PbrVal += 100
                ' This is the third committed 100, bringing this kind's total to 300, the
                ' lngKensu1 value SetStepInfo reserved for Mi/Ari.
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            End If

            ' Reaching here means the Kuro insert and, under Mi/Ari, both loops completed without
            ' error or cancel.
            MakeWkData_Uri = 0


        Catch objException As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)

            ' Any exception leaves the result at -255 and turns the message into exception text
            ' plus this method's type and name.
            PO_ErrMsg = objException.Message _
                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name

        Finally

            Try

                ' The Finally block also runs on every Exit Function. Disposal errors are
                ' swallowed by the inner Try, so cleanup never changes the return value or
                ' PO_ErrMsg.
                If ds2 IsNot Nothing Then ds2.Dispose() : ds2 = Nothing
                If ds1 IsNot Nothing Then ds1.Dispose() : ds1 = Nothing

            Catch objException As Exception

            Finally

            End Try

        End Try

    End Function

    'フレーム名  ：車両仕入（奉行会計)
    '処理名      ：奉行仕訳ワーク(入金)（履歴データの書込）
    '機能        ：PI_nSnKbn区分の奉行仕訳ワーク（売上/入金/仕入/車両仕入）に書き込む
    'パラメータ  ：PI_frmSyori      (I) 処理情報画面(ポインタ)            2018/10/23 add
    '            ：PO_ErrMsg        (O) エラー時メッセージ

    '戻り値      ：   0 = 正常
    '            ：-100 = キャンセル
    '            ：-255 = エラー
    '機能詳細    ：
    'その他      ：
    Private Function MakeWkData_Nyk(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        Const Namespace_Name_const As String = "MiteRio.MDL_F22_001"      '当関数を含むネームスペース名称
        Const Function_Name_const As String = "MakeWkData_Nyk"              '当関数名

        Dim rs As Com01Def.Com01Err
        Dim ds1 As DataSet
        Dim ds2 As DataSet
        Dim intRtn As Integer

        'レコードセット
        Dim intKey As Integer
        Dim strLogCd As String = ""             '伝票
        Dim strSql As String                    'SQL文
        Dim strSql2 As String                    'SQL文
        Dim lngIdx1 As Integer
        Dim lngIdx2 As Integer                  'LOOPインデックス


        ' Receipts follow the same flow as MakeWkData_Uri, using WF22_SIWAKE_NYK and
        ' DR71_NYUKN_HD_LOG. The -255 default covers every early exit.
        MakeWkData_Nyk = -255

        ds2 = Nothing
        ds1 = Nothing


        Try

            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '------------------------------------------------------
            '   1.奉行仕訳ワーク(入金)に書き込む
            '------------------------------------------------------
            intRtn = Insert_WF22_SIWAKE_NYK_Kuro(PO_ErrMsg)
            ' A failed receipt Kuro insert exits with -255 and the callee's message, before any
            ' progress is committed.
            If intRtn <> 0 Then
                'エラーメッセージ初期設定済
                Exit Function
            End If

            '--- プログレスバー（STEP No.0）
            m_Step_MakeWk.PbrVal += 100
            ' The first 100 of this kind's step 0 budget is committed regardless of mode.
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            '------------------------------------------------------
            '   2.入金データの描画
            '------------------------------------------------------
            '会計データの作成
            '赤黒ありの場合はDR71_NYUKN_HD_LOG,DR72_NYUKN_DT_LOG

            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then

                '赤黒データの作成
                strSql = ""
                strSql += "SELECT "
                ' Distinct receipt DATA_NO values come from work rows with LOG_FL 0, TENSO_FL 2
                ' and DATA_KBN Real.
                strSql += " DISTINCT SW.DATA_NO "
                strSql += "FROM "
                strSql += " WF22_SIWAKE_NYK AS SW "
                strSql += "WHERE "
                strSql += " SW.LOG_FL = " & 0 & " AND "                                             '処理区分
                strSql += " SW.TENSO_FL = " & 2 & " AND "                                           '転送FL
                strSql += " SW.DATA_KBN = " & enmDataKbn.Real & " "                                               'データ区分

                ds2 = New DataSet

                rs = gcnnMain.ExecuteAdapter(strSql, ds2, "")
                Select Case rs
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                        Exit Function
                End Select

                '赤黒データを描く
                For lngIdx1 = 0 To ds2.Tables(0).Rows.Count - 1
                    ' The receipt header log lookup fills the shared strLogCd used by the
                    ' following insert.
                    intRtn = Seek_DR71_NYUKN_HD_LOG(ds2.Tables(0).Rows(lngIdx1)("DATA_NO"), strLogCd, PO_ErrMsg)
                    If intRtn <> 0 Then
                        'エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '奉行仕訳ワーク(入金)に書き込む
                    intRtn = Insert_WF22_SIWAKE_NYK_Aka(ds2.Tables(0).Rows(lngIdx1)("DATA_NO"), strLogCd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")
                    If intRtn <> 0 Then
                        ' エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '--- プログレスバー（STEP No.0）
                    Dim lngPbrVal As Integer
                    ' Example: 4 rows show base + 25, 50, 75 and 100 in turn, while PbrVal waits
                    ' for the commit after the loop.
                    lngPbrVal = m_Step_MakeWk.PbrVal + CInt(((lngIdx1 + 1) * 100) / ds2.Tables(0).Rows.Count)
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, lngPbrVal, m_Step_MakeWk.PbrMax)

                    Application.DoEvents()
                    '--- キャンセルボタンが押された？
                    If PI_frmSyori.CancelClicked Then
                        ' Cancel between rows returns -100.
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '--- プログレスバー（STEP No.0）
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)


                '履歴データ削除により履歴テーブルに残っている削除データ
                strSql = ""
                strSql += "SELECT "
                strSql += " NHL.DATA_NO, NHL.MNT_YMD "
                strSql += "FROM "
                strSql += " DR71_NYUKN_HD_LOG AS NHL "
                strSql += "WHERE "
                strSql += " NHL.LOG_FL = " & 4 & " AND "
                strSql += " NHL.TENSO_FL = " & 2 & " AND "
                ' Only DR71_NYUKN_HD_LOG headers with LOG_FL 4 and TENSO_FL 2 for the current
                ' company are read, with quotes in the company code doubled.
                strSql += " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                ds1 = New DataSet

                rs = gcnnMain.ExecuteAdapter(strSql, ds1, "")
                Select Case rs
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select

                '削除データを描く
                For lngIdx2 = 0 To ds1.Tables(0).Rows.Count - 1
                    intRtn = Seek_DR71_NYUKN_HD_LOG(ds1.Tables(0).Rows(lngIdx2)("DATA_NO"), strLogCd, PO_ErrMsg)
                    If intRtn <> 0 Then
                        'エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '奉行仕訳ワーク(入金)に書き込む
                    intRtn = Insert_WF22_SIWAKE_NYK_Aka(ds1.Tables(0).Rows(lngIdx2)("DATA_NO"), strLogCd, enmDataKbn.Rireki_Del, PO_ErrMsg, ds1.Tables(0).Rows(lngIdx2)("MNT_YMD"))
                    If intRtn <> 0 Then
                        ' エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '--- プログレスバー（STEP No.0）
                    Dim lngPbrVal As Integer
                    lngPbrVal = m_Step_MakeWk.PbrVal + CInt(((lngIdx2 + 1) * 100) / ds1.Tables(0).Rows.Count)
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, lngPbrVal, m_Step_MakeWk.PbrMax)

                    Application.DoEvents()
                    '--- キャンセルボタンが押された？
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Nyk = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '--- プログレスバー（STEP No.0）
                m_Step_MakeWk.PbrVal += 100
                ' After this final 100, receipts have committed 300 under Mi/Ari, matching the
                ' SetStepInfo budget.
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            End If

            MakeWkData_Nyk = 0


        Catch objException As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = objException.Message _
                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name

        Finally

            Try

                ' Cleanup here works as in MakeWkData_Uri: only created DataSets are disposed, and
                ' errors are ignored.
                If ds2 IsNot Nothing Then ds2.Dispose() : ds2 = Nothing
                If ds1 IsNot Nothing Then ds1.Dispose() : ds1 = Nothing

            Catch objException As Exception

            Finally

            End Try

        End Try

    End Function

    'フレーム名  ：車両仕入（奉行会計)
    '処理名      ：奉行仕訳ワーク(仕入)（履歴データの書込）
    '機能        ：PI_nSnKbn区分の奉行仕訳ワーク（売上/入金/仕入/車両仕入）に書き込む
    'パラメータ  ：PI_frmSyori      (I) 処理情報画面(ポインタ)            2018/10/23 add
    '            ：PO_ErrMsg        (O) エラー時メッセージ

    '戻り値      ：   0 = 正常
    '            ：-100 = キャンセル
    '            ：-255 = エラー
    '機能詳細    ：
    'その他      ：
    Private Function MakeWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        Const Namespace_Name_const As String = "MiteRio.MDL_F22_001"      '当関数を含むネームスペース名称
        Const Function_Name_const As String = "MakeWkData_Sir"              '当関数名

        Dim rs As Com01Def.Com01Err
        Dim ds1 As DataSet
        Dim ds2 As DataSet
        Dim intRtn As Integer

        'レコードセット
        Dim intKey As Integer
        Dim strLogCd As String = ""             '伝票
        Dim strSql As String                    'SQL文
        Dim strSql2 As String                    'SQL文
        Dim lngIdx1 As Integer
        Dim lngIdx2 As Integer                  'LOOPインデックス


        ' Purchases follow the same flow, using WF22_SIWAKE_SIR and DR31_SIR_HD_LOG, and start
        ' from a -255 result.
        MakeWkData_Sir = -255

        ds2 = Nothing
        ds1 = Nothing


        Try

            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '------------------------------------------------------
            '   1.奉行仕訳ワーク(仕入)に書き込む
            '------------------------------------------------------
            intRtn = Insert_WF22_SIWAKE_SIR_Kuro(PO_ErrMsg)
            ' A failed purchase Kuro insert returns -255 with the callee's message.
            If intRtn <> 0 Then
                'エラーメッセージ初期設定済
                Exit Function
            End If

            '--- プログレスバー（STEP No.0）
            m_Step_MakeWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            '------------------------------------------------------
            '   2.仕入データの描画
            '------------------------------------------------------
            '会計データの作成
            '赤黒ありの場合はDR31_SIR_HD_LOG,DR32_SIR_DT_LOG

            If (g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari) Then

                '赤黒データの作成
                strSql = ""
                strSql += "SELECT "
                ' Distinct purchase DATA_NO values come from work rows with LOG_FL 0, TENSO_FL 2
                ' and DATA_KBN Real.
                strSql += " DISTINCT SW.DATA_NO "
                strSql += "FROM "
                strSql += " WF22_SIWAKE_SIR AS SW "
                strSql += "WHERE "
                strSql += " SW.LOG_FL = " & 0 & " AND "                                             '処理区分
                strSql += " SW.TENSO_FL = " & 2 & " AND "                                           '転送FL
                strSql += " SW.DATA_KBN = " & enmDataKbn.Real & " "                                               'データ区分

                ds2 = New DataSet

                rs = gcnnMain.ExecuteAdapter(strSql, ds2, "")
                Select Case rs
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                        Exit Function
                End Select

                '赤黒データを描く
                For lngIdx1 = 0 To ds2.Tables(0).Rows.Count - 1
                    ' The purchase header log lookup fills strLogCd for the Rireki_NotDel insert
                    ' that follows.
                    intRtn = Seek_DR31_SIR_HD_LOG(ds2.Tables(0).Rows(lngIdx1)("DATA_NO"), strLogCd, PO_ErrMsg)
                    If intRtn <> 0 Then
                        'エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '奉行仕訳ワーク(仕入)に書き込む
                    intRtn = Insert_WF22_SIWAKE_SIR_Aka(ds2.Tables(0).Rows(lngIdx1)("DATA_NO"), strLogCd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")
                    If intRtn <> 0 Then
                        ' エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '--- プログレスバー（STEP No.0）
                    Dim lngPbrVal As Integer
                    ' Progress is base + CInt((row + 1) * 100 / count), so the last row always
                    ' shows base + 100.
                    lngPbrVal = m_Step_MakeWk.PbrVal + CInt(((lngIdx1 + 1) * 100) / ds2.Tables(0).Rows.Count)
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, lngPbrVal, m_Step_MakeWk.PbrMax)

                    Application.DoEvents()
                    '--- キャンセルボタンが押された？
                    If PI_frmSyori.CancelClicked Then
                        ' Cancel returns -100 after the current row's insert.
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '--- プログレスバー（STEP No.0）
                m_Step_MakeWk.PbrVal += 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)


                '履歴データ削除により履歴テーブルに残っている削除データ
                strSql = ""
                strSql += "SELECT "
                strSql += " SHL.DATA_NO, SHL.MNT_YMD "
                strSql += "FROM "
                strSql += " DR31_SIR_HD_LOG AS SHL "
                strSql += "WHERE "
                strSql += " SHL.LOG_FL = " & 4 & " AND "
                strSql += " SHL.TENSO_FL = " & 2 & " AND "
                ' Deleted purchase headers are DR31_SIR_HD_LOG rows with LOG_FL 4 and TENSO_FL 2
                ' for the current company.
                strSql += " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                ds1 = New DataSet

                rs = gcnnMain.ExecuteAdapter(strSql, ds1, "")
                Select Case rs
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select

                '削除データを描く
                For lngIdx2 = 0 To ds1.Tables(0).Rows.Count - 1
                    intRtn = Seek_DR31_SIR_HD_LOG(ds1.Tables(0).Rows(lngIdx2)("DATA_NO"), strLogCd, PO_ErrMsg)
                    If intRtn <> 0 Then
                        'エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '奉行仕訳ワーク(仕入)に書き込む
                    intRtn = Insert_WF22_SIWAKE_SIR_Aka(ds1.Tables(0).Rows(lngIdx2)("DATA_NO"), strLogCd, enmDataKbn.Rireki_Del, PO_ErrMsg, ds1.Tables(0).Rows(lngIdx2)("MNT_YMD"))
                    If intRtn <> 0 Then
                        ' エラーメッセージ初期設定済
                        Exit Function
                    End If

                    '--- プログレスバー（STEP No.0）
                    Dim lngPbrVal As Integer
                    lngPbrVal = m_Step_MakeWk.PbrVal + CInt(((lngIdx2 + 1) * 100) / ds1.Tables(0).Rows.Count)
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, lngPbrVal, m_Step_MakeWk.PbrMax)

                    Application.DoEvents()
                    '--- キャンセルボタンが押された？
                    If PI_frmSyori.CancelClicked Then
                        MakeWkData_Sir = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '--- プログレスバー（STEP No.0）
                m_Step_MakeWk.PbrVal += 100
                ' This last commit brings purchases to 300 under Mi/Ari, or leaves them at 100
                ' when that branch is skipped.
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)

            End If

            MakeWkData_Sir = 0


        Catch objException As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = objException.Message _
                & vbCrLf & vbCrLf & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name

        Finally

            Try

                ' Disposal runs on success, error, cancel and early exit alike, and its own
                ' failures are swallowed.
                If ds2 IsNot Nothing Then ds2.Dispose() : ds2 = Nothing
                If ds1 IsNot Nothing Then ds1.Dispose() : ds1 = Nothing

            Catch objException As Exception

            Finally

            End Try

        End Try

    End Function

End Module
