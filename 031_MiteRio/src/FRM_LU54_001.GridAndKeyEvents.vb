' Handles the grid, key and validation events of FRM_LU54_001 and its F11 Excel export, and
' applies the form's saved settings from the program's ini file. Double-clicking a grid row picks
' a slip-entry program from the clicked column, or from the checked base radio button left of
' column 10. It then checks viewing rights and running state, registers the program in
' C14_ACTIVE_PG, starts its executable with the slip id on the command line, and polls
' ReadPgHandle until a row with a window handle appears. Each handler builds one error string,
' adding the current type and method name in Catch, and shows it once in Finally, which also
' re-enables the form. The slip-number boxes open the FK03 reference dialog that matches the
' checked radio button, and the From validation handlers keep To from sorting below From.
Option Strict On
Option Explicit On
Option Infer Off

Imports FarPoint.Win.Spread
Imports GrapeCity
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports VBReport.CellReport
Imports VBReport.Document

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' スプレッドセルダブルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMain_CellDoubleClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        '****************************************************************************************
        '******　変数宣言　******
        '****************************************************************************************
        Dim nRet As Integer                             '関数戻り値
        ' Every path, early exits included, ends in the Finally block, which shows ErrMsg only
        ' when it is not empty. A step therefore only has to set it before leaving, and it clears
        ' it when the message has already been shown elsewhere.
        Dim ErrMsg As String = ""                       'エラーメッセージ
        ' Passed to FK01_FncCheckHyojiPG below; this method does not read the value it returns.
        Dim nHandle As IntPtr                           'ウィンドウハンドル（戻り値）
        ' Slip id parsed from the grid cell; it becomes the last token of the command line for the
        ' launched program.
        Dim nPGID As Integer                            '即時修正対象PGID
        Dim strCmdLine As String                        'コマンドライン
        Dim strPgNm As String = ""                      '即時修正対象起動PG名
        Dim strPgId As String = ""                      '即時修正対象起動PGID
        Dim strPgPath As String = ""                    '即時修正対象実行ファイルパス名

        '****************************************************************************************
        '******　処理開始　******
        '****************************************************************************************
        Try

            '### 即時修正対象PGID、対象伝票番号取得 ##########################################################################################
            If e.Column < 10 Then
                ' For columns 0 to 9 the target program follows the checked base radio button, and
                ' the slip id always comes from column 0 of the clicked row. Example: a
                ' double-click on column 4 with radUri checked reads column 0 and prepares 売上入力.
                Select Case True
                    Case radJyu.Checked '受注
                        ' The viewing-permission check runs before anything else, so a user
                        ' without rights gets no reaction and no message, since ErrMsg is still
                        ' empty.
                        If FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                            Exit Sub
                        End If
                        ' An empty id cell means the row has no slip of this kind, so the click is
                        ' ignored silently.
                        If (spdMain.ActiveSheet.Cells(e.Row, 0).Text = "") Then
                            Exit Sub
                        End If
                        ' CInt throws on non-numeric text; the Catch block turns that into the
                        ' message shown in Finally.
                        nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgNm = "受注入力"
                        strPgId = C_JYU_PGID
                        ' strPgPath receives the full executable path built from FK01.gstrExeDirNm
                        ' and the program's exe name. This is the only place it is set for this
                        ' branch.
                        Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, strPgPath)
                    ' Same steps as the 受注 case, using the 売上 permission level, program id and exe
                    ' name; the 発注 and 仕入 cases below differ the same way.
                    Case radUri.Checked '売上
                        If FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then
                            Exit Sub
                        End If
                        If (spdMain.ActiveSheet.Cells(e.Row, 0).Text = "") Then
                            Exit Sub
                        End If
                        nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgNm = "売上入力"
                        strPgId = C_URI_PGID
                        Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, strPgPath)
                    Case radHtu.Checked '発注
                        If FK01_Kengen_CanSyokai(m_nKyokaKbn_Htu) = False Then
                            Exit Sub
                        End If
                        If (spdMain.ActiveSheet.Cells(e.Row, 0).Text = "") Then
                            Exit Sub
                        End If
                        nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgNm = "発注入力"
                        strPgId = C_HTU_PGID
                        Com05_PathBuild(FK01.gstrExeDirNm, C_HTU_EXENAME, strPgPath)
                    Case radSir.Checked '仕入
                        If FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then
                            Exit Sub
                        End If
                        If (spdMain.ActiveSheet.Cells(e.Row, 0).Text = "") Then
                            Exit Sub
                        End If
                        nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgNm = "仕入入力"
                        strPgId = C_SIR_PGID
                        Com05_PathBuild(FK01.gstrExeDirNm, C_SIR_EXENAME, strPgPath)
                End Select

            ElseIf e.Column >= 10 And e.Column < 19 Then
                '### 受注 ###########################################################################################################
                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                    ' From column 10 on, the grid is split into blocks of nine columns, one per
                    ' slip kind. Each block keeps its slip id in its first column (10, 19, 28, 37,
                    ' 46, 55, 64). Example: a click on column 23 falls in 19..27, reads column 19
                    ' and starts 売上入力.
                    Exit Sub
                End If

                If (spdMain.ActiveSheet.Cells(e.Row, 10).Text = "") Then
                    Exit Sub
                End If

                nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 10).Text)
                strPgNm = "受注入力"
                strPgId = C_JYU_PGID
                Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, strPgPath)

            ElseIf e.Column >= 19 And e.Column < 28 Then
                '### 売上 ###########################################################################################################
                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then
                    Exit Sub
                End If

                If (spdMain.ActiveSheet.Cells(e.Row, 19).Text = "") Then
                    Exit Sub
                End If

                nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 19).Text)
                strPgNm = "売上入力"
                strPgId = C_URI_PGID
                Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, strPgPath)

            ElseIf e.Column >= 28 And e.Column < 37 Then
                '### 発注 ###########################################################################################################
                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Htu) = False Then
                    Exit Sub
                End If

                If (spdMain.ActiveSheet.Cells(e.Row, 28).Text = "") Then
                    Exit Sub
                End If

                nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 28).Text)
                strPgNm = "発注入力"
                strPgId = C_HTU_PGID
                Com05_PathBuild(FK01.gstrExeDirNm, C_HTU_EXENAME, strPgPath)

            ElseIf e.Column >= 37 And e.Column < 46 Then
                '### 仕入 ###########################################################################################################
                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then
                    Exit Sub
                End If

                If (spdMain.ActiveSheet.Cells(e.Row, 37).Text = "") Then
                    Exit Sub
                End If

                nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 37).Text)
                strPgNm = "仕入入力"
                strPgId = C_SIR_PGID
                Com05_PathBuild(FK01.gstrExeDirNm, C_SIR_EXENAME, strPgPath)

            ElseIf e.Column >= 46 And e.Column < 55 Then
                '### 契約 ###########################################################################################################
                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Kyk) = False Then
                    ' 契約, 入出庫 and 生産 are reached only through their own column blocks; the radio
                    ' buttons that drive the first ten columns cover just 受注, 売上, 発注 and 仕入.
                    Exit Sub
                End If

                If (spdMain.ActiveSheet.Cells(e.Row, 46).Text = "") Then
                    Exit Sub
                End If

                nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 46).Text)
                strPgNm = "契約入力"
                strPgId = C_KYK_PGID
                Com05_PathBuild(FK01.gstrExeDirNm, C_KYK_EXENAME, strPgPath)

            ElseIf e.Column >= 55 And e.Column < 64 Then
                '### 入出庫 ###########################################################################################################
                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Nsk) = False Then
                    Exit Sub
                End If

                If (spdMain.ActiveSheet.Cells(e.Row, 55).Text = "") Then
                    Exit Sub
                End If

                nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 55).Text)
                strPgNm = "入出庫入力"
                strPgId = C_NSK_PGID
                Com05_PathBuild(FK01.gstrExeDirNm, C_NSK_EXENAME, strPgPath)
            Else
                '### 生産 ###########################################################################################################
                If FK01_Kengen_CanSyokai(m_nKyokaKbn_Prd) = False Then
                    ' Every column from 64 upward falls into this last branch and uses the id in
                    ' column 64 with the 生産 program.
                    Exit Sub
                End If

                If (spdMain.ActiveSheet.Cells(e.Row, 64).Text = "") Then
                    Exit Sub
                End If

                nPGID = CInt(spdMain.ActiveSheet.Cells(e.Row, 64).Text)
                strPgNm = "生産入力"
                strPgId = C_PRD_PGID
                Com05_PathBuild(FK01.gstrExeDirNm, C_PRD_EXENAME, strPgPath)
            End If

            '### コントロール制御 #######################################################################################################
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'コマンドライン作成
            strCmdLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & "0" & " " & "即時修正" & " " & nPGID
            '### 起動済みチェック #######################################################################################################
            nRet = FK01_FncCheckHyojiPG(strPgId, nHandle, ErrMsg)
            If nRet < 0 Then
                Exit Sub
            ElseIf nRet = 15 Then
                MessageBox.Show(strPgNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Both are filled by FK01_FncEntry_PGID; ExePgId names the program that blocks this
            ' launch in the conflict message below.
            Dim ExePgHwnd As String = ""                        '自分が起動した即時修正先PGのハンドル（戻り値）
            Dim ExePgId As String = ""                          '自分が起動した即時修正先PGのPGID（戻り値）
            '即時修正起動処理実行中チェック用PGID
            Dim strChkPgId As String = strPgId
            ' Passed to the registration call; this method does not read it afterwards.
            Dim bolErrFlg As Boolean = False                    'ReadIniエラーフラグ

            '### C14_ACTIVE_PGテーブル登録（FK01.FK01_FncEntry_PGID） ####################################################################
            nRet = FK01_FncEntry_PGID(strChkPgId, ExePgHwnd, ExePgId, ErrMsg, bolErrFlg)
            ' Registration result: 0 goes on to the launch. A positive value means the program
            ' runs on another terminal, and ErrMsg is replaced with a message naming ExePgId. A
            ' negative value exits with the ErrMsg the call returned.
            If nRet <> 0 Then
                If nRet > 0 Then
                    ErrMsg = "他の端末で 『" & ExePgId & "』 が起動されているため、" & vbCrLf &
                             "この端末で 『" & strPgNm & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '### 呼び出し先PGの起動 ##############################################################################################
            If System.Diagnostics.Process.Start(strPgPath, strCmdLine) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started. A missing or
                ' unstartable file raises an exception instead, which the Catch block turns into
                ' the message.
                ErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & ErrMsg
                Exit Sub
            End If

            '### 起動させた子PGのハンドル値を取得・更新 ######################################################################
            Dim nCnt As Integer = 0

            ' Polls every 100 ms until ReadPgHandle finds this terminal's C14_ACTIVE_PG row for
            ' the program with a non-zero HWND, which marks the started program's window as ready.
            While True
                Threading.Thread.Sleep(100)
                '### 起動終了検知 #######################################################################################################
                nRet = ReadPgHandle(strPgId, ErrMsg)
                Select Case nRet
                    Case 0
                        'ウィンドウハンドル取得終了
                        Exit While
                    Case 15
                        '取得できない(まだウィンドウが完成していない)
                        nCnt += 1
                        ' Gives up on the 51st miss, after roughly 51 × 100 ms ≈ 5.1 seconds of
                        ' sleeping, without any message. The started program is left as it is.
                        If nCnt > 50 Then
                            Exit While
                        End If
                    Case Else
                        ' ReadPgHandle has already shown its own error box, so ErrMsg is cleared
                        ' to keep Finally from showing a second one for the same failure.
                        ErrMsg = ""
                        Exit Sub
                End Select
            End While

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message gains the
            ' declaring type and this method's name below the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'エラーメッセージの表示
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' PG起動状況のチェック
    ''' </summary>
    ''' <param name="PI_PgId"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        '****************************************************************************************
        '******　変数宣言　******
        '****************************************************************************************
        Dim dstTmp As DataSet = Nothing                 'データセット
        Dim strSQL As String                            'ＳＱＬ文
        ' Result codes: 0 when a matching row exists, 15 when none exists yet, and this initial
        ' -255 on a missing id, a failed query or an exception.
        Dim nRet As Integer = -255                      '関数戻り値


        '****************************************************************************************
        '******　処理開始　******
        '****************************************************************************************
        Try

            ' PO_ErrMsg is ByRef, so it is cleared first; otherwise text left in the caller's
            ' variable would be shown by this function's Finally block.
            PO_ErrMsg = ""

            '引数チェック
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""
            '入力チェック
            '   プログラムID必須入力チェック
            If (PI_PgId = "") Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If


            'SQLパラメータ作成
            strSQL = ""
            ' Only rows with a non-zero HWND count, limited to this terminal and company. A
            ' registered row whose HWND is still 0 therefore reads as not found, and the caller
            ' keeps polling.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes are doubled in each literal, so a quote inside an id or code cannot
            ' end the SQL string early.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dstTmp = New DataSet
            ' The HWND value itself is never read back; only whether the query returned rows
            ' decides the result.
            Dim ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(strSQL, dstTmp, "")

            ' Negative results are tested before Inv. Any other result falls through to 0, meaning
            ' the handle is present.
            If ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf ret = Com01Def.Com01Err.Inv Then
                'データ無し
                nRet = 15
                Exit Try
            End If

            '後処理の実施
            nRet = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージの表示
            If (PO_ErrMsg <> "") Then
                ' The message is shown here, inside the function, which is why the double-click
                ' handler clears its own copy after a failure.
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nRet
    End Function

    ''' <summary>
    ''' F5, F6, F8, F9 and F10 are overridden with empty bodies, so those key actions do nothing on
    ''' this form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub
    Protected Overrides Sub SubF6Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub
    Protected Overrides Sub SubF9Syori()

    End Sub
    Protected Overrides Sub SubF10Syori()

    End Sub
    ''' <summary>
    ''' PF11押下
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        '****************************************************************************************
        '******　変数宣言　******
        '****************************************************************************************
        Dim strErrMsg As String = ""              'エラーメッセージ


        '****************************************************************************************
        '******　処理開始　******
        '****************************************************************************************
        Try

            'データが１件もない場合
            If (spdMain.ActiveSheet.RowCount = 0) Then
                ' An empty grid stops before logging, so no operation-log entry is written when
                ' there is nothing to export.
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If

            '### 操作ログ記録処理 ###########################################################################################
            Select Case True
                ' The log entry records the base-slip radio caption and the current From/To text
                ' of the number and date boxes. When none of the four radio buttons is checked,
                ' nothing is logged.
                Case radJyu.Checked '受注
                    FK01_WriteOpeLog("エクセル", "基準伝票： " & radJyu.Text & ", " &
                                                        "伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", " &
                                                        "伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radUri.Checked '売上
                    FK01_WriteOpeLog("エクセル", "基準伝票： " & radUri.Text & ", " &
                                                        "伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", " &
                                                        "伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radHtu.Checked '発注
                    FK01_WriteOpeLog("エクセル", "基準伝票： " & radHtu.Text & ", " &
                                                        "伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", " &
                                                        "伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radSir.Checked '仕入
                    FK01_WriteOpeLog("エクセル", "基準伝票： " & radSir.Text & ", " &
                                                        "伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", " &
                                                        "伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
            End Select
            '### コントロール制御 ###########################################################################################
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The condition buffer is emptied first so lines from an earlier export are not
            ' carried into this one.
            m_prtJoken.Length = 0
            ' The printed condition lines come from m_Joken, not from the text boxes logged above,
            ' so the two can differ. A Tyohyo value other than the four kinds leaves the condition
            ' text empty. Dates go through Com06_DayFmt, while slip numbers are printed as stored.
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    m_prtJoken.AppendLine("受注No: " & m_Joken.DenNoFr & "～" & m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("受注日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
                Case TaisyoSyu.Htu
                    m_prtJoken.AppendLine("発注No: " & m_Joken.DenNoFr & "～" & m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("発注日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
                Case TaisyoSyu.Uri
                    m_prtJoken.AppendLine("売上No: " & m_Joken.DenNoFr & "～" & m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("売上日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
                Case TaisyoSyu.Sir
                    m_prtJoken.AppendLine("仕入No: " & m_Joken.DenNoFr & "～" & m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("仕入日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
            End Select

            'エクセル出力
            Call SetExceDirectOut(Me, C_XLS_SHEET_NM_MEI, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            Try
                ' m_frmSyori is closed only when it was set. Any exception while closing is
                ' swallowed, so the form is still re-enabled and the export message still appears.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing

                End If
            Catch ex As Exception

            End Try

            '### コントロール制御 ###########################################################################################
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'エラーメッセージの表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' FROM納期日入力後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated

        'To>Frとなっていたら、To<--Frとする
        Dim txtFr As Ctl_GcColorDate = DirectCast(txtDenYmdFr, Ctl_GcColorDate)
        ' Only the From box's Validated event triggers this check, so editing To later does not
        ' compare the two again.
        Dim txtTo As Ctl_GcColorDate = DirectCast(txtDenYmdTo, Ctl_GcColorDate)

        ' Dates are compared as trimmed strings, so order is by characters rather than by calendar
        ' value. An empty To sorts below any filled From and takes From's text.
        If Trim(txtTo.Text) < Trim(txtFr.Text) Then
            txtTo.Text = txtFr.Text
        End If

    End Sub
    ''' <summary>
    ''' 受注No DropDownOpening
    ''' </summary>
    ''' <param name="sender">イベント発生源</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtJyuNo_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening
        ' Cancels the drop-down so the control's own list never opens. It then runs the F4 path of
        ' txtDenNo_KeyDown with the same sender, so the chosen number goes into the box whose
        ' button was pressed.
        e.Cancel = True
        Call txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' キーダウン
    ''' </summary>
    ''' <param name="sender">イベント発生源</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown

        '****************************************************************************************
        '******　変数宣言　******
        '****************************************************************************************
        Dim strErrMsg As String = ""                    'エラーメッセージ

        '****************************************************************************************
        '******　処理開始　******
        '****************************************************************************************
        Try
            ' The sender is cast to Ctl_GcColorText, so only such controls can be wired to this
            ' handler. A read-only box ignores the keys entirely.
            Dim txt As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)
            If txt.ReadOnly Then
                Exit Sub
            End If

            ' The reference dialog is chosen by the base-slip radio button, and only 受注, 発注, 売上
            ' and 仕入 have one. Keys other than Space and F4 fall through untouched to the control.
            Select Case True
                Case radJyu.Checked '受注
                    '###　受注参照変数  #######
                    Dim lstFK03Jyu As New List(Of FK03Jyu.gtypFK03Jyu)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            ' Marking the key handled keeps Space from being typed into the box.
                            ' EndSansyo runs before every ShowSansyo, and a return of 0 copies the
                            ' first selected entry's number into the box.
                            e.Handled = True

                            '再度の表示ボタン押下と判断
                            FK03Jyu.EndSansyo()

                            'Fk03(受注参照)起動
                            If FK03Jyu.ShowSansyo(Me, lstFK03Jyu,
                                FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False,
                                FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse,
                                FK03Jyu.genmFK03JyuApprovalStateBit.Any) = 0 Then

                                '選択内容を、コントロールに返す
                                txt.Text = lstFK03Jyu(0).JYU_NO

                            End If
                    End Select
                ' The 発注 call takes one more argument, 14, before the two False flags; otherwise
                ' the four calls have the same shape.
                Case radHtu.Checked '発注
                    '###　発注参照変数  #######
                    Dim lstFK03Htu As New List(Of FK03Htu.gtypFK03Htu)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            e.Handled = True

                            '再度の表示ボタン押下と判断
                            FK03Htu.EndSansyo()

                            'Fk03(発注参照)起動
                            If FK03Htu.ShowSansyo(Me, lstFK03Htu,
                                FK03Htu.genmFK03InitialCond_NyuukaFl.Any, 14, False, False,
                                FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse,
                                FK03Htu.genmFK03HtuApprovalStateBit.Any) = 0 Then

                                '選択内容を、コントロールに返す
                                txt.Text = lstFK03Htu(0).HTU_NO

                            End If
                    End Select
                ' 売上 and 仕入 return DEN_NO, which is converted with CStr, while 受注 and 発注 copy
                ' JYU_NO and HTU_NO as they are.
                Case radUri.Checked '売上
                    '###　売上参照変数  #######
                    Dim lstFK03Uri As New List(Of FK03Uri.gtypFK03Uri)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            e.Handled = True

                            '再度の表示ボタン押下と判断
                            FK03Uri.EndSansyo()

                            'Fk03(売上参照)起動
                            If FK03Uri.ShowSansyo(Me, lstFK03Uri,
                                FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False,
                                FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse,
                                FK03Uri.genmFK03UriApprovalStateBit.Any) = 0 Then

                                '選択内容を、コントロールに返す
                                txt.Text = CStr(lstFK03Uri(0).DEN_NO)

                            End If
                    End Select
                Case radSir.Checked '仕入
                    '###　仕入参照変数  #######
                    Dim lstFK03Sir As New List(Of FK03Sir.gtypFK03Sir)

                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            e.Handled = True

                            '再度の表示ボタン押下と判断
                            FK03Sir.EndSansyo()

                            'Fk03(仕入参照)起動
                            If FK03Sir.ShowSansyo(Me, lstFK03Sir,
                                FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False,
                                FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse,
                                FK03Sir.genmFK03SirApprovalStateBit.Any) = 0 Then

                                '選択内容を、コントロールに返す
                                txt.Text = CStr(lstFK03Sir(0).DEN_NO)

                            End If
                    End Select
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージの表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' FROM入力後
    ''' </summary>
    ''' <param name="sender">イベント発生源</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated

        '### 関数名等設定 ###########################################################################''''''#############################
        Const THIS_PROC_NAME As String = "Validated"                            '処理名
        Const THIS_METHOD_NAME As String = C_FORM_NM & "." & THIS_PROC_NAME     '関数名
        '############################################################################################################################
        '****************************************************************************************
        '******　処理開始　******
        '****************************************************************************************
        txtDenNoFr.Text = Trim(txtDenNoFr.Text)

        'To>Frとなっていたら、To<--Frとする
        If String.Format("{0, " & 9 & "}", txtDenNoTo.Text.Trim) < String.Format("{0, " & 9 & "}", txtDenNoFr.Text) Then
            ' From is trimmed before the comparison so surrounding spaces do not affect it. Both
            ' are padded to width 9, so numbers order by size ("9" before "10"), and an empty To
            ' field is replaced by From.
            txtDenNoTo.Text = txtDenNoFr.Text
        End If

    End Sub
    ''' <summary>
    ''' TO入力後
    ''' </summary>
    ''' <param name="sender">イベント発生源</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtDenNoTo.Validated

        '### 関数名等設定 ###########################################################''''''#################################################
        Const THIS_PROC_NAME As String = "Validated"                            '処理名
        Const THIS_METHOD_NAME As String = C_FORM_NM & "." & THIS_PROC_NAME     '関数名
        '############################################################################################################################
        '****************************************************************************************
        '******　処理開始　******
        '****************************************************************************************
        txtDenNoTo.Text = Trim(txtDenNoTo.Text)

    End Sub
    ''' <summary>
    ''' ini読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        '****************************************************************************************
        '******　変数宣言　******
        '****************************************************************************************
        Dim strErrMsg As String = ""              'エラーメッセージ
        ' strVal is reused for every key and is only read after a successful Com05_IniGet.
        Dim strVal As String = ""
        Dim strKey As String = ""
        ' Returns 0 once every key has been applied, or keeps -255 if an exception stopped the
        ' reads part way.
        Dim nRet As Integer = -255                '関数戻り値

        '****************************************************************************************
        '******　処理開始　******
        '****************************************************************************************
        Try
            '★[Kijun]読込
            strKey = "Kijun"
            ' Keys come from the section named after this form in the program's own ini file. A
            ' Kijun value other than the four names leaves the radio buttons as they were, while a
            ' failed read selects 受注.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                Select Case strVal
                    Case "Jyu"
                        radJyu.Checked = True
                    Case "Uri"
                        radUri.Checked = True
                    Case "Htu"
                        radHtu.Checked = True
                    Case "Sir"
                        radSir.Checked = True
                End Select
            Else
                '取得できない場合、デフォルトを受注とする
                radJyu.Checked = True
            End If
            '### 連携チェックボックス ###################################################################################################
            '★[RelayJyu]読込
            strKey = "RelayJyu"
            ' Each Relay key checks its box only for the exact value "1". Any other value or a
            ' failed read clears it, so every box ends in a known state whatever the file holds.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkJyu.Checked = True
                Else
                    chkJyu.Checked = False
                End If
            Else
                chkJyu.Checked = False
            End If

            '★[RelayUri]読込
            strKey = "RelayUri"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkUri.Checked = True
                Else
                    chkUri.Checked = False
                End If
            Else
                chkUri.Checked = False
            End If

            '★[RelayHtu]読込
            strKey = "RelayHtu"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkHtu.Checked = True
                Else
                    chkHtu.Checked = False
                End If
            Else
                chkHtu.Checked = False
            End If

            '★[RelaySir]読込
            strKey = "RelaySir"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkSir.Checked = True
                Else
                    chkSir.Checked = False
                End If
            Else
                chkSir.Checked = False
            End If

            '★[RelayKyk]読込
            strKey = "RelayKyk"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkKyk.Checked = True
                Else
                    chkKyk.Checked = False
                End If
            Else
                chkKyk.Checked = False
            End If

            '★[RelaySyukko]読込
            strKey = "RelaySyukko"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkSyukko.Checked = True
                Else
                    chkSyukko.Checked = False
                End If
            Else
                chkSyukko.Checked = False
            End If

            '★[RelayPrd]読込
            strKey = "RelayPrd"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkPrd.Checked = True
                Else
                    chkPrd.Checked = False
                End If
            Else
                chkPrd.Checked = False
            End If
            '### 表示チェックボックス ###################################################################################################
            '★[Hyoji_HdTokSir]読込
            strKey = "Hyoji_HdTokSir"
            ' The Hyoji display keys follow the same rule as the Relay keys: checked only for "1",
            ' cleared otherwise.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkHyoji_HdTokSir.Checked = True
                Else
                    chkHyoji_HdTokSir.Checked = False
                End If
            Else
                chkHyoji_HdTokSir.Checked = False
            End If
            '★[Hyoji_HinNm]読込
            strKey = "Hyoji_HinNm"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkHyoji_HinNm.Checked = True
                Else
                    chkHyoji_HinNm.Checked = False
                End If
            Else
                chkHyoji_HinNm.Checked = False
            End If
            '★[Hyoji_LineNo]読込
            strKey = "Hyoji_LineNo"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkHyoji_LineNo.Checked = True
                Else
                    chkHyoji_LineNo.Checked = False
                End If
            Else
                chkHyoji_LineNo.Checked = False
            End If
            '★[Hyoji_Sur]読込
            strKey = "Hyoji_Sur"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkHyoji_Sur.Checked = True
                Else
                    chkHyoji_Sur.Checked = False
                End If
            Else
                chkHyoji_Sur.Checked = False
            End If
            '★[Hyoji_TankaKin]読込
            strKey = "Hyoji_TankaKin"
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strKey, strVal) = 0 Then
                If strVal = "1" Then
                    chkHyoji_TankaKin.Checked = True
                Else
                    chkHyoji_TankaKin.Checked = False
                End If
            Else
                chkHyoji_TankaKin.Checked = False
            End If

            '後処理
            nRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージの表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Callers can tell a full read (0) from one interrupted by an exception (-255), whose
        ' message this function has already shown.
        Return nRet
    End Function
End Class
