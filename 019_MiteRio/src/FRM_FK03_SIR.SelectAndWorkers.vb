' Shows a list of slips in a spread grid, hands the rows the user picks back through
' FK03Sir.m_SansyoInfo, and can launch a separate detail program for the active row. The bgwKnsk
' worker runs the SQL in m_sSql into m_ds, and its completion handler binds m_ds to the grid and
' sets up the selection. SelectData and DenpyoHyouji both read rows from m_ds.Tables(0) by grid
' row index, so they rely on that binding. DenpyoHyouji registers and starts the detail program.
' The bgwKick worker then polls the active-program table until the new program has recorded a
' window handle. Both workers report errors through the shared field m_sBgErrMsg, and the form
' stays disabled until each completion handler turns it back on.
Imports FarPoint.Win.Spread
Imports Microsoft.Win32
Imports System.ComponentModel
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors.Design

Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

#Region "構造体、定数、列挙体定義"

    ''' <summary>
    ''' Grid column positions in display order, starting at 0; ColCnt is last, so its value (18)
    ''' equals the number of columns.
    ''' </summary>
    Private Enum colIdx
        LOG_FL_Dsp              '浪費チェック
        DEN_NO                  '伝票№
        DEN_YMD_Dsp             '伝票日付
        KEIJO_FL_Dsp            '計上チェック
        HTU_NO                  '発注№
        JYU_NO                  '受入№
        SIRSK_CD                '仕入先コード
        SIRSK_NM1               '仕入先名称１
        KENMEI                  '案件名称
        CHOKUSO_NM1             '直送先名称１
        GOTANTOU                'ご担当者
        TAN_RM                  '担当者
        TEKI_NM1                '摘要名称１
        SIME_YMD_Dsp            '締処理日付
        LINE_CNT                '明細行数
        DENPYO_KIN              '伝票金額
        INPMAN_RM               '入力者
        CHG_YMD                 '変更日
        ColCnt
    End Enum

#End Region

#Region "変数定義"
#End Region

    ''' <summary>
    ''' Collects the chosen rows into FK03Sir.m_SansyoInfo.SelLst and closes the form. In
    ''' multi-select mode it takes every selected range; otherwise it takes only the active row.
    ''' </summary>
    Private Sub SelectData()

        Dim strMsg As String = ""
        Dim TmpFk03Sir As New FK03Sir.gtypFK03Sir
        Try
            ' The list is cleared first, so when the method exits early the caller sees an empty
            ' list and IsSelected is left untouched.
            FK03Sir.m_SansyoInfo.SelLst.Clear()
            If m_InitialCond.CanMultiSelect Then
                If m_ds Is Nothing Then
                    Exit Sub
                Else
                    If m_ds.Tables.Count = 0 Then
                        Exit Sub
                    End If
                    If m_ds.Tables(0).Rows.Count = 0 Then
                        Exit Sub
                    End If
                    ' With multi-select on, nothing is returned unless at least one range is
                    ' selected in the grid.
                    If spd1_Main.SelectionCount = 0 Then
                        Exit Sub
                    End If
                End If
                Dim aryCellRange() As CellRange
                aryCellRange = spd1_Main.GetSelections()
                ' Grid row numbers are used directly as indices into m_ds.Tables(0). For example,
                ' a range with Row 3 and RowCount 2 adds rows 3 and 4.
                For i As Integer = 0 To aryCellRange.Length - 1
                    Dim CellRange As CellRange = aryCellRange(i)
                    For row As Integer = CellRange.Row To CellRange.Row + CellRange.RowCount - 1
                        FK03Sir.SetToStruct(m_ds.Tables(0).Rows(row), TmpFk03Sir)
                        FK03Sir.m_SansyoInfo.SelLst.Add(TmpFk03Sir)

                    Next
                    CellRange = Nothing
                Next
            Else
                If m_ds Is Nothing Then
                    Exit Sub
                Else
                    If m_ds.Tables.Count = 0 Then
                        Exit Sub
                    End If
                    If m_ds.Tables(0).Rows.Count = 0 Then
                        Exit Sub
                    End If
                    ' ActiveRowIndex is -1 when no row is active, so without this check the
                    ' Rows(...) lookup below would fail.
                    If spd1_Main.ActiveRowIndex < 0 Then
                        Exit Sub
                    End If
                End If
                FK03Sir.SetToStruct(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex), TmpFk03Sir)
                FK03Sir.m_SansyoInfo.SelLst.Add(TmpFk03Sir)

            End If

            ' The form closes only when at least one row was collected; IsSelected tells the
            ' caller that SelLst holds a result.
            If FK03Sir.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Sir.m_SansyoInfo.IsSelected = True
                Me.Close()
            End If

        Catch ex As System.Exception
            ' Frame 0 is the current method, so the message holds the exception text plus this
            ' class and method name; the other handlers in this file build their messages the same
            ' way.
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Starts the detail program for the active row's DATA_NO. Before starting it, the method
    ''' checks that the program is not already shown on this terminal and registers it in the
    ''' active-program table. The bgwKick worker then waits for the program to come up.
    ''' </summary>
    Private Sub DenpyoHyouji()

        Dim iRetCD As Integer
        Dim sDenNo As String = ""
        Dim sErrMsg As String = ""
        Dim sExePath As String = ""
        Dim strAgmntExeName As String = ""
        Dim strCommandline As String = ""
        Dim strPgId As String = ""
        Dim bFirstActive As Boolean = False
        Dim bKickPg As Boolean = False
        Dim bExeStart As Boolean = False

        Try
            ' Stays disabled until the Finally block below, or, once the worker has been started,
            ' until bgwKick_RunWorkerCompleted.
            Me.Enabled = False

            If m_ds Is Nothing Then
                Exit Sub
            Else
                If m_ds.Tables.Count = 0 Then
                    Exit Sub
                End If
                If m_ds.Tables(0).Rows.Count = 0 Then
                    Exit Sub
                End If
                If spd1_Main.ActiveRowIndex < 0 Then
                    Exit Sub
                End If
            End If

            ' The slip number is passed to the started program as the last space-separated
            ' argument; the command line carries company code, input user, terminal, terminal
            ' name, 0 and slip number.
            sDenNo = m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex).Item("DATA_NO")

            '------------------------------------------------------------------------------------------
            '   引数パスの作成（相対パスの絶対パス変更）
            '------------------------------------------------------------------------------------------
            Call Com05_PathBuild(FK01.gstrExeDirNm, C_SIRDSP_EXENAME, sExePath)

            '------------------------------------------------------------------------------------------
            '   引数の作成
            '------------------------------------------------------------------------------------------
            strCommandline = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & 0 & " " & sDenNo

            ' Returns 0 only when the program is not showing on this terminal, or after the user
            ' closed it and pressed OK. Cancel or an error gives a nonzero value and ends the
            ' launch.
            iRetCD = CheckHyojiPG(C_SIRDSP_PGID, "仕入参照", "詳細表示", sErrMsg)
            If iRetCD <> 0 Then
                '例外処理
                Exit Sub
            Else
                '同一端末で同一PGが起動中でないので処理続行
            End If

            ' Brings this form back to the front; a negative result ends the launch.
            iRetCD = FK01_FncToTopGamen(Me.Handle, sErrMsg)
            If iRetCD < 0 Then
                Exit Sub
            End If

            '起動PGテーブル登録(検索画面起動時の[未起動]から[起動処理中]へ変更)
            iRetCD = FK01_FncEntry_PGID(C_SIRDSP_PGID, strAgmntExeName, strPgId, sErrMsg, False)
            ' A positive result means another terminal already runs the program, and strPgId names
            ' it in the message. A negative result keeps whatever sErrMsg the call returned.
            If iRetCD <> 0 Then

                If iRetCD > 0 Then
                    'D31S起動中
                    sErrMsg = "他の端末で 『" & strPgId & "』 が起動されているため、" & vbCrLf & _
                                  "この端末で 『仕入参照』 を起動することはできません。"
                End If
                Exit Sub
            Else
                '起動PGテーブル登録成功
                bFirstActive = True
            End If

            ' Process.Start returns Nothing when no new process was started, which is handled here
            ' as a failed launch.
            If System.Diagnostics.Process.Start(sExePath, strCommandline) Is Nothing Then
                sErrMsg = "『仕入参照』の起動に失敗しました。"
                Exit Sub
            Else
                bExeStart = True
            End If

            ' From here the worker owns the rest of the flow, and bKickPg stops the Finally block
            ' from re-enabling the form or clearing the registration.
            bgwKick.RunWorkerAsync()
            bKickPg = True

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name

        Finally
            ' Cleanup runs only when the polling worker never started: the form comes back to the
            ' front and is re-enabled, and any error is shown.
            If Not bKickPg Then
                FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True
                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' The program was registered but never started, so the registration made by
                ' FK01_FncEntry_PGID is cleared here.
                If bFirstActive Then
                    If Not bExeStart Then
                        iRetCD = FK01_FncClear_PGID(C_SIRDSP_PGID, sErrMsg)
                        If iRetCD <> 0 Then
                            MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End Try
    End Sub

#Region "タスク処理-抽出処理"

    ''' <summary>
    ''' Runs on the worker thread. e.Result starts as Err and changes only when ExecuteAdapter
    ''' returns Ok or Inv. Any other code, or an exception, leaves Err and puts the text in
    ''' m_sBgErrMsg.
    ''' </summary>
    Private Sub bgwKnsk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Dim rc As Com01Def.Com01Err

        Try

            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""

            '抽出処理
            rc = FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")

            Select Case rc
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        Finally
        End Try
    End Sub

    Private Sub bgwKnsk_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs back on the UI thread after the search. Only a result equal to -255 is handled as a
    ''' failure here; Ok and Inv both go on to bind m_ds to the grid.
    ''' </summary>
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted

        Dim bRetCD As Boolean    '戻り値
        Dim sErrMsg As String = ""
        bRetCD = False

        Try
            If CInt(e.Result) = CInt(-255) Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            spd1_Main.DataSource = m_ds
            With spd1_Main
                If .RowCount > 0 Then
                    ' Multi-select mode starts with every row selected. Single-select mode puts
                    ' the active cell on one row instead.
                    If m_InitialCond.CanMultiSelect Then
                        SelectRowsAllOrNone(True)
                    Else
                        ' The earlier row is kept only on a refresh-only search and when it lies
                        ' in 0 to RowCount-1; for example, index 7 with 5 rows resets to 0.
                        If Not m_RefreshOnly_On_Knsk OrElse m_nSelectRowIdx < 0 OrElse m_nSelectRowIdx >= .RowCount Then
                            m_nSelectRowIdx = 0
                        End If
                        .SetActiveCell(m_nSelectRowIdx, CInt(colIdx.LOG_FL_Dsp))
                        spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                        .SetActiveCell(m_nSelectRowIdx, CInt(colIdx.LOG_FL_Dsp))
                    End If
                End If

            End With
            ' Select is enabled only while the grid has rows.
            btnSelect.Enabled = spd1_Main.RowCount > 0

            bRetCD = True

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name

        Finally
            Try
                ' On failure the grid, m_ds and m_sSql are reset, so SelectData and DenpyoHyouji
                ' exit early on the Nothing check.
                If Not bRetCD Then
                    '異常終了時、表示を初期化する
                    With spd1_Main
                        .RowCount = 0
                    End With
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                End If
            Catch ex As Exception
                'ignore
            End Try
            Me.Enabled = True
            Show()
            Try
                ' Focus goes to the grid when rows exist, or else to the next control after
                ' pnlJoken1 in tab order.
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    SelectNextControl(pnlJoken1, True, True, True, True)
                    ActiveControl.Focus()
                End If
            Catch ex As Exception
                'ignore
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "タスク処理-キック処理"

    ''' <summary>
    ''' Checks every 100 ms whether the started program has written its window handle. Code 15 (no
    ''' row yet) counts a miss, and after 501 misses, roughly 50 seconds plus query time, the loop
    ''' stops. Running out of attempts also ends with Result 0.
    ''' </summary>
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        Dim cnt As Integer = 0

        Try
            e.Result = -255
            m_sBgErrMsg = ""

            Do Until 1 = 2

                Sleep(100)

                '起動PGハンドル読み込み

                Select Case ReadPgHandle(C_SIRDSP_PGID, m_sBgErrMsg)

                    Case 0                  '取得成功

                        Exit Do
                    Case 15                 '起動PGテーブル未登録

                        cnt += 1
                        If cnt > 500 Then

                            Exit Do
                        End If
                    Case Else

                        ' Any other code from ReadPgHandle leaves Result at -255, with its message
                        ' in m_sBgErrMsg.
                        Exit Sub
                End Select

            Loop

            e.Result = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        Finally
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    ''' <summary>
    ''' Shows an error when polling did not end with 0. In every case it re-enables the form that
    ''' DenpyoHyouji disabled.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted

        Dim sErrMsg As String = ""

        Try

            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            Exit Sub

        Catch ex As Exception

            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name

        Finally
            Me.Enabled = True
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "汎用サブルーチン"

    ''' <summary>
    ''' Loops until the target program is no longer showing. On code 15 it brings that window to the
    ''' front and asks the user to close it. OK checks again, and Cancel or any other code returns
    ''' -255.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String,
                                  ByVal PI_TargetPgNm As String,
                                  ByVal PI_SyoriNm As String,
                                  ByRef PO_ErrMsg As String) As Integer

        Dim iRetCD As Integer
        Dim nPgHandle As IntPtr
        CheckHyojiPG = -255
        Try

            PO_ErrMsg = ""

            Do Until 1 = 2

                '起動PGチェック
                iRetCD = FK01_FncCheckHyojiPG(PI_TargetPgId, nPgHandle, PO_ErrMsg)

                Select Case iRetCD
                    Case 0
                        '成功
                        Exit Do
                    Case 15
                        '仕入画面が起動中の場合
                        '仕入画面を最前面に表示

                        If FK01_FncToTopGamen(nPgHandle, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If


                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                           PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Cancel Then

                            Exit Function
                        End If

                    Case Else
                        '異常終了
                        Exit Function


                End Select
            Loop

            CheckHyojiPG = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a row with a nonzero HWND for this program, terminal and
    ''' company, 15 when there is no such row, and -255 otherwise with PO_ErrMsg set. Only the row's
    ''' presence is checked; the handle value itself is not returned.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String,
                                  ByRef PO_ErrMsg As String) As Integer


        Dim rc As Com01Def.Com01Err
        ReadPgHandle = -255
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""


            'パラメータチェック
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                ' Exit Try skips to Finally, so the result stays -255.
                Exit Try
            End If

            '仕入PGの起動PGテーブルからハンドルの取得

            Dim sSql As String = ""

            sSql = ""
            sSql &= "SELECT HWND "
            sSql &= "FROM C14_ACTIVE_PG "
            sSql &= "WHERE "
            sSql &= " HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            sSql &= " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sSql &= " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            sSql &= " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet

            '抽出処理
            rc = gcnnMain.ExecuteAdapter(sSql, ds, "")

            If rc <> Com01Def.Com01Err.Ok Then
                If rc = Com01Def.Com01Err.Inv Then
                    'データなし
                    ReadPgHandle = 15
                    Exit Try

                Else
                    'データ取得失敗
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        Finally
            Try
                ' The DataSet is used only to test for a row, so it is disposed on every path.
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                'ignore
            End Try

        End Try
    End Function

#End Region

End Class
