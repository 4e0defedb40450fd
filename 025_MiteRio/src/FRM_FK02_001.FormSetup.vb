' Builds a lookup form that searches one of several masters, chosen by the mode held in the shared
' FK02 module: customers, billing, suppliers, payees, delivery and direct-ship destinations,
' carriers, senders, products, descriptions, accounts or departments. The constructor first
' captures the mode and SQL from FK02. It restores the user's last search radio, sort key, sort
' order and filter flags from an INI file, keyed by form name plus mode, and hides every optional
' control. It then shows only the labels, combos and grid columns the mode needs, pre-filling them
' from the matching FK02 record. FormClosing writes the same INI keys back from the controls, so
' both methods must keep identical key names and value encodings. Any exception during setup
' becomes a warning box and an Abort dialog result.
Option Strict Off
Option Explicit On

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 　フォームのイニシャライズ処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Holds the return codes of the INI reads and of SetSpdDefine; 0 means success in both
        ' cases.
        Dim intRtn As Integer
        ' Acts as the error flag for the whole constructor: any text it holds when the Finally
        ' block runs is shown as a warning and sets the result to Abort, so it must start empty.
        ' It is also handed to FK04_SetCombo_Jigyou in several modes.
        Dim strMsg As String = ""
        ' Receives each INI value in turn; the same variable is reused for every key read below.
        Dim strChk As String = ""
        Dim strDef As String = ""
        Dim strDef2 As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' All setup after InitializeComponent sits in this Try, so a failure anywhere ends in the
        ' Finally's message handling rather than escaping the constructor.
        Try
            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            ' フォームのアクティベートで共通して使う値を設定
            ' モードを退避、sqlを退避
            m_iniFK02Mode = FK02.genmFK02_Mode
            m_iniSql = FK02.gstrFK02_Sql

            ' スプレッドをクリア
            spdMain.ActiveSheet.RowCount = 0

            '項目の初期値設定をおこなう。
            ' ソートキー
            With cboSortKey
                .Items.Clear()
                ' The INI stores only the selected index, not the enum value, so the order of
                ' these AddList calls decides how a saved index maps back to a sort key.
                .AddList("コード順", enmSort.Cd)
                .AddList("カナ順", enmSort.Km)
                .SelectedIndex = 0
            End With
            ' ソート種別
            With cboSortType
                .Items.Clear()
                ' Index 0 is ascending and index 1 descending; FormClosing saves this index under
                ' the SortType_ key.
                .AddList("昇順", enmSortType.Asc)
                .AddList("降順", enmSortType.Desc)
                .SelectedIndex = 0
            End With
            ' マスタ対象
            ' 場所(含む）
            With cboBasyo
                ' Index 0 is contains and index 1 begins-with; the code-top prefill in the mode
                ' switch relies on index 1 for its prefix search.
                .Items.Clear()
                .AddList("含む", enmBasyo.Fukumu)
                .AddList("始まる", enmBasyo.Hajimaru)
                .SelectedIndex = 0
            End With
            '場所ラジオボタン初期値設定
            radBassuiNm.Checked = True

            '前回表示した場所の値をINIファイルから取得する。'
            intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & m_iniFK02Mode, strChk)
            ' Under Option Strict Off the string is compared numerically with the Case values. So
            ' "0" selects code, "1" selects kana, and any other number, such as the "2"
            ' FormClosing writes for the name radio, falls to Case Else. A non-numeric value
            ' throws and ends in the Catch.
            If intRtn = 0 And strChk <> "" Then
                Select Case strChk
                    Case 0
                        radBassuiCd.Checked = True
                    Case 1
                        radBassuiKm.Checked = True
                    Case Else
                        radBassuiNm.Checked = True
                End Select
            End If

            '前回表示した表示順の値をINIファイルから取得する。'
            intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Sort_" & m_iniFK02Mode, strChk)
            If intRtn = 0 And strChk <> "" Then
                ' The saved index is applied without a range check; CInt throws on non-numeric
                ' text, which ends setup in the Catch.
                cboSortKey.SelectedIndex = CInt(strChk)
            End If

            '前回表示した表示種別の値をINIファイルから取得する。'
            intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortType_" & m_iniFK02Mode, strChk)
            If intRtn = 0 And strChk <> "" Then
                ' Same handling as the sort key; FormClosing writes this value from
                ' cboSortType.SelectedIndex.
                cboSortType.SelectedIndex = CInt(strChk)
            End If

            ' 含む
            cboBasyo.SelectedIndex = 0

            ' 商品対象コンポを非表示設定
            Me.lblHinTaisyo.Visible = False
            Me.pnlHinTaisyo.Visible = False

            ' 前回表示した構成の値をINIファイルから取得する。'
            Me.m_init_KOUSEI_FL_CheckOn = 0
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KouseiParam_" & m_iniFK02Mode, strChk)
            If strChk.Trim <> "" AndAlso strChk <> "0" Then
                Me.m_init_KOUSEI_FL_CheckOn = CInt(strChk)
            End If

            ' 商品対象（諸経費コンポを非表示設定）
            Me.lblSyokeihiTitle.Visible = False
            Me.pnlSyokeihi.Visible = False

            ' 前回表示した諸経費の値をINIファイルから取得する。'
            Me.m_init_SYOKEIHI_FL_CheckOn = 0
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & m_iniFK02Mode, strChk)
            If strChk.Trim <> "" AndAlso strChk <> "0" Then
                Me.m_init_SYOKEIHI_FL_CheckOn = CInt(strChk)
            End If

            ' 外国にコンポを非表示設定(事前チェック）
            Me.lblGaikoku.Visible = False
            Me.pnlGaikoku.Visible = False

            ' 前回表示した外国の値をINIファイルから取得する。'
            Me.m_init_GAIKOKU_FL_CheckOn = 0
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GaikokuParam_" & m_iniFK02Mode, strChk)
            If strChk.Trim <> "" AndAlso strChk <> "0" Then
                Me.m_init_GAIKOKU_FL_CheckOn = CInt(strChk)
            End If

            ' Top100(事前チェック）
            Me.chkTop100.Checked = True

            'スプレッドの項目設定
            intRtn = SetSpdDefine()

            'イニシャライズ処理の終了
            If intRtn <> 0 Then
                ' スプレッドの項目設定に失敗した
                Exit Sub
            End If

            '初期化表示処理
            '事業コンボ
            cboJigyou.Items.Clear()
            ' Reached only when SetSpdDefine returned 0. On a non-zero return the constructor
            ' exits early, and because strMsg is still empty the Finally shows nothing and sets no
            ' Abort, leaving the mode setup undone. The blank entry at index 0 stands for no
            ' business selected; the modes that set SelectedIndex to 0 below depend on it staying
            ' first.
            cboJigyou.Items.Add("")

            '基点名１
            lblBassui1.Text = ""
            ' Base key 1 starts with key-down lookup and side buttons off and its code cleared.
            ' The modes that show it only set its master, caption and code.
            Me.txtBassui1_Cd.orgNeedKeyDownSansyo = False  '基点参照は含まない
            txtBassui1_Cd.Text = ""
            lblBassui1_Rm.Text = ""
            Me.txtBassui1_Cd.SideButtons.Clear()  '基点参照を含まない

            '品変分類１～６
            Me.lblHinBnr.Visible = False
            ' All six classification code boxes and name labels start hidden and empty; only the
            ' product mode shows them.
            Me.txtHinBnrCd1.Visible = False
            Me.lblHinBnrNm1.Visible = False
            Me.txtHinBnrCd1.Text = ""
            Me.lblHinBnrNm1.Text = ""

            Me.txtHinBnrCd2.Visible = False
            Me.lblHinBnrNm2.Visible = False
            Me.txtHinBnrCd2.Text = ""
            Me.lblHinBnrNm2.Text = ""

            Me.txtHinBnrCd3.Visible = False
            Me.lblHinBnrNm3.Visible = False
            Me.txtHinBnrCd3.Text = ""
            Me.lblHinBnrNm3.Text = ""

            Me.txtHinBnrCd4.Visible = False
            Me.lblHinBnrNm4.Visible = False
            Me.txtHinBnrCd4.Text = ""
            Me.lblHinBnrNm4.Text = ""

            Me.txtHinBnrCd5.Visible = False
            Me.lblHinBnrNm5.Visible = False
            Me.txtHinBnrCd5.Text = ""
            Me.lblHinBnrNm5.Text = ""

            Me.txtHinBnrCd6.Visible = False
            Me.lblHinBnrNm6.Visible = False
            Me.txtHinBnrCd6.Text = ""
            Me.lblHinBnrNm6.Text = ""

            '通貨単位
            Me.lblTitleTuka.Visible = False
            ' The currency label pair and stock mark start hidden. The product mode reveals each
            ' one only when its record carries the value.
            Me.lblTuka.Visible = False

            '在庫要否対象マーク
            Me.lblZaikoYou.Visible = False

            '仮名変換ボタン
            Me.btnKanaHenko.Visible = False  '初期表示では非表示

            'Aaのボタンを非表示
            Call ChangeVisible_btnAa(False)

            'アルファベットのボタンも非表示
            Call ChangeVisible_btnAlpha(False)

            'ナンバーのボタンも非表示
            Call ChangeVisible_btnNum(False)

            '部品表示
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql
            ' Each case sets the title, fills or hides the business combo, decides whether base
            ' key 1 is shown and for which master, applies any code-top prefill and calls its
            ' SetCol routine. A mode not listed here gets none of this.
            Select Case FK02.genmFK02_Mode
                Case FK02.FK02Mode.Toksk '得意先
                    ' 得意先の場合
                    Me.Text = "得意先参照"

                    '事業コンボ
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
                    ' A non-empty business code from the caller's record is looked up in the
                    ' combo; otherwise the blank first entry is selected.
                    If FK02.gusrFK02_Toksk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Toksk.JIGYOU_CD, True)
                    Else
                        cboJigyou.SelectedIndex = 0  '先頭のNULLをセット
                    End If

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国に関する項目
                    InitGaikokuChk(FK02.gusrFK02_Toksk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Toksk.GAIKOKU_FL_LockOn)

                    'コードを先頭に表示用処理追加
                    If FK02.gusrFK02_TokskCdTop <> "" Then
                        ' A code-top value turns the search into a code prefix search. For a value
                        ' "A1", this checks radBassuiCd, sets cboBasyo to index 1 and puts "A1" in
                        ' txtAimai.
                        radBassuiCd.Checked = True      'コード指定
                        cboBasyo.SelectedIndex = 1      '前方一致
                        txtAimai.Text = FK02.gusrFK02_TokskCdTop   '曖昧検索へコードセット
                    End If

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '得意先項目のセット
                    Call SetColToksk()

                ' Nothing is set for this mode, so the title, grid columns and base key keep their
                ' initial state.
                Case FK02.FK02Mode.Toksk_2  '廃止になったモード

                ' The billing case follows the customer case and takes its code-top prefill from
                ' the same gusrFK02_TokskCdTop variable.
                Case FK02.FK02Mode.Seqsk  '請求先マスタ

                    ' 請求先の場合
                    Me.Text = "請求先参照"

                    '事業コンボ
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
                    If FK02.gusrFK02_Seqsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Seqsk.JIGYOU_CD, True)
                    Else
                        cboJigyou.SelectedIndex = 0  '先頭のNULLをセット
                    End If

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国に関する項目
                    InitGaikokuChk(FK02.gusrFK02_Seqsk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Seqsk.GAIKOKU_FL_LockOn)

                    'コードを先頭に表示用処理追加
                    If FK02.gusrFK02_TokskCdTop <> "" Then
                        radBassuiCd.Checked = True      'コード指定
                        cboBasyo.SelectedIndex = 1      '前方一致
                        txtAimai.Text = FK02.gusrFK02_TokskCdTop   '曖昧検索へコードセット
                    End If

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '請求先項目のセット
                    Call SetColSeqsk()

                Case FK02.FK02Mode.Sirsk '仕入先マスタ

                    ' 仕入先の場合

                    Me.Text = "仕入先参照"

                    '事業コンボ
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
                    ' This branch has no Else, so an empty business code leaves the combo at
                    ' whatever selection FK04_SetCombo_Jigyou produced.
                    If FK02.gusrFK02_Sirsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Sirsk.JIGYOU_CD, True)
                    End If

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国に関する項目
                    InitGaikokuChk(FK02.gusrFK02_Sirsk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Sirsk.GAIKOKU_FL_LockOn)

                    'コードを先頭に表示用処理追加
                    If FK02.gusrFK02_SirskCdTop <> "" Then
                        radBassuiCd.Checked = True      'コード指定
                        cboBasyo.SelectedIndex = 1      '前方一致
                        txtAimai.Text = FK02.gusrFK02_SirskCdTop   '曖昧検索へコードセット
                    End If

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '仕入先項目のセット
                    Call SetColSirsk()

                ' Follows the supplier case: it has no Else for the business combo and reads its
                ' code-top prefill from gusrFK02_SirskCdTop.
                Case FK02.FK02Mode.Sihsk '支払先マスタ

                    '支払先の場合
                    Me.Text = "支払先参照"

                    '事業コンボ
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
                    If FK02.gusrFK02_Sihsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Sihsk.JIGYOU_CD, True)
                    End If

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    '外国に関する項目
                    InitGaikokuChk(FK02.gusrFK02_Sihsk.GAIKOKU_FL_CheckOn, FK02.gusrFK02_Sihsk.GAIKOKU_FL_LockOn)

                    'コードを先頭に表示用処理追加
                    If FK02.gusrFK02_SirskCdTop <> "" Then
                        radBassuiCd.Checked = True      'コード指定
                        cboBasyo.SelectedIndex = 1      '前方一致
                        txtAimai.Text = FK02.gusrFK02_SirskCdTop   '曖昧検索へコードセット
                    End If

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '支払先項目のセット
                    Call SetColSihsk()

                ' For delivery destinations, base key 1 is shown with the customer master,
                ' pre-filled from the record's customer code.
                Case FK02.FK02Mode.Nounyu '納入先マスタ（納入先の場合、得意先コードを基点１(含)表示）

                    '納入先の場合
                    Me.Text = "納入先参照"

                    '事業コンボ
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
                    If FK02.gusrFK02_Nounyu.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Nounyu.JIGYOU_CD, True)
                    Else
                        cboJigyou.SelectedIndex = 0  '先頭のNULLをセット
                    End If

                    '基点１(含)に得意先コードをセット
                    lblBassui1.Visible = True
                    Me.txtBassui1_Cd.Visible = True
                    lblBassui1_Rm.Visible = True
                    lblBassui1.Text = "得意先"
                    ' The master type is assigned before the code is written. CdCheck runs only
                    ' when the record actually carries a customer code.
                    Me.txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    If FK02.gusrFK02_Nounyu.TOKSK_CD <> "" Then
                        Me.txtBassui1_Cd.Text = FK02.gusrFK02_Nounyu.TOKSK_CD
                        Me.txtBassui1_Cd.CdCheck()
                    End If

                    'コードを先頭に表示用処理追加
                    If FK02.gusrFK02_NounyuCdTop <> "" Then
                        radBassuiCd.Checked = True      'コード指定
                        cboBasyo.SelectedIndex = 1      '前方一致
                        txtAimai.Text = FK02.gusrFK02_NounyuCdTop   '曖昧検索へコードセット
                    End If

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '納入先項目のセット
                    Call SetColNounyu()

                ' For direct-ship destinations, base key 1 is shown with the supplier master,
                ' pre-filled from the record's supplier code.
                Case FK02.FK02Mode.Chokuso '直送先マスタ（直送先の場合、仕入先コードを基点１(含)表示）

                    ' 直送先の場合
                    Me.Text = "直送先参照"

                    '事業コンボ
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
                    If FK02.gusrFK02_Chokuso.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Chokuso.JIGYOU_CD, True)
                    Else
                        cboJigyou.SelectedIndex = 0  '先頭のNULLをセット
                    End If

                    '基点１(含)に仕入先コードをセット
                    lblBassui1.Visible = True
                    Me.txtBassui1_Cd.Visible = True
                    lblBassui1_Rm.Visible = True
                    lblBassui1.Text = "仕入先"
                    ' The master type is assigned before the code is written. CdCheck runs only
                    ' when the record actually carries a supplier code.
                    Me.txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                    If FK02.gusrFK02_Chokuso.SIRSK_CD <> "" Then
                        Me.txtBassui1_Cd.Text = FK02.gusrFK02_Chokuso.SIRSK_CD
                        Me.txtBassui1_Cd.CdCheck()
                    End If

                    'コードを先頭に表示用処理追加
                    If FK02.gusrFK02_ChokusoCdTop <> "" Then
                        radBassuiCd.Checked = True      'コード指定
                        cboBasyo.SelectedIndex = 1      '前方一致
                        txtAimai.Text = FK02.gusrFK02_ChokusoCdTop   '曖昧検索へコードセット
                    End If

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '直送先項目のセット
                    Call SetColChokuso()

                ' The carrier and sender cases neither fill nor hide the business combo, so it
                ' shows only the blank entry. They also skip the foreign-flag setup.
                Case FK02.FK02Mode.Unsou '運送会社マスタ

                    '運送会社の場合

                    Me.Text = "運送会社参照"

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '運送会社項目のセット
                    Call SetColUnsou()

                Case FK02.FK02Mode.Soufu '送付元マスタ

                    ' 送付元の場合
                    Me.Text = "送付元参照"

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '送付元項目のセット
                    Call SetColSoufu()

                ' In product mode the customer code takes precedence over the supplier code for
                ' base key 1. A record carrying both shows the customer; a record carrying neither
                ' hides the base key.
                Case FK02.FK02Mode.Hin '商品マスタ

                    ' 商品の場合
                    Me.Text = "商品参照"

                    '事業コンボ
                    FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
                    If FK02.gusrFK02_Hin.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Hin.JIGYOU_CD, True)
                    Else
                        cboJigyou.SelectedIndex = 0  '先頭のNULLをセット
                    End If

                    ' 得意先コードがある場合
                    If FK02.gusrFK02_Hin.TOKSK_CD <> "" Then

                        '基点１(含)に得意先コードをセット
                        Me.txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        lblBassui1.Visible = True
                        Me.txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "得意先"
                        Me.txtBassui1_Cd.Text = FK02.gusrFK02_Hin.TOKSK_CD
                        Me.txtBassui1_Cd.CdCheck()

                    ElseIf FK02.gusrFK02_Hin.SIRSK_CD <> "" Then

                        '基点１(含)に仕入先コードをセット
                        Me.txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                        lblBassui1.Visible = True
                        Me.txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "仕入先"
                        Me.txtBassui1_Cd.Text = FK02.gusrFK02_Hin.SIRSK_CD
                        Me.txtBassui1_Cd.CdCheck()

                    Else
                        '基点１(非表示）
                        lblBassui1.Visible = False
                        Me.txtBassui1_Cd.Visible = False
                        lblBassui1_Rm.Visible = False

                    End If

                    '品変分類１～６を表示
                    Me.lblHinBnr.Visible = True
                    ' All six classification pairs are shown together, regardless of which codes
                    ' the record holds.
                    Me.txtHinBnrCd1.Visible = True
                    Me.lblHinBnrNm1.Visible = True
                    Me.txtHinBnrCd2.Visible = True
                    Me.lblHinBnrNm2.Visible = True
                    Me.txtHinBnrCd3.Visible = True
                    Me.lblHinBnrNm3.Visible = True
                    Me.txtHinBnrCd4.Visible = True
                    Me.lblHinBnrNm4.Visible = True
                    Me.txtHinBnrCd5.Visible = True
                    Me.lblHinBnrNm5.Visible = True
                    Me.txtHinBnrCd6.Visible = True
                    Me.lblHinBnrNm6.Visible = True

                    '通貨単位
                    If FK02.gusrFK02_Hin.TUKA_CD <> "" Then
                        ' The currency caption and value appear only when the record has a
                        ' currency code, and the label shows that code as is.
                        Me.lblTitleTuka.Visible = True
                        Me.lblTuka.Visible = True
                        Me.lblTuka.Text = FK02.gusrFK02_Hin.TUKA_CD
                    End If

                    '在庫要否対象マーク
                    If FK02.gusrFK02_Hin.ZAIKO_YOUHI = 1 Then
                        ' Only the value 1 shows the stock mark; any other value leaves it hidden.
                        Me.lblZaikoYou.Visible = True
                    End If

                    ' 諸経費コンポを非表示設定
                    Me.lblSyokeihiTitle.Visible = False
                    ' The 諸経費 controls are hidden again here before InitKouseiChk and
                    ' InitSyokeihiChk receive the record's check and lock flags for both filter
                    ' groups.
                    Me.pnlSyokeihi.Visible = False

                    ' 商品対象コンポをチェック
                    Call InitKouseiChk(FK02.gusrFK02_Hin.KOSEI_FL_CheckOn, FK02.gusrFK02_Hin.KOSEI_FL_LockOn)
                    Call InitSyokeihiChk(FK02.gusrFK02_Hin.SYOKEIHI_FL_CheckOn, FK02.gusrFK02_Hin.SYOKEIHI_FL_LockOn)

                    'コードを先頭に表示用処理追加
                    If FK02.gusrFK02_HinCdTop <> "" Then
                        radBassuiCd.Checked = True      'コード指定
                        cboBasyo.SelectedIndex = 1      '前方一致
                        txtAimai.Text = FK02.gusrFK02_HinCdTop   '曖昧検索へコードセット
                    End If

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    '商品項目のセット
                    Call SetColHin()

                ' The description and account modes hide the business combo and, unlike most
                ' modes, do not show the Aa buttons.
                Case FK02.FK02Mode.Tekiyou '摘要マスタ

                    '摘要の場合
                    Me.Text = "摘要参照"

                    '事業コンボ非表示
                    Me.lblJigyou.Visible = False
                    Me.cboJigyou.Visible = False

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False


                    '摘要項目のセット
                    Call SetColTekiyou()

                Case FK02.FK02Mode.Koza  '口座マスタ

                    '口座参照
                    Me.Text = "口座参照"

                    '事業コンボ非表示
                    Me.lblJigyou.Visible = False
                    Me.cboJigyou.Visible = False

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False


                    '口座項目のセット
                    Call SetColKoza()

                ' The department mode hides the business combo but still shows the Aa buttons.
                Case FK02.FK02Mode.Busyo '部署マスタ

                    ' 部署の場合
                    Me.Text = "部署参照"

                    '事業コンボ非表示
                    Me.lblJigyou.Visible = False
                    Me.cboJigyou.Visible = False

                    '基点１(非表示）
                    lblBassui1.Visible = False
                    Me.txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False

                    'Aaのボタンを表示
                    Call ChangeVisible_btnAa(True)

                    ' 部署項目のセット
                    Call SetColBusyo()

            End Select

            '画面位置を設定
            Call COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)

            ' ENTER押下時のコントロール
            Me.ActiveControl = Me.txtAimai

            ' OK stays disabled in every mode, whichever case ran.
            btnOk.Enabled = False  'OKは戻りモードでは使用不可

        Catch ex As Exception
            ' Frame 0 of a new StackTrace taken here is this constructor, so the message appends
            ' this class name and method name after the exception text.
            Dim exStack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & exStack.GetMethod.ReflectedType.ToString & vbCrLf & exStack.GetMethod.Name
            ' Exit Sub still passes through Finally, which displays the message built above.
            Exit Sub

        Finally
            ' Finally runs on normal completion, on the early exit and after an exception. The
            ' warning appears only if strMsg ended up non-empty.
            If strMsg <> "" Then
                ' ユーザーへメッセージ渡しダイアログ表示後、一覧に戻る
                Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort is the dialog result left on the form whenever setup reported a message.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub


    ''' <summary>
    ''' フォーム ロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_FK02_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' フォーム クロースイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_FK02_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Any error while disposing the data set is swallowed, so the INI saving below still runs.
        Try
            'DataSetの後始末
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
            End If
        Catch ex As Exception

        End Try


        '場所を前回値として記録する'
        If radBassuiCd.Checked = True Then
            ' Keys use the mode captured in the constructor, so the values land where the next
            ' open of the same mode reads them. The codes 0 code, 1 kana and 2 name match the
            ' constructor's Select, where 2 reaches Case Else.
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & m_iniFK02Mode, CStr(0))
        ElseIf radBassuiKm.Checked = True Then
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & m_iniFK02Mode, CStr(1))
        Else
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & m_iniFK02Mode, CStr(2))
        End If

        '表示順を前回値として記録する'
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Sort_" & m_iniFK02Mode, CStr(cboSortKey.SelectedIndex))

        '表示種別を前回値として記録する'
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortType_" & m_iniFK02Mode, CStr(cboSortType.SelectedIndex))

        ' 構成を前回値として記録する
        ' 0:なし 1:構成、2:完成品、3:構成と完成品、4:セット仕入、5:構成とセット仕入、6:完成品とセット仕入

        If chkKousei_Nasi.Checked = True And chkKousei_Kansei.Checked = True And chkKousei_Set.Checked = True Then
            ' 全て選択されていたなら設定値は0
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KouseiParam_" & m_iniFK02Mode, "0")
        Else
            ' 空の設定は0に初期化しておきます。
            Dim strSyokeihiChk As Integer = 0
            ' Builds the bit sum the constructor reads back: Nasi 1, Kansei 2, Set 4. For example,
            ' Kansei and Set give 6. With none checked the sum is 0, the same value written when
            ' all three are checked, so the constructor treats both as no saved filter.
            If chkKousei_Nasi.Checked = True Then
                strSyokeihiChk = strSyokeihiChk + 1
            End If
            If chkKousei_Kansei.Checked = True Then
                strSyokeihiChk = strSyokeihiChk + 2
            End If
            If chkKousei_Set.Checked = True Then
                strSyokeihiChk = strSyokeihiChk + 4
            End If

            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KouseiParam_" & m_iniFK02Mode, CStr(strSyokeihiChk))
        End If

        ' 諸経費を前回値として記録する
        If chkSyokeihiOff.Checked = True And chkSyokeihiOn.Checked = True Then
            ' Both boxes checked saves "0", meaning no saved filter.
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & m_iniFK02Mode, "0")
        Else
            ' どちらも選択されていないとき・・0, OFFのみが選択されているとき・・1, ONのみが選択されているとき・・2
            Dim strSyokeihiChk As Integer = 0
            ' Off adds 1 and On adds 2; for example, only On checked saves "2", and neither
            ' checked saves 0.
            If chkSyokeihiOff.Checked = True Then
                strSyokeihiChk = strSyokeihiChk + 1
            End If
            If chkSyokeihiOn.Checked = True Then
                strSyokeihiChk = strSyokeihiChk + 2
            End If

            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & m_iniFK02Mode, CStr(strSyokeihiChk))
        End If

        ' 外国を前回値として記録する
        If chkGaikoku_No.Checked = True And chkGaikoku_Yes.Checked = True Then
            ' Both boxes checked saves "0", the same value the constructor treats as no saved
            ' filter.
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GaikokuParam_" & m_iniFK02Mode, "0")
        Else
            ' ON/OFFのどちらにもチェックが入っていないとき・・0, No選択状態のとき・・1, Yes選択状態のとき・・2
            Dim strGaikokuChk As Integer = 0
            ' No adds 1 and Yes adds 2; for example, only No checked saves "1", and neither
            ' checked saves 0.
            If chkGaikoku_No.Checked = True Then
                strGaikokuChk = strGaikokuChk + 1
            End If
            If chkGaikoku_Yes.Checked = True Then
                strGaikokuChk = strGaikokuChk + 2
            End If

            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GaikokuParam_" & m_iniFK02Mode, CStr(strGaikokuChk))
        End If

    End Sub

End Class
