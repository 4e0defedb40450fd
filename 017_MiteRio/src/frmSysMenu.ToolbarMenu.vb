' Implements the main menu's notice panel, category buttons, menu-item setup and toolbar commands.
' TsutiKousin rebuilds the notice panel from approval notices and a tab-separated Info.txt, and
' menuItemKaisya_Click calls it again after a company switch, following Login_InitButton.
' SetSyoriToolStrip and SetSyoriToolStrip_other walk menu trees, hiding items and rewriting the
' PG-ID held in each item's Tag. Some paths start another program or screen and then poll
' ReadPgHandle every 100 ms until it stops returning 15. Every handler collects an exception
' message into ErrMsg and shows it once from Finally.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region "定数"

#End Region

#Region "変数"

    '処理呼び出し時のPG-ID格納用

#End Region

#Region "通知拡張"
    ''' <summary>
    ''' Rebuilds the notice panel and returns "0" on success or "-255" if an exception was caught,
    ''' as a string. Approval notices come first through SyouninTsuti, then one link label for each
    ''' still-valid Info.txt line. The side panel is opened when either source produced something.
    ''' </summary>
    Public Function TsutiKousin() As String
        Dim ErrMsg As String = ""
        Dim ErrRtn As Integer = -1
        Dim ret As Integer = -255
        Dim subKensu As Boolean
        Dim infoFlg As Boolean = False

        Try
            Dim minPt As New Point(4, 8)
            ' Clears the previous notices so a refresh after a company switch does not stack
            ' duplicates.
            ' Disposing a label also removes it from the panel.
            Do While pnlInfoMain.Controls.Count > 0
                pnlInfoMain.Controls(0).Dispose()
            Loop

            ' And binds tighter than Or here, so the button is hidden when the approval option is
            ' Nasi, or when all five approval slip settings are SiyoOff at once.
            If gunySYOUNIN_OPTION = FKDef.genmSyouninOption.Nasi Or gunyMIT_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And gunyJYU_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And
                gunyURI_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And gunyHTU_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And
                gunySIR_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff Then
                btnInfo.Visible = False
            Else
                '承認ライン対象者
                SyouninTsuti(minPt, subKensu)
                ' SyouninTsuti reports through subKensu whether it produced anything. That value
                ' drives both the button and the panel flag.
                btnInfo.Visible = subKensu
                infoFlg = subKensu
            End If

            'Info.txt
            Dim ar() As String = Nothing
            '情報ファイル読込
            Try
                ' Code page 932 is Shift_JIS. Any read failure, including a missing file, is
                ' swallowed, so ar stays Nothing and only the approval notices remain.
                ar = System.IO.File.ReadAllLines(gstrDirNm & "\" & "Info.txt", System.Text.Encoding.GetEncoding(932))
            Catch ex As Exception

            End Try

            If ar IsNot Nothing Then
                Dim str As String()
                For i As Integer = 0 To ar.Length - 1
                    ' Each line is split on tabs. Field 1 is the title, field 2 the date, fields 3
                    ' and 4 the body, and field 5 an optional link. A line with fewer than five
                    ' fields throws here, and the outer Catch ends the whole refresh with a
                    ' message box.
                    str = ar(i).Split(vbTab)

                    ' Only lines whose field 2 date is later than the current time are shown, so
                    ' field 2 acts as an expiry date.
                    If DateTime.Compare(Com06_ToDate(str(2), Com06.DATESTR_TYPE.SLASH_YMD), Now) > 0 Then

                        InfoLinkLabel = New LinkLabel()
                        ' The name uses the file line index, so skipped lines leave gaps in the
                        ' numbering.
                        InfoLinkLabel.Name = "LinkLabel" & i
                        InfoLinkLabel.Text = "■" + str(1) + vbCrLf + str(3) + vbCrLf + str(4)
                        InfoLinkLabel.AutoSize = False
                        ' With a non-blank field 5, the label is clickable and InfoLinkLabel_Click
                        ' opens the value. Without one, the link area is emptied and the text
                        ' drawn plain black, so the label looks like ordinary text.
                        If str.Length >= 6 AndAlso str(5).Trim <> "" Then
                            InfoLinkLabel.Tag = str(5)
                            InfoLinkLabel.LinkBehavior = LinkBehavior.HoverUnderline
                        Else
                            InfoLinkLabel.LinkArea = New LinkArea(0, 0)
                            InfoLinkLabel.ForeColor = Color.Black
                            InfoLinkLabel.LinkBehavior = LinkBehavior.NeverUnderline
                        End If
                        ' One text line per 30 of SearchByte's value for field 4, plus two lines
                        ' for the title and field 3, at 12 px each (or one drawn line of the panel's
                        ' font where that is taller). For example, a value of 70 gives
                        ' ceil(2.33)=3, plus 2 is 5, times 12 is 60 px.
                        Dim iHeight As Integer = CInt(Math.Ceiling(SearchByte(str(4)) / 30) + 2) * Math.Max(12, TextRenderer.MeasureText("■", pnlInfoMain.Font).Height)
                        ' The width is fixed at 185 and AutoSize is off, so the text wraps inside
                        ' the computed height and does not grow the label.
                        InfoLinkLabel.Size = New Size(185, iHeight)
                        InfoLinkLabel.Location = minPt

                        Me.pnlInfoMain.Controls.Add(InfoLinkLabel)

                        infoFlg = True

                        Dim ls As Size
                        ls = InfoLinkLabel.Size
                        ' Labels stack downward with a 10 px gap. Starting at (4, 8), a label 60
                        ' px high puts the next one at (4, 78).
                        minPt = InfoLinkLabel.Location

                        'Pointオブジェクトのプロパティ設定
                        Dim i10 As Integer
                        i10 = minPt.Y + ls.Height + 10
                        minPt = New Point(4, i10)

                        ' The handler is attached to each new label. The labels are disposed at
                        ' the next refresh by the loop above.
                        AddHandler InfoLinkLabel.Click, AddressOf InfoLinkLabel_Click

                    End If
                Next
            End If

            ' The form is widened by the panel width only while the panel is hidden, so repeated
            ' refreshes do not keep growing the window.
            If infoFlg AndAlso pnlInfo.Visible = False Then
                pnlInfo.Width = C_npnlInfoWidth
                Me.Width = Me.Width + C_npnlInfoWidth
                pnlInfo.Visible = True
            End If
            ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return CStr(ret)

    End Function
    ''' <summary>
    ''' Shared click handler for notice labels. The Tag holds the field 5 text of Info.txt. Labels
    ''' built without a link have no Tag, CStr turns that into an empty string, and nothing is
    ''' started.
    ''' </summary>
    Private Sub InfoLinkLabel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ErrMsg As String = ""

        Try
            Dim InfoLink As System.Windows.Forms.LinkLabel = CType(sender, LinkLabel)

            Dim url As String = CStr(InfoLink.Tag)
            If url <> "" Then
                ' Marking the link visited changes its color, showing that the notice was opened.
                InfoLink.LinkVisited = True
                ' Process.Start with a URL or document path opens it with the program registered
                ' for it.
                System.Diagnostics.Process.Start(url)

            End If

        Catch ex As Exception

            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbCrLf &
                     "管理者に連絡してください" & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                     sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return

    End Sub
#End Region
#Region "メインメニューボタンクリックイベント"
    ''' <summary>
    ''' One handler serves all eight main menu buttons. Each button's Tag names a category, which is
    ''' matched against the Tag of the tab pages in both tab controls.
    ''' </summary>
    Private Sub btnMenuUri_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMenuUri.Click, btnMenuSir.Click, btnMenuZai.Click, btnMenuKai.Click, btnMenuMst.Click, btnMenuRireki.Click, btnMenuSys.Click, btnMenuBtoB.Click
        Dim ErrMsg As String = ""
        Dim tabno_up As Integer = -1
        Dim tabno_dn As Integer = -1

        Try
            Dim selectButton As Button = CType(sender, Button)

            'メインメニューの色変更
            For Each ctrl As Control In pnlflowMenu.Controls
                ' Every control in the flow panel is repainted: the clicked one dark blue, the
                ' rest SteelBlue. A control added to this panel is recolored too.
                If selectButton.Name = ctrl.Name Then
                    ctrl.BackColor = Color.FromArgb(40, 74, 102)
                Else
                    ctrl.BackColor = Color.SteelBlue
                End If
            Next

            'パネルタグの情報をもとに対象パネルを前面に
            For t_cou As Integer = 0 To Me.tabMenu.TabCount - 1
                If CStr(selectButton.Tag) = CType(Me.tabMenu.TabPages.Item(t_cou).Tag, String) Then
                    ' If several pages carry the same Tag, the last match wins.
                    tabno_up = t_cou
                End If
            Next
            For t_cou As Integer = 0 To Me.TabTyouhyou.TabCount - 1
                If CStr(selectButton.Tag) = CType(Me.TabTyouhyou.TabPages.Item(t_cou).Tag, String) Then
                    tabno_dn = t_cou
                End If
            Next
            ' A tab control with no matching page keeps its current selection, so a category may
            ' switch only one of the two controls.
            If tabno_up <> -1 Then
                Me.tabMenu.SelectedTab = Me.tabMenu.TabPages.Item(tabno_up)
            End If
            If tabno_dn <> -1 Then
                Me.TabTyouhyou.SelectedTab = Me.TabTyouhyou.TabPages.Item(tabno_dn)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "終了処理"
    ''' <summary>
    ''' Runs on the BackgroundWorker thread and waits for the program identified by mstrPgid to
    ''' report back through ReadPgHandle. e.Result is set to -255 up front and is not changed here.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgWorker.DoWork
        Dim ErrMsg As String = ""
        Dim ret As Integer

        Try
            e.Result = -255
            ret = -255

            ' On the terminal whose gstrTanmatu is "AS01", polling is skipped and only a short
            ' pause is made.
            If gstrTanmatu = "AS01" Then
                '開発用端末――――処理済みチェックしない
                Thread.Sleep(50)
            Else

                '運用中――――処理済みフラグチェック
                Dim tm_cnt As Integer = 0
                ' Polling stops when ReadPgHandle returns 0, any value other than 15, or when 15
                ' has come back more than 200 times. At 100 ms per try, that is about 20 seconds
                ' of waiting at most.
                Do While True
                    Thread.Sleep(100)
                    ret = ReadPgHandle(mstrPgid, ErrMsg)
                    Select Case ret
                        Case 0
                            Exit Do
                        Case 15
                            tm_cnt += 1
                            If tm_cnt > 200 Then
                                Exit Do
                            End If
                        Case Else
                            Exit Do
                    End Select
                Loop
            End If

        Catch ex As Exception

            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                     sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Left empty; ReportProgress does not appear in the handlers shown.
    ''' </summary>
    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
        'UI スレッドから呼ばれる

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. Its real work is in Finally: re-enabling the form,
    ''' restoring the cursor and closing the progress animation happen on every path.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Dim ErrMsg As String = ""

        Try

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "メニューツールバー制御"
    ''' <summary>
    ''' Walks a menu's drop-down items depth first, recursing into any item that has children. It
    ''' returns 0 on success; the function value stays -255 if an exception is caught. The return
    ''' values of the recursive calls are not checked.
    ''' </summary>
    Private Function SetSyoriToolStrip(ByVal targetMenuItem As ToolStripMenuItem) As Integer
        SetSyoriToolStrip = -255

        Dim ErrMsg As String = ""
        Dim ErrRtn As Integer = -1
        Dim PgItemType As Boolean = False 'False:自分の処理Menu　Ture:
        Dim tmpPgID As String

        Try
            Dim tmpMenuItem As ToolStripMenuItem

            For t_cou As Integer = 0 To targetMenuItem.DropDownItems.Count - 1
                ' The exact type name is compared, so separators and any subclass of
                ' ToolStripMenuItem are passed over.
                If targetMenuItem.DropDownItems(t_cou).GetType().Name = "ToolStripMenuItem" Then
                    tmpMenuItem = CType(targetMenuItem.DropDownItems(t_cou), ToolStripMenuItem)
                    If tmpMenuItem.DropDownItems.Count <> 0 Then
                        '処理
                        SetSyoriToolStrip(tmpMenuItem)
                    End If
                    '処理時、プログラム起動前処理
                    If tmpMenuItem.Tag IsNot Nothing Then
                        ' The Tag holds the PG-ID that the item starts. Items without a Tag are
                        ' left as they are.
                        tmpPgID = tmpMenuItem.Tag.ToString()
                        '外国語が無効の場合は、メニューを選択できないようにする
                        If gunyGAIKOKU_RIYO = FKDef.genmSiyoKbn.SiyoOff Then
                            ' The language check uses the Tag as authored, before the
                            ' accounting-software rewrite below.
                            If m_gaikokuPgID.Contains(tmpPgID) Then
                                tmpMenuItem.Visible = False
                            End If
                        End If
                        '雑収入の設定
                        If tmpPgID = C_PGID_YAYOI_SETTEI Or tmpPgID = C_PGID_BUGYO_SETTEI Or tmpPgID = C_PGID_DAIJIN_SETTEI Or tmpPgID = C_PGID_BUGYO_I_SETTEI Then
                            ' Whichever of the four settings PG-IDs the item was authored with,
                            ' its Tag is rewritten to the one for the accounting software in
                            ' gunyKAIKEI_SOFT. For the Yayoi setting, a Bugyo-tagged item ends up
                            ' starting C_PGID_YAYOI_SETTEI.
                            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                                tmpPgID = C_PGID_YAYOI_SETTEI
                                tmpMenuItem.Tag = tmpPgID
                            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo Then
                                tmpPgID = C_PGID_BUGYO_SETTEI
                                tmpMenuItem.Tag = tmpPgID
                            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                                tmpPgID = C_PGID_BUGYO_I_SETTEI
                                tmpMenuItem.Tag = tmpPgID
                            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                                tmpPgID = C_PGID_DAIJIN_SETTEI
                                tmpMenuItem.Tag = tmpPgID
                            Else
                                '念のため、どれでもない場合の対策
                                tmpPgID = "99999999"
                            End If
                        End If

                        If tmpPgID = C_PGID_YAYOI_SAKUSEI Or tmpPgID = C_PGID_BUGYO_SAKUSEI Or tmpPgID = C_PGID_DAIJIN_SAKUSEI Or tmpPgID = C_PGID_BUGYO_I_SAKUSEI Then
                            ' Same retargeting for the data-creation items, using the SAKUSEI
                            ' PG-IDs.
                            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                                '会計ソフトの設定と作成区分が一致していないと、該当するタグがない
                                tmpPgID = C_PGID_YAYOI_SAKUSEI
                                tmpMenuItem.Tag = tmpPgID
                            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo Then
                                tmpPgID = C_PGID_BUGYO_SAKUSEI
                                tmpMenuItem.Tag = tmpPgID
                            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                                tmpPgID = C_PGID_BUGYO_I_SAKUSEI
                                tmpMenuItem.Tag = tmpPgID
                            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                                tmpPgID = C_PGID_DAIJIN_SAKUSEI
                                tmpMenuItem.Tag = tmpPgID
                            Else
                                '念のため、どれでもない場合の対策
                                tmpPgID = "99999999"
                            End If
                        End If

                    End If
                End If
            Next t_cou

            Return 0
        Catch ex As Exception

            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Applies visibility rules to one menu level by matching each item's displayed Text, depending
    ''' on whether the database server flag is Self. Nested items are passed to SetSyoriToolStrip,
    ''' so these text rules apply only at this level.
    ''' </summary>
    Private Function SetSyoriToolStrip_other(ByVal targetMenuItem As ToolStripMenuItem) As Integer
        SetSyoriToolStrip_other = -255

        Dim ErrMsg As String = ""
        Dim ErrRtn As Integer = -1
        Dim PgItemType As Boolean = False 'False:自分の処理Menu　Ture:
        Dim tmpPgID As String

        Try
            Dim tmpMenuItem As ToolStripMenuItem

            For t_cou As Integer = 0 To targetMenuItem.DropDownItems.Count - 1
                If targetMenuItem.DropDownItems(t_cou).GetType().Name = "ToolStripMenuItem" Then
                    tmpMenuItem = CType(targetMenuItem.DropDownItems(t_cou), ToolStripMenuItem)
                    If tmpMenuItem.DropDownItems.Count <> 0 Then
                        '処理
                        SetSyoriToolStrip(tmpMenuItem)
                    End If

                    ' The license menu is kept only when the server flag is Self. The next two
                    ' items are hidden in exactly that case.
                    If tmpMenuItem.Text = "ライセンス追加・延長" Then
                        If FK01.gcnnMain.m_DBServerFl <> Com01Def.genmDBServerFl.Self Then
                            tmpMenuItem.Visible = False
                        End If
                    End If

                    ' The match includes the "(&J)" mnemonic, so the comparison must use the Text
                    ' exactly as authored.
                    If tmpMenuItem.Text = "自動更新設定(&J)" Then
                        If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                            tmpMenuItem.Visible = False
                        End If
                    End If

                    If tmpMenuItem.Text = "リモート保守ソフト" Then
                        If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                            tmpMenuItem.Visible = False
                        End If
                    End If


                End If
            Next t_cou

            Return 0
        Catch ex As Exception

            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "ツールバー"
    ''' <summary>
    ''' Switches the company, allowed only when no other program screen is open. After the dialog,
    ''' it redraws the caption, buttons, notices and status bar for the new company.
    ''' </summary>
    Private Sub menuItemKaisya_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemKaisya.Click
        Dim ret As Integer
        Dim ErrMsg As String = ""
        Dim frmHandle As IntPtr
        Dim supFrm As frmKaisyaSet

        Try

            '会社の切り替えは、すべての入力画面を閉じてから実施すること
            ret = FK01_FncCheckHyojiPG("", frmHandle, ErrMsg)
            ' ErrMsg is shown here and cleared right away, so the Finally block does not show the
            ' same message a second time.
            If ret < 0 Then : MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error) : ErrMsg = "" : Exit Sub : End If
            ' A return of 15 means at least one screen is still displayed, so the switch is
            ' refused.
            If ret = 15 Then
                MessageBox.Show("表示中の画面があります。" & vbCrLf & "先に全ての画面を閉じてください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub : End If

            supFrm = New frmKaisyaSet
            supFrm.ShowDialog()
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed here. The same pattern is used in the dialog handlers below.
            supFrm.Dispose()

            '会社選択画面の結果をもとに再描画
            Me.Text = C_MSGBOX_PK_TITLE & " メインメニュー    " & gstrFormCaption

            'タイトル、印刷区分等を再描画
            ret = Login_InitButton(ErrMsg)
            ' On failure, only a message left in ErrMsg by Login_InitButton is shown, through
            ' Finally. The notices and status bar then keep their old content.
            If ret < 0 Then : Exit Sub : End If
            '通知の更新
            TsutiKousin()

            ' The connection label follows m_DBServerFl: Cloud and Self both show SQL Azure, Self
            ' adds "(Self)", and any other value shows LAN.
            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure"
            ElseIf gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure(Self)"
            Else
                Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : LAN"
            End If

            Me.stlblTanmatu.Text = stlblTanmatu.Text & "  /ﾛｸﾞｲﾝ ： " & gstrInpMan & " " & m_InpManNm
            ' The version file name is shown without ".txt", so a file named "v1.txt" appears as
            ' "v1".
            Me.stlblTanmatu.Text = stlblTanmatu.Text & "  / " & m_VerChkFileNm.Replace(".txt", "")

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' No Handles clause, so this runs only where it is attached elsewhere. The sender must be a
    ''' Button, or CType throws.
    ''' </summary>
    Private Sub btnSyori0_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim tmpBtn As Button = CType(sender, Button)

        If tmpBtn.Enabled = True Then
            tmpBtn.BackColor = Color.FromArgb(153, 221, 187)
        Else
            tmpBtn.BackColor = Color.Silver
        End If

    End Sub
    Private Sub menuItemTanmatu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemTanmatu.Click
        Dim ErrMsg As String = ""

        Try

            ' The opening is logged before the dialog is shown, so it is recorded even if the
            ' dialog then fails.
            FK01_WriteOpeLog("起動", "端末稼働状況表示")

            Dim SupFrm As New frmTanmatuState

            SupFrm.ShowDialog()
            SupFrm.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub menuItemAutoUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemAutoUpdate.Click
        Dim ErrMsg As String = ""

        Try

            ' Logs the action, then shows the auto-update settings dialog modally and disposes it.
            FK01_WriteOpeLog("起動", "自動更新設定")

            Dim SupFrm As New frmAutoUpdate

            SupFrm.ShowDialog()
            SupFrm.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub menuItemLicense_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemLicense.Click
        Dim ErrMsg As String = ""
        Try

            Dim strPath As String = ""
            Dim strFileName As String = "FkHb_C02.exe"
            ' The full path of the executable is built from gstrExeDirNm and returned through
            ' strPath.
            Com05.Com05_PathBuild(gstrExeDirNm, strFileName, strPath)

            ' Process.Start returns Nothing when no new process was started. At this point ErrMsg
            ' is still empty, so only the fixed text is shown.
            If Process.Start(strPath) Is Nothing Then
                ErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & ErrMsg

            End If

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

    '------------------------------  起動処理           　-----------------------------
#Region "会社データ作成"
    ''' <summary>
    ''' Starts the company-creation program as a separate process, passing the login and terminal
    ''' values, then waits for it to report its handle. The form is disabled for the whole sequence.
    ''' </summary>
    Private Sub menuItemInsKaisya_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemInsKaisya.Click
        '     処理説明: 会社データを追加作成する
        Dim ret As Integer
        Dim frmHandle As IntPtr

        Dim ErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '会社の切り替えは、すべての入力画面を閉じてから実施すること
            Dim tmpArg As String = "9999" & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName

            ' A return of 15 means the creation screen "C01" is already displayed, so a second
            ' copy is not started.
            ret = FK01_FncCheckHyojiPG("C01", frmHandle, ErrMsg)
            ' Exit Sub inside Try still runs Finally, so the form is re-enabled and any ErrMsg
            ' shown.
            If ret < 0 Then : Exit Sub : End If
            If ret = 15 Then
                MessageBox.Show("会社データ作成表示中です。先に閉じてください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub : End If

            '会社データ登録機能処理の起動
            Dim prcRun As Process = Process.Start(m_exePath__InsKaisya, tmpArg)
            If prcRun Is Nothing Then
                ErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & ErrMsg
                Exit Sub
            End If
            ' Dispose only releases this Process object. The started program keeps running.
            prcRun.Dispose()

            '処理起動時メニューに渡すハンドルの取得
            Dim wait_cnt As Integer = 0
            ' Same polling as in bgWorker_DoWork, but for "C01" and capped at 51 results of 15. At
            ' 100 ms each, that is about 5 seconds.
            Do While True
                Thread.Sleep(100)
                ret = ReadPgHandle("C01", ErrMsg)
                Select Case ret
                    Case 0
                        Exit Do
                    Case 15
                        wait_cnt += 1
                        If wait_cnt > 50 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Do
                End Select
            Loop

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region "会社データ削除"
    Private Sub menuItemDelKaisya_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemDelKaisya.Click
        Dim ErrMsg As String = ""

        Try

            ' Logs the action, then opens the company-data deletion dialog modally and disposes
            ' it.
            FK01_WriteOpeLog("起動", "会社データ削除")

            Dim SupFrm As New frmDelKaisyaData

            SupFrm.ShowDialog()
            SupFrm.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "テストデータ削除"
    Private Sub menuItemDelDenData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemDelDenData.Click
        Dim ErrMsg As String = ""

        Try

            ' Logs the action, then opens the test-data deletion dialog modally and disposes it.
            FK01_WriteOpeLog("起動", "テストデータ削除")

            Dim SupFrm As New frmDelDenData

            SupFrm.ShowDialog()
            SupFrm.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Opens the manual with the program registered for .htm files.
    ''' </summary>
    Private Sub ToolStripMenuItem_GyomuManual_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_GyomuManual.Click
        Dim ErrMsg As String = ""

        Try
            'プロセスの起動
            System.Diagnostics.Process.Start("..\Manual\G_mokuji(hyojun).htm")

        Catch ex As Exception
            Dim st As New StackTrace()   ' スタック・トレース情報の取得
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
