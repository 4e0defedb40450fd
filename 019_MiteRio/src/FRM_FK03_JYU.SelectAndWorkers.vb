' Drives the slip search screen's grid: a background query fills the grid, the chosen rows are
' handed back to the caller through FK03Jyu.m_SansyoInfo, and the selected order can be opened in
' the separate order-view program. bgwKnsk loads m_ds from m_sSql, and its completion handler
' binds the grid and restores the cursor. DenpyoHyouji registers and launches the viewer, then
' bgwKick polls the active-program table until the viewer has recorded its window handle. Both
' workers report errors through the shared field m_sBgErrMsg, which each completion handler reads
' after its own DoWork has finished.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

    '*****************************************************************************
    '機能      :見積、受注伝票検索（見積アクセス用）（メインフォーム）
    '           :伝票検索画面
    '*****************************************************************************
    Private Enum colIdx
        ''' <summary>
        ''' Grid column positions; ColCnt follows the last column, so its value, 18, equals the
        ''' number of data columns.
        ''' </summary>
        LOG_FL_Dsp  '//0
        JDATA_NO
        JYU_NO
        DEN_YMD_Dsp
        JYU_STATE_NM
        KENMEI
        NOUKI_YMD_Dsp
        TOKSK_CD
        TOKSK_NM1
        NOUNYU_NM1
        BUSYO_NM
        GOTANTOU
        TAN_RM
        TOKSK_TNO
        LINE_CNT
        DENPYO_KIN
        INPMAN_RM
        CHG_YMD
        ColCnt     '//18
    End Enum


    '/*****************************************************************************
    '機能      :選択処理
    '引数      :なし 
    '戻り値    :なし
    '機能説明  :グリッドで選択された行　をグローバル変数にセットして自画面をクローズする。
    '*****************************************************************************
    Private Sub SelectData()
        Dim sErrmsg As String = ""
        Dim stt As FK03Jyu.gtypFK03Jyu = Nothing

        Try

            ' The list is emptied first, so any early exit below leaves nothing selected and
            ' IsSelected unchanged.
            FK03Jyu.m_SansyoInfo.SelLst.Clear()

            ' In multi-select mode every highlighted range is collected; otherwise only the active
            ' row is taken.
            If m_InitialCond.CanMultiSelect = True Then
                If m_ds IsNot Nothing Then
                    If m_ds.Tables.Count = 0 Then
                        Exit Sub
                    End If
                    If m_ds.Tables(0).Rows.Count = 0 Then
                        Exit Sub
                    End If
                    If spd1_Main.SelectionCount = 0 Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
                Dim ranges As FarPoint.Win.Spread.Model.CellRange()
                ranges = spd1_Main.GetSelections()

                Dim nSelRangeIdx As Integer

                ' Grid row indices are used directly as row indices into m_ds.Tables(0), so the
                ' grid's row order must match the table's. For example, a range with Row 3 and
                ' RowCount 2 adds table rows 3 and 4.
                For nSelRangeIdx = 0 To ranges.Length - 1
                    Dim currentRange As FarPoint.Win.Spread.Model.CellRange = ranges(nSelRangeIdx)
                    Dim nSelRowIdx As Integer
                    For nSelRowIdx = currentRange.Row To currentRange.Row + currentRange.RowCount - 1
                        FK03Jyu.SetToStruct(m_ds.Tables(0).Rows(nSelRowIdx), stt)
                        FK03Jyu.m_SansyoInfo.SelLst.Add(stt)
                    Next nSelRowIdx
                    currentRange = Nothing

                Next nSelRangeIdx
            Else
                If m_ds IsNot Nothing Then
                    If m_ds.Tables.Count = 0 Then
                        Exit Sub
                    End If
                    If m_ds.Tables(0).Rows.Count = 0 Then
                        Exit Sub
                    End If
                    If spd1_Main.ActiveRowIndex < 0 Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
                FK03Jyu.SetToStruct(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex), stt)
                FK03Jyu.m_SansyoInfo.SelLst.Add(stt)

            End If

            ' The form closes only when at least one row was collected, so the caller sees
            ' IsSelected True only with a non-empty list.
            If FK03Jyu.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Jyu.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If


        Catch ex As Exception
            ' GetFrame(0) is this method, so the message names the class and method where the
            ' error was caught.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrmsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '/*****************************************************************************
    '機能      : 見積伝票表示
    '引数      :な　し
    '戻り値    :なし
    '*****************************************************************************

    Private Sub DenpyoHyouji()

        Dim bPgRegistered As Boolean = False
        Dim bPgOpend As Boolean = False
        Dim bBgwKicked As Boolean = False
        Dim sErrmsg As String = ""
        Dim nRet As Integer
        Dim sDenNo As String = ""
        Dim sExeFullPath As String = ""
        Dim sTstBid As String = ""
        Dim sTstJid As String = ""
        Dim sStrParam As String = ""

        Try
            ' The form stays disabled while the viewer starts. It is re-enabled in Finally unless
            ' bgwKick was started, in which case bgwKick_RunWorkerCompleted re-enables it.
            Me.Enabled = False
            If m_ds IsNot Nothing Then
                If m_ds.Tables.Count = 0 Then Exit Sub
                If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub
                If spd1_Main.ActiveRowIndex < 0 Then Exit Sub
            Else
                Exit Sub
            End If
            ' The order number comes from the JDATA_NO column of the active row and becomes the
            ' last launch argument.
            sDenNo = m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("JDATA_NO")

            Call Com05_PathBuild(FK01.gstrExeDirNm, C_JYUDSP_EXENAME, sExeFullPath)

            ' The command line is six space-separated values: company code, input user, terminal,
            ' terminal name, a literal 0 and the order number.
            sStrParam = FK01.gstrKaiCd & " " & _
                        FK01.gstrInpMan & " " & _
                        FK01.gstrTanmatu & " " & _
                        FK01.gstrTanmatuName & " " & _
                        0 & " " & _
                        sDenNo

            ' Fails when another copy of the viewer is already showing and the user cancels the
            ' wait; see CheckHyojiPG.
            If CheckHyojiPG(C_JYUDSP_PGID, "受注参照", "詳細表示", sErrmsg) <> 0 Then Exit Sub

            If FK01_FncToTopGamen(Me.Handle, sErrmsg) < 0 Then
                Exit Sub
            End If


            ' A positive result means the program ID is held by another terminal, whose ID comes
            ' back in sTstJid for the message. A negative result keeps whatever message the call
            ' returned.
            nRet = FK01_FncEntry_PGID(C_JYUDSP_PGID, sTstBid, sTstJid, sErrmsg, False)
            If (nRet <> 0) Then
                If nRet > 0 Then
                    sErrmsg = "他の端末で 『" & sTstJid & "』 が起動されているため、" & vbCrLf & _
                                  "この端末で 『受注参照』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' The flag is set before the launch so that a failed start still clears the
            ' registration in Finally.
            bPgRegistered = True            'Onewayコマンド起動前にフラグON

            ' A Nothing result from Process.Start is treated as a failed launch.
            If System.Diagnostics.Process.Start(sExeFullPath, sStrParam) Is Nothing Then
                sErrmsg = "『受注参照』の起動に失敗しました。"
                Exit Sub
            End If
            bPgOpend = True                 'Onewayコマンド起動直後にフラグON

            ' Once the worker runs, Finally skips the cleanup and the form stays disabled until
            ' the wait finishes.
            bgwKick.RunWorkerAsync()
            bBgwKicked = True


        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrmsg = ex.Message _
                        & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod.Name
        Finally
            ' Exit Sub inside the Try also lands here, so every early return re-enables the form
            ' and shows any message.
            If bBgwKicked = False Then
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True
                If sErrmsg <> "" Then
                    MessageBox.Show(sErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' Only a registration without a running process is released, so a viewer that did
                ' start keeps its entry.
                If bPgRegistered = True AndAlso bPgOpend = False Then

                    nRet = FK01_FncClear_PGID(C_JYUDSP_PGID, sErrmsg)
                    If nRet <> 0 Then
                        MessageBox.Show(sErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub


    '/*****************************************************************************
    '機能      :バックグラウンド実行(Do_Work)  　検索
    '引数      :ByVal sender As System.Object イベントを発生させたオブジェクト
    '          :ByVal e As System.ComponentModel.DoWorkEventArgs イベントの状態を格納
    '戻り値    :無し
    '機能説明  :データセットの取得
    '*****************************************************************************
    Private Sub bgwKnsk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        ' e.Result starts as Com01Err.Err and changes only for Ok or Inv, so every other adapter
        ' result, and any exception, leaves it at Err along with a message.
        Dim returnValue As Com01Def.Com01Err
        Try
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""


            ' Fills the form-level m_ds, which the completion handler then binds to the grid and
            ' SelectData later reads.
            returnValue = FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
            Select Case returnValue
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            Me.m_sBgErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally

        End Try

    End Sub

    '/*****************************************************************************
    '機能      :バックグラウンド実行(ProgressChanged)    SKIP 
    '引数      :イベントを発生させたオブジェクト
    '          :ByVal e As System.ComponentModel.ProgressChangedEventArgs イベントの状態を格納
    '戻り値    :無し
    '機能説明  :なし
    '*****************************************************************************
    Private Sub bgwKnsk_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

    '/*****************************************************************************
    '機能      :バックグラウンド実行(RunWorkerCompleted) 
    '引数      :イベントを発生させたオブジェクト
    '          :ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs
    'イベントの状態を格納
    '戻り値    :無し
    '機能説明  :なし
    '*****************************************************************************
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim sErrmsg As String = ""
        Dim bSts As Boolean = False

        Try
            ' Only -255 counts as failure here, and the handler then exits before binding. Any
            ' other result, including Inv, goes on to bind m_ds.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sErrmsg = m_sBgErrMsg
                Else
                    sErrmsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            spd1_Main.DataSource = m_ds

            With spd1_Main
                If .RowCount > 0 Then
                    ' Multi-select mode starts with every row selected.
                    If m_InitialCond.CanMultiSelect = True Then
                        Me.SelectRowsAllOrNone(True)
                    Else
                        ' On a refresh the previously selected row is kept if it still exists; otherwise, or when no
                        ' row was recorded, the first row is used.
                        If m_RefreshOnly_On_Knsk = False OrElse m_nSelectRowIdx < 0 OrElse m_nSelectRowIdx >= .RowCount Then
                            m_nSelectRowIdx = 0
                        End If
                        ' Sets the active cell, scrolls it into view through spd1, then sets it
                        ' again.
                        .SetActiveCell(m_nSelectRowIdx, 0)
                        spd1.ShowActiveCell(VerticalPosition.Nearest, _
                                        HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, 0)
                    End If
                End If
            End With
            ' Selecting is allowed only when the grid has rows.
            Me.btnSelect.Enabled = Me.spd1_Main.RowCount > 0

            bSts = True


        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrmsg = ex.Message _
                        & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' On any failure the grid, dataset and SQL are cleared so that a later SelectData
                ' or DenpyoHyouji finds nothing to act on.
                If bSts = False Then
                    Me.spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                End If
            Catch ex As Exception

            End Try
            ' Runs on success and on failure and undoes the disabling done before the search
            ' started.
            Me.Enabled = True
            Me.Show()
            ' Focus goes to the grid when it has rows, otherwise to the first control after
            ' pnlJoken1. Focus errors are ignored so that the message below still shows.
            Try
                If Me.spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    With Me
                        .SelectNextControl(Me.pnlJoken1, True, True, True, True)
                        .ActiveControl.Focus()
                    End With
                End If
            Catch ex As Exception
            End Try

            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Waits for the launched viewer to record its window handle, polling ReadPgHandle with
    ''' Sleep(100) between attempts.
    ''' </summary>
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        Dim nRead As Integer
        Dim nWaited As Integer

        Try
            ' The result stays -255 unless the loop ends through Exit Do. An error from
            ' ReadPgHandle leaves through Exit Sub with its message in m_sBgErrMsg.
            e.Result = -255
            m_sBgErrMsg = ""
            nWaited = 0
            Do
                '起動された伝票の登録を待つ
                Sleep(100)
                nRead = ReadPgHandle(C_JYUDSP_PGID, m_sBgErrMsg)
                Select Case nRead
                    ' 0 means the handle row was read. 15 means keep waiting, and the wait ends
                    ' once 501 such results have been counted.
                    Case 0, 15
                        If nRead = 0 Then
                            Exit Do
                        Else
                            nWaited = nWaited + 1
                            If nWaited > 500 Then
                                Exit Do
                            End If
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop
            ' Reached on a successful read and also when the wait count runs out.
            e.Result = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            Me.m_sBgErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally

        End Try

    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    ''' <summary>
    ''' Completes the launch begun in DenpyoHyouji; any non-zero result shows the worker's message.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sErrmsg As String = ""

        Try
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    sErrmsg = m_sBgErrMsg
                Else
                    sErrmsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If


        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrmsg = ex.Message _
                        & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                        & vbCrLf & sf.GetMethod.Name
        Finally

            ' Always re-enables the form, matching the disabling that DenpyoHyouji left in place
            ' when it started this worker.
            Me.Enabled = True
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 once FK01_FncCheckHyojiPG reports 0, and -255 otherwise, with PO_ErrMsg holding
    ''' any message from the calls.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim ui32_id As IntPtr
        Dim nRet As Integer
        Dim nRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            Do
                nRet = FK01_FncCheckHyojiPG(PI_TargetPgId, ui32_id, PO_ErrMsg)
                Select Case nRet
                    Case 0
                        Exit Do
                    ' The viewer's window, found through ui32_id, is brought forward and the user
                    ' is asked to close it. OK loops to check again, while Cancel returns -255.
                    Case 15   '既に対象PGが起動中
                        If FK01_FncToTopGamen(ui32_id, PO_ErrMsg) < 0 Then
                            ' Exit Try skips the assignment of 0, so the function returns -255.
                            Exit Try
                        Else
                            If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" &
                                               PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf &
                                               PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                                               C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) =
                                                            System.Windows.Forms.DialogResult.Cancel Then
                                Exit Try

                            End If
                        End If

                    Case Else
                        Exit Try
                End Select
            Loop
            nRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally

        End Try

        Return nRtn


    End Function

    ''' <summary>
    ''' Returns 0 when the active-program query succeeds, 15 when the adapter reports Inv, and -255
    ''' for a blank ID, other adapter results or an exception.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim sSql As String
        Dim nRtn As Integer = -255
        Dim returnValue As Com01Def.Com01Err
        Dim dsReadTb As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            '起動されたPGのハンドル取得（別プロセスのPGが正常に読めれば起動に成功している）
            '起動PGの情報取得
            PI_PgId = Trim(PI_PgId)
            ' The ID is trimmed first, so an ID made only of spaces is also rejected.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If
            sSql = ""
            ' Matches rows for this program, this terminal and this company that already have a
            ' non-zero HWND. Single quotes in each value are doubled to keep the SQL literal
            ' intact.
            sSql = sSql & "SELECT HWND "
            sSql = sSql & "FROM C14_ACTIVE_PG "
            sSql = sSql & "WHERE "
            sSql = sSql & " HWND <> 0 AND "
            sSql = sSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sSql = sSql & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            sSql = sSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            dsReadTb = New DataSet
            returnValue = FK01.gcnnMain.ExecuteAdapter(sSql, dsReadTb, "")
            If returnValue <> Com01Def.Com01Err.Ok Then
                If returnValue = Com01Def.Com01Err.Inv Then
                    ' bgwKick_DoWork treats this 15 as "not yet registered" and keeps polling.
                    nRtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            nRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name

        Finally
            ' The temporary dataset is disposed on every path, and disposal errors are ignored so
            ' the return value is kept.
            Try
                If dsReadTb IsNot Nothing Then
                    dsReadTb.Dispose()
                    dsReadTb = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return nRtn
    End Function
End Class
