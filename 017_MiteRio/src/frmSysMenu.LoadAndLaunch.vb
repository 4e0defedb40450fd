' Builds and runs the main menu form. At load it sizes the window, sets the caption and status
' text, and shows or hides every menu button, link label and report or option menu item. Each item
' is checked against the program table read by ReadC12_PROGRAM and against the option flags. Each
' clickable item carries its program ID in Tag. SetSyoriBtn_Saiki may rewrite that Tag, and
' btnSyori_Click later reads it to find the table row, build the FkHb_ path, look for an instance
' already shown or running, register the launch with FK01_FncEntry_PGID and start the process. A
' registration that is not followed by a successful start is undone in the Finally block through
' mstrPgid, and closing the form is refused while FK01_FncCheckHyojiPG returns 15 or 7.
Imports MiteRio.Com05
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports FarPoint.Win.Spread

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Program IDs that SetSyoriBtn_Saiki hides when gunyMIHARAI_OPTION is Nasi. Contains is an
    ''' exact, case-sensitive match against the Tag string, so each entry must equal the Tag text
    ''' exactly.
    ''' </summary>
    Private m_mihaPgID As New List(Of String) From {"LS33", "LS34", "F51"} '売上仮伝票データ作成（Ⅲ）,Ⅳ,入金消込データ作成（Ⅱ)

    ''' <summary>
    ''' Program IDs that SetSyoriBtn_Saiki hides when gunyGAIKOKU_RIYO is Nasi, matched exactly
    ''' against the control Tag.
    ''' </summary>
    Private m_gaikokuPgID As New List(Of String) From {"DL41", "DL42", "DL43", "DL46", "M65", "M66"}

    ''' <summary>
    ''' Program IDs that SetSyoriBtn_Saiki hides when gunyFB_HIKI_NYUKIN_OPTION is SiyoOff.
    ''' </summary>
    Private m_fbHikiNyuOpPgID As New List(Of String) From {"D73", "F52"}

    Private m_fbTeikiUriOpPgID As New List(Of String) From {"D45", "F35", "LU32", "LU04", "LU24", "DR45"}


    Private m_fbWebReportOpPgID As New List(Of String) From {"F92", "F93"}

    ''' <summary>
    ''' The constructor runs before Load, which is why it can capture the designer widths of the two
    ''' side panels here. Load sets both panels to width 0 afterwards, so these saved values are the
    ''' only record of the expanded width.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' btnUriDoc_Click adds and removes exactly this width when it opens and closes pnlDoc, so
        ' it must hold the full panel width.
        C_npnlDocWidth = pnlDoc.Width
        C_npnlInfoWidth = pnlInfo.Width

    End Sub

    '******************************************************************************
    '　機能：フォームロード処理　（起動時）
    '
    '　引数：なし
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub frmSysMenu_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' An empty string means success. Any step that fails leaves its text here, and the Finally
        ' block shows it.
        Dim strMsg As String = ""

        ' Login_InitButton returns its error text through strMsg. An early Exit Try therefore
        ' still reaches the Finally block with a message to show.
        Try

            '画面起動元メニュー(ボタン）の大きさを記録 
            m_btnSize_D71 = btnD71.Size

            ' Saves the size and location of btnDL13 at load time, before any later code moves or
            ' resizes it.
            m_btnSize_DL21 = btnDL13.Size
            m_btnPoint_DL21 = btnDL13.Location

            'ボタンに機能を設定
            If Login_InitButton(strMsg) < 0 Then Exit Try

            'ウィンドウの高さを調整
            Me.Height = Me.Height - (tabMenu.Size.Height - tabMenu.TabPages(0).Size.Height)
            ' Both side panels start collapsed. A width of 0 together with Visible False is the
            ' state that btnUriDoc_Click treats as closed.
            pnlDoc.Width = 0
            pnlDoc.Visible = False
            pnlInfo.Width = 0
            pnlInfo.Visible = False

            ' With the side panels collapsed, the form width follows Panel1 plus a fixed margin of
            ' 15. For example, a Panel1 width of 900 gives a form 915 wide.
            Me.Width = Panel1.Width + 15

            'アイコン読込
            Dim strIcoPath As String = ""
            ' The icon path is built from the image folder. The icon is replaced only when
            ' Com05_CheckFileExist returns 0, so a missing file leaves the designer icon in place.
            Call Com05_PathBuild(gstrImgDirNm, "local_MenuLogo.ico", strIcoPath)
            If Com05_CheckFileExist(strIcoPath, False) = 0 Then
                Me.Icon = New System.Drawing.Icon(strIcoPath)
                Me.Refresh()
            End If


            ' The fixed title is followed by gstrFormCaption, so the caption always begins with
            ' the same text.
            Me.Text = "ふくろう販売管理 メインメニュー    " & gstrFormCaption
            pnlInfoMain.Controls.Clear()
            btnMenuUri.BackColor = Color.FromArgb(40, 74, 102)

            ' The three title labels take their colour from the ini settings through
            ' SetTitleColor_FromIni, one call per label.
            Call SetTitleColor_FromIni(Label2)
            Call SetTitleColor_FromIni(lblTitleDoc)
            Call SetTitleColor_FromIni(lblTitleOsirase)

            ' The connection kind shown in the status strip follows m_DBServerFl. Cloud and Self
            ' get their own text, and every other value is shown as LAN.
            If (gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud) Then
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure"
            ElseIf (gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self) Then
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure(Self)"
            Else
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : LAN"
            End If

            ' The login code, the login name and the version-check file name with its ".txt"
            ' removed are appended in that order. For example, a file named "Ver12.txt" shows as
            ' "Ver12".
            stlblTanmatu.Text = stlblTanmatu.Text & "  /ﾛｸﾞｲﾝ ： " & gstrInpMan & " " & m_InpManNm
            stlblTanmatu.Text = stlblTanmatu.Text & "  / " & m_VerChkFileNm.Replace(".txt", "")

            ' IndexOf returning 0 means the database name starts with "Demo" or "demo". The check
            ' is case-sensitive, so "DEMO" does not match, and it applies only to the Cloud
            ' connection.
            If (gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud And (gcnnMain.DatabaseNm.IndexOf("Demo") = 0 Or gcnnMain.DatabaseNm.IndexOf("demo") = 0)) Then
                lblCloudMsg.Visible = True
            Else
                lblCloudMsg.Visible = False
            End If

            ' The user ID label is shown only for the Self connection and is hidden for every
            ' other connection.
            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                lblSelfUserID.Text = "ユーザID:" & " " & m_selfUserId
                lblSelfUserID.Visible = True
            Else
                lblSelfUserID.Visible = False
            End If

            ' Builds the full path of FkHb_C01.exe in the exe folder and stores it in
            ' m_exePath__InsKaisya for use outside this method.
            Call Com05_PathBuild(gstrExeDirNm, "FkHb_C01.exe", m_exePath__InsKaisya)

            ' TsutiKousin runs last, after the buttons, labels and status text are set.
            Call TsutiKousin()

        Catch ex As Exception

            ' new StackTrace() is taken inside this Catch, so frame 0 is this method. The message
            ' therefore names this class and method, not the place where the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name

        Finally

            ' On any error the menu tabs are hidden. This keeps the user from launching programs
            ' from a menu whose buttons were not filtered.
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                tabMenu.Visible = False

            End If

        End Try


    End Sub

    '******************************************************************************
    '　機能：ログイン処理成功時の　メニューボタン・メニュー制御　
    '
    '
    '　引数：なし
    '
    '　戻値：[返値] ">=0"：正常、"<0"：エラー
    '******************************************************************************
    Private Function Login_InitButton(ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure value. Only the last line of the Try block sets 0, so any Exit Try
        ' or exception leaves the result negative.
        Login_InitButton = -255

        Try

            ' FK01_GetUnyoInfoComm runs first. The option flags are read only after it returns a
            ' value that is not negative.
            PO_ErrMsg = ""

            'STEP1　事業情報取得
            If FK01_GetUnyoInfoComm(PO_ErrMsg) < 0 Then Exit Try


            ' gunyKAIKEI_SOFT is used here as a Boolean to show the accounting menu.
            btnMenuKai.Visible = gunyKAIKEI_SOFT
            ToolStripMenuItem_OP_Kaikei.Visible = gunyKAIKEI_SOFT

            ' Each option menu entry is shown only when its own flag is set to Ari or SiyoOn.
            ToolStripMenuItem_OP_Miharai.Visible = (gunyMIHARAI_OPTION = genmMiharaiOption.Ari)

            ToolStripMenuItem_OP_FBhiki.Visible = (gunyFB_HIKI_NYUKIN_OPTION = genmSiyoKbn.SiyoOn)

            ToolStripMenuItem_OP_Syounin.Visible = (gunySYOUNIN_OPTION = genmSyouninOption.Ari)

            ToolStripMenuItem_OP_TeikiUri.Visible = (gunyTEIKI_URI_OPTION = genmTeikiUriOption.Ari)

            ToolStripMenuItem_OP_BtoB.Visible = (gunyBTOB_OPTION = genmSiyoKbn.SiyoOn)

            ToolStripMenuItem_OP_WebReport.Visible = (gunyWEB_REPORT_OPTION = genmWebReportOption.Ari)

            ' The parent option menu is shown when at least one of the seven flags tested above is
            ' on, so it never appears empty.
            If gunyKAIKEI_SOFT OrElse gunyMIHARAI_OPTION = genmMiharaiOption.Ari OrElse
                   gunyFB_HIKI_NYUKIN_OPTION = genmSiyoKbn.SiyoOn OrElse
                   gunySYOUNIN_OPTION = genmSyouninOption.Ari OrElse
                   gunyTEIKI_URI_OPTION = genmTeikiUriOption.Ari OrElse
                   gunyBTOB_OPTION = genmSiyoKbn.SiyoOn OrElse
                   gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                オプションToolStripMenuItem.Visible = True
            Else

                オプションToolStripMenuItem.Visible = False
            End If

            'STEP2　メインメニュー制御
            If SetSyoriBtn(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '帳票ToolStripMenu生成
            If SetSyoriToolStrip(帳票ToolStripMenuItem) < 0 Then
                Exit Try
            End If

            'その他ToolStripMenu生成
            If SetSyoriToolStrip_other(その他SToolStripMenuItem) < 0 Then
                Exit Try
            End If

            'マニュアルToolStripMenu生成
            If SetSyoriToolStrip_other(マニュアルToolStripMenuItem) < 0 Then
                Exit Try
            End If

            ' SetSyoriToolStrip builds the option menu last, after SetSyoriBtn and after the other
            ' three menus.
            If SetSyoriToolStrip(オプションToolStripMenuItem) < 0 Then
                Exit Try
            End If

            ' This is the only success point. The caller treats any negative value as a reason to
            ' show PO_ErrMsg and hide the menu.
            Login_InitButton = 0

        Catch ex As Exception

            ' As in Load, frame 0 of the new stack trace is this function, so the message names
            ' Login_InitButton.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

    '******************************************************************************
    '　機能：処理メニューの制御（ボタン）
    '
    '　引数：なし
    '
    '　戻値：[返値] ">=0"：正常、"<0"：エラー
    '******************************************************************************
    Private Function SetSyoriBtn(ByRef PO_ErrMsg As String) As Integer

        ' Holds the tab page being passed to the recursive check. It is reused by both tab loops.
        Dim tabCurrent As TabPage = Nothing

        ' -255 stays the result unless every pass below finishes. A failure inside
        ' SetSyoriBtn_Saiki leaves its text in PO_ErrMsg.
        SetSyoriBtn = -255


        Try

            PO_ErrMsg = ""

            'プログラム一覧よりトランにデータ取得

            If ReadC12_PROGRAM(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' Each page of tabMenu is walked recursively. Buttons and link labels inside panels
            ' and group boxes are reached through SetSyoriBtn_Saiki.
            For intCntTab As Integer = 0 To tabMenu.TabPages.Count - 1
                tabCurrent = tabMenu.TabPages(intCntTab)
                If SetSyoriBtn_Saiki(tabCurrent, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

            Next

            'ToolStripMenu生成
            For intCntTab As Integer = 0 To TabTyouhyou.TabPages.Count - 1
                ' The report tab control goes through the same check, so its buttons follow the
                ' same visibility and permission rules as the main tabs.
                tabCurrent = TabTyouhyou.TabPages(intCntTab)
                If SetSyoriBtn_Saiki(tabCurrent, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            Next

            ' Menu items are not Controls, so each one is copied into a temporary Control that is
            ' checked the same way. This loop assumes every top-level drop-down item is a
            ' ToolStripMenuItem; any other item type makes DirectCast throw, and the Catch turns
            ' that into the error message.
            For intCntMenuItemOne As Integer = 0 To 帳票ToolStripMenuItem.DropDownItems.Count - 1

                Dim MenuItemOne As ToolStripMenuItem = DirectCast(帳票ToolStripMenuItem.DropDownItems(intCntMenuItemOne), ToolStripMenuItem)

                ' One Panel per first-level item is reused as the container. It is cleared before
                ' each child, so SetSyoriBtn_Saiki only ever sees one control.
                Dim panel As New Panel

                For intCntMenuItemTwo As Integer = 0 To MenuItemOne.DropDownItems.Count - 1
                    ' Separators carry no program ID, so they are skipped.
                    If TypeOf MenuItemOne.DropDownItems(intCntMenuItemTwo) Is ToolStripSeparator Then
                    Else
                        panel.Controls.Clear()

                        ' The temporary control takes the menu item's Tag and Text.
                        ' SetSyoriBtn_Saiki can then rewrite the Tag and set Visible and Enabled
                        ' on it just as on a real button.
                        Dim cntl As New System.Windows.Forms.Control
                        cntl.Tag = MenuItemOne.DropDownItems(intCntMenuItemTwo).Tag
                        cntl.Text = MenuItemOne.DropDownItems(intCntMenuItemTwo).Text
                        panel.Controls.Add(cntl)

                        If SetSyoriBtn_Saiki(panel, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                        ' Only Visible and Enabled are copied back. A Tag rewritten by
                        ' SetSyoriBtn_Saiki stays on the temporary control and is not copied to
                        ' the menu item.
                        MenuItemOne.DropDownItems(intCntMenuItemTwo).Visible = cntl.Visible
                        MenuItemOne.DropDownItems(intCntMenuItemTwo).Enabled = cntl.Enabled

                    End If

                Next
            Next

            ' The option menu goes through the same wrapping as the report menu above, with the
            ' same rule that its top-level items must be ToolStripMenuItems.
            For intCntMenuItemOne As Integer = 0 To オプションToolStripMenuItem.DropDownItems.Count - 1

                Dim MenuItemOne As ToolStripMenuItem = DirectCast(オプションToolStripMenuItem.DropDownItems(intCntMenuItemOne), ToolStripMenuItem)

                Dim panel As New Panel

                For intCntMenuItemTwo As Integer = 0 To MenuItemOne.DropDownItems.Count - 1
                    If TypeOf MenuItemOne.DropDownItems(intCntMenuItemTwo) Is ToolStripSeparator Then
                    Else
                        panel.Controls.Clear()

                        Dim cntl As New System.Windows.Forms.Control
                        cntl.Tag = MenuItemOne.DropDownItems(intCntMenuItemTwo).Tag
                        cntl.Text = MenuItemOne.DropDownItems(intCntMenuItemTwo).Text
                        panel.Controls.Add(cntl)

                        If SetSyoriBtn_Saiki(panel, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                        MenuItemOne.DropDownItems(intCntMenuItemTwo).Visible = cntl.Visible
                        MenuItemOne.DropDownItems(intCntMenuItemTwo).Enabled = cntl.Enabled

                    End If

                Next
            Next

            '運用停止
            Dim drPg As DataRow = m_dsPg.Tables(0).Rows.Find("C16")
            ' The operation-log menu item is looked up directly by "C16" and does not go through
            ' SetSyoriBtn_Saiki. It is shown only when that row exists.
            If drPg IsNot Nothing Then
                menuItemOpelog.Visible = True
                ' Login code "9999" enables the item without any permission check.
                If gstrInpMan = "9999" Then
                    menuItemOpelog.Enabled = True
                Else
                    ' A KYOKA_KBN_Login of -1 makes the check fall back to KYOKA_KBN. Any other
                    ' value is passed to FK01_Kengen_CanUse as it is.
                    If CInt(drPg("KYOKA_KBN_Login")) = -1 Then
                        menuItemOpelog.Enabled = FK01_Kengen_CanUse(CInt(drPg("KYOKA_KBN")))
                    Else
                        menuItemOpelog.Enabled = FK01_Kengen_CanUse(CInt(drPg("KYOKA_KBN_Login")))
                    End If
                End If
            Else
                menuItemOpelog.Visible = False
            End If

            ' This is the only success point. Any Exit Try above leaves -255.
            SetSyoriBtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString & vbCrLf &
                       sf.GetMethod.Name

        End Try

    End Function


    '******************************************************************************
    '　機能：処理メニューの制御(再帰処理）
    '
    '　引数：[引数1] PI_conteiner：ボタンを含むコンテナ
    '　引数：[引数2] PO_ErrMsg：エラーメッセージ
    '
    '　戻値：[返値] ">=0"：正常、"<0"：エラー
    '******************************************************************************
    Private Function SetSyoriBtn_Saiki(ByRef PI_conteiner As Control, ByRef PO_ErrMsg As String) As Integer


        Dim ctCurrent As Control
        Dim strPgid As String

        ' -255 is returned unless the whole container and its nested panels finish. A failure in a
        ' nested call stops the outer loop at once.
        SetSyoriBtn_Saiki = -255
        Dim drPg As DataRow

        Try

            PO_ErrMsg = ""

            ' Panels and group boxes are searched recursively. Every other child is treated as a
            ' launch item whose Tag is its program ID.
            For intCnt As Integer = 0 To PI_conteiner.Controls.Count - 1

                '再帰処理
                If TypeOf PI_conteiner.Controls(intCnt) Is Panel OrElse TypeOf PI_conteiner.Controls(intCnt) Is GroupBox Then
                    ' The same PO_ErrMsg is passed down by reference, so the innermost error text
                    ' reaches the top caller.
                    If SetSyoriBtn_Saiki(PI_conteiner.Controls(intCnt), PO_ErrMsg) < 0 Then
                        Exit Try
                    End If

                Else
                    ' CStr turns a Nothing Tag into an empty string. Unless the program table has
                    ' a row with that key, such a control is hidden by the lookup below.
                    ctCurrent = PI_conteiner.Controls(intCnt)
                    strPgid = CStr(ctCurrent.Tag)


                    ' Any of the four setting IDs is replaced by the one that matches
                    ' gunyKAIKEI_SOFT. The Tag is updated too, so a later click launches that
                    ' program. For example, a button tagged with C_PGID_BUGYO_SETTEI becomes
                    ' C_PGID_YAYOI_SETTEI when the software is Yayoi.
                    If strPgid = C_PGID_YAYOI_SETTEI Or strPgid = C_PGID_BUGYO_SETTEI Or strPgid = C_PGID_DAIJIN_SETTEI Or strPgid = C_PGID_BUGYO_I_SETTEI Then
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            strPgid = C_PGID_YAYOI_SETTEI
                            ctCurrent.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo Then
                            strPgid = C_PGID_BUGYO_SETTEI
                            ctCurrent.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i Then
                            strPgid = C_PGID_BUGYO_I_SETTEI
                            ctCurrent.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin Then
                            strPgid = C_PGID_DAIJIN_SETTEI
                            ctCurrent.Tag = strPgid
                        Else
                            ' With no matching accounting software, only the local ID changes. The
                            ' Tag is left as it was, and the control is hidden unless the table
                            ' has a row for "99999999".
                            strPgid = "99999999"
                        End If
                    End If

                    ' The creation IDs follow the same rule as the setting IDs above: the Tag is
                    ' rewritten to the variant for the selected software.
                    If strPgid = C_PGID_YAYOI_SAKUSEI Or strPgid = C_PGID_BUGYO_SAKUSEI Or strPgid = C_PGID_DAIJIN_SAKUSEI Or strPgid = C_PGID_BUGYO_I_SAKUSEI Then
                        If gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi Then
                            strPgid = C_PGID_YAYOI_SAKUSEI
                            ctCurrent.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo Then
                            strPgid = C_PGID_BUGYO_SAKUSEI
                            ctCurrent.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i Then
                            strPgid = C_PGID_BUGYO_I_SAKUSEI
                            ctCurrent.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin Then
                            strPgid = C_PGID_DAIJIN_SAKUSEI
                            ctCurrent.Tag = strPgid
                        Else
                            strPgid = "99999999"
                        End If
                    End If

                    ' Each exclusion below replaces strPgid with "99999999" so that the lookup
                    ' runs on that ID instead of the real one. The checks run in sequence, so any
                    ' single one can hide the control.
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Nasi Then
                        If m_mihaPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If

                    ' The BtoB order-entry item is excluded when the BtoB option is off.
                    If strPgid = C_PGID_BtoB_JYU_INP Then
                        If gunyBTOB_OPTION = genmSiyoKbn.SiyoOff Then
                            strPgid = "99999999"
                        End If
                    End If

                    ' The approval item is excluded when the approval option is Nasi.
                    If strPgid = C_PGID_APPROVE Then
                        If gunySYOUNIN_OPTION = genmSyouninOption.Nasi Then
                            strPgid = "99999999"
                        End If
                    End If

                    ' The IDs in m_gaikokuPgID are excluded when gunyGAIKOKU_RIYO is Nasi.
                    If gunyGAIKOKU_RIYO = genmKyokaKbn.Nasi Then
                        If m_gaikokuPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If


                    ' The IDs in m_fbHikiNyuOpPgID are excluded when gunyFB_HIKI_NYUKIN_OPTION is
                    ' SiyoOff.
                    If gunyFB_HIKI_NYUKIN_OPTION = genmSiyoKbn.SiyoOff Then
                        If m_fbHikiNyuOpPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If

                    ' The database backup item is excluded for both the Cloud and the Self
                    ' connection, and kept only for the other connection types.
                    If strPgid = C_PGID_DB_BACKUP Then
                        If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud OrElse
                            gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then

                            strPgid = "99999999"
                        End If
                    End If


                    ' Rows.Find needs the table loaded by ReadC12_PROGRAM to have a primary key on
                    ' the program ID. A missing row hides the control.
                    drPg = m_dsPg.Tables(0).Rows.Find(strPgid)
                    If drPg IsNot Nothing Then
                        ctCurrent.Visible = True
                        ' Login code "9999" enables every visible item without any permission
                        ' check.
                        If gstrInpMan = "9999" Then
                            ctCurrent.Enabled = True
                        Else
                            ' A KYOKA_KBN_Login of -1 means the general KYOKA_KBN value decides
                            ' access. Any other value decides access directly through
                            ' FK01_Kengen_CanUse.
                            If CInt(drPg("KYOKA_KBN_Login")) = -1 Then
                                ctCurrent.Enabled = FK01_Kengen_CanUse(CInt(drPg("KYOKA_KBN")))
                            Else
                                ctCurrent.Enabled = FK01_Kengen_CanUse(CInt(drPg("KYOKA_KBN_Login")))
                            End If
                        End If
                    Else
                        ctCurrent.Visible = False
                    End If
                End If
            Next

            '個別制御
            btnUriDoc.Visible = True
            ' These three toggle buttons are forced visible at the end of every call, at every
            ' level of recursion. This overrides any hiding done by the table lookup.
            btnSirDoc.Visible = True
            btnZaiDoc.Visible = True

            ' Reached only after every child, including nested containers, has been processed
            ' without a negative result.
            SetSyoriBtn_Saiki = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString & vbCrLf &
                       sf.GetMethod.Name

        End Try

    End Function

    '******************************************************************************
    '　機能：処理実行ボタン　クリック処理
    '
    '　引数：[引数1] sender	：イベントの発生元
    '　引数：[引数2] e		  ：イベントの引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub btnSyori_Click(sender As Object, e As System.EventArgs) Handles _
        btnD71.Click, btnLU10.Click, Button2.Click, btnD01.Click, Button6.Click, Button9.Click, btnDL11.Click, Button7.Click,
        Button31.Click, Button32.Click, Button33.Click, Button47.Click, btnD21.Click, Button57.Click, Button63.Click, Button62.Click,
        Button69.Click, Button59.Click, Button76.Click, Button77.Click, Button78.Click, Button79.Click, Button80.Click, Button84.Click,
        Button85.Click, Button86.Click, Button87.Click, Button95.Click, Button96.Click, Button97.Click, Button98.Click, Button107.Click,
        Button108.Click, Button1.Click, Button24.Click, Button23.Click, Button19.Click, Button18.Click, Button16.Click, Button35.Click,
        Button25.Click, Button49.Click, Button48.Click, Button45.Click, Button38.Click, Button58.Click, Button89.Click, Button82.Click,
        Button110.Click, Button111.Click, Button117.Click, Button127.Click, Button132.Click, Button128.Click, Button129.Click, Button138.Click,
        Button141.Click, Button142.Click, LinkLabel1.Click, btnDL13.Click, LinkLabel9.Click, LinkLabel8.Click, LinkLabel7.Click, LinkLabel6.Click,
        LinkLabel5.Click, LinkLabel4.Click, LinkLabel3.Click, LinkLabel2.Click, LinkLabel26.Click, LinkLabel24.Click, LinkLabel23.Click, LinkLabel22.Click,
        LinkLabel21.Click, LinkLabel20.Click, LinkLabel18.Click, LinkLabel17.Click, LinkLabel25.Click, LinkLabel16.Click, LinkLabel15.Click, LinkLabel14.Click,
        LinkLabel13.Click, LinkLabel10.Click, LinkLabel34.Click, LinkLabel33.Click, LinkLabel32.Click, LinkLabel31.Click, LinkLabel30.Click, LinkLabel39.Click,
        LinkLabel38.Click, LinkLabel37.Click, LinkLabel36.Click, LinkLabel35.Click, Button28.Click, Button29.Click, Button30.Click, Button52.Click,
        Button53.Click, Button54.Click, Button55.Click, Button56.Click, Button60.Click, Button61.Click, Button64.Click, Button65.Click,
        ToolStrip_LU03.Click, ToolStrip_LU06.Click, ToolStrip_LU01.Click, ToolStrip_LU02.Click, ToolStrip_LU11.Click, ToolStrip_LU14.Click, ToolStrip_LU20.Click, ToolStrip_LU21.Click,
        ToolStrip_LU19.Click, ToolStrip_LU30.Click, ToolStrip_LU31.Click, ToolStrip_LU33.Click, ToolStrip_LU07.Click, ToolStrip_LU08.Click, ToolStrip_LU51.Click, ToolStrip_LU41.Click,
        ToolStrip_LU42.Click, ToolStrip_LU61.Click, ToolStrip_LU43.Click, ToolStrip_LU52.Click, ToolStrip_LU22.Click, ToolStrip_LS01.Click, ToolStrip_LS03.Click, ToolStrip_LS04.Click,
        ToolStrip_LS11.Click, ToolStrip_LS30.Click, ToolStrip_LS31.Click, ToolStrip_LZ01.Click, ToolStrip_LZ62.Click, ToolStrip_LZ11.Click, ToolStrip_LZ12.Click, ToolStrip_LZ21.Click,
        LinkLabel40.Click, LinkLabel27.Click, ToolStrip_LS20.Click, ToolStrip_LS21.Click, Button14.Click, btnDL02.Click, Button8.Click, Button3.Click,
        ToolStrip_D45.Click, ToolStrip_F35.Click, ToolStrip_LU04.Click, ToolStrip_LU25.Click, ToolStrip_F90.Click, ToolStrip_F51_2.Click, ToolStrip_LS33_2.Click, ToolStrip_LS34_2.Click,
        ToolStrip_F21.Click, ToolStrip_C81.Click, ToolStrip_D73.Click, ToolStrip_F52.Click, ToolStrip_F81.Click, ToolStrip_DR45.Click, ToolStrip_LU32.Click, ToolStrip_F92.Click,
        ToolStrip_F93.Click


        ' Holds only the file name, FkHb_ followed by the PG_ID and ".exe". The full path is built
        ' later in strExePath_test.
        Dim strExePath As String
        Dim strKaisaku_Jyoutai As String

        Dim blnFlg As Boolean = False

        Dim strKaisakuPG_Nm As String
        Dim strKaisakuUser As String

        Dim blnFkHbProcess As Boolean

        Dim strMsg As String = ""


        Dim pHwnd As IntPtr

        Dim strMyPgNm As String
        Dim strMyPgId As String

        Try

            strMsg = ""
            blnFlg = False
            strKaisaku_Jyoutai = ""
            strKaisakuPG_Nm = ""

            ' mstrPgid is set only after FK01_FncEntry_PGID accepts the launch. The Finally block
            ' uses it to tell whether a registration needs clearing.
            mstrPgid = ""

            ' The form stays disabled with the wait cursor until a path below restores it. On a
            ' successful launch the Finally block leaves it disabled.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()


            'STEP0 起動処理
            If sender.GetType().Name = "ToolStripMenuItem" Then
                ' Menu items and controls both carry the program ID in Tag. The sender's type
                ' decides which cast is used to read it.
                strMyPgId = DirectCast(sender, ToolStripMenuItem).Tag
            Else
                strMyPgId = CType(sender, Control).Tag
            End If

            ' An ID with no row in the program table stops here with a message, and nothing is
            ' registered.
            Dim DR_PG As DataRow = m_dsPg.Tables(0).Rows.Find(strMyPgId)
            If DR_PG Is Nothing Then
                strMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Try
            End If

            strMyPgNm = Trim(CStr(DR_PG("PG_NM")))

            ' For example, a PG_ID of "D71" gives "FkHb_D71.exe".
            strExePath = "FkHb_" & CStr(DR_PG("PG_ID")) & ".exe"


            'STEP1 表示可能PGチェック
            Dim intChk As Integer = FK01_FncCheckHyojiPG(strMyPgId, pHwnd, strMsg)
            ' A negative result means the check failed, and its text is already in strMsg.
            If intChk < 0 Then Exit Try
            ' A result of 15 brings the window in pHwnd to the front instead of starting another
            ' copy. The form is re-enabled here because blnFlg stays False.
            If intChk = 15 Then
                If FK01_FncToTopGamen(pHwnd, strMsg) < 0 Then
                    Exit Try
                End If

                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Ani_ProgressRev1.EndDsp()

                Exit Try

            End If


            '既にプロセスが存在する場合はアクティブにする
            Dim strExePath_test As String = ""
            ' The full path is needed because a running process is matched by the full path of its
            ' main module, not just by its name.
            Call Com05_PathBuild(gstrExeDirNm, strExePath, strExePath_test)

            ' Any failure while scanning processes is ignored, and the launch goes on as if no
            ' copy were running.
            Try
                For Each p As Process In Process.GetProcessesByName(strExePath.Replace(".exe", ""))
                    Dim processPath As String
                    Try
                        ' MainModule can throw Win32Exception for a process this one cannot
                        ' inspect. That process gets an empty path and never matches.
                        processPath = p.MainModule.FileName
                    Catch win32Ex As Win32Exception
                        processPath = ""
                    End Try
                    ' Only a process started from this same exe folder is activated. A same-named
                    ' exe elsewhere is ignored.
                    If processPath = strExePath_test Then
                        FK01_WriteJikkoLog("プロセスからアクティブにしました " & strExePath_test)
                        AppActivate(p.Id)
                        Me.Enabled = True
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Ani_ProgressRev1.EndDsp()
                        ' Exit Sub still runs the Finally block. strMsg is empty, blnFlg is False
                        ' and mstrPgid is empty, so that block only restores the form again.
                        Exit Sub
                    End If
                Next
            Catch ex As Exception

            End Try


            ' The launch arguments join the company code, login code, terminal code and terminal
            ' name with spaces. For example, "001", "0001", "T01" and "PC1" give "001 0001 T01
            ' PC1".
            strKaisakuUser = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName

            ' Terminal "AS01" skips the entry check, so nothing is registered, mstrPgid stays
            ' empty, and a failed start has nothing to clear.
            If gstrTanmatu = "AS01" Then
                'ASP以外、個別処理だった場合の処理

            Else
                'STEP2 起動チェック
                Select Case FK01_FncEntry_PGID(strMyPgId, strKaisaku_Jyoutai, strKaisakuPG_Nm, strMsg, blnFkHbProcess)
                    ' Registering the ID here is what lets the Finally block undo it if the start
                    ' fails.
                    Case 0
                        'STEP3　起動処理
                        mstrPgid = strMyPgId
                    ' A positive result means another program blocks this one. blnFkHbProcess
                    ' chooses the wording: shown on this terminal, or running on another terminal.
                    Case Is > 0
                        If blnFkHbProcess Then
                            strMsg = "『" & strKaisakuPG_Nm & "』" & " が表示中のため、" & vbCrLf & "『" & strMyPgNm & "』 を起動することはできません。"
                        Else
                            strMsg = "他の端末で 『" & strKaisakuPG_Nm & "』 が起動されているため、" & vbCrLf & "この端末で 『" & strMyPgNm & "』 を起動することはできません。"
                        End If
                        Exit Try
                    ' A negative result leaves whatever text FK01_FncEntry_PGID put in strMsg.
                    Case Else
                        '処理なし
                        Exit Try
                End Select
            End If


            'STEP3　起動処理
            Dim prcRun As System.Diagnostics.Process = System.Diagnostics.Process.Start(strExePath_test, strKaisakuUser)
            ' Process.Start can return Nothing when no new process was created. Any earlier text
            ' in strMsg is appended after the failure message.
            If prcRun Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Try
            Else
                ' Dispose only releases this side's handle. The started program keeps running.
                prcRun.Dispose()
                blnFlg = True
            End If


            ' The background worker is started only after a successful launch. Because blnFlg is
            ' True, the form stays disabled past this handler.
            bgWorker.RunWorkerAsync()


        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name

        Finally

            ' The message is shown before the registration is cleared. A clear failure then reuses
            ' strMsg and shows a second box.
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' A launch that was registered but not started is released again. Without this,
            ' FK01_FncEntry_PGID could report the ID as still in use.
            If Not blnFlg And Trim(mstrPgid) <> "" Then

                Dim intret As Integer = FK01_FncClear_PGID(mstrPgid, strMsg)
                If intret < 0 Then
                    Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If

            ' On every path where the launch did not complete, the form, the cursor and the
            ' progress animation are restored.
            If blnFlg = False Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Ani_ProgressRev1.EndDsp()

            End If

        End Try

    End Sub

    '******************************************************************************
    '　機能：終了ボタンクリック処理
    '
    '　引数：[引数1] Sender	：イベントの発生元
    '　引数：[引数2] e		  ：イベントの引数
    '
    '　戻値：なし
    '******************************************************************************
    Private Sub btnEnd_Click(sender As Object, e As System.EventArgs) Handles btnEnd0.Click

        Dim strMsg As String = ""
        Try

            ' Close raises FormClosing, which can cancel it. In that case the form simply stays
            ' open.
            Me.Close()

        Catch ex As Exception

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString & vbCrLf &
                       sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '******************************************************************************
    '　機能：フォームクローズ前処理
    '
    '　引数：[引数1] sender：イベントの発生元
    '　引数：[引数2] e      ：イベントの引数
    '
    '******************************************************************************
    Private Sub frmSysMenu_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Text from the first check is shown at once and cleared. Only an exception leaves text
        ' for the Finally block.
        Dim strMsg As String = ""

        Dim intRet As Integer

        Dim pHwnd As IntPtr

        Try
            ' The form is disabled during the checks. Every cancelling path re-enables it before
            ' leaving.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '0件以上かつ1フォーム表示中
            intRet = FK01_FncCheckHyojiPG("", pHwnd, strMsg)
            ' An empty program ID is passed, so the check is not tied to one program. A negative
            ' result is reported but does not stop the close by itself.
            If intRet < 0 Then
                Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                strMsg = ""
            End If

            ' A result of 15 brings the displayed screen forward and is then handled like 7, so
            ' closing is cancelled.
            If intRet = 15 Then
                Call MessageBox.Show("表示中の画面があります。" & vbCrLf & "メインメニュー終了の前に終了してください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If FK01_FncToTopGamen(pHwnd, strMsg) < 0 Then
                    Me.Enabled = True
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    e.Cancel = True
                    Exit Try
                End If
                ' Setting 7 sends this case into the cancel branch below.
                intRet = 7
            End If

            '0件以上かつ1フォーム表示中
            If intRet = 7 Then
                ' A result of 7 cancels the close and gives control back to the user.
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default

                e.Cancel = True
                Exit Try

            End If

            ' The end entry is written to the operation log before OpeLog_Delete runs, and only
            ' when the close is allowed.
            FK01_WriteOpeLog("終了", "")

            OpeLog_Delete()

        Catch ex As Exception

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString & vbCrLf &
                       sf.GetMethod.Name

        Finally

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' One handler serves all three document buttons. It toggles pnlDoc between collapsed and open
    ''' and resizes the form to match.
    ''' </summary>
    Private Sub btnUriDoc_Click(sender As Object, e As EventArgs) Handles btnUriDoc.Click, btnSirDoc.Click, btnZaiDoc.Click
        ' DoubleBuffer together with UserPaint and AllPaintingInWmPaint paints the form off-screen
        ' to reduce flicker while it is resized. Setting them again on later clicks changes
        ' nothing.
        Me.SetStyle(ControlStyles.DoubleBuffer,
             True)
        Me.SetStyle(ControlStyles.UserPaint,
             True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint,
             True)

        ' A hidden pnlDoc (width 0) marks the collapsed state. The form width changes by the same
        ' C_npnlDocWidth, so the panel and the form must always be changed together. The three
        ' button texts are kept the same because one handler serves all three.
        If Not pnlDoc.Visible Then
            btnUriDoc.Text = "管理帳票　《"
            btnSirDoc.Text = "管理帳票　《"
            btnZaiDoc.Text = "管理帳票　《"

            ' For example, with C_npnlDocWidth 300 and a form 915 wide, opening gives 1215 and
            ' closing brings it back to 915.
            pnlDoc.Width = C_npnlDocWidth
            Me.Width = Me.Width + C_npnlDocWidth
            pnlDoc.Visible = True
        Else
            btnUriDoc.Text = "管理帳票　》"
            btnSirDoc.Text = "管理帳票　》"
            btnZaiDoc.Text = "管理帳票　》"

            pnlDoc.Width = 0
            Me.Width = Me.Width - C_npnlDocWidth
            pnlDoc.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shared hover handler that recolours the link under the mouse. It assumes every sender is a
    ''' LinkLabel.
    ''' </summary>
    Private Sub LinkLabelMouseHover(sender As System.Object, e As System.EventArgs) _
 Handles LinkLabel1.MouseHover, LinkLabel9.MouseHover, LinkLabel8.MouseHover, LinkLabel7.MouseHover,
        LinkLabel6.MouseHover, LinkLabel5.MouseHover, LinkLabel4.MouseHover, LinkLabel3.MouseHover,
        LinkLabel2.MouseHover, LinkLabel26.MouseHover, LinkLabel24.MouseHover, LinkLabel23.MouseHover,
        LinkLabel22.MouseHover, LinkLabel21.MouseHover, LinkLabel20.MouseHover, LinkLabel18.MouseHover,
        LinkLabel17.MouseHover, LinkLabel25.MouseHover, LinkLabel16.MouseHover, LinkLabel15.MouseHover,
        LinkLabel14.MouseHover, LinkLabel13.MouseHover, LinkLabel10.MouseHover, LinkLabel34.MouseHover,
        LinkLabel33.MouseHover, LinkLabel32.MouseHover, LinkLabel31.MouseHover, LinkLabel30.MouseHover,
        LinkLabel39.MouseHover, LinkLabel38.MouseHover, LinkLabel37.MouseHover, LinkLabel36.MouseHover,
        LinkLabel35.MouseHover, LinkLabel40.MouseHover, LinkLabel27.MouseHover

        ' The hover colour stays until LabelMouseLeave resets it.
        DirectCast(sender, System.Windows.Forms.LinkLabel).LinkColor = Color.FromArgb(209, 22, 112)


    End Sub
    ''' <summary>
    ''' Restores the normal link colour for the same set of link labels that LabelMouseHover
    ''' recolours.
    ''' </summary>
    Private Sub LabelMouseLeave(sender As System.Object, e As System.EventArgs) _
 Handles LinkLabel1.MouseLeave, LinkLabel9.MouseLeave, LinkLabel8.MouseLeave, LinkLabel7.MouseLeave,
         LinkLabel6.MouseLeave, LinkLabel5.MouseLeave, LinkLabel4.MouseLeave, LinkLabel3.MouseLeave,
         LinkLabel2.MouseLeave, LinkLabel26.MouseLeave, LinkLabel24.MouseLeave, LinkLabel23.MouseLeave,
         LinkLabel22.MouseLeave, LinkLabel21.MouseLeave, LinkLabel20.MouseLeave, LinkLabel18.MouseLeave,
         LinkLabel17.MouseLeave, LinkLabel25.MouseLeave, LinkLabel16.MouseLeave, LinkLabel15.MouseLeave,
         LinkLabel14.MouseLeave, LinkLabel13.MouseLeave, LinkLabel10.MouseLeave, LinkLabel34.MouseLeave,
         LinkLabel33.MouseLeave, LinkLabel32.MouseLeave, LinkLabel31.MouseLeave, LinkLabel30.MouseLeave,
         LinkLabel39.MouseLeave, LinkLabel38.MouseLeave, LinkLabel37.MouseLeave, LinkLabel36.MouseLeave,
         LinkLabel35.MouseLeave, LinkLabel40.MouseLeave, LinkLabel27.MouseLeave

        ' MidnightBlue is the colour that every listed link returns to after a hover.
        DirectCast(sender, System.Windows.Forms.LinkLabel).LinkColor = Color.MidnightBlue

    End Sub

    ''' <summary>
    ''' Returns the length of a string in Shift_JIS bytes rather than characters.
    ''' </summary>
    Private Function SearchByte(ByVal s As String) As Integer

        ' In Shift_JIS, ASCII and half-width katakana take one byte and full-width characters take
        ' two. For example, "ｱA漢" counts as 1 + 1 + 2 = 4.
        Return (System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(s))

    End Function

End Class
