' Serves a sales-slip list form in three ways: selection copies the chosen data rows into
' FK03Uri.m_SansyoInfo and closes the form, detail display starts a separate viewer process for
' the active row's DATA_NO, and search runs on the bgwKnsk worker. bgwKnsk fills m_ds from m_sSql,
' and its completion handler binds the grid and restores the selected row. Display first makes
' sure the viewer is not already shown, then registers its PG-ID and starts the process. bgwKick
' then polls C14_ACTIVE_PG until the viewer records a window handle. Each worker reports through
' e.Result and the shared m_sBgErrMsg, which its completion handler turns into a message.
Option Explicit On
Option Strict Off

Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form

    ' 売上伝票

    Private Enum colIdx
        ''' <summary>
        ''' Members number from 0 in declaration order, so CHG_YMD is 17 and ColCnt, kept last,
        ''' equals 18, the column count; inserting a member shifts every later index.
        ''' </summary>
        LOG_FL_Dsp          '  0 数値.0
        DEN_NO
        DEN_YMD_Dsp
        KEIJO_FL_Dsp
        JYU_NO
        KENMEI
        TOKSK_CD
        TOKSK_NM1
        NOUNYU_NM1
        BUSYO_NM
        GOTANTOU
        TAN_RM
        TEKI_NM1
        SIME_YMD_Dsp
        LINE_CNT            ' 数値.0
        DENPYO_KIN          ' 数値.0
        INPMAN_RM
        CHG_YMD
        ColCnt
    End Enum


    ''' <summary>
    ''' Fills FK03Uri.m_SansyoInfo.SelLst from the chosen rows and closes the form once at least one
    ''' row was taken; an absent or empty dataset or no selection leaves the list empty and the form
    ''' open.
    ''' </summary>
    Private Sub SelectData()

        Dim u_KouTenInfo As New FK03Uri.gtypFK03Uri

        Dim Msg1 As String = ""

        Try

            ' Cleared before any check, so an early Exit Sub still leaves no rows from a previous
            ' call.
            FK03Uri.m_SansyoInfo.SelLst.Clear()

            If m_InitialCond.CanMultiSelect Then

                If m_ds Is Nothing Then Exit Sub
                If m_ds.Tables.Count = 0 Then Exit Sub
                If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub
                If spd1_Main.SelectionCount = 0 Then Exit Sub

                ' クラス外定義用構造体に値セット

                Dim selections() As FarPoint.Win.Spread.Model.CellRange
                ' Grid row indexes are used directly as DataTable row indexes, so grid rows must
                ' match table rows one to one.
                selections = spd1_Main.GetSelections()
                Dim k As Integer
                For k = 0 To selections.Length - 1
                    Dim nFrRow As Integer = selections(k).Row
                    ' Each range covers RowCount consecutive rows from Row; for example Row 3 with
                    ' RowCount 2 gives rows 3 to 4.
                    Dim nUpRow As Integer = selections(k).Row + selections(k).RowCount - 1
                    Dim j As Integer
                    For j = nFrRow To nUpRow
                        FK03Uri.SetToStruct(m_ds.Tables(0).Rows(j), u_KouTenInfo)
                        FK03Uri.m_SansyoInfo.SelLst.Add(u_KouTenInfo)
                    Next
                Next

            Else

                ' ｇｒｄ１の表示件数が 0件ならば エラー（選択されていない）

                If m_ds Is Nothing Then Exit Sub
                If m_ds.Tables.Count = 0 Then Exit Sub
                If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub
                If Me.spd1_Main.ActiveRowIndex < 0 Then Exit Sub

                FK03Uri.SetToStruct(m_ds.Tables(0).Rows(Me.spd1_Main.ActiveRowIndex), u_KouTenInfo)
                FK03Uri.m_SansyoInfo.SelLst.Add(u_KouTenInfo)

            End If

            ' IsSelected is set only when something was added, so a caller can tell a real choice
            ' from a closed form.
            If FK03Uri.m_SansyoInfo.SelLst.Count > 0 Then

                FK03Uri.m_SansyoInfo.IsSelected = True

                Me.Close()

            End If

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is the current method, so the message adds this
            ' method's type and name to the exception text.
            Msg1 = ex.Message & vbCrLf & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If Msg1 <> "" Then MessageBox.Show(Msg1, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    ''' <summary>
    ''' Flags record how far the launch got, so the Finally block knows what to undo: bRegistered
    ''' after PG-ID entry, bKickSent after the process starts, and bDone after the polling worker is
    ''' started.
    ''' </summary>
    Private Sub DenpyoHyouji()

        Dim bRegistered As Boolean = False
        Dim bKickSent As Boolean = False
        Dim bDone As Boolean = False

        Dim iRet As Integer
        Dim sErrMsg As String = ""
        Dim sDatanoDsp As String = ""
        Dim sProgId As String = ""
        Dim sStartUpPath As String = ""
        Dim sArgs As String = ""
        Dim sTitle As String = ""

        Try

            ' On success the form stays disabled until bgwKick_RunWorkerCompleted; on every early
            ' exit the Finally block enables it again.
            Me.Enabled = False

            ' ｇｒｄ１の表示件数が 0件ならば エラー（選択されていない）

            If m_ds Is Nothing Then Exit Sub
            If m_ds.Tables.Count = 0 Then Exit Sub
            If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub
            If Me.spd1_Main.ActiveRowIndex < 0 Then Exit Sub

            ' The active row's DATA_NO becomes the last space-separated start argument; the
            ' argument before it is the fixed value 0.
            sDatanoDsp = CStr(m_ds.Tables(0).Rows(Me.spd1_Main.ActiveRowIndex)("DATA_NO"))

            ' 1.前準備関連
            ' 1-1 パス作成
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIDSP_EXENAME, sStartUpPath)

            ' 1-2 起動時引数
            ' 会社CD + "　" + 入力者CD + "　" + 端末CD +"　"+ 端末名 + "　" + POPUP_ID + "　" + DATA_NO 
            sArgs = FK01.gstrKaiCd + " " + _
                    FK01.gstrInpMan + " " + _
                    FK01.gstrTanmatu + " " + _
                    FK01.gstrTanmatuName + " " + _
                    CStr(0) + " " + _
                    sDatanoDsp

            ' 2. すでに起動していないかのチェック

            If CheckHyojiPG(C_URIDSP_PGID, "売上参照", "詳細表示", sErrMsg) <> 0 Then Exit Sub

            ' 3. 起動
            If FK01.FK01_FncToTopGamen(Me.Handle, sErrMsg) < 0 Then Exit Sub

            ' 3-1 起動登録

            iRet = FK01.FK01_FncEntry_PGID(C_URIDSP_PGID, sProgId, sTitle, sErrMsg, False)

            ' A nonzero result aborts before registration takes effect. A positive result means
            ' another terminal holds the PG-ID and gets a message naming sTitle; a negative result
            ' keeps the message from the call.
            If iRet <> 0 Then

                If iRet > 0 Then
                    sErrMsg = "他の端末で 『" & sTitle & "』 が起動されているため、" & vbCrLf & _
                               "この端末で 『売上参照』 を起動することはできません。"
                End If
                Exit Sub

            End If

            ' From here on, an abort before the process starts must release the registration; the
            ' Finally block does this.
            bRegistered = True

            ' 3-2 起動
            If Process.Start(sStartUpPath, sArgs) Is Nothing Then
                ' Process.Start returns Nothing when no new process is started, and the
                ' registration is then cleared in Finally.
                sErrMsg = "『売上参照』の起動に失敗しました。"
                Exit Sub
            End If

            ' After the process has started, the registration is no longer cleared here.
            bKickSent = True

            ' 4. kick処理

            bgwKick.RunWorkerAsync()

            ' Set only after RunWorkerAsync returns; if it throws, for example because the worker
            ' is already busy, Finally re-enables the form but keeps the registration because
            ' bKickSent is True.
            bDone = True

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            ' On success nothing is done here; bgwKick's completion handler restores the form
            ' instead.
            If bDone = False Then

                ' 起動されていない場合
                Dim h As IntPtr = Me.Handle
                FK01.FK01_FncToTopGamen(h, "")
                Me.Enabled = True

                If sErrMsg <> "" Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                If bRegistered Then
                    If bKickSent = False Then
                        ' A failed clear overwrites sErrMsg and shows a second message after the
                        ' first.
                        iRet = FK01.FK01_FncClear_PGID(C_URIDSP_PGID, sErrMsg)
                        If iRet <> 0 Then
                            MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If

            End If

        End Try

    End Sub


    ''' <summary>
    ''' Runs on the worker thread. e.Result starts as Err, so an exception or any code other than Ok
    ''' or Inv reaches the completion handler as -255; Inv (no rows) passes through and is treated
    ''' like success.
    ''' </summary>
    Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try
            e.Result = Com01Def.Com01Err.Err

            m_sBgErrMsg = ""

            ' 検索処理

            Dim iRet As Com01Def.Com01Err
            iRet = FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")

            Select Case iRet
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"

            End Select

        Catch ex As Exception
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try

    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgwKnsk.ProgressChanged

    End Sub

    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bgwKnsk.RunWorkerCompleted

        Dim sErrMsg As String = ""

        Dim bDone As Boolean = False

        Try

            ' -255 is Com01Err.Err; both Ok and Inv go on to bind m_ds to the grid.
            If CInt(e.Result) = -255 Then

                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

            Else

                With spd1_Main

                    .DataSource = m_ds

                    If .RowCount > 0 Then

                        If m_InitialCond.CanMultiSelect Then

                            ' With multi-select every row starts selected.
                            SelectRowsAllOrNone(True)

                        Else

                            ' The previous row is kept only on a refresh-only requery with a
                            ' recorded row that still exists. Every other search starts at the first row.
                            If m_RefreshOnly_On_Knsk = False OrElse m_nSelectRowIdx < 0 OrElse m_nSelectRowIdx >= .RowCount Then
                                ' Example: a previous index of 5 after a requery that returns 3
                                ' rows is reset to 0.
                                m_nSelectRowIdx = 0
                            End If

                            ' 2009.09.25 Acitve Rowの移動で行選択を実施～
                            .SetActiveCell(m_nSelectRowIdx, 0)
                            ' Scrolls spd1 so its active cell is in view, then sets spd1_Main's
                            ' active cell to the same row again.
                            Me.spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                            .SetActiveCell(m_nSelectRowIdx, 0)
                            ' ～

                        End If

                    End If
                End With

                ' Selection is only offered when the grid has rows.
                btnSelect.Enabled = (spd1_Main.RowCount > 0)

                ' Without this flag, the Finally block empties the grid and drops m_ds and m_sSql,
                ' so SelectData and DenpyoHyouji later exit at their m_ds checks.
                bDone = True

            End If

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            Try

                If bDone = False Then

                    spd1_Main.RowCount = 0

                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False

                End If

            Catch ex As Exception

            End Try

            ' Runs after both success and failure, so the form is always usable again and the
            ' message appears last.
            Me.Enabled = True
            Me.Show()

            Try

                If Me.spd1_Main.RowCount > 0 Then
                    Me.spd1.Focus()
                Else
                    ' With no rows, focus moves to the next tab stop after pnlJoken1, wrapping
                    ' around; an exception here, such as a missing ActiveControl, is ignored.
                    SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

            Catch ex As Exception
            End Try

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Polls about every 100 ms. After more than 500 misses (about 50 seconds of sleep) the loop
    ''' also ends and reaches e.Result = 0, just as when the handle is found.
    ''' </summary>
    Private Sub bgwKick_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgwKick.DoWork

        Try

            e.Result = -255

            m_sBgErrMsg = ""

            Dim iCheckCnt As Integer = 0

            Do
                ' 100ミリ秒スリープ
                Sleep(100)
                Select Case ReadPgHandle(C_URIDSP_PGID, m_sBgErrMsg)
                    Case 0
                        Exit Do

                    Case 15
                        iCheckCnt += 1
                        If iCheckCnt > 500 Then
                            Exit Do
                        End If
                    Case Else
                        ' Leaves e.Result at -255 with the message ReadPgHandle wrote.
                        Exit Sub
                End Select
            Loop

            ' 起動された
            e.Result = 0

        Catch ex As Exception
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try

    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgwKick.ProgressChanged
    End Sub

    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bgwKick.RunWorkerCompleted

        Dim sErrMsg As String = ""
        Try

            ' Any nonzero result counts as not started; the form disabled by DenpyoHyouji is
            ' enabled in Finally either way.
            If CInt(e.Result) <> 0 Then

                ' 起動されない
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

            End If

        Catch ex As Exception
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
               New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            Me.Enabled = True

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '=========================================
    '機能：
    'ＰＧ ＩＤから起動されていないかをチェックする
    '
    '引数：
    'PI_TargetPgId      : (I  ) チェック対象のPG-ID
    'PO_ErrMsg          :   (  O) エラーメッセージ
    '
    '戻値：  0:起動されていない
    '    その他：エラー/キャンセル
    '
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                                  ByVal PI_TargetPgNm As String, _
                                  ByVal PI_SyoriNm As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Asks FK01_FncCheckHyojiPG in a loop until it reports 0. On 15 the shown window is
        ' brought to the front and the user is asked to close it: OK checks again, and Cancel
        ' returns -255 with an empty message, so DenpyoHyouji shows no error.
        Dim HWND As IntPtr

        ' Every Exit Function before the end therefore reports failure.
        CheckHyojiPG = -255

        Try

            PO_ErrMsg = ""

            Do

                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, HWND, PO_ErrMsg)

                    Case 0

                        ' 起動されていない

                        Exit Do

                    Case 15

                        ' 起動されている

                        If FK01.FK01_FncToTopGamen(HWND, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If

                        If MessageBox.Show("" & PI_TargetPgNm & "画面は表示中です。" & _
                                           "" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                           "" & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", _
                                           C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) _
                                           = Windows.Forms.DialogResult.Cancel Then
                            Exit Function
                        End If

                    Case Else

                        ' 何らかのエラーが発生

                        Exit Function

                End Select

            Loop

            CheckHyojiPG = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '=========================================
    '機能：
    'ＰＧ ＩＤから起動されていないかをチェックする
    '
    '引数：
    'PI_PgId        : (I  ) チェック対象のPG-ID
    'PO_ErrMsg      : (  O) エラーメッセージ
    '
    '戻値：  0:起動されている
    '       15:起動されていない
    '    その他：エラー
    '
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when C14_ACTIVE_PG has a row with a nonzero HWND for this PG-ID, terminal and
        ' company, 15 when none matches, and -255 for a blank ID or a failure; the HWND value
        ' itself is never read.
        Dim iRet As Com01Def.Com01Err

        Dim ds2 As DataSet = Nothing

        ReadPgHandle = -255

        Try

            PO_ErrMsg = ""

            ' A blank or whitespace-only ID gives -255 with a message and runs no query.
            PI_PgId = Trim(PI_PgId)

            If PI_PgId = "" Then

                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try

            End If

            ' 起動PGテーブル

            Dim sSql As String = ""

            sSql += "SELECT HWND "
            sSql += "FROM C14_ACTIVE_PG "
            sSql += "WHERE "
            sSql += " HWND <> 0 AND "
            ' Doubling single quotes keeps each value inside its SQL string literal.
            sSql += " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sSql += " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            sSql += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "


            ds2 = New DataSet

            iRet = FK01.gcnnMain.ExecuteAdapter(sSql, ds2, "")

            If iRet <> Com01Def.Com01Err.Ok Then

                If iRet = Com01Def.Com01Err.Inv Then

                    ' No matching row means the viewer has not recorded a handle yet, and the
                    ' caller keeps polling.
                    ReadPgHandle = 15
                Else

                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"

                End If

                Exit Try

            End If

            ReadPgHandle = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            Try
                ' ds2 is disposed whether the query succeeded or not, and errors during disposal
                ' are ignored.
                If ds2 IsNot Nothing Then
                    ds2.Dispose()
                    ds2 = Nothing
                End If

            Catch ex As Exception

            End Try

        End Try

    End Function
End Class
