Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 売上入金日計表（LU08）の画面
'**              条件（伝票日付・得意先・事業所・地区・部課・担当・商品・改ページ・全ゼロ日の除外）を
'**              指定して F5 集計：端末のワーク WLU08_URI_NIKKEI をクリアし（FK06_ClearWkTbl）、
'**              売上・入金の金額項目ごとにワークを作り（FncMakeWkTbl_Uri / FncMakeWkTbl_Nyk）、
'**              日ごとの表（改ページキーごと・合計行・会社計行）を読んで（GetData）一覧に表示する。
'*******************************************************************************
Public Class FRM_LU08_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Caption for the window, the title label and every message box this form shows.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "売上入金日計表"
    ''' <summary>
    ''' Name of the terminal's work table. SubF5Syori passes it to FK06_ClearWkTbl before the
    ''' per-column builds refill it.
    ''' </summary>
    Private Const C_WK_TBL As String = "WLU08_URI_NIKKEI"

    ''' <summary>
    ''' The condition controls are built in code by AddText and AddLabel, and their texts reach
    ''' m_Joken only when F5 runs.
    ''' </summary>
    Private txtDenYmdFr As TextBox
    Private txtDenYmdTo As TextBox
    Private txtTokskCdFr As TextBox
    Private txtTokskCdTo As TextBox
    Private txtTikuCd As TextBox
    Private txtBukaCd As TextBox
    Private txtTanCd As TextBox
    Private txtHinCd As TextBox
    Private txtHinmei As TextBox
    Private cboJigyou As Ctl_GcColorCombo
    Private cboGroup As ComboBox
    Private chkJogaiAllZero As CheckBox
    ''' <summary>
    ''' Columns are KEY, MD and YOUBI, then one per name in m_uriCol followed by m_nykCol, and
    ''' SubF5Syori fills each row's cells in that same order.
    ''' </summary>
    Private grdMain As DataGridView

    Public Sub New()
        MyBase.New()
        Dim strErrMsg As String = ""
        Me.Text = C_GAMEN_NAME
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1200, 680)
        Me.StartPosition = FormStartPosition.CenterScreen

        ' Resets the shared conditions first, so the page-break, zero-day and office defaults read
        ' below come from their initial values.
        m_Joken.Initialize()

        ' Height 96 leaves room for three control rows at Y 8, 36 and 64.
        Dim pnlJoken As New Panel With {.Dock = DockStyle.Top, .Height = 96}
        ' AddText puts the label at X and the box just after it; "伝票日付" has 4 characters, so its
        ' label is 130 wide and the box runs from 8 + 134 = 142 to 222.
        txtDenYmdFr = AddText(pnlJoken, "伝票日付", 8, 8, 80)
        txtDenYmdTo = AddText(pnlJoken, "～", 226, 8, 80)
        txtTokskCdFr = AddText(pnlJoken, "得意先", 360, 8, 100)
        txtTokskCdTo = AddText(pnlJoken, "～", 598, 8, 100)
        AddLabel(pnlJoken, "事業所", 750, 8)
        cboJigyou = New Ctl_GcColorCombo
        cboJigyou.SetBounds(884, 8, 160, 24)
        pnlJoken.Controls.Add(cboJigyou)
        txtTikuCd = AddText(pnlJoken, "地区", 8, 36, 80)
        txtBukaCd = AddText(pnlJoken, "部課", 226, 36, 80)
        txtTanCd = AddText(pnlJoken, "担当", 360, 36, 80)
        txtHinCd = AddText(pnlJoken, "商品", 576, 36, 120)
        txtHinmei = AddText(pnlJoken, "品名・規格（含む）", 750, 36, 160)
        AddLabel(pnlJoken, "改ページ", 8, 64)
        cboGroup = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cboGroup.Items.AddRange(New String() {"なし", "得意先", "地区", "部課", "担当"})   'enmGroupKey の順
        ' SelectedIndex is taken as the enmGroupKey number, so groupKey must stay within 0 to 4 to
        ' match the five items.
        cboGroup.SelectedIndex = m_Joken.groupKey
        cboGroup.SetBounds(142, 64, 80, 24)
        pnlJoken.Controls.Add(cboGroup)
        chkJogaiAllZero = New CheckBox With {.Text = "売上・入金の無い日を除く", .Checked = m_Joken.JogaiAllZero}
        chkJogaiAllZero.SetBounds(360, 64, 240, 24)
        pnlJoken.Controls.Add(chkJogaiAllZero)

        '伝票日付は当月
        Dim dtmFr As New Date(Today.Year, Today.Month, 1)
        ' InvariantCulture keeps the Gregorian yyyyMMdd digits that Com06_CheckYmd and the range
        ' test in SubF5Syori expect.
        txtDenYmdFr.Text = dtmFr.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        ' The first day of next month minus one day is the last day of this month, so a 30-day
        ' month ends on day 30.
        txtDenYmdTo.Text = dtmFr.AddMonths(1).AddDays(-1).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)

        grdMain = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                         .ReadOnly = True, .RowHeadersVisible = False}
        grdMain.Columns.Add("KEY", "改ページキー")
        grdMain.Columns.Add("MD", "日付")
        grdMain.Columns.Add("YOUBI", "曜日")
        Dim strTitle() As String = {"売上", "返品", "値引", "経費", "純売上", "消費税", "売上合計",
                                    "現金", "小切手", "振込", "手形", "手数料", "値引", "相殺等", "入金合計"}
        ' strTitle is read with the same index as this list, so m_uriCol and m_nykCol together
        ' must not exceed its 15 entries, or strTitle(ii) throws.
        Dim lstCol As New List(Of String)(m_uriCol)
        lstCol.AddRange(m_nykCol)
        For ii As Integer = 0 To lstCol.Count - 1
            grdMain.Columns.Add(lstCol(ii), strTitle(ii))
            grdMain.Columns(lstCol(ii)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grdMain.Columns(lstCol(ii)).DefaultCellStyle.Format = "#,##0"
            grdMain.Columns(lstCol(ii)).Width = 70
        Next
        grdMain.Columns("KEY").Width = 140
        grdMain.Columns("MD").Width = 56
        grdMain.Columns("YOUBI").Width = 40

        ' The Fill grid is added before the Top panel; WinForms docks the later-added control
        ' first, so the panel takes its 96 pixels and the grid fills what is left.
        Me.pnl1.Controls.Add(grdMain)
        Me.pnl1.Controls.Add(pnlJoken)

        Me.btnF5.Text = "集計"
        For Each idx As SyoriBtnIdxCom In New SyoriBtnIdxCom() {SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
        Next

        '事業所
        If FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou) <> 0 Then
            ' Setting Abort lets Main skip Application.Run, since a constructor cannot stop the
            ' form from being created.
            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.DialogResult = DialogResult.Abort
            Exit Sub
        End If
        ' Selects the office saved in m_Joken.JigyouCd in the combo just filled.
        FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)
    End Sub

    Private Sub FRM_LU08_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
    End Sub

    Private Sub AddLabel(ByVal PI_Parent As Control, ByVal PI_Title As String, ByVal PI_X As Integer, ByVal PI_Y As Integer)
        Dim lbl As New Label With {.Text = PI_Title, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        ' Titles of one or two characters, such as "～" or "地区", get a 24-wide label, and longer
        ' ones get 130.
        lbl.SetBounds(PI_X, PI_Y, If(PI_Title.Length <= 2, 24, 130), 24)
        PI_Parent.Controls.Add(lbl)
    End Sub

    Private Function AddText(ByVal PI_Parent As Control, ByVal PI_Title As String, ByVal PI_X As Integer, ByVal PI_Y As Integer, ByVal PI_Width As Integer) As TextBox
        AddLabel(PI_Parent, PI_Title, PI_X, PI_Y)
        Dim txt As New TextBox
        ' The offset is the AddLabel width plus a 2-pixel gap, so both methods must keep the same
        ' length test.
        txt.SetBounds(PI_X + If(PI_Title.Length <= 2, 26, 134), PI_Y, PI_Width, 24)
        PI_Parent.Controls.Add(txt)
        Return txt
    End Function

    '---------------------------------------------------------------------------------
    ' F5 集計：ワークを作り直し、日ごとの表を一覧に表示する
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim ds As New DataSet

        Try
            ' Clearing first means a run that fails validation or finds no data leaves an empty
            ' grid rather than the previous result.
            grdMain.Rows.Clear()
            ' Each Exit Try below skips the rest of the run and lets Finally show strErrMsg.
            If Com06_CheckYmd(txtDenYmdFr.Text) <> 0 OrElse Com06_CheckYmd(txtDenYmdTo.Text) <> 0 Then
                strErrMsg = "伝票日付を yyyyMMdd で入力して下さい。"
                Exit Try
            End If
            ' After the check above both texts are 8-digit yyyyMMdd strings, so string order is
            ' date order.
            If txtDenYmdFr.Text.Trim > txtDenYmdTo.Text.Trim Then
                strErrMsg = "伝票日付の範囲指定が不正です。"
                Exit Try
            End If

            ' Fields not set below return to their defaults on every run.
            m_Joken.Initialize()
            m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim
            m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim
            m_Joken.TokskCdFr = txtTokskCdFr.Text.Trim
            m_Joken.TokskCdTo = txtTokskCdTo.Text.Trim
            ' The selected item's Tag holds the office code, and no selection gives an empty code.
            m_Joken.JigyouCd = If(cboJigyou.SelectedItem Is Nothing, "", cboJigyou.SelectedItem.Tag.ToString)
            m_Joken.TikuCd = txtTikuCd.Text.Trim
            m_Joken.BukaCd = txtBukaCd.Text.Trim
            m_Joken.TanCd = txtTanCd.Text.Trim
            m_Joken.HinCd = txtHinCd.Text.Trim
            m_Joken.Hinmei_Like = txtHinmei.Text.Trim
            ' Depends on the combo items being in enmGroupKey order, so index 0 is none.
            m_Joken.groupKey = CType(cboGroup.SelectedIndex, MDL_LU08_001.enmGroupKey)
            ' Any key other than none turns page breaks on.
            m_Joken.kaiPage = (m_Joken.groupKey <> MDL_LU08_001.enmGroupKey.none)
            m_Joken.JogaiAllZero = chkJogaiAllZero.Checked

            Me.Cursor = Cursors.WaitCursor
            m_frmSyori = New FRM_COM09_001(Me, True, "ワーク作成", "集計")
            ' The maximum is the number of work-table builds, matching one CountUp(0) per column
            ' in the two loops below.
            m_frmSyori.SetBarValue(m_uriCol.Length + m_nykCol.Length, 0, 0)

            ' The work table is cleared before any build so rows from an earlier run cannot mix
            ' in; a failure stops the run with its message.
            If FK06_ClearWkTbl(C_WK_TBL, strErrMsg) <> 0 Then Exit Try
            For Each strCol As String In m_uriCol
                If FncMakeWkTbl_Uri(strCol, strErrMsg) <> 0 Then Exit Try
                m_frmSyori.CountUp(0)
            Next
            For Each strCol As String In m_nykCol
                If FncMakeWkTbl_Nyk(strCol, strErrMsg) <> 0 Then Exit Try
                m_frmSyori.CountUp(0)
            Next

            ' CountUp(1) moves the progress to its second stage, the read of the finished work
            ' table.
            m_frmSyori.CountUp(1)
            If GetData(ds, strErrMsg) <> 0 Then Exit Try
            ' When the first table has no rows the run stops with the no-data message, whatever
            ' later tables hold.
            If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
                strErrMsg = "該当するデータがありません。"
                Exit Try
            End If

            ' Tables are shown one after another; with page breaks on, each table's name fills the
            ' KEY cell of its rows.
            For Each dt As DataTable In ds.Tables
                For Each dr As DataRow In dt.Rows
                    Dim objRow As New List(Of Object)
                    objRow.Add(If(m_Joken.kaiPage, dt.TableName, ""))      '改ページキーごとの表の名前は「コード 名称」
                    objRow.Add(dr("MD"))
                    objRow.Add(dr("YOUBI"))
                    For Each strCol As String In m_uriCol.Concat(m_nykCol)
                        ' CDec on a DBNull cell throws, and the Catch shows that message.
                        objRow.Add(CDec(dr(strCol)))
                    Next
                    Dim intRow As Integer = grdMain.Rows.Add(objRow.ToArray)
                    ' A row with an empty YMD is a total row; DBNull.ToString also gives "", so a
                    ' null date is coloured as a total too.
                    If dr("YMD").ToString = "" Then
                        grdMain.Rows(intRow).DefaultCellStyle.BackColor = gcolorGokeiBack
                        grdMain.Rows(intRow).DefaultCellStyle.ForeColor = gcolorGokeiFore
                    End If
                Next
            Next

        Catch ex As Exception
            strErrMsg = ex.Message
        Finally
            ' Runs on every path and clears the shared m_frmSyori, so no later code sees a
            ' disposed dialog.
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori.Dispose()
                m_frmSyori = Nothing
            End If
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
