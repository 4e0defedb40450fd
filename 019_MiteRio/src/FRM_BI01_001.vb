' Drives a screen that exports up to three files for analysis: sales and gross profit, collection
' and payment schedule, and inventory. The constructor restores the window geometry, output folder
' and three checkbox choices from the per-program INI file, and FormClosing writes the same keys
' back. InitControl fills default date ranges, partly from a settlement date read from
' C02_HANB_NDO. The load handler registers the window, and SubChangeMode switches between a hidden
' error state and an input state where only F10 is usable. F10 validates with FncErrCheck, copies
' the checked ranges into m_joken with SetJoken, then runs a save dialog, GetData and
' WriteExportFile for each selected output in a fixed order.
Option Explicit On 

Imports System.IO

'===========================================================================================
'   クラス　　　　: FRM_BI01_001
'   クラス概要　　: BIデータエクスポート画面
'   作　成　日　　: 2010/07/09
'===========================================================================================

Public Class FRM_BI01_001
    Inherits MiteRio.FRM_COM01_001

#Region " 変数定義 "

    ''' <summary>
    ''' Screen state held in m_mode. InitErr hides the input panel and disables every function key
    ''' from F5 to F11. Init shows the panel with only F10 enabled. See SubChangeMode.
    ''' </summary>
    Private Enum MyMode                 ' モード用
        InitErr = 0
        Init
    End Enum

    ''' <summary>モード</summary>
    ''' <remarks></remarks>
    Private m_mode As MyMode

    ''' <summary>処理中かどうか</summary>
    ''' <remarks>TRUE:処理中、FALSE：処理中ではない</remarks>
    Private m_Syorityu As Boolean

#End Region

#Region " フォーム個別処理 "

#Region " フォームイベント "

    ''' <summary>
    ''' Restores the saved layout and choices before the form is shown. The panel starts hidden and
    ''' becomes visible only when the load handler switches to Init mode.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Dim strWord As String = ""
        Dim intRes As Integer

        Try
            'ウィンドウのタイトルとコントロール配置
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' Both objects are created on the shared gcnnMain connection.
            m_clsUri = New CLS_D11_Uri(gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)


            '-------------------------------------------------------------------
            ' INIファイル取得
            '-------------------------------------------------------------------
            intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWord)
            ' WindowState is saved as the enum's number, so the string is compared numerically. A
            ' stored Maximized restores the maximized state. A stored Minimized is ignored, so the
            ' form opens at its designer size and position. Any other value (Normal) restores the
            ' saved width, height, top and left.
            If intRes = 0 And Not strWord = "" Then
                If strWord = System.Windows.Forms.FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWord = System.Windows.Forms.FormWindowState.Minimized Then
                Else
                    ' Each geometry key is applied only when it is read without error and is not
                    ' empty. CType throws on a non-numeric value, which lands in the Catch and
                    ' aborts the form.
                    intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWord)
                    If intRes = 0 And Not strWord = "" Then
                        Me.Width = CType(strWord, Integer)
                    End If

                    intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWord)
                    If intRes = 0 And Not strWord = "" Then
                        Me.Height = CType(strWord, Integer)
                    End If

                    intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWord)
                    If intRes = 0 And Not strWord = "" Then
                        Me.Top = CType(strWord, Integer)
                    End If

                    intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWord)
                    If intRes = 0 And Not strWord = "" Then
                        Me.Left = CType(strWord, Integer)
                    End If
                End If
            End If

            ' A failed read leaves the folder box as designed. A successful read, even of an empty
            ' value, overwrites it.
            intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "DirNm", strWord)
            If intRes = 0 Then
                txtDirNm.Text = strWord.Trim
            End If

            ' Checkbox keys hold "1" or "0", as written on close. A missing or unreadable key
            ' defaults to checked, while any stored value other than "1" unchecks the box. The
            ' same rule is repeated for chkKai and chkZai.
            intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkUri", strWord)
            If intRes = 0 Then
                If strWord = "1" Then
                    chkUri.Checked = True
                Else
                    chkUri.Checked = False
                End If
            Else
                chkUri.Checked = True
            End If

            intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkKai", strWord)
            If intRes = 0 Then
                If strWord = "1" Then
                    chkKai.Checked = True
                Else
                    chkKai.Checked = False
                End If
            Else
                chkKai.Checked = True
            End If

            intRes = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkZai", strWord)
            If intRes = 0 Then
                If strWord = "1" Then
                    chkZai.Checked = True
                Else
                    chkZai.Checked = False
                End If
            Else
                chkZai.Checked = True
            End If

            'フッダーとタイトルバーを描画する
            pnl1.SendToBack()
            ' Sending the panels back in this order puts pnlTitle deepest and pnl1 frontmost of
            ' the three. Docking then places the title and footer first, and the fill panel pnl1
            ' takes the space that is left.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            m_joken.Initialize()

            ' InitControl reports its own failures in a message box. The form continues to open
            ' either way, with any date boxes that were not reached left as designed.
            intRes = InitControl(strMsg)

            Exit Sub

        Catch ex As Exception
            ' Builds the message from the exception text plus the type and method name taken from
            ' a fresh stack trace. The same pattern recurs in each Catch below.
            strMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name

            Exit Sub

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Only the Catch fills strMsg here, so DialogResult is left as Abort only after an
                ' exception.
                DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_BI01_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strMsg As String = ""
        Dim intRes As Integer

        Try
            ' Registers this window's handle under the program ID. On a negative result the
            ' handler exits without changing mode. If FK01 put a message in strMsg, Finally shows
            ' it and switches to InitErr; otherwise the panel simply stays hidden.
            intRes = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg)
            If intRes < 0 Then
                Exit Sub
            End If

            'ファンクションキーに機能を割り当てる
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtDirNm"}, True)

            ' Only here does the input panel become visible and F10 become usable.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' フォームクローズイベント
    '''   画面位置をINIファイルに書き込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M32_001_FormClosing(ByVal sender As System.Object, _
                                        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                        Handles Me.FormClosing

        Dim strErrMsg As String = ""

        '-------------------------------------------------------------------
        ' INIファイルの書き込み
        '-------------------------------------------------------------------
        ' ｳｨﾝﾄﾞｳｻｲｽﾞ
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))

        ' WindowState is stored through CType as its numeric value, which the constructor compares
        ' back against the enum. Size and position are saved even when the form is maximized or
        ' minimized, but the constructor applies them only for the normal state.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))

        ' The folder is saved as typed; the constructor trims it on the way back in.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "DirNm", txtDirNm.Text)
        If chkUri.Checked = True Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkUri", CType("1", String))
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkUri", CType("0", String))
        End If
        If chkKai.Checked = True Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkKai", CType("1", String))
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkKai", CType("0", String))
        End If
        If chkZai.Checked = True Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZai", CType("1", String))
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZai", CType("0", String))
        End If

    End Sub

    ''' <summary>
    ''' キー押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_BI01_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        '展開しているコンボボックスがある場合は処理を行わない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Return
        End If

        ' F10 processing disables the form, so Enter is ignored while an export runs.
        If Me.Enabled = False Then
            Exit Sub
        End If


        ' Enter moves focus along the input order. A checked box leads into its own From date box,
        ' and an unchecked one jumps to the next checkbox. An unchecked last box goes to the
        ' folder box, and the folder box leads to the browse button. Setting Handled stops further
        ' processing of the key, and other controls and keys keep their default handling.
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case Is = "chkUri"
                        If chkUri.Checked = True Then
                            e.Handled = True
                            Me.ActiveControl = txtDenYmdFr
                        Else
                            e.Handled = True
                            Me.ActiveControl = chkKai
                        End If
                    Case Is = "chkKai"
                        If chkKai.Checked = True Then
                            e.Handled = True
                            Me.ActiveControl = txtKaiYmdFr
                        Else
                            e.Handled = True
                            Me.ActiveControl = chkZai
                        End If
                    Case Is = "chkZai"
                        If chkZai.Checked = True Then
                            e.Handled = True
                            Me.ActiveControl = txtZaiYmdFr
                        Else
                            e.Handled = True
                            Me.ActiveControl = txtDirNm
                        End If
                    Case Is = "txtDirNm"
                        e.Handled = True
                        Me.ActiveControl = btnSansyo
                End Select
        End Select

    End Sub

#End Region


#Region " 各種ロード "

    ''' <summary>
    ''' コントロールの初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:エラーあり</returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim strMsg As String = ""
        ' Starts as an error code; only the complete path reaches Return 0.
        InitControl = -255

        Dim strSql As New System.Text.StringBuilder   'sql生成
        Dim ds As DataSet = Nothing
        Dim udtRes As Com01Def.Com01Err
        Dim strFromYmd As String
        Dim strToYmd As String
        Dim strFromYM As String
        Dim strToYM As String
        Dim strFromZaiYmd As String
        Dim strToZaiYmd As String
        Dim dr As DataRow
        Dim strSeikyuYmd As String
        Dim dtSetlYmd As DateTime

        Try
            '出力条件の設定
            PO_ErrMsg = ""

            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            ds = New DataSet

            ' The sales range defaults to the first day of the month six months back, through a
            ' month five months ahead. Its end day is resolved by passing yyyyMM with day 99 to
            ' Com06_99toDD. For example, in July the range runs from January 1 to the value
            ' Com06_99toDD returns for December.
            strFromYmd = Format(Now.AddMonths(-6), "yyyyMM") & "01"
            strToYmd = Com06.Com06_99toDD(Format(Now.AddMonths(5), "yyyyMM") & "99")


            ' The collection and payment range uses the same pattern, from three months back to
            ' eight months ahead. In July it runs from April 1 to the value returned for March of
            ' the next year.
            strFromYM = Format(Now.AddMonths(-3), "yyyyMM") & "01"
            strToYM = Com06.Com06_99toDD(Format(Now.AddMonths(8), "yyyyMM") & "99")

            strSql.Length = 0
            strSql.AppendFormat("SELECT DISTINCT" & vbCrLf)
            strSql.AppendFormat(" C02.SETL_YMD AS SETL_YMD " & vbCrLf)
            strSql.AppendFormat("FROM " & vbCrLf)
            strSql.AppendFormat(" C02_HANB_NDO AS C02 " & vbCrLf)
            strSql.AppendFormat("WHERE " & vbCrLf)
            ' Looks for settlement rows whose FROM_YMD to TO_YMD span contains the date one month
            ' before today, for gstrKaiCd. DISTINCT collapses duplicate settlement dates. Single
            ' quotes in the company code are doubled so the value stays inside the SQL literal.
            strSql.AppendFormat(" C02.FROM_YMD <= '" & Format(Now.AddMonths(-1), "yyyyMMdd") & "' AND " & vbCrLf)
            strSql.AppendFormat(" C02.TO_YMD >= '" & Format(Now.AddMonths(-1), "yyyyMMdd") & "' AND " & vbCrLf)
            strSql.AppendFormat(" C02.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)
            udtRes = gcnnMain.ExecuteAdapter(strSql.ToString, ds, "")
            ' A read failure or an empty result shows its message from Finally. All six date boxes
            ' then stay unfilled, because they are assigned only after this query succeeds.
            If udtRes < 0 Then
                strMsg = "データの読み込みに失敗しました"
                Exit Function
            End If
            If ds.Tables(0).Rows.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Function
            End If

            ' Only the first row's SETL_YMD is used. It is trimmed, passed through Com06_99toDD
            ' and parsed as yyyyMMdd by slicing four, two and two characters. A result that is too
            ' short throws and is reported from the Catch.
            dr = ds.Tables(0).Rows(0)
            strSeikyuYmd = Com06.Com06_99toDD(CStr(dr.Item("SETL_YMD")).Trim)
            dtSetlYmd = CDate(strSeikyuYmd.Substring(0, 4) & "/" & strSeikyuYmd.Substring(4, 2) & "/" & strSeikyuYmd.Substring(6, 2))
            ' The inventory start is the first day of the period that ends with this settlement,
            ' as the export itself works it out. Example: a SETL_YMD of March 31 gives April 1 of
            ' the previous year.
            dtSetlYmd = MDL_BI01_001.KikanFromYmd(dtSetlYmd)
            strFromZaiYmd = Format(dtSetlYmd, "yyyyMMdd")
            ' The inventory range ends in the month before the current one. In July it runs from
            ' the KikanFromYmd start to the value Com06_99toDD returns for June.
            strToZaiYmd = Com06.Com06_99toDD(Format(Now.AddMonths(-1), "yyyyMM") & "99")

            ' The boxes receive plain yyyyMMdd strings, which FncErrCheck and the Validated
            ' handlers compare as text.
            txtDenYmdFr.Text = strFromYmd
            txtDenYmdTo.Text = strToYmd
            txtKaiYmdFr.Text = strFromYM
            txtKaiYmdTo.Text = strToYM
            txtZaiYmdFr.Text = strFromZaiYmd
            txtZaiYmdTo.Text = strToZaiYmd

            Return 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name
            Exit Function

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:エラーあり</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Checks run in a fixed order and the first failure wins. That check moves focus to the
        ' offending control, puts its message in PO_ErrMsg and returns -255.
        FncErrCheck = -255

        Try
            ' Trims the folder box in place, so the save dialog and the INI file get the trimmed
            ' path.
            txtDirNm.Text = txtDirNm.Text.Trim

            ' A range is checked only when its output is selected and both ends are filled; a
            ' single empty end passes. The comparison is ordinal text, which orders equal-length
            ' yyyyMMdd strings correctly. For example, a From ending in 0301 against a To ending
            ' in 0215 of the same year fails, with focus on the To box.
            If txtDenYmdFr.Text.Trim <> "" And txtDenYmdTo.Text.Trim <> "" And chkUri.Checked = True Then
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    PO_ErrMsg = "売上日/納期の範囲指定が不正です"
                    Return -255
                End If
            End If

            If txtKaiYmdFr.Text.Trim <> "" And txtKaiYmdTo.Text.Trim <> "" And chkKai.Checked = True Then
                If txtKaiYmdFr.Text > txtKaiYmdTo.Text Then
                    Me.ActiveControl = txtKaiYmdTo
                    PO_ErrMsg = "回収/支払予定日の範囲指定が不正です"
                    Return -255
                End If
            End If

            If txtZaiYmdFr.Text.Trim <> "" And txtZaiYmdTo.Text.Trim <> "" And chkZai.Checked = True Then
                If txtZaiYmdFr.Text > txtZaiYmdTo.Text Then
                    Me.ActiveControl = txtZaiYmdTo
                    PO_ErrMsg = "在庫期間の範囲指定が不正です"
                    Return -255
                End If
            End If

            ' At least one output must be selected; otherwise focus goes to the first checkbox.
            If chkUri.Checked = False And chkKai.Checked = False And chkZai.Checked = False Then
                Me.ActiveControl = chkUri
                PO_ErrMsg = "出力項目を１つ以上選択してください"
                Return -255
            End If


            Return 0

        Catch ex As Exception
            ' An exception is reported through PO_ErrMsg, and the -255 set on entry is returned.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name
            Exit Function

        Finally
        End Try

    End Function

#End Region

#End Region

#Region " 共通処理 "

    ''' <summary>
    ''' モードの変更
    ''' </summary>
    ''' <param name="PI_Mode">モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            ' Switches the input panel's visibility and the function-key buttons, then records the
            ' mode in m_mode.
            Select Case PI_Mode

                Case MyMode.InitErr

                    '入力コントロールを使用不能にする
                    pnl1.Visible = False

                    '処理ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Only F10, the export, is offered in the input state. Focus starts on the first
                ' checkbox, matching the Enter order in the KeyDown handler.
                Case MyMode.Init

                    '入力コントロールを使用可能にする
                    pnl1.Visible = True

                    '処理ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    'フォーカスセット
                    Me.ActiveControl = chkUri

                ' An unknown mode is reported, yet m_mode is still assigned below.
                Case Else

                    strErrMsg = "入力パラメータが不正です。" & vbCrLf _
                              & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode


        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region " F5～F12処理 "

    ''' <summary>
    '''  派生クラスへの公開を主眼とするメソッドで実施します。
    '''  必要な所でオーバーライドしてください。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    '''  派生クラスへの公開を主眼とするメソッドで実施します。
    '''  必要な所でオーバーライドしてください。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    '''  派生クラスへの公開を主眼とするメソッドで実施します。
    '''  必要な所でオーバーライドしてください。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    '''  派生クラスへの公開を主眼とするメソッドで実施します。
    '''  必要な所でオーバーライドしてください。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub


    ''' <summary>
    '''  派生クラスへの公開を主眼とするメソッドで実施します。
    '''  必要な所でオーバーライドしてください。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        ' Runs the export. FncErrCheck validates the screen first, then SetJoken copies the
        ' selected ranges into m_joken. The loop afterwards reads m_joken's flags, not the
        ' checkboxes.
        Dim strMsg As String = ""
        Dim strMsg0 As String = ""      '集計結果０件のメッセージ（完了後に表示）
        Dim strSQL As String = ""
        Dim intRes As Integer
        Dim intMaxCnt As Integer = 0
        Dim intOutPut1 As Integer

        Try
            ' Disabling the form blocks keys and clicks until Finally re-enables it, on every exit
            ' path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エラーチェック
            intRes = FncErrCheck(strMsg)

            ' Validation and SetJoken errors leave their message in strMsg, which Finally shows.
            If intRes < 0 Then
                Exit Sub
            End If

            intRes = SetJoken(strMsg)

            If intRes < 0 Then
                Exit Sub
            End If

            ' Index 0 is the sales file, 1 the collection and payment file, and 2 the inventory
            ' file. An unselected index jumps straight to NextOutPut1. Each selected index opens
            ' its progress form before the save dialog, so a cancelled dialog still leaves a form
            ' for Finally to close.
            For intOutPut1 = 0 To 2

                If intOutPut1 = 0 And m_joken.chkUri = True Then
                    m_frmSyori_chkUri = New FRM_COM09_001(Me, True, "売上粗利分析用データ出力中")
                    m_frmSyori_chkUri.SetBarValue(1, 0, 0)
                ElseIf intOutPut1 = 1 And m_joken.chkKai = True Then
                    m_frmSyori_chkKai = New FRM_COM09_001(Me, True, "回収支払予定確認用データ確認中", "データ取得中", "データ出力中")
                    m_frmSyori_chkKai.SetBarValue(1, 0, 0)
                ElseIf intOutPut1 = 2 And m_joken.chkZai = True Then
                    m_frmSyori_chkZai = New FRM_COM09_001(Me, True, "在庫分析用データ確認中", "データ取得中", "データ出力中")
                    m_frmSyori_chkZai.SetBarValue(1, 0, 0)
                Else
                    GoTo NextOutPut1
                End If

                '総カウント数＋１
                intMaxCnt = intMaxCnt + 1

                ' Each file gets its own save dialog. It is prefilled with the default name for
                ' its index and opens in the saved folder, or on the desktop when the folder box
                ' is empty.
                Dim dlg As New SaveFileDialog()
                If intOutPut1 = 0 Then
                    dlg.FileName = "売上粗利分析用"
                ElseIf intOutPut1 = 1 Then
                    dlg.FileName = "回収支払予定確認用"
                ElseIf intOutPut1 = 2 Then
                    dlg.FileName = "在庫分析用"
                End If

                '[保存]ダイアログボックスの初期表示するディレクトリ
                If txtDirNm.Text <> "" Then
                    dlg.InitialDirectory = txtDirNm.Text
                Else
                    dlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
                End If

                '[ファイルの種類]に表示するフィルタ
                dlg.Filter = "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"

                '[ファイルの種類]の初期選択インデックス
                dlg.FilterIndex = 1

                '[保存]ダイアログボックスのタイトル
                dlg.Title = dlg.FileName & "データの保存先のファイルを指定してください"

                '[保存]ダイアログボックスを表示する
                If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    ' Cancelling any dialog ends the whole run. Later outputs are skipped and the
                    ' completion box is not shown, while files already written remain.
                    Exit Sub
                End If
                m_joken.FilePath = dlg.FileName

                Try
                    ' Any existing file at the chosen path is removed first. File.Delete does
                    ' nothing for a path that does not exist, so only a real failure, such as a
                    ' locked file, stops the run here.
                    File.Delete(m_joken.FilePath)
                Catch ex As Exception
                    strMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                    Exit Sub
                End Try

                ' After GetData, the first table of m_ds is checked for rows. A negative result
                ' stops the run, and Finally shows the message left in strMsg.
                intRes = GetData(intOutPut1, strMsg)

                If intRes < 0 Then
                    Exit Sub
                End If

                ' An empty result does not stop output; the file is still written. The message
                ' is kept in strMsg0 (WriteExportFile clears strMsg) and is shown from Finally
                ' after the completion box. A later empty set replaces an earlier message.
                If m_ds.Tables(0).Rows.Count = 0 Then
                    If intOutPut1 = 0 Then
                        strMsg0 = "売上粗利分析用の集計結果は０件でした。"
                    ElseIf intOutPut1 = 1 Then
                        strMsg0 = "回収支払予定確認用の集計結果は０件でした。"
                    ElseIf intOutPut1 = 2 Then
                        strMsg0 = "在庫分析用の集計結果は０件でした。"
                    End If
                End If

                ' Receives the index and the chosen path. A negative result stops the run with the
                ' message left in strMsg.
                intRes = WriteExportFile(intOutPut1, m_joken.FilePath, strMsg)

                If intRes < 0 Then
                    Exit Sub
                End If
                ' FK01_FncToTopGamen is called with this form's handle after each file, and again
                ' before each progress form is closed in Finally.
                FK01.FK01_FncToTopGamen(Me.Handle, "")

NextOutPut1:
            Next intOutPut1


            ' The completion box comes first. Any kept empty-result message in strMsg0 is then
            ' shown from Finally as a warning.
            MessageBox.Show("出力しました", "BIデータエクスポート", MessageBoxButtons.OK)
            strMsg = strMsg0
            Me.Enabled = True
            Me.Cursor = Cursors.Default



        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name

        Finally
            Try
                ' Every progress form created in this run is closed and cleared here, whether the
                ' run succeeded, was cancelled or failed. Errors while closing are swallowed, so
                ' the form is still re-enabled afterwards.
                If Not m_frmSyori_chkUri Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori_chkUri.Close()
                    m_frmSyori_chkUri = Nothing
                End If
                If Not m_frmSyori_chkKai Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori_chkKai.Close()
                    m_frmSyori_chkKai = Nothing
                End If
                If Not m_frmSyori_chkZai Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori_chkZai.Close()
                    m_frmSyori_chkZai = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub
    ''' <summary>
    '''  派生クラスへの公開を主眼とするメソッドで実施します。
    '''  必要な所でオーバーライドしてください。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub


    ''' <summary>
    ''' 条件セット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:エラーあり</returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' For each selected output, copies the trimmed range and its flag into m_joken. Unselected
        ' outputs get both ends blanked and the flag cleared, so these m_joken fields always match
        ' the checkboxes as they stood when F10 ran.
        SetJoken = -255

        Try
            If chkUri.Checked = True Then
                m_joken.DenYmdFr = txtDenYmdFr.Text.Trim
                m_joken.DenYmdTo = txtDenYmdTo.Text.Trim
                m_joken.chkUri = True
            Else
                m_joken.DenYmdFr = ""
                m_joken.DenYmdTo = ""
                m_joken.chkUri = False
            End If

            If chkKai.Checked = True Then
                m_joken.KaiYmdFr = txtKaiYmdFr.Text.Trim
                m_joken.KaiYmdTo = txtKaiYmdTo.Text.Trim
                m_joken.chkKai = True
            Else
                m_joken.KaiYmdFr = ""
                m_joken.KaiYmdTo = ""
                m_joken.chkKai = False
            End If

            If chkZai.Checked = True Then
                m_joken.ZaiYmdFr = txtZaiYmdFr.Text.Trim
                m_joken.ZaiYmdTo = txtZaiYmdTo.Text.Trim
                m_joken.chkZai = True
            Else
                m_joken.ZaiYmdFr = ""
                m_joken.ZaiYmdTo = ""
                m_joken.chkZai = False
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name
            Exit Function

        Finally
        End Try

    End Function


#End Region

    '終了日が開始日より前になる場合、終了日を開始日と同じにする
    Private Sub txtDenYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmdFr.Validated
        ' Compares trimmed text as strings, which is valid for equal-length yyyyMMdd values. When
        ' To sorts before From, To takes the From text as typed. An empty To sorts before any
        ' value, so leaving a filled From also fills an empty To.
        If Trim(txtDenYmdTo.Text) < Trim(txtDenYmdFr.Text) Then
            txtDenYmdTo.Text = txtDenYmdFr.Text
        End If
    End Sub

    '================================================================
    'ファイルの出力先フォルダの参照/////////////////////////
    '   ボタン押下時
    '================================================================
    Private Sub btnSansyoEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansyo.Click
        Dim strMsg As String = ""

        Try
            ' Browsing starts from the typed folder when there is one, otherwise from the desktop
            ' root. The typed path is trimmed first so a padded path still opens.
            Dim xFolderDialog As New FolderBrowserDialog

            txtDirNm.Text = txtDirNm.Text.Trim
            If txtDirNm.Text <> "" Then
                xFolderDialog.SelectedPath = txtDirNm.Text
            Else
                xFolderDialog.RootFolder = Environment.SpecialFolder.Desktop
            End If

            xFolderDialog.Description = "ファイルの出力先フォルダを選択してください"

            ' Only OK replaces the text, so cancelling keeps the old folder.
            If xFolderDialog.ShowDialog = DialogResult.OK Then
                txtDirNm.Text = xFolderDialog.SelectedPath
                ' Focus returns to the folder box, from which Enter moves on to the browse button.
                txtDirNm.Focus()
            End If


        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                               & vbCrLf & (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub
    '***********************************************************************
    '* 機能及び目的  : 各項目の使用不能/可能を設定する
    '* 機能説明      : ﾁｪｯｸボックスの状態に応じて、項目を使用不可/可能に設定　
    '* 作成日        : 2010/07/09
    '***********************************************************************
    Private Sub chkUri_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUri.CheckedChanged
        ' Unchecking makes both date boxes read-only but keeps their text. SetJoken ignores that
        ' text, and FncErrCheck skips the range for an unselected output.
        If chkUri.Checked = True Then
            txtDenYmdFr.ReadOnly = False
            txtDenYmdTo.ReadOnly = False
        Else
            txtDenYmdFr.ReadOnly = True
            txtDenYmdTo.ReadOnly = True
        End If
    End Sub
    '***********************************************************************
    '* 機能及び目的  : 各項目の使用不能/可能を設定する
    '* 機能説明      : ﾁｪｯｸボックスの状態に応じて、項目を使用不可/可能に設定　
    '* 作成日        : 2010/07/09
    '***********************************************************************
    Private Sub chkKai_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKai.CheckedChanged
        ' Same read-only rule for the collection and payment date boxes.
        If chkKai.Checked = True Then
            txtKaiYmdFr.ReadOnly = False
            txtKaiYmdTo.ReadOnly = False
        Else
            txtKaiYmdFr.ReadOnly = True
            txtKaiYmdTo.ReadOnly = True
        End If
    End Sub
    '***********************************************************************
    '* 機能及び目的  : 各項目の使用不能/可能を設定する
    '* 機能説明      : ﾁｪｯｸボックスの状態に応じて、項目を使用不可/可能に設定　
    '* 作成日        : 2010/07/09
    '***********************************************************************
    Private Sub chkZai_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkZai.CheckedChanged
        ' Same read-only rule for the inventory date boxes.
        If chkZai.Checked = True Then
            txtZaiYmdFr.ReadOnly = False
            txtZaiYmdTo.ReadOnly = False
        Else
            txtZaiYmdFr.ReadOnly = True
            txtZaiYmdTo.ReadOnly = True
        End If
    End Sub
    '終了日が開始日より前になる場合、終了日を開始日と同じにする
    Private Sub txtKaiYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKaiYmdFr.Validated
        ' Same rule as for the sales range, applied to the collection and payment dates.
        If Trim(txtKaiYmdTo.Text) < Trim(txtKaiYmdFr.Text) Then
            txtKaiYmdTo.Text = txtKaiYmdFr.Text
        End If
    End Sub
    '終了日が開始日より前になる場合、終了日を開始日と同じにする
    Private Sub txtZaiYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaiYmdFr.Validated
        ' Same rule again, applied to the inventory period dates.
        If Trim(txtZaiYmdTo.Text) < Trim(txtZaiYmdFr.Text) Then
            txtZaiYmdTo.Text = txtZaiYmdFr.Text
        End If
    End Sub
End Class
