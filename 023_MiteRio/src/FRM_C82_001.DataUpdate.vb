' Marks spreadsheet lines in and out of voucher generation, writes the edited lines to storage on
' a background worker, and runs a separate program on a second worker. Ticking a line's checkbox
' greys out and locks that line. Unticking a line that has no debit account first opens the detail
' dialog, and its result is copied back into the grid. An update collects the edited lines into
' m_BsmUpdLst, each with an add, update, delete or skip instruction. bgwKousin then writes that
' list, and every completion path ends in SubAfterKousinBtn with the result held in m_BgKousin.
Option Explicit On
Imports System.Windows.Forms

Partial Public Class FRM_C82_001
    Inherits MiteRio.FRM_COM01_001

    '=========================================================================================
    '   クラス変数宣言
    '=========================================================================================

    '=========================================================================================
    '   モジュール変数宣言
    '=========================================================================================
    '共通

    '更新用

    '=========================================================================================
    '   spd1入力モード処理
    '=========================================================================================
    Private Sub SpdInput_On_DelChk(ByVal PI_Sheet As FarPoint.Win.Spread.SheetView _
                                 , ByVal PI_FirstRow As Integer)
        ' Reacts to the checkbox in field 4 for one line, which occupies DanSuu sheet rows
        ' starting at PI_FirstRow.
        Dim blF_DelChk As Boolean
        Dim intRtn As Integer
        Dim wkErrMsg As String = ""
        Dim wkKmk As CLS_C82_Bugyo.gtypBugyoKmk = Nothing
        Try

            ' Field 4 stays the With target for the whole method, so .Dan and .Retu below mean the
            ' checkbox cell unless a nested With replaces them.
            With m_SpdInfo.Fld(4)
                blF_DelChk = SpdComm.GetCellValue_Boolean(PI_Sheet, PI_FirstRow + .Dan, .Retu)
                '配列Indexを取得
                g_nKmkLstIdx = PI_FirstRow \ m_SpdInfo.DanSuu

                ' The list index is the line number, not the row: with DanSuu = 2 and PI_FirstRow
                ' = 6, g_nKmkLstIdx is 3.
                If blF_DelChk = True Then
                    'チェックある場合（起票対象からはずす）
                    With g_DenBnr(spd1.ActiveSheetIndex)
                        ' Both the block and the item get EdtFlg so that MakeUpdLst, which only
                        ' visits flagged blocks and then flagged items, picks this line up. The
                        ' item is copied out, changed and stored back into the list.
                        .EdtFlg = True
                        wkKmk = .KmkLst(g_nKmkLstIdx)
                        wkKmk.DelChk = True
                        wkKmk.EdtFlg = True
                        .KmkLst(g_nKmkLstIdx) = wkKmk

                    End With
                Else
                    'チェックない場合（対象に戻す）
                    'OKの場合、科目名のPadRightが呼ばれる
                    wkKmk = g_DenBnr(spd1.ActiveSheetIndex).KmkLst(g_nKmkLstIdx)
                    ' A line with no debit account can't return to the target set as it is, so the
                    ' detail dialog has to supply its values first.
                    If Trim(wkKmk.KARI_KMK) = "" Then
                        intRtn = ShowKobetuGamen(PI_FirstRow, wkErrMsg)
                        If Not intRtn = 0 Then
                            ' The dialog was cancelled (100) or failed (-255), so the box is
                            ' ticked again to keep the grid matching the data. Exit Sub still
                            ' passes through Finally, which shows any error text.
                            SpdComm.SetCellValue_Boolean(PI_Sheet, PI_FirstRow + .Dan, .Retu, True, False)
                            Exit Sub
                        End If
                    Else
                        With g_DenBnr(spd1.ActiveSheetIndex)
                            .EdtFlg = True
                            wkKmk = .KmkLst(g_nKmkLstIdx)
                            wkKmk.DelChk = False
                            wkKmk.EdtFlg = True
                            .KmkLst(g_nKmkLstIdx) = wkKmk

                        End With
                    End If
                End If
                ' The cell styling below depends only on the checkbox value, so it runs for both
                ' branches above, including after the dialog returned OK.
                If blF_DelChk = True Then
                    'チェックある場合（起票対象からはずす）
                    Dim lngRow As Integer
                    Dim lngCol As Integer
                    ' Locks every displayed column to the right of the checkbox across all DanSuu
                    ' rows of the line. ColCnt_Dsp - 1 is the last displayed column index.
                    For lngRow = PI_FirstRow To PI_FirstRow + m_SpdInfo.DanSuu - 1
                        For lngCol = m_SpdInfo.Fld(4).Retu + 1 To m_SpdInfo.ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(PI_Sheet, lngRow, lngCol, False)
                        Next lngCol
                    Next lngRow

                    ' Paints the same rectangle that was just locked, from the first row of the
                    ' line to its last, so an excluded line stands out.
                    PI_Sheet.Cells(PI_FirstRow, m_SpdInfo.Fld(4).Retu + 1, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    ' An unticked line only gets its colour back here. The cells locked above are
                    ' not unlocked in this method, and only the field 3 cell is made editable
                    ' again by SpdSetCellState_OneLine.
                    PI_Sheet.Cells(PI_FirstRow, m_SpdInfo.Fld(4).Retu + 1, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                End If
                '編集状態を取得し、値をセット
                SpdSetCellState_OneLine(PI_Sheet, PI_FirstRow)

                ' Any toggle that reaches this point counts as a change, so the update button is
                ' made usable.
                ChangeKosinBtnStateToCanUse()

            End With

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and method name, as in
            ' every handler of this file.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                    & sf.GetMethod().Name
        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets the field 3 cell from the line's checkbox: an excluded line gets a locked, empty cell,
    ''' and an included line gets an editable cell showing "編集".
    ''' </summary>
    Private Sub SpdSetCellState_OneLine(ByRef PI_Sheet As FarPoint.Win.Spread.SheetView _
                                     , ByVal PI_FirstRow As Integer)
        Dim blF_DelChk As Boolean
        Dim wkErrMsg As String = ""
        Try
            With m_SpdInfo.Fld(4)
                ' The checkbox is read from the grid rather than from KmkLst, so this method
                ' follows whatever the sheet currently shows.
                blF_DelChk = SpdComm.GetCellValue_Boolean(PI_Sheet, PI_FirstRow + .Dan, .Retu)
                'チェックある場合（起票対象からはずす）
                With m_SpdInfo.Fld(3)
                    If blF_DelChk = True Then
                        SpdComm.SetCellState_Editable(PI_Sheet, PI_FirstRow + .Dan, .Retu, False)
                        SpdComm.SetCellValue_String(PI_Sheet, PI_FirstRow + .Dan, .Retu, "", False)
                    Else
                        SpdComm.SetCellState_Editable(PI_Sheet, PI_FirstRow + .Dan, .Retu, True)
                        SpdComm.SetCellValue_String(PI_Sheet, PI_FirstRow + .Dan, .Retu, "編集", False)
                    End If
                End With
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                    & sf.GetMethod().Name
        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens FRM_C82_002 modally for one line and, on OK, copies the line's debit and credit
    ''' department, account and sub-account values into fields 5 to 9 and 11 to 15. Returns 0 on OK,
    ''' 100 on cancel and -255 on an exception, with PO_ErrMsg set in that last case.
    ''' </summary>
    Private Function ShowKobetuGamen(ByVal PI_FirstRow As Integer _
                                   , ByRef PO_ErrMsg As String) As Integer
        Dim wkRtn As Integer = -255

        Dim frm As FRM_C82_002 = Nothing
        Dim strView As String
        Dim KMK As CLS_C82_Bugyo.gtypBugyoKmk
        Try
            PO_ErrMsg = ""
            '配列Indexを取得
            g_nKmkLstIdx = PI_FirstRow \ m_SpdInfo.DanSuu

            ' The shared flag is cleared before the dialog opens, so only a set made during this
            ' dialog counts as OK.
            g_bC82_OkClick = False
            frm = New FRM_C82_002(m_GamenKyoka.EditValue)
            frm.ShowDialog(CType(Me, IWin32Window))
            ' The form is disposed and cleared right after it closes. Finally then only disposes
            ' it when an exception interrupted this sequence.
            frm.Dispose()
            frm = Nothing
            If Not g_bC82_OkClick Then
                wkRtn = 100
                Exit Try
            End If

            ' The values are read from block g_nDenBnrIdx and written to the sheet of that same
            ' index. Each field re-reads the item from the list.
            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            ' A flag of exactly 1 shows ■. Any other value, 0 included, shows □.
            If KMK.KARI_BMN_FL = 1 Then
                strView = "■"
            Else
                strView = "□"
            End If
            With m_SpdInfo.Fld(5)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            ' Codes are trimmed and right-aligned to width 4: "12 " becomes "  12". A code already
            ' 4 or more characters long is left unpadded, so "12345" stays as it is.
            strView = KMK.KARI_BMN.Trim.PadLeft(4)
            With m_SpdInfo.Fld(6)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            strView = KMK.KARI_KMK.Trim.PadLeft(4)
            With m_SpdInfo.Fld(7)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            If KMK.KARI_HJO_FL = 1 Then
                strView = "■"
            Else
                strView = "□"
            End If
            With m_SpdInfo.Fld(8)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            strView = KMK.KARI_HJO.Trim.PadLeft(4)

            With m_SpdInfo.Fld(9)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            If KMK.KASI_BMN_FL = 1 Then
                strView = "■"
            Else
                strView = "□"
            End If
            With m_SpdInfo.Fld(11)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            strView = KMK.KASI_BMN.Trim.PadLeft(4)
            With m_SpdInfo.Fld(12)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            strView = KMK.KASI_KMK.Trim.PadLeft(4)
            With m_SpdInfo.Fld(13)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            If KMK.KASI_HJO_FL = 1 Then
                strView = "■"
            Else
                strView = "□"
            End If
            With m_SpdInfo.Fld(14)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With

            KMK = g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
            strView = KMK.KASI_HJO.Trim.PadLeft(4)
            With m_SpdInfo.Fld(15)
                SpdComm.SetCellValue_String(spd1.Sheets(g_nDenBnrIdx), PI_FirstRow + .Dan, .Retu, strView, False)
            End With
            ' 0 is only reached once every cell has been written. An exception part way through
            ' leaves -255, with some cells already updated.
            wkRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                             & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                             & sf.GetMethod().Name
        Finally
            If Not frm Is Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception

                End Try
            End If
        End Try
        Return wkRtn
    End Function


    '=========================================================================================
    '   更新
    '=========================================================================================
    Private Sub SubDataUpdate()
        ' Runs the update: builds the change list, records the maintenance time, and starts
        ' bgwKousin. The form stays disabled until SubAfterKousinBtn runs.
        Dim wkErrMsg As String = ""
        Dim wkKakninMsg As String = ""

        '処理状態フラグ
        Dim blFG_Status_Start As Boolean
        ' Only becomes True once the worker has been started. While it is False, Finally reports
        ' the run as an error so the screen is always restored.
        blFG_Status_Start = False

        'フォーカス復元用
        Dim focusCtl As System.Windows.Forms.Control = Nothing
        Dim focusRow As Integer = -1
        Dim focusCol As Integer = -1

        Try
            Debug.Print(Date.Now.Millisecond.ToString)
            ' The form is disabled before any check, so every early exit depends on Finally to
            ' hand control back through SubAfterKousinBtn.
            Me.Enabled = False
            Dim rtn As Integer = MakeUpdLst(wkErrMsg)
            ' 0 means there is something to write. 15 means no line was edited. Any other value
            ' means MakeUpdLst failed, and its error text already sits in wkErrMsg.
            Select Case rtn
                Case 0
                    '何もしない
                Case 15
                    ' Exit Sub still runs Finally, which passes this text through
                    ' m_BgKousin.ErrMsg to SubAfterKousinBtn.
                    wkErrMsg = "変更されていません。"
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            '------------------------------------------------------------------------------------------------------
            '確認処理：セット部より
            '------------------------------------------------------------------------------------------------------
            If wkKakninMsg <> "" Then
                If MessageBox.Show(wkKakninMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If

            End If
            'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞ更新処理--引数ｾｯﾄ
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                ' The server time is fetched here on the UI thread, before the worker starts, and
                ' DoWork passes it to WriteFromList as the maintenance date.
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            With m_BgKick
                .Initialize()
            End With

            '------------------
            '終　了　処　理
            '------------------
            Me.bgwKousin.RunWorkerAsync()
            ' Set only after RunWorkerAsync returns without an exception. From here on,
            ' bgwKousin's completion event is what ends the operation.
            blFG_Status_Start = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                                       & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                       & sf.GetMethod().Name
        Finally
            ' The result is filled in with the same fields the worker path uses, so
            ' SubAfterKousinBtn handles early exits and finished runs the same way.
            If blFG_Status_Start = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = wkErrMsg
                    .FocusRow = focusRow
                    .FocusCol = focusCol
                    .FocusCtl = focusCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds m_BsmUpdLst from every edited line in blocks 0 to 4 and returns 0 if the list is
    ''' non-empty, 15 if it is empty, and -255 on an exception.
    ''' </summary>
    Private Function MakeUpdLst(ByRef PO_ErrMsg As String) As Integer
        Dim wkRtn As Integer = -255
        Dim intBIdx As Integer
        Dim intKIdx As Integer
        Dim KMK As CLS_C82_Bugyo.gtypBugyoKmk = Nothing
        Try
            PO_ErrMsg = ""
            ' The list is cleared first, so lines from an earlier run are never written a second
            ' time.
            m_BsmUpdLst.Clear()

            For intBIdx = 0 To 4
                ' A block without EdtFlg is skipped as a whole, even if some of its items have
                ' EdtFlg set.
                If g_DenBnr(intBIdx).EdtFlg Then
                    For intKIdx = 0 To g_DenBnr(intBIdx).KmkLst.Count - 1
                        If g_DenBnr(intBIdx).KmkLst(intKIdx).EdtFlg Then
                            KMK = g_DenBnr(intBIdx).KmkLst(intKIdx)
                            ' The operator is stamped on the copy taken from KmkLst, and that copy
                            ' is what goes into the update list.
                            KMK.INPMAN = gstrInpMan      '更新する担当者
                            '処理指示を決める
                            If KMK.DelChk Then
                                '起票対象から外れるものは、
                                '既存レコードがあれば更新（起票対象から外す）、
                                '既存レコードがなければスキップ
                                If KMK.ExistFlg = True Then
                                    ' The instruction comes from two flags. DelChk and ExistFlg
                                    ' gives Del, DelChk alone gives Skip, ExistFlg alone gives
                                    ' Upd, and neither gives Add.
                                    KMK.KousinSiji = CLS_C82_Bugyo.enmKouSiji.Del
                                Else
                                    KMK.KousinSiji = CLS_C82_Bugyo.enmKouSiji.Skip
                                End If
                            Else
                                '既存レコードがあれば更新
                                If KMK.ExistFlg = True Then
                                    KMK.KousinSiji = CLS_C82_Bugyo.enmKouSiji.Upd
                                Else
                                    KMK.KousinSiji = CLS_C82_Bugyo.enmKouSiji.Add
                                End If
                            End If
                            ' Skip items are still added, so they count toward the result. A
                            ' single line that was added and then ticked yields one Skip entry and
                            ' returns 0, not 15.
                            m_BsmUpdLst.Add(KMK)
                        End If
                    Next intKIdx
                End If
            Next intBIdx


            '結果を返す
            If m_BsmUpdLst.Count > 0 Then
                wkRtn = 0
            Else
                wkRtn = 15  '処理対象がありません
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod().Name
        Finally
        End Try
        Return wkRtn
    End Function

    '=========================================================================================
    '   バックグラウンド処理（更新処理）
    '=========================================================================================
    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        ' Runs on the worker thread and only touches m_BgKousin and the prepared list. The UI is
        ' handled later in the completion event.
        Dim intRtn As Integer

        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataUpdate
                ' Writes the whole list with the maintenance time taken before the worker started.
                ' Any error text comes back in m_BgKousin.ErrMsg.
                intRtn = m_clsBugyo.WriteFromList(m_BsmUpdLst, _
                                              m_BgKousin.MntYmd, True, _
                                              m_BgKousin.ErrMsg)
                Select Case intRtn
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok
                    ' -100 and -150 are both reported as Warikomi rather than as a general error.
                    ' Every other non-zero code becomes Err.
                    Case -100, -150
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select
                Exit Select
            ' Other task types leave Result as it was set before the worker started.
            Case Else
                Exit Select

        End Select
    End Sub

    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub
    ''' <summary>
    ''' BackgroundWorker raises this event on the thread that started it, so the handler of
    ''' AfterBgwKousin can safely touch the form.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        RaiseEvent_AfterBgwKousin()
    End Sub

    '=========================================================================================
    '   完了処理
    '=========================================================================================
    Private Sub FRM_C82_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        ' Completes an update run. A result other than Ok without a message gets a generic one,
        ' and SubAfterKousinBtn is then called in every case.
        Dim wkErrMsg As String = ""
        Dim errF As Boolean = False
        Try
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok
                Case Else
                    If m_BgKousin.ErrMsg = "" Then
                        m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                    End If
                    ' Exit Sub still runs Finally, so SubAfterKousinBtn is called for failed runs
                    ' as well as successful ones.
                    Exit Sub
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            If wkErrMsg <> "" Then
                ' Messages are joined with a blank line, so earlier text in m_BgKick.ErrMsg is
                ' kept rather than overwritten.
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg = m_BgKick.ErrMsg & wkErrMsg

            End If
            ' errF is never set to True in this method, so the call below always runs.
            If errF = False Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loops until the screen with PI_TargetPgId is no longer open. Returns 0 once it is gone, and
    ''' -255 if the user cancels, the check fails or the window can't be brought to the front.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String _
                                , ByVal PI_TargetPgNm As String _
                                , ByVal PI_SyoriNm As String _
                                , ByRef PO_ErrMsg As String) As Integer
        Dim wkRtn As Integer = -255

        Dim intRtn As Integer

        Dim ghWnd As IntPtr
        Try
            PO_ErrMsg = ""
            ' The loop ends only through Exit Do (not open) or Exit Try (give up). Pressing OK on
            ' the prompt simply checks again.
            Do While True
                '指定されたPGIDの画面が開かれているか
                intRtn = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, ghWnd, PO_ErrMsg)
                Select Case intRtn
                    Case 0
                        Exit Do
                    Case 15
                        '一番前に持ってきてみる
                        If FK01.FK01_FncToTopGamen(ghWnd, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & _
                                            PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                            PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Try
                        End If

                    ' Any code other than 0 or 15 aborts, with whatever text FK01 left in
                    ' PO_ErrMsg.
                    Case Else

                        '中止
                        Exit Try
                End Select
            Loop
            wkRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod().Name
        Finally
        End Try
        Return wkRtn
    End Function
    ''' <summary>
    ''' Starts the program at ExeFullPath with ExeCmdLine and blocks this worker thread until that
    ''' program exits.
    ''' </summary>
    Private Sub bgwKick_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        Dim wkErrMsg As String = ""
        Dim prcPG As Process = Nothing

        Try
            'プロセス引数セット
            Dim prcArg As String = m_BgKick.ExeCmdLine
            prcPG = Process.Start(m_BgKick.ExeFullPath, prcArg)
            ' IsKickOk is True only while the started program is running. It stays False if
            ' Process.Start throws.
            m_BgKick.IsKickOk = True
            prcPG.WaitForExit()
            m_BgKick.IsKickOk = False
            ' Clearing IsEntryOk after a normal exit means AfterBgwKick only clears the
            ' registration when the start itself failed.
            m_BgKick.IsEntryOk = False       'プロセスの再利用をするため
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                                     & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                     & sf.GetMethod().Name
        Finally
            ' The Process object is disposed whether or not the program started or exited
            ' normally.
            If Not prcPG Is Nothing Then
                prcPG.Dispose()
                prcPG = Nothing
            End If
            If wkErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg = m_BgKick.ErrMsg & wkErrMsg
            End If
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub
    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

    '=========================================================================================
    '   完了処理
    '=========================================================================================
    Private Sub FRM_C82_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick
        ' Completes a kick run, clears the PGID registration when needed, collects errors and then
        ' restores the buttons.
        Dim wkErrMsg As String = ""
        Dim errF As Boolean = False
        Try
            ' Both flags are only still True/False together when Process.Start threw after the
            ' entry was registered. That entry is then cleared so the program id can be used
            ' again.
            If m_BgKick.IsEntryOk = True Then
                If m_BgKick.IsKickOk = False Then
                    m_BgKick.IsKickOk = False
                    m_BgKick.IsEntryOk = False
                    Dim intRtn As Integer
                    intRtn = FK01.FK01_FncClear_PGID(m_BgKick.TagerPdId, wkErrMsg)
                    ' The clear error is moved into m_BgKick.ErrMsg and wkErrMsg is emptied, so
                    ' Finally doesn't append the same text a second time.
                    If wkErrMsg <> "" Then
                        If m_BgKick.ErrMsg <> "" Then
                            m_BgKick.ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf
                        End If
                        m_BgKick.ErrMsg = m_BgKick.ErrMsg & wkErrMsg
                        wkErrMsg = ""
                    End If
                End If

            End If
            '処理種別ごとに後処理
            Select Case m_BgKick.TaskType
                Case Else

            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            If wkErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf
                End If
                m_BgKick.ErrMsg = m_BgKick.ErrMsg & wkErrMsg
            End If
            ' errF is never set to True in this method, so SubAfterKousinBtn always runs.
            If errF = False Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
End Class
