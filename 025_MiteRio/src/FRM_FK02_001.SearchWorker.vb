' Runs a search on a background worker, chosen by the dialog's FK02 mode, and binds the resulting
' table to the spread grid when the worker finishes. It also handles the kana, letter and digit
' quick-filter buttons and sets up the composition checkboxes. DoWork reads the search text and
' the match-position combo from the UI thread through Invoke, resets the shared FK02 mode and SQL,
' and calls one Search routine per mode. RunWorkerCompleted resets the same mode, binds the
' columns of m_ds.Tables(0) for that mode, clears m_kensakuKana, and sets focus and the OK button.
' The quick-filter buttons fill m_kensakuKana and then call btnSearch_Click with Nothing
' arguments, and btnKanaHenko cycles which of the three button panels is shown.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports VBReport7.form

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "BackGroundWorker"
    ''' <summary>
    ''' Runs on the worker thread, so every control value it reads is fetched with Me.Invoke, and
    ''' any error message is shown through ShowOwnedMessage rather than directly.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        ' Sql only ever holds an error text here; it stays empty unless the Catch block runs, and
        ' the Finally block shows a message only when it is non-empty.
        Dim Sql As String = ""

        Try

            ' Nothing later in this method changes e.Result, so the -255 set here is what
            ' RunWorkerCompleted receives unless an unhandled exception replaces it.
            e.Result = -255

            ' The search text is split on single spaces into kensaku, so "abc def" gives {"abc",
            ' "def"} and two spaces in a row give an empty element between them.
            Dim mod_ret As Integer = -255

            '文字列検索対象
            Dim kensaku() As String = Split(CStr(Me.Invoke(New Func(Of String)(Function() txtAimai.Text))), " ")

            '検索条件
            If CInt(Me.Invoke(New Func(Of Integer)(Function() cboBasyo.SelectedIndex))) = 0 Then
                ' Index 0 is the entry that cboBasyo_SelectedIndexChanged labels 含む, so a leading
                ' % is paired with a contains-style match; any other index leaves the prefix
                ' empty, paired with 始まる.
                m_TopWiidCard = "%"
            Else
                m_TopWiidCard = ""
            End If

            ' The shared FK02 mode and SQL are reset from m_iniFK02Mode and m_iniSql before
            ' dispatching, and RunWorkerCompleted resets them the same way, so both sides switch
            ' on the same mode.
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql


            ' Modes whose Case has no body run no search at all, and RunWorkerCompleted has no
            ' binding branch for them either.
            Select Case FK02.genmFK02_Mode

                Case FK02.FK02Mode.Toksk

                    SearchToksk(kensaku)

                Case FK02.FK02Mode.Toksk_2

                Case FK02.FK02Mode.Seqsk
                    Call SearchSeqsk(kensaku)

                Case FK02.FK02Mode.Sirsk
                    Call SearchSirsk(kensaku)

                Case FK02.FK02Mode.Sihsk
                    Call SearchSihsk(kensaku)

                Case FK02.FK02Mode.Nounyu
                    Call SearchNounyu(kensaku)

                Case FK02.FK02Mode.Chokuso
                    Call SearchChokuso(kensaku)

                Case FK02.FK02Mode.Unsou
                    Call SearchUnsou(kensaku)

                Case FK02.FK02Mode.Soufu
                    Call SearchSoufu(kensaku)

                Case FK02.FK02Mode.Hin
                    Call SearchHin(kensaku)

                Case FK02.FK02Mode.Tekiyou
                    Call SearchTekiyou(kensaku)

                Case FK02.FK02Mode.Koza
                    Call SearchKoza(kensaku)

                Case FK02.FK02Mode.Busyo
                    Call SearchBusyo(kensaku)

                Case FK02.FK02Mode.Tanto
            Case FK02.FK02Mode.Buka
            Case FK02.FK02Mode.Jigyou
            Case FK02.FK02Mode.Souko
            Case FK02.FK02Mode.Tiku
            Case FK02.FK02Mode.TokskBnr1
            Case FK02.FK02Mode.TokskBnr2
            Case FK02.FK02Mode.TokskBnr3
            Case FK02.FK02Mode.TokskBnr4
            Case FK02.FK02Mode.TokskBnr5
            Case FK02.FK02Mode.SirskBnr1
            Case FK02.FK02Mode.SirskBnr2
            Case FK02.FK02Mode.SirskBnr3
            Case FK02.FK02Mode.SirskBnr4
            Case FK02.FK02Mode.SirskBnr5
            Case FK02.FK02Mode.HinBnr1
            Case FK02.FK02Mode.HinBnr2
            Case FK02.FK02Mode.HinBnr3
            Case FK02.FK02Mode.HinBnr4
            Case FK02.FK02Mode.HinBnr5
            Case FK02.FK02Mode.HinBnr6
            Case FK02.FK02Mode.SoukoBnr
            Case FK02.FK02Mode.Kaisyu
            Case FK02.FK02Mode.Tuka
            End Select


        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message holds the exception text
            ' followed by the declaring type and this method's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            Sql = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If Sql <> "" Then
                ShowOwnedMessage(Sql, C_MSGBOX_TITLE)
            End If
        End Try

    End Sub

    ''' <summary>Shows a warning owned by this dialog, on its own thread, also when called from the search worker.</summary>
    Private Sub ShowOwnedMessage(ByVal PI_Msg As String, ByVal PI_Title As String)
        ' Invoke runs the box on the UI thread with the form as owner and blocks the worker until
        ' the user closes it.
        Me.Invoke(New Action(Sub() MessageBox.Show(Me, PI_Msg, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)))
    End Sub
    'バックグラウンドワーカープログレス更新イベント
    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
    End Sub
    'バックグラウンドワーカー完了イベント
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted

        ' As in DoWork, Sql is used only to carry an error text to the Finally block.
        Dim Sql As String = ""

        Try

            ' Clearing the kana list here means a filter set by a quick-filter button applies to a
            ' single search only, and the next search runs without it.
            m_kensakuKana = {}                                  'フィルター（検索）解除

            'データが0の場合はリターン
            If m_ds.Tables.Count = 0 Then
                ' Exit Sub inside Try still runs the Finally block, so the form is re-enabled, the
                ' cursor is reset and the progress display is closed even when there is nothing to
                ' bind.
                Exit Sub
            End If

            'データが0の場合はリターン
            If m_ds.Tables(0).Columns.Count = 0 Then
                Exit Sub
            End If

            '処理
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql


            Select Case FK02.genmFK02_Mode

                Case FK02.FK02Mode.Toksk

                    With spdMain.ActiveSheet
                        ' The table is set as DataSource before its columns are bound by name, so
                        ' the column names used below must match the table returned for this mode.
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "TOKSK_CD")
                        .BindDataColumn(1, "TOKSK_KM")
                        .BindDataColumn(2, "TOKSK_NM1")
                        .BindDataColumn(3, "TOKSK_NM2")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColToksk()

                    End With

                Case FK02.FK02Mode.Toksk_2

                ' This mode binds the same TOKSK columns as Toksk but uses SetColSeqsk for the
                ' column setup.
                Case FK02.FK02Mode.Seqsk

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "TOKSK_CD")
                        .BindDataColumn(1, "TOKSK_KM")
                        .BindDataColumn(2, "TOKSK_NM1")
                        .BindDataColumn(3, "TOKSK_NM2")

                        Call SetColSeqsk()

                    End With

                Case FK02.FK02Mode.Sirsk

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "SIRSK_CD")
                        .BindDataColumn(1, "SIRSK_KM")
                        .BindDataColumn(2, "SIRSK_NM1")
                        .BindDataColumn(3, "SIRSK_NM2")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColSirsk()

                    End With

                Case FK02.FK02Mode.Sihsk

                    ' This mode uses the SIRSK column names and the same SetColSirsk setup as
                    ' Sirsk.
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "SIRSK_CD")
                        .BindDataColumn(1, "SIRSK_KM")
                        .BindDataColumn(2, "SIRSK_NM1")
                        .BindDataColumn(3, "SIRSK_NM2")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColSirsk()

                    End With

                ' Columns 3 and 4 hold TOKSK values next to the NOUNYU code and names.
                Case FK02.FK02Mode.Nounyu

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "NOUNYU_CD")
                        .BindDataColumn(1, "NOUNYU_NM1")
                        .BindDataColumn(2, "NOUNYU_NM2")
                        .BindDataColumn(3, "TOKSK_CD")
                        .BindDataColumn(4, "TOKSK_RM")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColNounyu()

                    End With

                ' Columns 3 and 4 hold SIRSK values next to the CHOKUSO code and names.
                Case FK02.FK02Mode.Chokuso

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "CHOKUSO_CD")
                        .BindDataColumn(1, "CHOKUSO_NM1")
                        .BindDataColumn(2, "CHOKUSO_NM2")
                        .BindDataColumn(3, "SIRSK_CD")
                        .BindDataColumn(4, "SIRSK_RM")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColChokuso()

                    End With

                Case FK02.FK02Mode.Unsou

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "UNSOU_CD")
                        .BindDataColumn(1, "UNSOU_NM")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColUnsou()

                    End With

                Case FK02.FK02Mode.Soufu

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "SOUFU_CD")
                        .BindDataColumn(1, "SOUFU_NM1")
                        .BindDataColumn(2, "SOUFU_NM2")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColSoufu()

                    End With

                Case FK02.FK02Mode.Hin
                    With spdMain.ActiveSheet
                        ' Only grid columns 0, 2 and 3 are bound here, and column 1 is left
                        ' without a bound field.
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "HIN_CD")
                        .BindDataColumn(2, "HIN_NM")
                        .BindDataColumn(3, "HIN_NM2")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColHin()

                    End With

                Case FK02.FK02Mode.Tekiyou

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "TEKI_CD")
                        .BindDataColumn(1, "TEKI_NM1")
                        .BindDataColumn(2, "TEKI_NM2")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColTekiyou()

                    End With

                ' Four columns are bound here: code, name, KOZA_SYU_NM and KANAMEIGI.
                Case FK02.FK02Mode.Koza

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "KOZA_CD")
                        .BindDataColumn(1, "KOZA_NM")
                        .BindDataColumn(2, "KOZA_SYU_NM")
                        .BindDataColumn(3, "KANAMEIGI")

                        'キーCone検索を可能にする(カナ対応と非対応)
                        Call SetColKoza()

                    End With

                Case FK02.FK02Mode.Busyo

                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)

                        'BindDataColumn設定
                        .BindDataColumn(0, "BUSYO_CD")
                        .BindDataColumn(1, "BUSYO_NM")

                        Call SetColBusyo()

                    End With
            End Select


            'データセット　OR 失敗チェック
            If CInt(e.Result) <> -255 Then
            End If

            'フォーカス設定
            If Me.spdMain.ActiveSheet.Rows.Count > 0 Then

                ' When rows were found, focus goes to the grid and OK is enabled so a row can be
                ' chosen.
                Me.ActiveControl = Me.spdMain
                btnOk.Enabled = True

            Else

                ' With no rows, OK is disabled and focus returns to whichever radBassui option is
                ' checked, with radBassuiNm as the fallback.
                If radBassuiCd.Checked Then
                    Me.ActiveControl = radBassuiCd
                ElseIf radBassuiKm.Checked Then
                    Me.ActiveControl = radBassuiKm
                Else
                    Me.ActiveControl = radBassuiNm
                End If

                btnOk.Enabled = False

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            Sql = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally

            ' These steps run on every path, including the early exits above, so the form never
            ' stays disabled after a search.
            Me.Enabled = True
            Cursor = Cursors.Default


            'プログレスクローズ指示
            Call Ani_ProgressRev1.EndDsp()

            ' RunWorkerCompleted is raised on the thread that started the worker, so the box is
            ' shown directly without Invoke.
            If Sql <> "" Then
                MessageBox.Show(Sql, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


    Private Sub cboBasyo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboBasyo.SelectedIndexChanged
        ' Index 0 shows 含む and any other index shows 始まる, the same split that DoWork uses to
        ' choose m_TopWiidCard.
        If cboBasyo.SelectedIndex = 0 Then
            lblFukumu.Text = "含む"
        Else
            lblFukumu.Text = "始まる"
        End If
    End Sub

#Region "文字と数字の検索パネル処理"
    ''' <summary>
    ''' One handler serves all ten kana-row buttons and tells them apart by control name. Each list
    ''' holds the row's half-width katakana, hiragana and full-width katakana. For example, か行 has
    ''' 30 entries, 5 plain sounds times 3 scripts plus their 15 voiced forms, and は行 adds
    ''' semi-voiced forms for 45.
    ''' </summary>
    Private Sub btnA_Click(sender As Object, e As EventArgs) Handles btnAa.Click _
        , btnKa.Click, btnSa.Click, btnTa.Click, btnNa.Click, btnHa.Click _
        , btnMa.Click, btnYa.Click, btnRa.Click, btnWa.Click
        Dim btnName As String
        btnName = CType(sender, Control).Name

        If btnName = "btnAa" Then
            '「あ行」検索
            m_kensakuKana = New String() {"ｱ", "ｲ", "ｳ", "ｴ", "ｵ", "あ", "い", "う", "え", "お", "ア", "イ", "ウ", "エ", "オ"}
        ElseIf btnName = "btnKa" Then       '「か行」検索
            ' The half-width voiced entries such as ｶﾞ are two characters long, a base kana
            ' followed by a separate voicing mark.
            m_kensakuKana = New String() {"ｶ", "ｷ", "ｸ", "ｹ", "ｺ", "か", "き", "く", "け", "こ", "カ", "キ", "ク", "ケ", "コ", "ｶﾞ", "ｷﾞ", "ｸﾞ", "ｹﾞ", "ｺﾞ", "が", "ぎ", "ぐ", "げ", "ご", "ガ", "ギ", "グ", "ゲ", "ゴ"}
        ElseIf btnName = "btnSa" Then     '「さ行」検索
            m_kensakuKana = New String() {"ｻ", "ｼ", "ｽ", "ｾ", "ｿ", "さ", "し", "す", "せ", "そ", "サ", "シ", "ス", "セ", "ソ", "ｻﾞ", "ｼﾞ", "ｽﾞ", "ｾﾞ", "ｿﾞ", "ざ", "じ", "ず", "ぜ", "ぞ", "ザ", "ジ", "ズ", "ゼ", "ゾ"}
        ElseIf btnName = "btnTa" Then     '「た行」検索
            m_kensakuKana = New String() {"ﾀ", "ﾁ", "ﾂ", "ﾃ", "ﾄ", "た", "ち", "つ", "て", "と", "タ", "チ", "ツ", "テ", "ト", "ﾀﾞ", "ﾁﾞ", "ﾂﾞ", "ﾃﾞ", "ﾄﾞ", "だ", "ぢ", "づ", "で", "ど", "ダ", "ヂ", "ヅ", "デ", "ド"}
        ElseIf btnName = "btnNa" Then     '「な行」検索
            m_kensakuKana = New String() {"ﾅ", "ﾆ", "ﾇ", "ﾈ", "ﾉ", "な", "に", "ぬ", "ね", "の", "ナ", "ニ", "ヌ", "ネ", "ノ"}
        ElseIf btnName = "btnHa" Then     '「は行」検索
            m_kensakuKana = New String() {"ﾊ", "ﾋ", "ﾌ", "ﾍ", "ﾎ", "は", "ひ", "ふ", "へ", "ほ", "ハ", "ヒ", "フ", "ヘ", "ホ", "ﾊﾞ", "ﾋﾞ", "ﾌﾞ", "ﾍﾞ", "ﾎﾞ", "ば", "び", "ぶ", "べ", "ぼ", "バ", "ビ", "ブ", "ベ", "ボ", "ﾊﾟ", "ﾋﾟ", "ﾌﾟ", "ﾍﾟ", "ﾎﾟ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ", "パ", "ピ", "プ", "ペ", "ポ"}
        ElseIf btnName = "btnMa" Then     '「ま行」検索
            m_kensakuKana = New String() {"ﾏ", "ﾐ", "ﾑ", "ﾒ", "ﾓ", "ま", "み", "む", "め", "も", "マ", "ミ", "ム", "メ", "モ"}
        ElseIf btnName = "btnYa" Then     '「や行」検索
            m_kensakuKana = New String() {"ﾔ", "ﾕ", "ﾖ", "や", "ゆ", "よ", "ヤ", "ユ", "ヨ"}
        ElseIf btnName = "btnRa" Then     '「ら行」検索
            m_kensakuKana = New String() {"ﾗ", "ﾘ", "ﾙ", "ﾚ", "ﾛ", "ら", "り", "る", "れ", "ろ", "ラ", "リ", "ル", "レ", "ロ"}
        ElseIf btnName = "btnWa" Then     '「わ行」検索
            m_kensakuKana = New String() {"ﾜ", "ｦ", "ﾝ", "わ", "を", "ん", "ワ", "ヲ", "ン"}

        End If
        ' The new list is stored before the search is started, and RunWorkerCompleted clears it
        ' again afterwards.
        Call btnSearch_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' The letter is taken from the last character of the control name, so "btnAlphaQ" gives {"Q",
    ''' "q"}. Both cases are searched, and renaming a button changes its letter.
    ''' </summary>
    Private Sub btnAlphaA_Click(sender As Object, e As EventArgs) Handles btnAlphaA.Click _
        , btnAlphaB.Click, btnAlphaC.Click, btnAlphaD.Click, btnAlphaE.Click, btnAlphaF.Click _
        , btnAlphaG.Click, btnAlphaH.Click, btnAlphaI.Click, btnAlphaJ.Click, btnAlphaK.Click _
        , btnAlphaL.Click, btnAlphaM.Click, btnAlphaN.Click, btnAlphaO.Click, btnAlphaP.Click _
        , btnAlphaQ.Click, btnAlphaR.Click, btnAlphaS.Click, btnAlphaT.Click, btnAlphaU.Click _
        , btnAlphaV.Click, btnAlphaW.Click, btnAlphaX.Click, btnAlphaY.Click, btnAlphaZ.Click
        Dim btnName As String
        btnName = CType(sender, Control).Name
        Dim addr As String = btnName.Substring(btnName.Length - 1, 1)
        Dim addr2 As String = addr.ToLower
        m_kensakuKana = New String() {addr, addr2}
        Call btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub btnNum0_Click(sender As Object, e As EventArgs) Handles btnNum0.Click, btnNum1.Click _
        , btnNum2.Click, btnNum3.Click, btnNum4.Click, btnNum5.Click, btnNum6.Click _
        , btnNum7.Click, btnNum8.Click, btnNum9.Click
        Dim btnName As String
        btnName = CType(sender, Control).Name
        ' As with the letters, the digit comes from the name's last character, so "btnNum7" gives
        ' {"7"}.
        Dim addr As String = btnName.Substring(btnName.Length - 1, 1)
        m_kensakuKana = New String() {addr}
        Call btnSearch_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Showing any of the three panels also makes btnKanaHenko visible, so the cycle can continue
    ''' from that panel. Hiding a panel leaves btnKanaHenko as it is.
    ''' </summary>
    Private Sub ChangeVisible_btnAa(ByVal PI_visible As Boolean)

        If PI_visible And btnKanaHenko.Visible = False Then
            btnKanaHenko.Visible = True
        End If
        btnAa.Visible = PI_visible
        btnKa.Visible = PI_visible
        btnSa.Visible = PI_visible
        btnTa.Visible = PI_visible
        btnNa.Visible = PI_visible
        btnHa.Visible = PI_visible
        btnMa.Visible = PI_visible
        btnYa.Visible = PI_visible
        btnRa.Visible = PI_visible
        btnWa.Visible = PI_visible
    End Sub
    Private Sub ChangeVisible_btnAlpha(ByVal PI_visible As Boolean)

        If PI_visible And btnKanaHenko.Visible = False Then
            btnKanaHenko.Visible = True
        End If
        If PI_visible Then
            ' The letter buttons take btnAa's Top, so they occupy the row of the kana buttons they
            ' replace.
            btnAlphaA.Top = btnAa.Top
            btnAlphaB.Top = btnAa.Top
            btnAlphaC.Top = btnAa.Top
            btnAlphaD.Top = btnAa.Top
            btnAlphaE.Top = btnAa.Top
            btnAlphaF.Top = btnAa.Top
            btnAlphaG.Top = btnAa.Top
            btnAlphaH.Top = btnAa.Top
            btnAlphaI.Top = btnAa.Top
            btnAlphaJ.Top = btnAa.Top
            btnAlphaK.Top = btnAa.Top
            btnAlphaL.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaN.Top = btnAa.Top
            btnAlphaO.Top = btnAa.Top
            btnAlphaP.Top = btnAa.Top
            btnAlphaQ.Top = btnAa.Top
            btnAlphaR.Top = btnAa.Top
            btnAlphaS.Top = btnAa.Top
            btnAlphaT.Top = btnAa.Top
            btnAlphaU.Top = btnAa.Top
            btnAlphaV.Top = btnAa.Top
            btnAlphaW.Top = btnAa.Top
            btnAlphaX.Top = btnAa.Top
            btnAlphaY.Top = btnAa.Top
            btnAlphaZ.Top = btnAa.Top
        End If

        btnAlphaA.Visible = PI_visible
        btnAlphaB.Visible = PI_visible
        btnAlphaC.Visible = PI_visible
        btnAlphaD.Visible = PI_visible
        btnAlphaE.Visible = PI_visible
        btnAlphaF.Visible = PI_visible
        btnAlphaG.Visible = PI_visible
        btnAlphaH.Visible = PI_visible
        btnAlphaI.Visible = PI_visible
        btnAlphaJ.Visible = PI_visible
        btnAlphaK.Visible = PI_visible
        btnAlphaL.Visible = PI_visible
        btnAlphaM.Visible = PI_visible
        btnAlphaM.Visible = PI_visible
        btnAlphaN.Visible = PI_visible
        btnAlphaO.Visible = PI_visible
        btnAlphaP.Visible = PI_visible
        btnAlphaQ.Visible = PI_visible
        btnAlphaR.Visible = PI_visible
        btnAlphaS.Visible = PI_visible
        btnAlphaT.Visible = PI_visible
        btnAlphaU.Visible = PI_visible
        btnAlphaV.Visible = PI_visible
        btnAlphaW.Visible = PI_visible
        btnAlphaX.Visible = PI_visible
        btnAlphaY.Visible = PI_visible
        btnAlphaZ.Visible = PI_visible
    End Sub
    Private Sub ChangeVisible_btnNum(ByVal PI_visible As Boolean)

        If PI_visible And btnKanaHenko.Visible = False Then
            btnKanaHenko.Visible = True
        End If
        If PI_visible Then
            ' The digit buttons take btnAa's Top in the same way, so all three panels share one
            ' row.
            btnNum0.Top = btnAa.Top
            btnNum1.Top = btnAa.Top
            btnNum2.Top = btnAa.Top
            btnNum3.Top = btnAa.Top
            btnNum4.Top = btnAa.Top
            btnNum5.Top = btnAa.Top
            btnNum6.Top = btnAa.Top
            btnNum7.Top = btnAa.Top
            btnNum8.Top = btnAa.Top
            btnNum9.Top = btnAa.Top
        End If

        btnNum0.Visible = PI_visible
        btnNum1.Visible = PI_visible
        btnNum2.Visible = PI_visible
        btnNum3.Visible = PI_visible
        btnNum4.Visible = PI_visible
        btnNum5.Visible = PI_visible
        btnNum6.Visible = PI_visible
        btnNum7.Visible = PI_visible
        btnNum8.Visible = PI_visible
        btnNum9.Visible = PI_visible
    End Sub
    ''' <summary>
    ''' The panels cycle from kana to letters to digits and back to kana, and the current panel is
    ''' judged by btnAa and btnAlphaA. If neither is visible, the Else branch runs and shows the
    ''' kana panel.
    ''' </summary>
    Private Sub btnKanaHenko_Click(sender As Object, e As EventArgs) Handles btnKanaHenko.Click
        If btnAa.Visible Then
            Call ChangeVisible_btnAa(False)
            Call ChangeVisible_btnAlpha(True)
        ElseIf btnAlphaA.Visible Then
            Call ChangeVisible_btnAlpha(False)
            Call ChangeVisible_btnNum(True)
        Else
            Call ChangeVisible_btnNum(False)
            Call ChangeVisible_btnAa(True)

        End If
    End Sub

#End Region
    ''' <summary>
    ''' Both parameters are bit flags: 1 selects chkKousei_Nasi, 2 selects chkKousei_Kansei and 4
    ''' selects chkKousei_Set. A PI_CheckOn of 0 falls back to m_init_KOUSEI_FL_CheckOn, and when
    ''' that is also 0 all three boxes are checked.
    ''' </summary>
    Private Sub InitKouseiChk(ByVal PI_CheckOn As Integer, ByVal PI_LockOn As Integer)


        lblHinTaisyo.Visible = True
        pnlHinTaisyo.Visible = True

        If PI_CheckOn = 0 Then

            If m_init_KOUSEI_FL_CheckOn = 0 Then

                '指定無し
                chkKousei_Nasi.Checked = True
                chkKousei_Kansei.Checked = True
                chkKousei_Set.Checked = True
            Else

                'クリア
                chkKousei_Nasi.Checked = False
                ' All three boxes are cleared first so that only the set bits end up checked. For
                ' example, 5 = 1 + 4 checks Nasi and Set and leaves Kansei unchecked.
                chkKousei_Kansei.Checked = False
                chkKousei_Set.Checked = False

                '構成品のみ
                If (m_init_KOUSEI_FL_CheckOn And 1) > 0 Then
                    chkKousei_Nasi.Checked = True
                End If

                '構成セットのみ
                If (m_init_KOUSEI_FL_CheckOn And 2) > 0 Then
                    chkKousei_Kansei.Checked = True
                End If

                '構成セットのみ
                If (m_init_KOUSEI_FL_CheckOn And 4) > 0 Then
                    chkKousei_Set.Checked = True
                End If
            End If
        Else

            'クリア
            chkKousei_Nasi.Checked = False
            chkKousei_Kansei.Checked = False
            chkKousei_Set.Checked = False

            '構成品のみ
            If (PI_CheckOn And 1) > 0 Then
                chkKousei_Nasi.Checked = True
            End If

            '構成セットのみ
            If (PI_CheckOn And 2) > 0 Then
                chkKousei_Kansei.Checked = True
            End If

            '構成セットのみ
            If (PI_CheckOn And 4) > 0 Then
                chkKousei_Set.Checked = True
            End If
        End If


        ' Every box is re-enabled with a transparent background before the locks are applied, so a
        ' lock from an earlier call does not carry over, and a PI_LockOn of 0 leaves all three
        ' editable.
        chkKousei_Nasi.Enabled = True
        chkKousei_Nasi.BackColor = Color.Transparent
        chkKousei_Kansei.Enabled = True
        chkKousei_Kansei.BackColor = Color.Transparent
        chkKousei_Set.Enabled = True
        chkKousei_Set.BackColor = Color.Transparent

        If PI_LockOn = 0 Then
            'ロック解除
        Else
            ' Each set lock bit disables its box and paints it CtlDef.lockedBackColor, so a value
            ' of 6 = 2 + 4 locks Kansei and Set while Nasi stays editable.
            If (PI_LockOn And 1) > 0 Then
                chkKousei_Nasi.Enabled = False
                chkKousei_Nasi.BackColor = CtlDef.lockedBackColor
            End If
            '構成品のみ
            If (PI_LockOn And 2) > 0 Then
                chkKousei_Kansei.Enabled = False
                chkKousei_Kansei.BackColor = CtlDef.lockedBackColor
            End If
            '構成セットのみ
            If (PI_LockOn And 4) > 0 Then
                chkKousei_Set.Enabled = False
                chkKousei_Set.BackColor = CtlDef.lockedBackColor
            End If
        End If

    End Sub


End Class
