' Fills journal work tables from posted sales and payment data and looks up the newest maintenance
' date in history header tables. MakeWkData_Sha first writes the current payment rows. When
' unprocessed output is chosen and red/black same-slip is on, it reverses rows already in the work
' table and rows for deleted payment headers, calling Seek_DR81_SHA_HD_LOG before each reversal
' insert to get the date that insert needs. Each function starts its result at -255, sets RTN_OK
' only after every step succeeds, and returns failure text in PO_ErrMsg. Progress is added up in
' the shared m_Step_MakeWk and shown on the calling form.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Bellerio.C01CmnModuleVB7

Partial Module MDL_F22_001


    '#########################################################
    '# MakeWkData用
    '#########################################################

    '=========================================================================================
    ' 機能：支払仕訳ワークを作成する
    '
    ' 引数：PI_frmSyori --- I: 処理中フォーム
    ' 　　：PO_ErrMsg   --- O: エラーメッセージ
    '
    ' 戻値：0:正常終了、0以外:エラーコード
    '
    ' 備考：
    '=========================================================================================
    Private Function MakeWkData_Sha(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        Dim nRet As Integer
        '#2000 DelADD
        Dim dsHistory As DataSet = Nothing
        Dim dsHistory2 As DataSet = Nothing
        '#2000 DelADD
        Dim cErr As Com01Def.Com01Err

        '#1875
        Dim sMntYmd As String
        ' Passed ByRef to Seek_DR81_SHA_HD_LOG, which clears it on entry and sets it only when a
        ' history row is found, so every reversal insert gets the date from its own lookup.
        sMntYmd = ""
        Dim sSql As String
        Dim i As Integer
        Dim j As Integer

        Try
            ' Every Exit Function below leaves this -255 except a cancel, which returns -100. The
            ' caller learns which step failed only from PO_ErrMsg.
            MakeWkData_Sha = -255
            PO_ErrMsg = ""
            '-----------------------------------------------------------------------------
            ' ステップ１ （黒）支払計上済データより仕訳ワークへデータ設定する
            '-----------------------------------------------------------------------------
            '支払仕訳ワークへデータ設定：支払計上済(50％)
            '処理件数 (支払計上済データ)
            nRet = Insert_WF22_SIWAKE_SHA_Kuro(PO_ErrMsg)
            ' On failure the message set by the insert is already in PO_ErrMsg and is passed back
            ' unchanged.
            If nRet <> RTN_OK Then Exit Function
            ' Each finished step adds 100 to the shared bar value. If PbrVal was 0, it is 100
            ' after this step.
            m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)



            ' Reversal (red) rows are built only for unprocessed output with red/black same-slip
            ' on. In every other case only the black rows from the step above are written.
            If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                'ステップ２（赤）支払計上取消データより仕訳ワークへデータ設定する
                '未処理仕訳（赤）を出力 且つ 赤黒同伝区分＝’１：有り’の場合は、
                '支払計上済となっているマスターが取消後、仕訳先の設定が変わっている可能性があり、
                '仮に計上前に戻っている場合は仕訳ワークに（黒）が設定できないため（黒）のみ設定する。
                'そうすることにより、操作者は仕訳訂正後に（訂正前）（訂正後）の修正仕訳の印字が可能になった。

                '支払計上取消データより仕訳ワーク(赤)へデータ設定
                sSql = ""
                sSql = sSql + "SELECT "
                sSql = sSql + " DISTINCT SW.DATA_NO "
                sSql = sSql + "FROM "
                sSql = sSql + " WF22_SIWAKE_SHA AS SW "
                sSql = sSql + "WHERE "
                ' Only Real (DATA_KBN 0) rows written with LOG_FL = Init are reversed. DISTINCT makes each
                ' DATA_NO get looked up and reversed once, however many rows it has in the work
                ' table.
                sSql = sSql + " SW.LOG_FL = " & genmLogKbn.Init & " AND "
                ' Uses the literal 2 for TENSO_FL, the same value the delete-log query below uses.
                sSql = sSql + " SW.TENSO_FL = " & 2 & " AND "
                sSql = sSql + " SW.DATA_KBN = " & enmDataKbn.Real & " "

                dsHistory = New DataSet()

                ' Inv is accepted like Ok. Any other result stops the method with a read-failure
                ' message.
                cErr = gcnnMain.ExecuteAdapter(sSql, dsHistory, "")
                Select Case cErr
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv

                    Case Else
                        PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                        Exit Function
                End Select

                ' For each distinct data number, the history lookup runs first and the reversal
                ' insert second, because the insert needs the maintenance date the lookup returns.
                For i = 0 To dsHistory.Tables(0).Rows.Count - 1

                    '#1875 MOD
                    nRet = Seek_DR81_SHA_HD_LOG(CInt(dsHistory.Tables(0).Rows(i)("DATA_NO")), sMntYmd, PO_ErrMsg)
                    ' A missing history row makes the lookup return 15. This method checks only
                    ' for RTN_OK, so it still returns -255, and the lookup's message explains the
                    ' cause.
                    If nRet <> RTN_OK Then Exit Function

                    ' Rireki_NotDel marks these reversals as coming from data that still exists.
                    ' The last argument is empty because there is no delete-log date here.
                    nRet = Insert_WF22_SIWAKE_SHA_Aka(CInt(dsHistory.Tables(0).Rows(i)("DATA_NO")), sMntYmd, enmDataKbn.Rireki_NotDel, PO_ErrMsg, "")

                    If nRet <> RTN_OK Then Exit Function
                    '支払仕訳ワークへデータ設定：計上済(50%)
                    '処理件数 (支払計上済データ)
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, (m_Step_MakeWk.PbrVal + CInt(((i + 1) * 100) / dsHistory.Tables(0).Rows.Count)), m_Step_MakeWk.PbrMax)
                    'キャンセルチェック
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        ' Rows already inserted in this loop stay in the work table. This method
                        ' does not remove them.
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '---------------------------------
                'ステップ３（支払計上取消）
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                ' MDI フォームのステータスバーのプログレスバーを表示する
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
                'Get Data
                sSql = ""
                sSql = sSql + "SELECT "
                ' Reads delete-log headers for this company with TENSO_FL 2. There is no DISTINCT,
                ' so a data number with several delete-log rows gets one reversal insert per row.
                sSql = sSql + " SHL.DATA_NO, SHL.MNT_YMD "
                sSql = sSql + "FROM "
                sSql = sSql + " DR81_SHA_HD_LOG AS SHL "
                sSql = sSql + "WHERE "
                sSql = sSql + " SHL.LOG_FL = " & genmLogKbn.Delete & " AND "
                sSql = sSql + " SHL.TENSO_FL = " & 2 & " AND "
                ' Single quotes in the company code are doubled so the value stays inside its SQL
                ' string literal.
                sSql = sSql + " SHL.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "
                '■５：支払計上取消
                '処理件数 (支払計上取消データ)
                dsHistory2 = New DataSet()

                cErr = gcnnMain.ExecuteAdapter(sSql, dsHistory2, "")
                Select Case cErr
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv

                    Case Else
                        PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                        Exit Function
                End Select
                For j = 0 To dsHistory2.Tables(0).Rows.Count - 1
                    '#1875 MOD
                    nRet = Seek_DR81_SHA_HD_LOG(CInt(dsHistory2.Tables(0).Rows(j)("DATA_NO")), sMntYmd, PO_ErrMsg)
                    If nRet <> RTN_OK Then Exit Function

                    ' Rireki_Del marks these reversals as coming from deleted data. The delete-log
                    ' row's MNT_YMD goes in as the last argument.
                    nRet = Insert_WF22_SIWAKE_SHA_Aka(CInt(dsHistory2.Tables(0).Rows(j)("DATA_NO")), sMntYmd, enmDataKbn.Rireki_Del, PO_ErrMsg, CStr(dsHistory2.Tables(0).Rows(j)("MNT_YMD")))

                    If nRet <> RTN_OK Then Exit Function
                    ' Same banded progress as the first loop, with j and the delete-log row count.
                    PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, (m_Step_MakeWk.PbrVal + CInt(((j + 1) * 100) / dsHistory2.Tables(0).Rows.Count)), m_Step_MakeWk.PbrMax)
                    'キャンセルチェック
                    System.Windows.Forms.Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        MakeWkData_Sha = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                '支払仕訳ワークへデータ設定：計上取消(50%)
                '処理件数 (支払計上取消データ)
                m_Step_MakeWk.PbrVal = m_Step_MakeWk.PbrVal + 100
                PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax)
            End If

            MakeWkData_Sha = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this function and
            ' its module. The result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Both DataSets are disposed on every exit path. The inner Try swallows disposal
            ' errors so they cannot replace the result or message already set.
            Try
                If dsHistory IsNot Nothing Then
                    dsHistory.Dispose()
                    dsHistory = Nothing
                End If
                If dsHistory2 IsNot Nothing Then
                    dsHistory2.Dispose()
                    dsHistory2 = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Returns in PO_MntYmd the newest MNT_YMD from the sales history header for one data number
    ''' whose history is both transferred and posted for the current company. TOP 1 with ORDER BY
    ''' MNT_YMD DESC picks the latest row. Returns RTN_OK, 15 when the read reports Inv (the history
    ''' is treated as deleted), or -255 on any other failure.
    ''' </summary>
    Private Function Seek_DR11_URI_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim cErr As Com01Def.Com01Err
        Dim sSql As String
        Dim dsHistory As DataSet = Nothing

        Try
            Seek_DR11_URI_HD_LOG = -255
            ' Cleared first, so the caller gets an empty date on every failure path.
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSql = ""
            sSql = sSql + "SELECT TOP 1 "
            sSql = sSql + " UHL.MNT_YMD "
            sSql = sSql + "FROM "
            sSql = sSql + " DR11_URI_HD_LOG AS UHL "
            sSql = sSql + "WHERE "
            sSql = sSql + " UHL.DATA_NO = " & PI_DataNo & " AND "
            sSql = sSql + " UHL.TENSO_FL = " & genmTensoFl.Sumi & " AND "
            sSql = sSql + " UHL.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            sSql = sSql + " UHL.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "
            sSql = sSql + "ORDER BY "
            sSql = sSql + " UHL.MNT_YMD DESC "

            dsHistory = New DataSet()

            cErr = gcnnMain.ExecuteAdapter(sSql, dsHistory, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    ' 15 separates a missing history row from a general read failure, which keeps
                    ' -255.
                    Seek_DR11_URI_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した売上データの履歴データが削除されています。" & vbCrLf & _
                                "（売上データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"

                    Exit Function

                Case Else
                    PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                    Exit Function

            End Select

            ' Reads the first row of the first table. If that row is absent or its value cannot
            ' become a String, the exception is caught below and the result stays -255.
            PO_MntYmd = dsHistory.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR11_URI_HD_LOG = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message names this method. The result stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed on every exit path, and disposal errors are ignored.
                If dsHistory IsNot Nothing Then
                    dsHistory.Dispose()
                    dsHistory = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Works like the sales lookup but on the receipt history header. It filters only on TENSO_FL
    ''' and company, with no KEIJO_FL condition.
    ''' </summary>
    Private Function Seek_DR71_NYUKN_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim cErr As Com01Def.Com01Err
        Dim sSql As String
        Dim dsHistory As DataSet = Nothing

        Try
            Seek_DR71_NYUKN_HD_LOG = -255
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSql = ""
            sSql = sSql + "SELECT TOP 1 "
            sSql = sSql + " NHL.MNT_YMD "
            sSql = sSql + "FROM "
            sSql = sSql + " DR71_NYUKN_HD_LOG AS NHL "
            sSql = sSql + "WHERE "
            sSql = sSql + " NHL.DATA_NO = " & PI_DataNo & " AND "
            sSql = sSql + " NHL.TENSO_FL = " & genmTensoFl.Sumi & " AND "
            sSql = sSql + " NHL.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "
            sSql = sSql + "ORDER BY "
            sSql = sSql + " NHL.MNT_YMD DESC "

            dsHistory = New DataSet()

            cErr = gcnnMain.ExecuteAdapter(sSql, dsHistory, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    ' Same missing-history code 15 as the other lookups, with a receipt-specific
                    ' message.
                    Seek_DR71_NYUKN_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した入金データの履歴データが削除されています。" & vbCrLf & _
                                "（入金データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"

                    Exit Function

                Case Else
                    PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。"
                    Exit Function

            End Select

            ' A missing row or an unconvertible value throws here and is reported through the
            ' Catch block with -255.
            PO_MntYmd = dsHistory.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR71_NYUKN_HD_LOG = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If dsHistory IsNot Nothing Then
                    dsHistory.Dispose()
                    dsHistory = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Works like the sales lookup but on the purchase history header. It requires both TENSO_FL
    ''' and KEIJO_FL to be Sumi.
    ''' </summary>
    Private Function Seek_DR31_SIR_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim cErr As Com01Def.Com01Err
        Dim sSql As String
        Dim dsHistory As DataSet = Nothing

        Try
            Seek_DR31_SIR_HD_LOG = -255
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSql = ""
            sSql = sSql + "SELECT TOP 1 "
            sSql = sSql + " SHL.MNT_YMD "
            sSql = sSql + "FROM "
            sSql = sSql + " DR31_SIR_HD_LOG AS SHL "
            sSql = sSql + "WHERE "
            sSql = sSql + " SHL.DATA_NO = " & PI_DataNo & " AND "
            sSql = sSql + " SHL.TENSO_FL = " & genmTensoFl.Sumi & " AND "
            sSql = sSql + " SHL.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            sSql = sSql + " SHL.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "
            sSql = sSql + "ORDER BY "
            sSql = sSql + " SHL.MNT_YMD DESC "

            dsHistory = New DataSet()

            cErr = gcnnMain.ExecuteAdapter(sSql, dsHistory, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    ' Returns 15 with a purchase-specific message when the history is treated as
                    ' deleted.
                    Seek_DR31_SIR_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した仕入データの履歴データが削除されています。" & vbCrLf & _
                                "（仕入データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"

                    Exit Function

                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"
                    Exit Function

            End Select

            ' A missing row or an unconvertible value throws here and is reported through the
            ' Catch block with -255.
            PO_MntYmd = dsHistory.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR31_SIR_HD_LOG = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If dsHistory IsNot Nothing Then
                    dsHistory.Dispose()
                    dsHistory = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Payment history lookup used by both reversal loops in MakeWkData_Sha. It filters on TENSO_FL
    ''' Sumi and company only, with no KEIJO_FL condition, and returns the newest MNT_YMD.
    ''' </summary>
    Private Function Seek_DR81_SHA_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim cErr As Com01Def.Com01Err
        Dim sSql As String
        Dim dsHistory As DataSet = Nothing

        Try
            Seek_DR81_SHA_HD_LOG = -255
            PO_MntYmd = ""
            PO_ErrMsg = ""

            sSql = ""
            sSql = sSql + "SELECT TOP 1 "
            sSql = sSql + " SHL.MNT_YMD "
            sSql = sSql + "FROM "
            sSql = sSql + " DR81_SHA_HD_LOG AS SHL "
            sSql = sSql + "WHERE "
            sSql = sSql + " SHL.DATA_NO = " & PI_DataNo & " AND "
            sSql = sSql + " SHL.TENSO_FL = " & genmTensoFl.Sumi & " AND "
            sSql = sSql + " SHL.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "
            sSql = sSql + "ORDER BY "
            sSql = sSql + " SHL.MNT_YMD DESC "

            dsHistory = New DataSet()

            cErr = gcnnMain.ExecuteAdapter(sSql, dsHistory, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    ' MakeWkData_Sha returns -255 for this case too, but keeps this message.
                    Seek_DR81_SHA_HD_LOG = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "転記後修正/削除した支払データの履歴データが削除されています。" & vbCrLf & _
                                "（支払データNo＝" & PI_DataNo & "）" & vbCrLf & _
                                "システム管理者に連絡して下さい。"

                    Exit Function

                Case Else
                    PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。"
                    Exit Function

            End Select

            ' A missing row or an unconvertible value throws here and is reported through the
            ' Catch block with -255.
            PO_MntYmd = dsHistory.Tables(0).Rows(0)("MNT_YMD")

            Seek_DR81_SHA_HD_LOG = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If dsHistory IsNot Nothing Then
                    dsHistory.Dispose()
                    dsHistory = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '=========================================================================================
    ' 機能：売上仕訳ワークへ売上計上済データをINSERTする
    '
    ' 引数：PO_ErrMsg   --- O: エラーメッセージ
    '
    ' 戻値：0:正常終了、0以外:エラーコード
    '
    ' 備考：
    '=========================================================================================
    Private Function Insert_WF22_SIWAKE_URI_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' The whole copy runs as one INSERT ... SELECT on the server, one work row per sales body
        ' line. Because every join is INNER, a line with no matching slip category, journal
        ' mapping, customer or section row is left out without any error.
        Dim sSql As String
        Dim cErr As Com01Def.Com01Err

        Try
            ' Stays -255 unless the insert succeeds.
            Insert_WF22_SIWAKE_URI_Kuro = -255
            PO_ErrMsg = ""

            sSql = ""
            sSql = sSql + "INSERT INTO WF22_SIWAKE_URI ("
            sSql = sSql + " DATA_KBN, "
            sSql = sSql + " DATA_NO, "
            sSql = sSql + " MEI_SEQ,"
            sSql = sSql + " DEN_YMD, "
            sSql = sSql + " DEN_NO, "
            '#1251
            sSql = sSql + " TOKSK_CD, "
            sSql = sSql + " TAX_PROC_FL, "
            sSql = sSql + " M32_BUGYO_HJO, "
            sSql = sSql + " M28_BUGYO_BMN, "
            sSql = sSql + " TEKI_NM1, "
            sSql = sSql + " TEKI_NM2, "
            sSql = sSql + " KEIJO_FL, "
            sSql = sSql + " TENSO_FL, "
            sSql = sSql + " LOG_FL, "
            sSql = sSql + " MNT_YMD, "
            sSql = sSql + " DENKU_CD, "
            sSql = sSql + " DENKU_RM, "
            sSql = sSql + " ZEIDEN_FL, "
            sSql = sSql + " GENKAKE_FL, "
            sSql = sSql + " SUR_FUGO, "
            sSql = sSql + " TANKA_FUGO, "
            sSql = sSql + " KNG_FUGO, "
            sSql = sSql + " KIN, "
            sSql = sSql + " ZEIOFF, "
            sSql = sSql + " ZEI, "
            sSql = sSql + " IKKATUZEI,"
            sSql = sSql + " KARI_KMK, "
            sSql = sSql + " KASI_KMK "
            sSql = sSql + ") "
            sSql = sSql + "SELECT "
            ' Every row inserted here gets DATA_KBN Real (0) and LOG_FL Init, the same pair
            ' MakeWkData_Sha selects on in the payment work table.
            sSql = sSql + " " & enmDataKbn.Real & " AS DATA_KBN, "
            sSql = sSql + " UH.DATA_NO, "
            sSql = sSql + " UB.MEI_SEQ,"
            sSql = sSql + " UH.DEN_YMD, "
            sSql = sSql + " UH.DEN_NO, "
            '#1251
            sSql = sSql + " UH.TOKSK_CD, "
            sSql = sSql + " UH.TAX_PROC_FL, "
            sSql = sSql + " TK.BUGYO_HJO AS M32_BUGYO_HJO, "
            sSql = sSql + " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            sSql = sSql + " UH.TEKI_NM1, "
            sSql = sSql + " UH.TEKI_NM2, "
            sSql = sSql + " UH.KEIJO_FL, "
            sSql = sSql + " UH.TENSO_FL, "
            ' Tags each row so the payment-side reversal query can tell original rows from
            ' reversal rows.
            sSql = sSql + " " & genmLogKbn.Init & " AS LOG_FL, "
            sSql = sSql + " UH.MNT_YMD, "
            sSql = sSql + " UB.DENKU_CD, "
            sSql = sSql + " DK.DENKU_RM, "
            sSql = sSql + " DK.ZEIDEN_FL, "
            sSql = sSql + " DK.GENKAKE_FL, "
            sSql = sSql + " DK.SUR_FUGO, "
            sSql = sSql + " DK.TANKA_FUGO, "
            sSql = sSql + " DK.KNG_FUGO, "
            sSql = sSql + " UB.KIN, "
            sSql = sSql + " UB.ZEIOFF, "
            sSql = sSql + " UB.ZEI, "
            sSql = sSql + " UB.IKKATUZEI, "
            sSql = sSql + " BSM.KARI_KMK, "
            sSql = sSql + " BSM.KASI_KMK "
            sSql = sSql + "FROM "
            sSql = sSql + " D11_URI_HD AS UH "
            sSql = sSql + " INNER JOIN D12_URI_BD AS UB ON "
            sSql = sSql + "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            sSql = sSql + "   UH.DATA_NO = UB.DATA_NO) "
            sSql = sSql + " INNER JOIN C06_DENKU AS DK ON "
            sSql = sSql + "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            sSql = sSql + "   UB.DENKU_CD = DK.DENKU_CD) "
            sSql = sSql + " INNER JOIN C82_BUGYO AS BSM ON "
            sSql = sSql + "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            sSql = sSql + "   DK.DENKU_CD = BSM.DENKU_CD) "
            sSql = sSql + " INNER JOIN M32_TOKSK AS TK ON "
            sSql = sSql + "  (UH.KAISYA_CD = TK.KAISYA_CD AND "
            sSql = sSql + "   UH.TOKSK_CD = TK.TOKSK_CD) "
            sSql = sSql + " INNER JOIN M28_BUKA AS BK ON "
            sSql = sSql + "  (UH.KAISYA_CD = BK.KAISYA_CD AND "
            sSql = sSql + "   UH.BUKA_CD = BK.BUKA_CD) "
            sSql = sSql + "WHERE "
            ' Only slip categories flagged for journal output are copied.
            sSql = sSql + " DK.SIWAKE_FL = " & 1 & " AND "
            ' Transferred output takes only headers that are both transferred and posted.
            If g_nOutKbn = genmOutKbn.Sumi Then
                '転記済の場合
                sSql = sSql + " UH.TENSO_FL = " & genmTensoFl.Sumi & " AND "
                sSql = sSql + " UH.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            Else
                ' Unprocessed output with red/black on takes headers that are posted but not yet
                ' transferred, plus headers with TENSO_FL 2 that are no longer posted. The groups
                ' marked '1 and '2 must stay balanced, or the WHERE clause breaks.
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    '未転記（赤黒同伝区分＝有り）の場合

                    sSql = sSql & " ("    '1



                    sSql = sSql & " ("    '2

                    sSql = sSql + " UH.TENSO_FL <> " & genmTensoFl.Sumi & " AND "

                    sSql = sSql + " UH.KEIJO_FL = " & genmKeijoFl.Sumi & " "

                    sSql = sSql + " )" + " OR ( "

                    sSql = sSql + " UH.TENSO_FL = " & 2 & " AND "

                    sSql = sSql + " UH.KEIJO_FL = " & genmKeijoFl.Mi & " "

                    sSql = sSql + " )"  '2

                    sSql = sSql + " ) AND "    '1

                Else
                    ' Unprocessed output without red/black takes only headers that are posted but
                    ' not yet transferred.
                    sSql = sSql + " UH.TENSO_FL <> " & genmTensoFl.Sumi & " AND "
                    sSql = sSql + " UH.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
                End If
            End If
            '転記日付From,To
            '-------------------------------------------------------------------------------
            If g_sDenYmdFr.Trim <> "" Then
                ' The bounds are inclusive string comparisons, so DEN_YMD and the bounds must
                ' share a format that sorts as text. An empty or blank bound adds no condition.
                sSql = sSql + " UH.DEN_YMD >= '" & Replace(g_sDenYmdFr, "'", "''") & "' AND "
            End If
            If g_sDenYmdTo.Trim <> "" Then
                sSql = sSql + " UH.DEN_YMD <= '" & Replace(g_sDenYmdTo, "'", "''") & "' AND "
            End If

            ' Every optional clause above ends with AND, and these two fixed clauses always close
            ' the WHERE, so it is valid whichever options apply.
            sSql = sSql + " BSM.TENKI_KBN = " & g_nUriTenkiKbn & " AND "
            sSql = sSql + " UH.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "

            ' Duplicate-key and lock failures get their own messages. These and every other
            ' failure return -255.
            cErr = gcnnMain.RunSql(sSql, 0)
            Select Case cErr
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(売上))"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(売上))"
                    Exit Function
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。"
                    Exit Function
            End Select

            ' Reached only when the insert reports Ok.
            Insert_WF22_SIWAKE_URI_Kuro = RTN_OK

        Catch ex As Exception
            ' The message names this method. The result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
        End Try
    End Function

End Module
