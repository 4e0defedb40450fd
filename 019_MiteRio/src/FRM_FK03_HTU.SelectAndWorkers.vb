' Searches order slips on a background worker, shows them in the grid, and either hands the chosen
' rows back through the shared selection list or launches a separate order-detail program for the
' active row. bgwKnsk_DoWork fills m_ds from m_sSql and its completion handler binds the grid,
' sets focus and clears the data on failure. DenpyoHyouji checks for a running copy, registers the
' program ID, starts the executable, and hands off to bgwKick, which polls the active-program
' table until the new program appears. Workers report through e.Result, where -255 means failure,
' and through m_sBgErrMsg, which the completion handlers read.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System
Imports Microsoft.Win32
Imports System.ComponentModel

Partial Public Class FRM_FK03_HTU
    Inherits System.Windows.Forms.Form

#Region "定数定義"

    ''' <summary>
    ''' Form title used as the caption of every message box raised here.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "発注伝票検索"

    '発注参照 (対応する PG情報)
    Private Const C_HTUDSP_PGID As String = "D21S"
    Private Const C_HTUDSP_EXENAME As String = "FkHb_D21S.exe"

#End Region


#Region "メンバー変数"


    '画面操作中に非同期処理で発生したエラーの内容（各イベントにて設定。原則：その後の処理を中止する場合は Falseを返す）

#End Region

#Region "コントロール"
#End Region

#Region "列挙体"
    '列挙体数は、0始まりのため+1する
    Private Enum colIdx As Integer
        ''' <summary>
        ''' Members number from 0 in declaration order, so ColCnt comes out as 18, the count of the
        ''' members above it.
        ''' </summary>
        LOG_FL_Dsp = 0
        HTU_NO
        JYU_NO
        DEN_YMD_Dsp
        NOUKI_YMD_Dsp
        SIRSK_CD
        SIRSK_NM1
        HTU_STATE_NM
        KENMEI
        CHOKUSO_NM1
        GOTANTOU
        TAN_RM
        TEKI_NM1
        PDEN_NO
        LINE_CNT
        DENPYO_KIN
        INPMAN_RM
        CHG_YMD
        ColCnt
    End Enum
#End Region
#Region "Private関数"
    ''' <summary>
    ''' 画面データセット
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SelectData()
        ' Any error text is collected here and shown once in Finally.
        Dim sErrMsg As String = ""

        '各種フラグ 設定 
        Dim typSelData As New FK03Htu.gtypFK03Htu
        Dim spRange As Model.CellRange

        Try
            ' Emptied first so no earlier pick carries over; on every early exit below the list
            ' stays empty and IsSelected is left unchanged.
            Call FK03Htu.m_SansyoInfo.SelLst.Clear()       '2010/06.21 select lst is clear

            ' In multi-select mode every selection range counts; otherwise only the active row is
            ' used.
            If m_InitialCond.CanMultiSelect Then
                ' With no data or no selection the method returns without closing the form.
                If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse spd1_Main.SelectionCount = 0 Then Exit Sub

                'Ctrl + 複数行選択 対応
                Dim spRanges() As CellRange = spd1_Main.GetSelections()
                Dim i As Integer
                Dim ii As Integer
                Dim Row As DataRow
                For i = 0 To spRanges.Length - 1
                    spRange = spRanges(i)
                    ' Each range covers RowCount rows starting at Row, so a range with Row 3 and
                    ' RowCount 2 adds table rows 3 and 4; grid row indexes are used directly as
                    ' DataTable indexes because the grid is bound to m_ds.
                    For ii = spRange.Row To spRange.Row + spRange.RowCount - 1
                        Row = m_ds.Tables(0).Rows(ii)
                        Call FK03Htu.SetToStruct(Row, typSelData)
                        Call FK03Htu.m_SansyoInfo.SelLst.Add(typSelData)       '選択された行の情報を設定する
                    Next
                Next
            Else
                'ドラックによる複数行選択が無効の場合は複数選択不可
                If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse spd1_Main.ActiveRowIndex < 0 Then Exit Sub

                ' The active grid row index is used as the DataTable row index, as in the
                ' multi-select branch.
                Dim Row As DataRow = m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)
                Call FK03Htu.SetToStruct(Row, typSelData)

                Call FK03Htu.m_SansyoInfo.SelLst.Add(typSelData)       '2010.06.21 ADD 一品選択するだけだが、選択リストを正しい状態にしておく

            End If

            ' The form closes only when at least one row was added, and IsSelected marks that a
            ' row was chosen rather than the form simply being closed.
            If FK03Htu.m_SansyoInfo.SelLst.Count > 0 Then
                '参照画面で選択された場合
                FK03Htu.m_SansyoInfo.IsSelected = True

                Call Me.Close()
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace(0) is the current method, so the message ends with this
            ' class and method name; every handler here builds its error text this way.
            Dim st As New StackTrace(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 伝票表示処理 G
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DenpyoHyouji()
        Dim sErrMsg As String = ""

        Dim nRet As Integer
        ' These flags record how far the launch got, so Finally knows what to undo: registration,
        ' process start, and hand-off to the bgwKick worker.
        Dim bTableEntryFl As Boolean = False
        Dim bProcessStartFl As Boolean = False
        Dim bTopFormSetFl As Boolean = False

        Dim sHTU_NO As String = ""       '発注№
        Dim sGamenPrm As String = ""      '起動パラメータ
        Dim sNxtExePath As String = ""    '次画面の実行ファイルパス
        Dim sNxtPgId As String = ""       '次画面のプログラムID
        Dim sNxtPgNm As String = ""       '次画面のプログラム名
        Dim iHdl As IntPtr                          '最前面に位置させるべきウィンドウのハンドル


        Try

            ' The form stays disabled during the launch and is re-enabled either in Finally or,
            ' once the worker is running, by bgwKick_RunWorkerCompleted.
            Me.Enabled = False

            ' Exiting here still runs Finally, which re-enables the form.
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 OrElse spd1_Main.ActiveRowIndex < 0 Then Exit Sub


            ' The HDATA_NO value of the active row becomes the last startup argument.
            sHTU_NO = CStr(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex).Item("HDATA_NO"))


            '次画面情報の設定
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_HTUDSP_EXENAME, sNxtExePath)

            '起動パラメータの設定
            sGamenPrm = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & CStr(0) & " " & sHTU_NO

            '画面の２重起動を防止する
            nRet = CheckHyojiPG(C_HTUDSP_PGID, "発注参照", "詳細表示", sErrMsg)
            ' A nonzero result means the user cancelled while a copy was still open or the check
            ' failed; on cancel sErrMsg stays empty, so nothing is shown.
            If nRet <> 0 Then Exit Sub

            iHdl = Me.Handle
            nRet = FK01.FK01_FncToTopGamen(iHdl, sErrMsg)
            If nRet < 0 Then Exit Sub

            ' A positive result means the ID is taken on another terminal and gets its own
            ' message; a negative result keeps the message set by the call.
            nRet = FK01.FK01_FncEntry_PGID(C_HTUDSP_PGID, sNxtPgId, sNxtPgNm, sErrMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    '他の端末で起動されているためエラー
                    sErrMsg = "他の端末で 『" & sNxtPgNm & "』 が起動されているため、" & vbCrLf _
                                    & "この端末で 『発注参照』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' From here on a failed start must clear the registration made above.
            bTableEntryFl = True

            ' Process.Start returns Nothing when no new process was started.
            If Process.Start(sNxtExePath, sGamenPrm) Is Nothing Then
                '起動失敗
                sErrMsg = "『発注参照』の起動に失敗しました。"
                Exit Sub
            End If

            bProcessStartFl = True

            '起動成功
            '起動確認を非同期で行う
            bgwKick.RunWorkerAsync()
            ' Once the worker is running, Finally does nothing and the completion handler
            ' re-enables the form.
            bTopFormSetFl = True

        Catch ex As Exception
            Dim st As New StackTrace(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Reached only when the launch stopped before the worker started.
            If bTopFormSetFl = False Then
                iHdl = Me.Handle
                Call FK01.FK01_FncToTopGamen(iHdl, "")

                Me.Enabled = True

                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                '起動失敗時は、画面CNoを削除
                If bTableEntryFl Then
                    ' The ID was registered but no process started, so the entry is cleared to
                    ' keep later launches from being refused.
                    If bProcessStartFl = False Then
                        nRet = FK01.FK01_FncClear_PGID(C_HTUDSP_PGID, sErrMsg)
                        If nRet <> 0 Then
                            MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End Try

    End Sub

    '----------非同期処理----------
    Private Sub bgwKnsk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try
            Dim rc As Com01Def.Com01Err
            ' Result starts at Err and only Ok or Inv overwrite it, so a failed query or an
            ' exception leaves Err with m_sBgErrMsg as the explanation.
            e.Result = Com01Def.Com01Err.Err

            m_sBgErrMsg = ""
            ' Runs on the worker thread and fills the shared m_ds, which the completion handler
            ' binds to the grid.
            rc = FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
            Select Case rc
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
                    Exit Sub
            End Select

        Catch ex As Exception
            Dim st As New StackTrace(0)
            m_sBgErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub bgwKnsk_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the search worker ends.
    ''' </summary>
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted

        Dim sErrMsg As String = ""
        Dim bFinished As Boolean = False

        Try
            ' A stored worker message takes precedence over the generic text.
            If CType(e.Result, Integer) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If
            ' Binding keeps grid rows in the same order as table rows, which SelectData and
            ' DenpyoHyouji rely on.
            spd1_Main.DataSource = m_ds
            With spd1_Main
                If .RowCount > 0 Then
                    If m_InitialCond.CanMultiSelect Then
                        'Ctrl 複数行選択 can 時は、1行目のCellに初期フォーカスを移し、全体を選択状態とする
                        Call SelectRowsAllOrNone(True)
                    Else
                        '契約取引先コンボボックス切換え時 再検索のみの場合は
                        '選択行を変更前のものに戻す(固定有効)
                        If m_RefreshOnly_On_Knsk _
                                AndAlso m_nSelectRowIdx >= 0 AndAlso m_nSelectRowIdx < .RowCount Then
                        Else
                            ' Row 0 unless this is a refresh-only search with a stored row index that still exists.
                            m_nSelectRowIdx = 0
                        End If
                        'ドラッグによる複数行選択が無効の場合は1行目のCellに初期フォーカスを移し、カーソルをその行の先頭に置く
                        .SetActiveCell(m_nSelectRowIdx, 0)
                        spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With

            ' Selecting is possible only when the search returned rows.
            btnSelect.Enabled = (spd1_Main.RowCount > 0)

            ' When this is not reached, Finally empties the grid, m_ds and m_sSql, so later
            ' selection and launch guards find no data.
            bFinished = True

        Catch ex As Exception
            Dim st As New StackTrace(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            Try
                If bFinished = False Then
                    ' Cleanup errors are swallowed so that re-enabling the form below still runs.
                    spd1_Main.RowCount = 0

                    m_ds = Nothing
                    m_sSql = ""

                    btnSelect.Enabled = False
                End If
            Catch ex As Exception
            End Try
            ' The form is re-enabled and shown whatever the outcome.
            Me.Enabled = True
            Me.Show()

            Try
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    '該当データがない時は条件入力部にフォーカスを位置させる
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception

            End Try

            ' The message is shown last, after focus is placed.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        Try
            ' Result stays -255 unless the loop ends normally.
            e.Result = CType(-255, Integer)
            m_sBgErrMsg = ""

            Dim rc As Integer
            Dim nMaxLoop As Integer
            nMaxLoop = 0

            ' Each pass calls Sleep(100) before reading the table; 0 means the launched program
            ' has registered its window, and 15 means not yet.
            Do
                Sleep(100)
                rc = ReadPgHandle(C_HTUDSP_PGID, m_sBgErrMsg)
                Select Case rc
                    Case 0
                        'PG起動確認
                        Exit Do
                    Case 15
                        'PG起動されていない時は、
                        nMaxLoop = nMaxLoop + 1
                        ' After 501 not-found polls the loop stops waiting, and Result is set to 0
                        ' exactly as when the program was found.
                        If nMaxLoop > 500 Then
                            Exit Do
                        End If
                        Continue Do
                    Case Else
                        ' Any other code ends with Result -255 and the message ReadPgHandle left
                        ' in m_sBgErrMsg.
                        Exit Sub
                End Select
            Loop
            e.Result = CType(0, Integer)
        Catch ex As Exception
            Dim st As New StackTrace(0)
            m_sBgErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged


    End Sub

    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sErrMsg As String = ""

        Try
            ' On success nothing is shown, and Finally only unlocks the form.
            If CType(e.Result, Integer) = 0 Then
                Exit Sub
            End If

            If m_sBgErrMsg <> "" Then
                sErrMsg = m_sBgErrMsg
            Else
                sErrMsg = "バックグラウンド処理でエラーが発生しました。"
            End If
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            sErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            '画面ロック解除
            Me.Enabled = True
            ' The form is re-enabled whatever the result, matching the disable in DenpyoHyouji.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Private Function CheckHyojiPG( _
                    ByVal PI_TargetPgId As String, _
                    ByVal PI_TargetPgNm As String, _
                    ByVal PI_SyoriNm As String, _
                    ByRef PO_ErrMsg As String) As Integer
        Dim iHdl As IntPtr
        ' Returns 0 only when the target is not running; cancellation and errors keep -255, with
        ' PO_ErrMsg empty on cancel.
        CheckHyojiPG = -255

        Try
            PO_ErrMsg = ""
            Do
                '指定されたプログラムが起動中の場合は『起動PGテーブル』に記録されたHWNDを
                '取得する
                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, iHdl, PO_ErrMsg)
                    ' iHdl receives the window handle recorded for the target program when it is
                    ' running.
                    Case 0
                        '起動中でない場合は画面呼び出しを続行する
                        Exit Do
                    Case 15
                        '指定したプログラムが起動中の場合
                        '呼び出し元画面を最前面にする
                        If FK01.FK01_FncToTopGamen(iHdl, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If
                        'メッセージを出す
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & _
                                            "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                            PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", _
                                            C_GAMEN_NAME, MessageBoxButtons.OKCancel, _
                                            MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Function
                        Else
                            ' After OK the table is checked again, so the prompt repeats until the
                            ' target is closed or the user cancels.
                            Continue Do
                        End If
                    Case Else
                        Exit Function
                End Select
            Loop
            CheckHyojiPG = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally

        End Try
    End Function

    Private Function ReadPgHandle( _
                    ByVal PI_PgId As String, _
                    ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        ' Returns 0 when the query succeeds, 15 when ExecuteAdapter reports Inv (treated by the
        ' poll as not started yet), and -255 on a blank ID, other failures or exceptions.
        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed, so a blank or all-space ID fails without a query.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            Dim Sql As String = ""
            Sql = Sql & "SELECT HWND "
            Sql = Sql & "FROM C14_ACTIVE_PG "
            Sql = Sql & "WHERE "
            Sql = Sql & " HWND <> 0 AND "
            ' Single quotes are doubled so each value stays one SQL string literal; terminal and
            ' company come from the shared FK01 settings.
            Sql = Sql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            Sql = Sql & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            Sql = Sql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet

            ' Only the success code is used; the HWND rows read are discarded.
            nRet = FK01.gcnnMain.ExecuteAdapter(Sql, ds, "")

            '2010.08.10 FK01.gcnnMain レットより
            If nRet <> Com01Def.Com01Err.Ok Then
                If nRet = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                    Exit Try
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If

                Exit Try
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString() _
                         & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed on every path, including Exit Try, and errors from
                ' disposal are swallowed.
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

End Class
