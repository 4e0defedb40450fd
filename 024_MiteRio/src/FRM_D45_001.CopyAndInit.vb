' Loads contract header data into the form's controls, builds a new contract by copying an old one
' onto a chosen customer, reloads a contract straight into edit or delete mode, steps back from
' second-stage modes, and checks the key input before a new contract is added. SubModeCopyAdd_2
' and SubModeQuickEdit_2 both start by clearing the working state with HensuuClear_On_DataInput,
' set permissions with Ser_GamenKyoka_ByMode, and then show the header with SetHd_FromStruct. They
' share m_KykNew, m_KykOld, m_Target, m_Toksk, m_Tanto, m_Saiban and m_GamenKyoka. Most methods
' put any exception message into a string together with the class and method name, and show it
' after the Finally block has re-enabled the form and restored focus.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors


Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Namespace MiteRio
Partial Public Class FRM_D45_001
	Inherits FRM_COM01_001

#Region " SubTask関連 "
	''' <summary>
	''' Each value is written to its control and Modified is then set to False, so loaded values
	''' start out as unmodified. When PI_SetAllItem is False, only the period, count, item,
	''' quantity, price, amount and tax fields are filled. When it is True, the cost, margin, staff,
	''' delivery, department, region, subject and memo fields are filled as well.
	''' </summary>
	Private Sub SetHd_FromStruct(ByRef PI_kykHd As CLS_D45_Kyk.gtypKykHd, ByVal PI_SetAllItem As Boolean)
        Me.txtKykYmd.Text = PI_kykHd.KYK_YMD
        Me.txtKykYmd.Modified = False
        Me.txtKikanYmFrom.Text = PI_kykHd.KIKAN_YM_FROM.Trim
        Me.txtKikanYmFrom.Modified = False
        Me.txtKikanYmTo.Text = PI_kykHd.KIKAN_YM_TO.Trim
        Me.txtKikanYmTo.Modified = False

        Me.txtKaisu.Value = PI_kykHd.KAISU
        Me.txtSimeYmd.Text = Com06_99toDD(PI_kykHd.SIME_YMD)
        Me.txtSimeYmd.Modified = False

        Me.txtHinCd.Text = PI_kykHd.HIN_CD
        Me.txtHinCd.Modified = False
        Me.txtHinNm1.Text = PI_kykHd.HIN_NM1
        Me.txtHinNm1.Modified = False

        Me.txtKikaku.Text = PI_kykHd.KIKAKU
        Me.txtKikaku.Modified = False
        Me.txtSur.Value = PI_kykHd.SUR
        Me.txtSur.Modified = False
        Me.cboTaniNm.Text = PI_kykHd.TANI_NM
        Me.cboTaniNm.Modified = False
        Me.txtTanka.Value = PI_kykHd.TANKA
        Me.txtTanka.Modified = False

        Me.txtKin.Value = PI_kykHd.KIN
        Me.txtKin.Modified = False

        ' The tax category combo is selected from KAZEI_CD here, but the Select Case below may
        ' override that choice.
        FK04_GetComboSelectIndex(cboKazei, PI_kykHd.KAZEI_CD, True, 0, 0)
        Me.lblZeirit.Text = PI_kykHd.ZEIRIT.ToString

        Me.txtZeioff.Value = PI_kykHd.ZEIOFF
        Me.txtZeioff.Modified = False
        Me.txtZei.Value = PI_kykHd.IKKATUZEI
        Me.txtZei.Modified = False

        ' The tax controls follow m_Target.TAX_PROC_FL, not the struct. DenUti marks the tax as
        ' included and locks the tax box. Nasi locks both the tax box and the category combo and
        ' forces the combo to "A9", replacing the KAZEI_CD selection made above. Any other value
        ' leaves both controls editable.
        Select Case m_Target.TAX_PROC_FL
            Case FKDef.genmTaxProcFl.DenUti
                Me.lblZeiTitle.Text = "内)消費税"
                Me.txtZei.Enabled = False
                Me.cboKazei.Enabled = True
            Case FKDef.genmTaxProcFl.Nasi
                Me.lblZeiTitle.Text = "消費税"
                Me.txtZei.Enabled = False
                FK04_GetComboSelectIndex(cboKazei, "A9", True, 0, 0)
                Me.cboKazei.Enabled = False
            Case Else
                Me.lblZeiTitle.Text = "消費税"
                Me.txtZei.Enabled = True
                Me.cboKazei.Enabled = True
        End Select

        If PI_SetAllItem = True Then
            Me.txtGenZeioff.Value = PI_kykHd.GEN_ZEIOFF
            Me.txtGenZeioff.Modified = False
            Me.txtGentanka.Value = PI_kykHd.GENTANKA
            Me.txtGentanka.Modified = False
            ' The gross margin is the pre-tax amount minus the pre-tax cost.
            Me.txtArari.Value = (PI_kykHd.ZEIOFF - PI_kykHd.GEN_ZEIOFF)

            Dim iTmp As Integer = 0
            ' The margin rate is a percentage rounded to zero decimals, and stays 0 when ZEIOFF is
            ' 0 to avoid dividing by zero. For example, ZEIOFF 10000 and GEN_ZEIOFF 7500 give 2500
            ' * 100 / 10000 = 25.
            If PI_kykHd.ZEIOFF <> 0 Then
                iTmp = COM07_RoundDecimal(((PI_kykHd.ZEIOFF - PI_kykHd.GEN_ZEIOFF) * 100) / PI_kykHd.ZEIOFF, 0, Com07_RoundKbn.UpDown, False)
            End If
            SetNumericLabelText(lblArariRitu, iTmp)

            Me.txtKeijoDD.Text = PI_kykHd.KEIJO_DD
            Me.txtKeijoDD.Modified = False
            Me.txtDenYmd.Text = PI_kykHd.DEN_YMD
            Me.txtDenYmd.Modified = False

            ' Staff values are taken from m_KykNew, not from PI_kykHd, so m_KykNew must already
            ' hold the intended staff before this call. Every caller in this file passes m_KykNew
            ' itself.
            With m_Tanto
                .TAN_CD = m_KykNew.TAN_CD
                .TAN_RM = m_KykNew.TAN_RM
                .BUKA_CD = m_KykNew.BUKA_CD
                .JIGYOU_CD = m_KykNew.JIGYOU_CD
                .JIGYOU_RM = m_KykNew.JIGYOU_RM
            End With

            Me.txtTanCd.Text = m_Tanto.TAN_CD.Trim
            Me.txtTanCd.Modified = False

            Me.lblTanRm.Text = m_Tanto.TAN_RM.Trim
            Me.lblJigyouRm.Text = m_Tanto.JIGYOU_RM

            Me.txtGotantou.Text = PI_kykHd.GOTANTOU
            Me.txtNounyuCd.Text = PI_kykHd.NOUNYU_CD
            Me.txtNounyuCd.Modified = False
            Me.txtNounyuNm1.Text = PI_kykHd.NOUNYU_NM1
            Me.txtNounyuNm2.Text = PI_kykHd.NOUNYU_NM2
            Me.txtPostNo.Text = PI_kykHd.POST_NO
            Me.txtAdr1.Text = PI_kykHd.ADR1
            Me.txtAdr2.Text = PI_kykHd.ADR2
            Me.txtTelNo.Text = PI_kykHd.TELNO
            Me.txtFaxNo.Text = PI_kykHd.FAXNO

            Me.txtBusyoCd.Text = PI_kykHd.BUSYO_CD
            Me.txtBusyoCd.Modified = False
            Me.txtBusyoNm.Text = PI_kykHd.BUSYO_NM
            Me.txtTikuCd.Text = PI_kykHd.TIKU_CD
            ' CdCheck runs immediately after the code is assigned, so it works on the newly loaded
            ' region code.
            Me.txtTikuCd.CdCheck()

            Me.txtTokskTno.Text = PI_kykHd.TOKSK_TNO

            Me.txtKenmei.Text = PI_kykHd.KENMEI

            Me.txtTekiCd.Text = PI_kykHd.TEKI_CD
            Me.txtTekiCd.Modified = False
            Me.txtTekiNm1.Text = PI_kykHd.TEKI_NM1
            Me.txtTekiNm2.Text = PI_kykHd.TEKI_NM2

            ''とりあえず追加(ヘッダの情報を一旦ワークエリアに書く)
            m_Target.MEMO = PI_kykHd.MEMO

            If m_Target.MEMO.Trim = "" Then
                Me.btnMemo.Text = "メモ 無"
                Me.btnMemo.BackColor = CtlDef.btnColorMemoOff
            Else
                Me.btnMemo.Text = "メモ 有"
                Me.btnMemo.BackColor = CtlDef.btnColorMemoOn
            End If
            Me.lblMemo.Text = m_Target.MEMO.Trim.Replace(Chr(13), " ").Replace(Chr(10), " ")    'とりあえず追加

        End If

    End Sub

	''' <summary>
	''' Builds a new contract from the header held in m_KykOld, assigned to the customer
	''' g_CopySetting.New_TOKSK_CD. bEndFlag is set only on the final step, so any Exit Try or
	''' exception leaves it False. In that case Finally switches to InitErr and tells the user to
	''' close and reopen the screen.
	''' </summary>
	Private Sub SubModeCopyAdd_2()
		Dim iRtn As Integer
		Dim strErrMsg As String = ""
		Dim clsFocus As System.Windows.Forms.Control = Nothing
		Dim strNewDenNo As String = ""
		Dim bEndFlag As Boolean = False

		Try
			' The form stays disabled while the data is rebuilt, and Finally re-enables it on
			' every path.
			Me.Enabled = False
			Call HensuuClear_On_DataInput()
			Call Ser_GamenKyoka_ByMode(MyMode.Add_2)

			' The number is requested for the old contract's DEN_YMD. Unless the numbering method
			' is manual entry (Nyuryoku), the returned DEN_NO pre-fills the contract number. With
			' manual entry the field is left blank for the user.
			With m_Saiban
				iRtn = FK01_GetSaiban(False, "H", m_KykOld.DEN_YMD, _
							.SAIBANHOU, .DATA_NO, .DEN_NO, strErrMsg, .MIN_NO, .MAX_NO)
			End With
			If iRtn <> 0 Then
                Exit Try
				'------------------------
			End If

			If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
				strNewDenNo = m_Saiban.DEN_NO
			End If

			' Only customers whose use flag is on are accepted. A return of 15 gets a message
			' saying the customer was deleted or disabled in the meantime.
			iRtn = GetTokskStruct(g_CopySetting.New_TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
			If iRtn <> 0 Then
				If iRtn = 15 Then
                    strErrMsg = "新伝票に指定された得意先コードは、他端末もしくは自端末で" & Chr(13) & Chr(10) & _
                                "割り込み削除されたか、もしくは使用区分をOFFにされました。"
				End If
                Exit Try
				'------------------------
			End If

			Me.txtKykNo.Text = strNewDenNo
			Me.txtKykNo.Modified = False
			Me.txtMitNo.Text = ""
			Me.txtMitNo.Modified = False
			Me.lblMitLineNo.Text = ""
			Me.txtTokskCd.Text = m_Toksk.CD.Trim
			Me.txtTokskCd.Modified = False
			Me.txtTokskNm1.Text = m_Toksk.NM1.Trim
			Me.txtTokskNm1.Modified = False
			Me.txtTokskNm2.Text = m_Toksk.NM2.Trim
			Me.txtTokskNm2.Modified = False
			Me.lblSeqskCd.Text = m_Toksk.SEQSK_CD.Trim

			' The tax processing flag comes from the copy settings. The mode is set to Add_1
			' during the rebuild and moved to Add_2 only after the grid loads.
			Call SetSelectedIndex_CboTaxProcFl(g_CopySetting.New_TAX_PROC_FL)
			Call SubChangeMode(MyMode.Add_1)

			'************************************
			'* 伝票番号は登録時に採番されるので 
			'* TRK_YMDが空なら新規とみなす.
			'************************************
			m_KykNew = m_KykOld.Clone

			' The body lines are cleared, and the identifiers, line counters, flags and audit
			' fields are reset so the clone is saved as a new record rather than over the source.
			Call m_KykNew.Bd.Clear()

			With m_KykNew
				.DATA_NO = 0
				.KYK_NO = ""
				.MDATA_NO = 0
				.MIT_NO = ""
				.MMEI_SEQ = 0
				.Max_MEI_SEQ = 0
				.LINE_CNT = 0
				.MIT_LINE_NO = 0

				.ExistUriden = False
				.DEN_FL = 0
				.IMPORT_FL = 0
				.TRK_YMD = ""           '←*この日付を見て新規扱いかピックアップ扱いか判断する*
				.MNT_YMD = ""
				.CHG_YMD = ""
				.INPMAN = ""
				.CNTER = -1
			End With

			' m_Target takes the header before m_KykOld is initialized. After this point the
			' source contract is available only through m_KykNew and m_Target.
			Call m_Target.Copy_FromHd(m_KykNew)

			Call m_KykOld.Initialize()

			Call SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)
			' The item master is looked up for the copied item code, and the result is read from
			' gusrFK02_Hin. The return code is not checked.
			iRtn = FK02_Search_Hin(m_KykNew.HIN_CD, False, FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0)
			Me.m_Hin = gusrFK02_Hin
			' This first call displays the copied header. The dates, staff and customer fields are
			' then overwritten, and the second call below displays them again.
			Call SetHd_FromStruct(m_KykNew, True)

			With m_KykNew
                ' The slip date gets the default date, and the contract and closing dates are
                ' blanked for the user to enter.
                .DEN_YMD = m_KjnDate.DefaultDenYmd
				.KYK_YMD = ""

				.SIME_YMD = ""

				' The staff member is either the logged-in user or the customer's sales staff,
				' depending on the input-staff setting. Only a negative lookup result aborts.
				' Other results continue with whatever gusrFK02_Tanto holds.
				If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
					.TAN_CD = gstrInpMan
				Else
					.TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
				End If
				iRtn = FK02_Search_Tanto(.TAN_CD, False, FK02Siyokbn.SiyoAll, "", "")
                If iRtn < 0 Then
                    Exit Try
                    '---------------------------
                End If

				m_Tanto = gusrFK02_Tanto
				.TAN_RM = m_Tanto.TAN_RM
				.BUKA_CD = m_Tanto.BUKA_CD
				.JIGYOU_CD = m_Tanto.JIGYOU_CD
				.JIGYOU_RM = m_Tanto.JIGYOU_RM

				' The customer identity, rounding flags, contact and region come from the new
				' customer. The customer-side staff number and the memo are cleared.
				.TOKSK_CD = m_Toksk.CD.Trim
				.TOKSK_NM1 = m_Toksk.NM1.Trim
				.TOKSK_NM2 = m_Toksk.NM2.Trim
				.TOKSK_RM = m_Toksk.RM.Trim

				.KNG_HSU_FL = m_Toksk.KNG_HSU_FL
				.TAX_HSU_FL = m_Toksk.TAX_HSU_FL

				.GOTANTOU = m_Toksk.GOTANTOU
				.TIKU_CD = Trim(m_Toksk.TIKU_CD)
				.TIKU_NM = Trim(m_Toksk.TIKU_NM)
				.TOKSK_TNO = ""
				.MEMO = ""

			End With

			Call SetHd_FromStruct(m_KykNew, True)

			Call ResetKjnDate(m_KykNew.DEN_YMD, m_KykNew.KYK_YMD)

			Call HdInput_On_Kin()

			' The grid is filled from m_KykNew.Bd, which was cleared above, and the totals are
			' recalculated for all rows (-1).
			iRtn = SetSpdFromList(m_KykNew.Bd, strErrMsg)
			If iRtn <> 0 Then
                Exit Try
                '------------------------
            End If

			Call RefreshTotal(-1)
			Call SubChangeMode(MyMode.Add_2)

			' The extended copy mode is turned on only when the trimmed old and new customer codes
			' differ. HensuuClear_On_DataInput reset it to False at the start.
			If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim Then
				m_bCopyAddExMode = True
			End If

			bEndFlag = True

		Catch ex As Exception
			' Frame 0 is this method, so the message ends with this class and method name.
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			strErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
		Finally
			Me.Enabled = True

			If bEndFlag = False Then
				Call SubChangeMode(MyMode.InitErr)
			End If

			Try
				' clsFocus is never assigned in this method, so focus goes to the next control in
				' pnlHd. Errors from focusing are swallowed so the messages below still appear.
				If (Not (clsFocus Is Nothing)) AndAlso clsFocus.Enabled = True Then
					clsFocus.Focus()
				Else
					Call SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
				End If
				clsFocus = Nothing
			Catch ex As Exception

			End Try

			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If

			If bEndFlag = False Then
				MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
								"メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		End Try
	End Sub


	''' <summary>
	''' Loads the contract PI_DataNo directly into Edit_2, or into Delete_2 for any other PI_Mode,
	''' by running the first-stage check ErrCheck_Edit_1 on m_Target.DATA_NO. The header shown is
	''' m_KykNew as that check leaves it. Every Exit Sub inside Try still runs Finally, so the form
	''' is re-enabled and shown, and any message is displayed.
	''' </summary>
	Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer, ByVal PI_Mode As MyMode)
		Dim iRtn As Integer
		Dim strErrMsg As String = ""
		Dim clsFocus As System.Windows.Forms.Control = Nothing

		Try
			Me.Enabled = False
			Call HensuuClear_On_DataInput()
			' m_KykOld is initialized here because HensuuClear_On_DataInput does not touch it.
			Call m_KykOld.Initialize()
			If PI_Mode = MyMode.Edit_2 Then
				Call SubChangeMode(MyMode.Edit_1)
			Else
				Call SubChangeMode(MyMode.Delete_1)
			End If

			m_Target.DATA_NO = PI_DataNo
			' Passing True as the last argument means this check runs for a quick load rather than
			' a typed key.
			iRtn = ErrCheck_Edit_1(clsFocus, strErrMsg, True)

			If iRtn <> 0 Then Exit Sub
			'---------------------------

			Call Ser_GamenKyoka_ByMode(PI_Mode)

			Call SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)
			iRtn = FK02_Search_Hin(m_KykNew.HIN_CD, False, FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0)
			Me.m_Hin = gusrFK02_Hin

			Call SetHd_FromStruct(m_KykNew, True)

			iRtn = SetSpdFromList(m_KykNew.Bd, strErrMsg)

			If iRtn <> 0 Then
				Exit Sub
				'---------------------------
			End If

			Call RefreshTotal(-1)

			Call SubChangeMode(PI_Mode)

		Catch ex As Exception
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			strErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
		Finally
			Me.Enabled = True
			' The form is shown even when loading failed, so the user sees the first-stage screen
			' and the warning.
			Me.Show()

			Try
				If (Not (clsFocus Is Nothing)) AndAlso clsFocus.Enabled = True Then
					clsFocus.Focus()
				Else
					Call SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
				End If
				clsFocus = Nothing
			Catch ex As Exception
			End Try

			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		End Try
	End Sub

	''' <summary>
	''' Steps back from a second-stage mode to its first stage. Add_2 and Edit_2 ask for
	''' confirmation only while btnF5 is enabled, and answering No leaves the mode unchanged.
	''' Delete_2 returns without asking. Any other mode only resets focus.
	''' </summary>
	Private Sub SubModeInit()
		Dim strLclErr As String = ""
		Dim clsFocus As System.Windows.Forms.Control = Nothing

		Try
			HideEditor(False)
			Select Case m_Mode
				Case MyMode.Add_2
					If btnF5.Enabled = True Then
						If MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
							Exit Sub
							'------------------------
						End If
					End If
					Call SubChangeMode(MyMode.Add_1)
					' With manual numbering, focus goes to the contract number. Otherwise it goes
					' to the estimate number if that field is tab-stoppable, or else to the
					' customer code.
					If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
						clsFocus = txtKykNo
					Else
						If Me.txtMitNo.TabStop = True Then
							clsFocus = txtMitNo
						Else
							clsFocus = txtTokskCd
						End If
					End If

				Case MyMode.Edit_2
					If btnF5.Enabled = True Then
						If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
							Exit Sub
							'------------------------
						End If
					End If

					Call SubChangeMode(MyMode.Edit_1)
					clsFocus = Me.txtKykNo

					If m_bAutoDenpyoBox = True Then
						' An F4 key press on the contract number is simulated so the search dialog
						' opens again automatically.
						Call txtDenNo_KeyDown(Me.txtKykNo, New KeyEventArgs(Keys.F4))
					End If

				Case MyMode.Delete_2
                    Call SubChangeMode(MyMode.Delete_1)
                    clsFocus = Me.txtKykNo

					If m_bAutoDenpyoBox = True Then
						Call txtDenNo_KeyDown(Me.txtKykNo, New KeyEventArgs(Keys.F4))
					End If


			End Select
		Catch ex As Exception
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			strLclErr = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
		Finally
			Try
				If (Not (clsFocus Is Nothing)) AndAlso clsFocus.Enabled = True Then
					clsFocus.Focus()
				Else
					Call SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
				End If
				clsFocus = Nothing
			Catch ex As Exception

			End Try

			If strLclErr <> "" Then
				MessageBox.Show(strLclErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If

		End Try

	End Sub

	''' <summary>
	''' Resets the per-document state: it re-enables the header panel, clears the Modified flags in
	''' the key, header and total panels, drops the current cell and editor, empties the grid, and
	''' re-initializes the permissions, new header, item and totals. m_KykOld is left alone, so
	''' copy-add can still read it and other callers must clear it themselves.
	''' </summary>
	Private Sub HensuuClear_On_DataInput()
		Dim strErrMsg As String = ""

		Try
			Call SetChildCtrlEnabled(pnlHd, True)
			Call InitChildCtrlModified(pnlKey, pnlHd, pnlBd_Total)

			Me.m_curRow = -1
			Me.m_curCol = -1
			If Not (Me.m_curEditor Is Nothing) Then
				Me.m_curEditor.Hide()
				Me.m_curEditor = Nothing
			End If
			Me.spd1_Main.RowCount = 0
			Call m_GamenKyoka.Initialize()

			Call m_KykNew.Initialize()
			Call m_Hin.Initialize()
			Call m_BdTotal.Initialize()

			Me.m_bCopyAddExMode = False
		Catch ex As Exception
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			strErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
		Finally
			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	''' <summary>
	''' Add_2 always allows value edits and row changes. Edit_2 without edit rights turns everything
	''' off, including DB updates. The MaeSieq contract type allows value edits but not adding or
	''' deleting rows. In Add_2 and Edit_2 with rights, DbKousin is not set here and keeps its
	''' initialized value. Delete_2 allows a DB update only with delete rights. Other modes leave
	''' the permissions untouched.
	''' </summary>
	Private Sub Ser_GamenKyoka_ByMode(ByVal PI_Mode As MyMode)
		Dim strErrMsg As String = ""

		Try

			Select Case PI_Mode
				Case MyMode.Add_2, MyMode.Edit_2
					If PI_Mode = MyMode.Edit_2 AndAlso m_Kengen.Edit = False Then
						'修正権限なし
						m_GamenKyoka.EditValue = False
						m_GamenKyoka.RowAdd = False
						m_GamenKyoka.RowDel = False
						m_GamenKyoka.DbKousin = False
					Else

						If Me.m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq Then
							m_GamenKyoka.EditValue = True
							m_GamenKyoka.RowAdd = False
							m_GamenKyoka.RowDel = False
						Else
							m_GamenKyoka.EditValue = True
							m_GamenKyoka.RowAdd = True
							m_GamenKyoka.RowDel = True
						End If

					End If

				Case MyMode.Delete_2
					m_GamenKyoka.EditValue = False
					m_GamenKyoka.RowAdd = False
					m_GamenKyoka.RowDel = False
					m_GamenKyoka.DbKousin = m_Kengen.Delete

			End Select

		Catch ex As Exception
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			strErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
		Finally
			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	''' <summary>
	''' Weekly closing (Syu) shows the closing date with its weekday. Every other closing type shows
	''' the plain date.
	''' </summary>
	Private Sub SetHdDateDisplayFormat(ByVal PI_SimeType As FKDef.genmSimeType)
		Me.txtSimeYmd.DisplayFields.Clear()
        If PI_SimeType = FKDef.genmSimeType.Syu Then
            Me.txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        Else
            Me.txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd")
		End If
	End Sub
#End Region

#Region "チェック処理"
	''' <summary>
	''' Returns 0 only when every check passes and -255 otherwise. On failure, PO_FocusCtl and
	''' PO_ErrMsg say where and why. The checks run in this order: manual contract number, customer
	''' or source estimate, customer master, use flag, billing type, foreign customer, tax flag. The
	''' pricing arguments are filled only after all of them succeed.
	''' </summary>
	Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer
		Dim iRtn As Integer = -255
		Dim iLclRtn As Integer
		Dim lstResult As New List(Of CLS_D45_Kyk.gtypKykHd)
		Dim typMitHd As New CLS_D01_Mit.gtypMitHd

		Try
			PO_FocusCtl = Nothing
			PO_ErrMsg = ""
			Call FK01_GetUnyoInfoComm(PO_ErrMsg)
			If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
				'入力制の場合、登録時点で伝票番号をチェックする

				With Me.txtKykNo

					If .Text = "" Then
						PO_FocusCtl = txtKykNo
						PO_ErrMsg = "契約Noを入力して下さい。"
						Exit Try
						'----------------------------
					End If

					With m_clsKyk.m_Joken
						.Initialize()
						.KykNo_Fr = Me.txtKykNo.Text
						.KykNo_To = Me.txtKykNo.Text
					End With
					' The search range has the same start and end, so it matches exactly the typed
					' number. 15 means not found, which is acceptable. 0 means the number exists,
					' and the user may still continue; the default button is No. Any other result
					' aborts with the lookup's own message.
					iLclRtn = m_clsKyk.GetDenpyoLst(lstResult, PO_ErrMsg, True)
					If iLclRtn = 15 Then
						'見つからなかった場合は、１伝票となる
						'NOP
					Else

						If iLclRtn = 0 Then
							If MessageBox.Show("入力された契約Noは既に存在していますが、" & Chr(13) & Chr(10) & _
											   "この契約Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
								'続行
							Else
								PO_FocusCtl = txtKykNo
								Exit Try
								'----------------------------
							End If
						Else

							Exit Try
							'----------------------------
						End If

					End If

				End With

			Else
				'採番の場合チェック不要
				'NOP
			End If

			' An MDATA_NO of 0 means the contract is not being created from an estimate, so a
			' customer code must have been typed.
			If m_Target.MDATA_NO = 0 Then
				'見積から処理にて既に入ってない場合はチェック必要
				If Me.txtTokskCd.Text = "" Then
					PO_FocusCtl = txtTokskCd
					PO_ErrMsg = "得意先コードを入力して下さい。"
					Exit Try
					'----------------------------
				End If
			Else
				'見積から入力された場合、一度見積を取得しなおして
				'その取得したデータから得意先、商品をピックアップする
				'              得意先マスタから再度得意先を取得
				iLclRtn = m_clsMit.GetOneDenpyo(m_Target.MDATA_NO, typMitHd, PO_ErrMsg, False)
				If iLclRtn <> 0 Then
					PO_FocusCtl = txtMitNo
					If iLclRtn = 15 Then
						PO_ErrMsg = "入力された見積Noは存在しません。"
					End If
					Exit Try
					'----------------------------
				End If
				iLclRtn = MakeKykData_From_MitData(typMitHd, m_KykNew, PO_ErrMsg)
				If iLclRtn <> 0 Then
					PO_FocusCtl = txtMitNo
					Exit Try
					'----------------------------
				End If

			End If

			' The lookup ignores the use flag so that an existing but unused customer is found and
			' can be rejected with its own message below. The code box is rewritten with the
			' trimmed master code.
			iLclRtn = GetTokskStruct(Me.txtTokskCd.Text, "", MstDef.defFindSiyoKbn.All)

			If iLclRtn <> 0 Then
				PO_FocusCtl = txtTokskCd
				If iLclRtn = 15 Then
					PO_ErrMsg = "指定された得意先コードは存在しません。"

				End If
				Exit Try
				'----------------------------
			End If

			With m_Toksk
				txtTokskCd.Text = Trim(.CD)
				txtTokskCd.Modified = False
			End With

			If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
				PO_ErrMsg = "指定された得意先は使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & Chr(13) & Chr(10) & _
						    "得意先登録で使用区分の設定を変更して下さい。"
				Exit Try
				'------------------------------------------------
			End If

			If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
				PO_ErrMsg = "指定された得意先は都度請求のため契約伝票を作成できません"
				Exit Try
				'------------------------------------------------
			End If

			If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
				PO_ErrMsg = "指定された得意先は海外の得意先のため契約伝票を作成できません"
				Exit Try
				'------------------------------------------------
			End If
			' When the periodic-sales option is not selected, a tax processing flag of 0 is
			' rejected, as the message says, with focus on the tax combo.
			If radKykUriType_TeikiUri.Checked = False Then
				If m_Target.TAX_PROC_FL = 0 Then
					PO_FocusCtl = cboTaxProcFl
					PO_ErrMsg = "前受請求の場合は税処理区分に請求時外税を指定して契約伝票を作成できません"
					Exit Try
					'------------------------------------------------

				End If
			End If

			' The pricing arguments for later unit-price lookups are taken from the validated
			' customer. Tax-included slips (DenUti) use Komi, and all others use Nuki.
			With Me.m_FK08UriTnkArg
				.TOKSK_CD = Me.m_Toksk.CD
				.TKA_SYURUI = Me.m_Toksk.TKA_SYURUI
				.TKA_KAKE_RATE = Me.m_Toksk.TKA_KAKE_RATE
				If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
					.ZeiType = FK08ZeiType.Komi
				Else
					.ZeiType = FK08ZeiType.Nuki
				End If
				.TAX_HSU_FL = m_Toksk.TAX_HSU_FL
				.KNG_HSU_FL = m_Toksk.KNG_HSU_FL
				.TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
			End With

			iRtn = 0
		Catch ex As Exception
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString & vbCrLf & SF.GetMethod().Name
		Finally

		End Try

		Return iRtn

	End Function

#End Region
End Class
End Namespace
