' Validates a contract entry form before saving, prepares its detail lines, and runs the save in a
' background worker. ErrCheck_2 checks the header fields, the tax code, each detail row of
' m_KykNew and the totals in m_BdTotal, and returns 0 or -255 with a control to focus, a grid cell
' and a message. UpdateBdList then numbers new details and appends removed old details marked for
' deletion, so m_KykNew carries every change. Check_SeiqKakutei and Check_SeiqSime compare a close
' date with the dates held in m_Seqsk. bgwKousin_DoWork runs the insert, update or delete chosen
' in m_BgKousin, and the AfterBgwKousin handler reports the outcome on the form.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports MiteRio.Bc
Imports MiteRio.Com03
Imports MiteRio.SpdComm2

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

    '========================================================================================
    '= 変数定義
    '========================================================================================

    '----- バックグラインド処理関連 -----

    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless every check passes, so any Exit Try reports failure. When
        ' the user answers No to a confirmation, the method exits with an empty message and only a
        ' focus target.
        Dim intResult As Integer = -255
        Dim intRet As Integer
        Dim lstKyk As New List(Of CLS_D45_Kyk.gtypKykHd)

        Try
            ' The outputs are reset first so the caller can tell which kind of target was set: a
            ' control, or a grid row and column (both -1 when unused).
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            If Trim(txtTokskNm1.Text) = "" Then
                PO_FocusCtl = txtTokskNm1
                PO_ErrMsg = "得意先名を入力して下さい。"
                Exit Try
            End If

            ' The contract number is checked only when adding a new slip and m_Saiban's numbering
            ' method is Nyuryoku. In that case the typed number is searched as a one-value range.
            If m_Mode = MyMode.Add_2 AndAlso m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                If txtKykNo.Text = "" Then
                    PO_FocusCtl = txtKykNo
                    PO_ErrMsg = "契約Noを入力して下さい。"
                    Exit Try
                End If

                With m_clsKyk.m_Joken
                    .Initialize()
                    .KykNo_Fr = txtKykNo.Text
                    .KykNo_To = txtKykNo.Text
                End With
                intRet = m_clsKyk.GetDenpyoLst(lstKyk, PO_ErrMsg, True)
                ' A return of 15 goes on to the next check. A return of 0 means a matching slip
                ' exists, so the user must confirm reuse of the number. Any other value stops here
                ' with the message the search left in PO_ErrMsg.
                Select Case intRet
                    Case 15
                    Case 0
                        If MessageBox.Show("入力された契約Noは既に存在していますが、" & vbCrLf & "この契約Noで新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                            PO_FocusCtl = txtKykNo
                            Exit Try
                        End If
                    Case Else
                        Exit Try
                End Select
            End If

            If txtHinCd.Text.Trim() = "" Then
                PO_FocusCtl = txtHinCd
                PO_ErrMsg = "商品コードを入力して下さい。"
                Exit Try
            End If

            intRet = FK02.FK02_Search_Hin(txtHinCd.Text.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0)
            ' Any nonzero search result blocks saving. Code 15 gets its own message, and every
            ' other code gets a general search-failure message.
            If intRet <> 0 Then
                PO_FocusCtl = txtHinCd
                If intRet = 15 Then
                    PO_ErrMsg = "この商品は削除されています"
                Else
                    PO_ErrMsg = "商品の検索に失敗しました"
                End If
                Exit Try
            End If

            If m_Hin.SYOKEIHI_FL = 1 Then
                PO_FocusCtl = txtHinCd
                PO_ErrMsg = "この商品コードは仕入諸経費（未払金）用商品のため、指定できません。"
                Exit Try
            End If

            ' For the MaeSieq sales type with a stock-managed item, the user is warned and must
            ' confirm. The ZAIKO_YOUHI = 1 check at row level applies only when the type is 0.
            If m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso m_Hin.ZAIKO_YOUHI = 1 Then
                intRet = MessageBox.Show("在庫管理が必要な商品です。" & vbCrLf & "出庫が必要な場合は入出庫入力（出庫処理）にて登録を行ってください。" & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If intRet <> DialogResult.Yes Then
                    PO_FocusCtl = txtHinCd
                    Exit Try
                End If
            End If

            Dim intIdx, intRow As Integer
            Dim strBefUriYmd, strKazei As String

            If Not txtDenYmd.Value.HasValue Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "起票日を入力して下さい。"
                Exit Try
            End If

            If Not txtKikanYmFrom.Value.HasValue OrElse Not txtKikanYmTo.Value.HasValue Then
                PO_FocusCtl = txtKikanYmFrom
                PO_ErrMsg = "契約期間を入力して下さい。"
                Exit Try
            End If

            ' The period texts are compared as strings, so this check relies on the text forms
            ' sorting in date order.
            If txtKikanYmFrom.Text.Trim() > txtKikanYmTo.Text.Trim() Then
                PO_FocusCtl = txtKikanYmTo
                PO_ErrMsg = "契約期間の指定が正しくありません。"
                Exit Try
            End If

            ' "01" is appended to the period start so it can be compared with the full contract
            ' date. For example, with digit texts "202404" & "01" = "20240401", which is less than
            ' "20240415", so the user is asked to confirm a period that starts before the contract
            ' date.
            If txtKykYmd.Value.HasValue AndAlso txtKikanYmFrom.Text.Trim() & "01" < txtKykYmd.Text.Trim() Then
                If MessageBox.Show("契約期間が契約日より前から始まっています。このまま登録してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    PO_FocusCtl = txtKykYmd
                    Exit Try
                End If
            End If

            If txtSimeYmd.Text.Trim() <> "" AndAlso txtKykYmd.Text.Trim() = "" Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締日を入力がある場合は契約日も入力して下さい。"
                Exit Try
            End If

            Dim strWk1, strWk2 As String
            ' For MaeSieq with a contract date, a close date is required and must not sort before
            ' the contract date. It is then passed to FK01_CheckSimeYmd, whose two output strings
            ' are not used here. On failure, that call's message is kept.
            If m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq Then
                If txtKykYmd.Value.HasValue Then
                    If Not txtSimeYmd.Value.HasValue Then
                        PO_FocusCtl = txtSimeYmd
                        PO_ErrMsg = "前受請求で契約日を入力している場合は請求締日の入力も必要です。"
                        Exit Try
                    End If

                    If txtSimeYmd.Text < txtKykYmd.Text Then
                        PO_FocusCtl = txtSimeYmd
                        PO_ErrMsg = "請求締日には契約日以降の日付を入力して下さい。"
                        Exit Try
                    End If

                    strWk1 = ""
                    strWk2 = ""
                    intRet = FK01.FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, strWk1, strWk2, PO_ErrMsg)
                    If intRet <> 0 Then
                        PO_FocusCtl = txtSimeYmd
                        Exit Try
                    End If
                End If
            End If

            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If

            ' The tax code comes from the selected item's Tag. If nothing is selected, the
            ' conversion throws and the Catch reports it.
            strKazei = CStr(cboKazei.SelectedItem.Tag).Trim()
            Dim blnSiyo As Boolean
            Dim strMinSekou As String
            If strKazei <> "" Then
                blnSiyo = False
                strMinSekou = ""
                ' The first m_KazeiUri entry with a matching KAZEI supplies the minimum start date
                ' and the usage flag. If no entry matches, blnSiyo stays False and strMinSekou
                ' stays empty, so the confirmation is shown and the date check below cannot
                ' reject.
                For intKzi As Integer = 0 To m_KazeiUri.Length - 1
                    If strKazei = m_KazeiUri(intKzi).KAZEI Then
                        strMinSekou = m_KazeiUri(intKzi).MinSEKOU
                        If m_KazeiUri(intKzi).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                            blnSiyo = True
                        End If
                        Exit For
                    End If
                Next

                If Not blnSiyo Then
                    PO_FocusCtl = cboKazei
                    intRet = MessageBox.Show("課税区分が「使用しない」に設定されています。" & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    ' The message is cleared because a No answer here exits with only the focus
                    ' set.
                    PO_ErrMsg = ""
                    If intRet <> DialogResult.Yes Then
                        Exit Try
                    End If
                End If

                If txtKykYmd.Text.Trim() <> "" AndAlso txtKykYmd.Text < strMinSekou Then
                    PO_FocusCtl = cboKazei
                    PO_ErrMsg = "指定した税区分の施工日(" & Com06.Com06_DayFmt(strMinSekou) & ")より契約日が古い日付になっているため、登録できません。"
                    Exit Try
                End If

                ' A nonzero rate label is rejected when m_Target's TAX_PROC_FL is Nasi. CInt
                ' throws on a label that is not numeric, and that exception goes to the Catch.
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi AndAlso CInt(lblZeirit.Text) <> 0 Then
                    PO_FocusCtl = cboKazei
                    PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分で登録できません。"
                    Exit Try
                End If
            End If

            strBefUriYmd = ""
            ' Each detail spans DanSuu grid rows, so a field's grid row is intIdx * DanSuu +
            ' Fld.Dan. For example, with DanSuu 2, index 3 and Dan 1, the row is 7. Lines marked
            ' DelChk or with STOP_FL = 1 are skipped entirely and do not count as the previous
            ' date.
            For intIdx = 0 To m_KykNew.Bd.Count - 1
                intRow = intIdx * m_SpdInfo.DanSuu
                If Not m_KykNew.Bd(intIdx).DelChk AndAlso m_KykNew.Bd(intIdx).STOP_FL <> 1 Then
                    If m_KykNew.Bd(intIdx).URI_YMD.Trim() = "" Then
                        With m_SpdInfo.Fld(1)
                            PO_ErrRow = intRow + .Dan
                            PO_ErrCol = .Retu
                        End With
                        PO_ErrMsg = "売上日を入力してください。"
                        Exit Try
                    End If

                    ' Sales dates must strictly increase across the counted lines. Two lines on
                    ' the same date fail this check.
                    If strBefUriYmd <> "" AndAlso m_KykNew.Bd(intIdx).URI_YMD.Trim() <= strBefUriYmd Then
                        With m_SpdInfo.Fld(1)
                            PO_ErrRow = intRow + .Dan
                            PO_ErrCol = .Retu
                        End With
                        PO_ErrMsg = "売上日が前行の売上日以前です。前行の売上日より後の日付を入力してください。"
                        Exit Try
                    End If

                    If m_Target.KYK_URI_TYPE_FL = 0 AndAlso m_Hin.ZAIKO_YOUHI = 1 AndAlso m_KykNew.Bd(intIdx).SOUKO_CD.Trim() = "" Then
                        With m_SpdInfo.Fld(7)
                            PO_ErrRow = intRow + .Dan
                            PO_ErrCol = .Retu
                        End With
                        PO_ErrMsg = "この商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                        Exit Try
                    End If

                    ' A zero amount on a line, when the contract amount is nonzero, only needs
                    ' confirmation. The form is re-enabled and the editor is opened on that cell
                    ' so the user can see it during the prompt. The form is then disabled again to
                    ' keep the state the caller set.
                    If m_KykNew.KIN <> 0 AndAlso m_KykNew.Bd(intIdx).YOTEI_KIN = 0 Then
                        With m_SpdInfo.Fld(4)
                            PO_ErrRow = intRow + .Dan
                            PO_ErrCol = .Retu
                        End With
                        Me.Enabled = True
                        HideEditor(False)
                        spd1.Focus()
                        ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                        intRet = MessageBox.Show(CStr(m_KykNew.Bd(intIdx).LINE_NO) & "行目の金額が0です。" & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Me.Enabled = False
                        If intRet = DialogResult.Yes Then
                            ' A Yes answer clears the error position so the loop continues as if
                            ' the line had passed.
                            PO_ErrRow = -1
                            PO_ErrCol = -1
                            PO_ErrMsg = ""
                        Else
                            PO_ErrMsg = ""
                            Exit Try
                        End If
                    End If

                    strBefUriYmd = m_KykNew.Bd(intIdx).URI_YMD.Trim()
                End If
            Next

            If m_BdTotal.LineCnt = 0 Then
                With m_SpdInfo.Fld(1)
                    ' The error cell points at the sales date field of the last detail line, which
                    ' can be a blank entry row.
                    PO_ErrRow = (m_KykNew.Bd.Count - 1) * m_SpdInfo.DanSuu + .Dan
                    PO_ErrCol = .Retu
                End With
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "新規登録の場合は契約期間を指定して「売上予定作成」ボタンをクリックしてください。"
                If m_Mode <> MyMode.Add_2 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください"
                End If
                Exit Try
            End If

            ' For MaeSieq, any difference between the header amount or cost and the detail totals
            ' is a hard error. For other sales types, the user may confirm the difference and
            ' continue.
            If m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq Then
                If txtKin.Value <> m_BdTotal.KIN Then
                    PO_ErrMsg = "売上予定の金額合計が契約金額と異なります。売上予定の金額を確認してください。"
                    Exit Try
                End If
                If txtGenZeioff.Value <> m_BdTotal.GEN_ZEIOFF Then
                    PO_ErrMsg = "売上予定の原価合計が基本情報の原価と異なります。売上予定の金額を確認してください。"
                    Exit Try
                End If
            Else
                If txtKin.Value <> m_BdTotal.KIN Then
                    If MessageBox.Show("売上予定の金額合計が契約金額と異なります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        PO_ErrMsg = ""
                        Exit Try
                    End If
                End If
                If txtGenZeioff.Value <> m_BdTotal.GEN_ZEIOFF Then
                    If MessageBox.Show("売上予定の原価合計が基本情報の原価と異なります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        PO_ErrMsg = ""
                        Exit Try
                    End If
                End If
            End If

            If m_BdTotal.LineCnt = 0 Then
                With m_SpdInfo.Fld(1)
                    PO_ErrRow = (m_KykNew.Bd.Count - 1) * m_SpdInfo.DanSuu + .Dan
                    PO_ErrCol = .Retu
                End With
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "新規登録の場合は契約期間を指定して「売上予定作成」ボタンをクリックしてください。"
                If m_Mode <> MyMode.Add_2 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください"
                End If
                Exit Try
            End If

            ' 0 is reached only after every check has passed or been confirmed.
            intResult = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the exception, the
            ' declaring type and the method.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try

        Return intResult
    End Function

    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer
        Dim intResult As Integer = -255
        Dim intMeiSeq As Integer
        Dim typBd As CLS_D45_Kyk.gtypKykBd = Nothing

        Try
            PO_ErrMsg = ""

            ' New line numbers continue after the old slip's highest MEI_SEQ when editing, and
            ' start from 1 when adding. For example, with an old maximum of 5, two new lines
            ' without a number get 6 and 7.
            If m_Mode = MyMode.Add_2 Then
                intMeiSeq = 0
            Else
                intMeiSeq = m_KykOld.Max_MEI_SEQ
            End If

            For intIdx As Integer = 0 To m_KykNew.Bd.Count - 1
                If Not m_KykNew.Bd(intIdx).DelChk Then
                    ' The element is taken out, given its number and the header's MDATA_NO, MIT_NO
                    ' and MMEI_SEQ keys, and then stored back at the same index.
                    typBd = m_KykNew.Bd(intIdx)
                    If typBd.MEI_SEQ = 0 Then
                        intMeiSeq = intMeiSeq + 1
                        typBd.MEI_SEQ = intMeiSeq
                    End If
                    typBd.MDATA_NO = m_KykNew.MDATA_NO
                    typBd.MIT_NO = m_KykNew.MIT_NO
                    typBd.MMEI_SEQ = m_KykNew.MMEI_SEQ
                    m_KykNew.Bd(intIdx) = typBd
                End If
            Next

            ' Each old line whose MEI_SEQ matches no line in m_KykNew, including DelChk lines, is
            ' appended with KousinSiji set to Del. This lets the save remove it.
            For intOld As Integer = 0 To m_KykOld.Bd.Count - 1
                Dim typOldBd As CLS_D45_Kyk.gtypKykBd = m_KykOld.Bd(intOld)
                Dim blnFound As Boolean = False
                For intNew As Integer = 0 To m_KykNew.Bd.Count - 1
                    If m_KykNew.Bd(intNew).MEI_SEQ = typOldBd.MEI_SEQ Then
                        blnFound = True
                        Exit For
                    End If
                Next
                If Not blnFound Then
                    typOldBd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Del
                    m_KykNew.Bd.Add(typOldBd)
                End If
            Next

            intResult = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try

        Return intResult
    End Function

    Private Function Check_SeiqKakutei(ByVal PI_simeYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim intResult As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The check applies only to MaeSieq with both dates present, and returns 0 otherwise.
            ' It returns 100 when the converted confirmed date in m_Seqsk sorts on or after the
            ' close date, and -255 on an exception.
            If m_Target.KYK_URI_TYPE_FL <> FKDef.genmKykUriTypeFl.MaeSieq Then
                intResult = 0
                Exit Try
            End If

            If m_Seqsk.SEIQ_KAKUTEI_YMD.Trim() = "" Then
                intResult = 0
                Exit Try
            End If

            If PI_simeYmd.Trim() = "" Then
                intResult = 0
                Exit Try
            End If

            Dim strKakuteiYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
            Dim strSimeYmd As String = PI_simeYmd.Trim()
            If strKakuteiYmd >= strSimeYmd Then
                intResult = 100
                Exit Try
            End If

            intResult = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try

        Return intResult
    End Function

    ''' <summary>
    ''' PO_WrnMsg is appended to, not reset, so the caller can collect warnings from several checks.
    ''' PO_SimeYmd is read only.
    ''' </summary>
    Private Function Check_SeiqSime(ByRef PO_SimeYmd As String, ByRef PO_WrnMsg As String, ByRef PO_ErrMsg As String) As Integer
        Dim intResult As Integer = -255

        Try
            PO_ErrMsg = ""

            If m_Target.KYK_URI_TYPE_FL <> FKDef.genmKykUriTypeFl.MaeSieq Then
                intResult = 0
                Exit Try
            End If

            If PO_SimeYmd.Trim() = "" Then
                intResult = 0
                Exit Try
            End If

            If m_Seqsk.SEIQ_SIM_YMD.Trim() = "" Then
                intResult = 0
                Exit Try
            End If

            ' In Edit_2 mode, the warning is raised only when chkChangeSeiq is checked.
            If m_Mode = MyMode.Edit_2 And Not chkChangeSeiq.Checked Then
                intResult = 0
                Exit Try
            End If

            Dim strSeiqSimYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
            Dim strSimeYmd As String = Com06.Com06_99toDD(PO_SimeYmd.Trim())
            ' Both dates are converted with Com06_99toDD before comparison. When the recorded
            ' close date equals or sorts after the entered one, the same warning is added, telling
            ' the user to redo that close and reissue the invoice.
            Select Case strSeiqSimYmd
                Case strSimeYmd
                    PO_WrnMsg = PO_WrnMsg & Com06.Com06_DayFmt(strSimeYmd) & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & Com06.Com06_DayFmt(strSimeYmd) & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                Case Is > strSimeYmd
                    PO_WrnMsg = PO_WrnMsg & Com06.Com06_DayFmt(strSimeYmd) & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & Com06.Com06_DayFmt(strSimeYmd) & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
            End Select

            intResult = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try

        Return intResult
    End Function

    ''' <summary>
    ''' Runs on the worker thread, so it only calls m_clsKyk and writes results into m_BgKousin for
    ''' the completion handler to read. Return codes -150 and -100 map to Warikomi, 0 maps to Ok,
    ''' and any other code maps to Err.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        Dim intRet As Integer

        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataInsert
                intRet = m_clsKyk.InsertOneDenpyo(m_KykNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
                Select Case intRet
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok
                        ' Only a successful insert sets DenNoMsg, and only when setting item 0 is
                        ' on. The handler then shows the assigned contract number.
                        If MDL_Main.g_Settei.Kinou_ItemValue(0) Then
                            m_BgKousin.DenNoMsg = "契約No[" & m_KykNew.KYK_NO & "]で登録しました。"
                        Else
                            m_BgKousin.DenNoMsg = ""
                        End If
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

            Case bgKousinType.DataUpdate
                intRet = m_clsKyk.UpdateOneDenpyo(m_KykNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                Select Case intRet
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select

            Case bgKousinType.DataDelete
                ' A delete saves m_KykOld, the slip as loaded, not the edited m_KykNew.
                intRet = m_clsKyk.DeleteOneDenpyo(m_KykOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                Select Case intRet
                    Case -150, -100
                        m_BgKousin.Result = bgKousinResult.Warikomi
                    Case 0
                        m_BgKousin.Result = bgKousinResult.Ok
                    Case Else
                        m_BgKousin.Result = bgKousinResult.Err
                End Select
        End Select
    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' The completion event leads to the AfterBgwKousin handler on the form.
        RaiseEvent_AfterBgwKousin()
    End Sub

    Private Sub FRM_D45_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        Dim strErrMsg As String = ""
        Dim blnSkipAfter As Boolean = False

        Try
            ' The SaiWrnMsg warning from an insert is shown before the result is checked, so it
            ' appears even when the save failed.
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Any result other than zero leaves an error message for later handling, using a
            ' default text when the worker gave none. The Finally block still runs.
            If m_BgKousin.Result <> 0 Then
                If m_BgKousin.ErrMsg = "" Then
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name

        Finally
            ' An exception message is added to m_BgKick_WithWait.ErrMsg, separated from any
            ' earlier text by a blank line, and SubAfterKousinBtn runs after both success and
            ' failure.
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If

            If Not blnSkipAfter Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
End Class
End Namespace
