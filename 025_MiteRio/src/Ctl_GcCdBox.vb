' A code-entry box built on GcTextBox that checks a typed code against one of the master tables
' chosen by m_TargetMaster, then shows the matching names in optional labels and public string
' fields. There are two paths. Validating calls CdCheck for a silent lookup, but only when the
' text differs from m_PreVal. The space key or the dropdown button calls ShowSansyo, which opens a
' search with the second argument True; on a return of 0 it takes the chosen record, sets Text and
' the labels, and raises SansyoSelected. Both paths copy the shared gusrFK02_ record into this
' instance's usr field. Setting orgTargetMaster reapplies length and format through
' SubChangeCdBoxMstType and resets m_PreVal. The filter fields (m_SiyoFlg, m_ZaikoYou, the Kousei
' and Gaikoku values) must be set before the user types or searches, because both paths read them
' at call time.
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FK01
Imports MiteRio.FK02
Imports MiteRio.FK05
Imports MiteRio.FK06
Imports MiteRio.FK07
Imports MiteRio.FK72

Imports MiteRio.FKDef
Imports System.Math


''' <summary>
''' Every lookup result is stored in instance fields, so two boxes on one form keep separate
''' records, names and labels. During a search they share only the gusrFK02_ records that the FK02
''' functions fill.
''' </summary>
Public Class Ctl_GcCdBox
    Inherits GcTextBox

#Region " GUI変更用（マスタ読込対応） "

    ''' <summary>
    ''' These six colours are copied from CtlDef in initializeCollections. Enter, Leave and
    ''' ReadOnlyChanged choose which pair to apply, and while ReadOnly is True only the locked pair
    ''' is set, by ReadOnlyChanged.
    ''' </summary>
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color

#End Region

#Region " 検索用（更新時用）変数 "

    '前回更新処理実行時に設定されていたコード値（チェックエラーが発生した場合に再設定）
    Public m_PreCheckCd As String

#End Region

#Region " 検索用（検索後に使用）変数群 "

    '業務処理用変数
    Public usrToksk As gtypToksk_Rec
    ''' <summary>
    ''' usrSeqsk has the same record type as usrToksk, and ShowSansyo copies gusrFK02_Seqsk into
    ''' gusrFK02_Toksk when m_SeqSansyoGamen sends a Toksk search to the Seqsk screen. Both
    ''' assignments depend on the two records staying compatible.
    ''' </summary>
    Public usrSeqsk As gtypToksk_Rec
    Public usrSirsk As gtypSirsk_Rec
    ''' <summary>
    ''' usrSihsk shares its record type with usrSirsk for the same reason: a Sirsk search with
    ''' m_SeqSansyoGamen set copies gusrFK02_Sihsk into gusrFK02_Sirsk.
    ''' </summary>
    Public usrSihsk As gtypSirsk_Rec
    Public usrNounyu As gtypNounyu_Rec
    Public usrChokuso As gtypChokuso_Rec
    Public usrUnsou As gtypUnsou_Rec
    Public usrSoufu As gtypSoufu_Rec
    Public usrHin As gtypHin_Rec
    Public usrTekiyou As gtypTekiyou_Rec
    Public usrKoza As gtypKoza_Rec
    Public usrTanto As gtypTanto_Rec
    Public usrBuka As gtypBuka_Rec
    Public usrSouko As gtypSouko_Rec
    Public usrJigyou As gtypJigyou_Rec
    ''' <summary>
    ''' Tiku, the classification masters, Kaisyu, Busyo and MitTekiyo all use gtypBnr_Rec, so
    ''' CdCheck and ShowSansyo read BNR_CD and BNR_NM from each of them.
    ''' </summary>
    Public usrTiku As gtypBnr_Rec
    Public usrTokskBnr As gtypBnr_Rec
    Public usrSirskBnr As gtypBnr_Rec
    Public usrHinBnr As gtypBnr_Rec
    Public usrSoukoBnr As gtypBnr_Rec
    Public usrKaisyu As gtypBnr_Rec
    Public usrTuka As gtypTuka_Rec
    Public usrBusyo As gtypBnr_Rec
    Public usrMitTekiyo As gtypBnr_Rec

#End Region

#Region " 検索用（検索後に使用）変数群（同一フォーム複数利用対応） "

    ''' <summary>
    ''' All three bound labels are optional. Every write first checks Is Nothing, so a form can bind
    ''' none, some or all of them. For single-name masters such as Koza, Tiku and the
    ''' classifications, CdCheck writes the same name into both the Rm and Nm1 labels.
    ''' </summary>
    Protected m_RmLbl As Windows.Forms.Label
    Protected m_Nm1Lbl As Windows.Forms.Label
    Protected m_Nm2Lbl As Windows.Forms.Label
    Protected m_KrmLbl As Windows.Forms.Label

#End Region

#Region " 検索用（検索後に使用）変数群（データあり・なしを判別） "

    '１行目
    Public m_Rm As String
    '２行目
    Public m_Nm1 As String
    '３行目
    Public m_Nm2 As String

#End Region

#Region " 検索用（実行時に設定）変数群 "

    '事業所
    Public m_JigyouCd As String
    '構成チェック
    Public m_KouseiCheckOn As Integer
    ''' <summary>
    ''' m_KouseiCheckOn is passed to FK02_Search_Hin by both paths. m_KouseiLockOn is passed only by
    ''' ShowSansyo; CdCheck passes 0 in its place.
    ''' </summary>
    Public m_KouseiLockOn As Integer
    '外国為替チェック
    Public m_GaikokuCheckOn As Integer
    ''' <summary>
    ''' Only ShowSansyo passes m_GaikokuLockOn, and only to the Toksk, Seqsk, Sirsk and Sihsk
    ''' searches. CdCheck passes 0 there while still passing m_GaikokuCheckOn.
    ''' </summary>
    Public m_GaikokuLockOn As Integer
    '売掛先選択
    Public m_SeqSansyoGamen As Boolean

#End Region

#Region " 内部用変数 "

    ''' <summary>
    ''' 検索コントロールに設定するマスタタイプを定数化
    ''' </summary>
    Public Enum CdBoxMstType
        ''' <summary>
        ''' Members up to Tiku have explicit values 0 to 15. The rest are numbered by position:
        ''' TokskBnr1 = 16 through TokskBnr5 = 20, SirskBnr1 = 21 to 25, HinBnr1 = 26 to 31,
        ''' SoukoBnr = 32, Kaisyu = 33, Tuka = 34, Busyo = 35 and MitTekiyo = 36. Inserting a member
        ''' after Tiku shifts every later value.
        ''' </summary>
        Toksk = 0
        Seqsk = 1
        Sirsk = 2
        Sihsk = 3
        Nounyu = 4
        Chokuso = 5
        Unsou = 6
        Soufu = 7
        Hin = 8
        Tekiyou = 9
        Koza = 10
        Tanto = 11
        Buka = 12
        Jigyou = 13
        Souko = 14
        Tiku = 15
        ''' <summary>
        ''' The five TokskBnr members differ only in the digit "1" to "5" passed as the first
        ''' argument to FK02_Search_TokskBnr. SirskBnr uses the same scheme with "1" to "5", and
        ''' HinBnr with "1" to "6".
        ''' </summary>
        TokskBnr1
        TokskBnr2
        TokskBnr3
        TokskBnr4
        TokskBnr5
        SirskBnr1
        SirskBnr2
        SirskBnr3
        SirskBnr4
        SirskBnr5
        HinBnr1
        HinBnr2
        HinBnr3
        HinBnr4
        HinBnr5
        HinBnr6
        SoukoBnr
        Kaisyu
        Tuka
        Busyo
        MitTekiyo

    End Enum

    ''' <summary>
    ''' m_GaikokuCheckOn に入れる外国区分の絞込み（FK02GaikokuParam のビット）。契約・定期売上は
    ''' 海外の得意先を扱わないので、国内の得意先だけを出す
    ''' </summary>
    Public Enum GaikokuCheckOnOff As Integer
        ''' <summary>
        ''' The default in initializeCollections is 0, which sets no FK02GaikokuParam bits.
        ''' Assigning this member to m_GaikokuCheckOn sets just the Uti bit before the customer and
        ''' supplier searches run.
        ''' </summary>
        GaikokuCheckOn = FK02GaikokuParam.Uti
    End Enum

    ''' <summary>
    ''' m_GaikokuLockOn に入れる外国区分チェックのロック（FK02GaikokuParam のビット）。国内・外国とも変更不可
    ''' </summary>
    Public Enum GaikokuLockOn_Status As Integer
        ''' <summary>
        ''' Or merges the two flags, so this single value carries both the Uti and the Soto bit for
        ''' m_GaikokuLockOn.
        ''' </summary>
        GaikokuLockOn = FK02GaikokuParam.Uti Or FK02GaikokuParam.Soto
    End Enum

    ''' <summary>
    ''' Both SubChangeCdBoxMstType and the two lookup methods branch on this field. Any value they
    ''' do not list falls through their Select Case blocks and leaves format, text and names
    ''' unchanged.
    ''' </summary>
    Protected m_TargetMaster As CdBoxMstType '検索対象のマスタタイプ
    ''' <summary>
    ''' Validating reads this before it compares Text with m_PreVal. When it is False, leaving the
    ''' box never triggers a lookup, and names update only through ShowSansyo or a direct CdCheck
    ''' call.
    ''' </summary>
    Protected m_NeedValidCheck As Boolean '検索コントロールのValidating()時にCdCheck()を実行するか
    ''' <summary>
    ''' Only a search return of 15 consults this flag. With it False, a 15 leaves the typed text in
    ''' place; otherwise Text is replaced by the code from the copied record.
    ''' </summary>
    Protected m_InvalidCdClear As Boolean '名称が未取得の場合のTextBoxをクリアするか
    ''' <summary>
    ''' KeyPress reads this flag, which means a space typed into the box either opens the search or
    ''' is entered as an ordinary character.
    ''' </summary>
    Protected m_NeedKeyDownSansyo As Boolean '検索コントロールのKeyPress(空白キー入力)時に参照ボタンを押下扱いにするか
    ''' <summary>
    ''' Passed through to most FK02 searches. The Koza lookup in CdCheck ignores it and passes
    ''' FK02Siyokbn.SiyoAll, while ShowSansyo passes this value for Koza.
    ''' </summary>
    Protected m_SiyoFlg As FK02Siyokbn '使用区分（全件・有効のみ・無効のみ）
    ''' <summary>
    ''' Both paths convert this flag to 1 or 0 for the seventh argument of FK02_Search_Hin; no other
    ''' master reads it.
    ''' </summary>
    Protected m_ZaikoYou As Boolean '在庫用検索
    ''' <summary>
    ''' Starts as Nothing. VB compares Nothing as equal to "", so an empty box that loses focus
    ''' before any edit does not run CdCheck. Validating stores Text here after each check, so
    ''' leaving again without an edit skips the lookup.
    ''' </summary>
    Protected m_PreVal As String '前回チェック時のコード値
    Protected m_SansyoSelected As Boolean

#End Region

#Region " プロパティー "

    ''' <summary>
    ''' 名称（略称）を表示するラベル
    ''' </summary>
    Public Property orgLabelRm() As Windows.Forms.Label
        Get
            Return m_RmLbl
        End Get
        Set(ByVal Value As Windows.Forms.Label)
            m_RmLbl = Value
        End Set
    End Property

    ''' <summary>
    ''' 名称１を表示するラベル
    ''' </summary>
    Public Property orgLabelNm1() As Windows.Forms.Label
        Get
            Return m_Nm1Lbl
        End Get
        Set(ByVal Value As Windows.Forms.Label)
            m_Nm1Lbl = Value
        End Set
    End Property

    ''' <summary>
    ''' 名称２を表示するラベル
    ''' </summary>
    Public Property orgLabelNm2() As Windows.Forms.Label
        Get
            Return m_Nm2Lbl
        End Get
        Set(ByVal Value As Windows.Forms.Label)
            m_Nm2Lbl = Value
        End Set
    End Property

    ''' <summary>
    ''' 検索対象とするマスタの種類を指定．また，検索コントロールに設定するマスタタイプを指定（初期値：TOKSK）
    ''' </summary>
    Public Property orgTargetMaster() As CdBoxMstType
        Get
            Return m_TargetMaster
        End Get
        Set(ByVal Value As CdBoxMstType)
            ' The field must be set before SubChangeCdBoxMstType runs, because that method reads
            ' m_TargetMaster to pick the length and format.
            m_TargetMaster = Value
            ' The sentinel is twenty half-width apostrophes. The TextChanging handler refuses
            ' typed input containing that character, so the sentinel differs from any typed value
            ' and forces CdCheck on the next Validating, even if the text has not changed since
            ' the master type switched.
            m_PreVal = "''''''''''''''''''''"
            ' This reapplies MaxLength, Format and ImeMode for the new master. The current Text is
            ' not revalidated until the next Validating.
            SubChangeCdBoxMstType()
        End Set
    End Property

    ''' <summary>
    ''' 検索コントロールのValidating()時にCdCheck()を実行するか（初期値：True）
    ''' </summary>
    Public Property orgNeedValidCheck() As Boolean
        Get
            Return m_NeedValidCheck
        End Get
        Set(ByVal Value As Boolean)
            m_NeedValidCheck = Value
        End Set
    End Property

    ''' <summary>
    ''' 名称が未取得の場合のTextBoxをクリアするか（初期値：True）
    ''' </summary>
    Public Property orgInvalidCdClear() As Boolean
        Get
            Return m_InvalidCdClear
        End Get
        Set(ByVal Value As Boolean)
            m_InvalidCdClear = Value
        End Set
    End Property

    ''' <summary>
    ''' 検索コントロールのKeyPress(空白キー入力)時に参照ボタンを押下扱いにするか（初期値：True）
    ''' </summary>
    ''' <remarks>
    ''' GridControlで利用する場合はFalseを設定する
    ''' </remarks>
    Public Property orgNeedKeyDownSansyo() As Boolean
        Get
            Return m_NeedKeyDownSansyo
        End Get
        Set(ByVal Value As Boolean)
            m_NeedKeyDownSansyo = Value
        End Set
    End Property

    ''' <summary>
    ''' 検索する使用区分を設定（初期値：使用区分：ALL)
    ''' </summary>
    Public Property orgSiyoFlg() As FK02Siyokbn
        Get
            Return m_SiyoFlg
        End Get
        Set(ByVal Value As FK02Siyokbn)
            m_SiyoFlg = Value
        End Set
    End Property

    ''' <summary>
    ''' 在庫対応コード種類の場合に，在庫対応コードのみ検索
    ''' </summary>
    Public Property orgNeedZaikoYou() As Boolean
        Get
            Return m_ZaikoYou
        End Get
        Set(ByVal Value As Boolean)
            m_ZaikoYou = Value
        End Set
    End Property

#End Region

#Region " 遷移イベント "

#Region " 初期表示 "

    ''' <summary>
    ''' コンストラクタ（基本）
    ''' </summary>
    ''' <remarks>最初の制御開始点</remarks>
    Public Sub New()

        ' SideButtons is cleared right after this line, so after initializeCollections adds its
        ' DropDownButton that button is the only side button on a box built by this constructor.
        m_SeqSansyoGamen = False

        'DropdownButtonの選択画面参照ボタンは後から追加するため、一旦クリア
        Me.SideButtons.Clear()

        '基本プロパティー設定
        Call initializeCollections()

    End Sub
    ''' <summary>
    ''' コンストラクタ（基本2）
    ''' </summary>
    ''' <remarks>お作法で付属らしき物です</remarks>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)

        ' This constructor reaches the same defaults through initializeCollections, including the
        ' Toksk target and a DropDownButton added to SideButtons.
        m_SeqSansyoGamen = False

        '基本プロパティー設定
        Call initializeCollections()

    End Sub

    ''' <summary>
    ''' 基本プロパティーの初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub initializeCollections()


        '★基本システム設定（フォーカス時・フォーカスロスト時・ロック時）
        'フォーカス時の色
        m_fucusForeColor = CtlDef.fucusForeColor
        ' initializeCollections sets the colour pairs, the Toksk defaults, the editing behaviour
        ' and the search flags. Because m_TargetMaster is assigned directly rather than through
        ' orgTargetMaster, m_PreVal is left as Nothing here.
        m_fucusBackColor = CtlDef.fucusBackColor

        'フォーカスロスト時の色
        m_unfucusForeColor = CtlDef.unfucusForeColor
        m_unfucusBackColor = CtlDef.unfucusBackColor

        'ロック時の色
        m_lockedForeColor = CtlDef.lockedForeColor
        m_lockedBackColor = CtlDef.lockedBackColor


        '★基本システム設定（対象マスタ・ImeMode・Format）
        Me.m_TargetMaster = CdBoxMstType.Toksk
        ' MaxLength set here for Toksk (14) is counted in bytes because MaxLengthUnit is set to
        ' LengthUnit.Byte further down in this method. Values from later target changes use the
        ' same unit.
        SubChangeCdBoxMstType()


        '項目サイズ
        Me.Height = 19

        '間違えのないよう選択肢は最小限にする。
        '・テキスト全選択設定（クリック時・フォーカス時）
        Me.HighlightText = True

        '文字のセンタリング
        Me.ContentAlignment = ContentAlignment.MiddleLeft

        '・スペース扱い（半角・全角・改行）
        Me.AllowSpace = AllowSpace.Both

        '入力文字数単位
        Me.MaxLengthUnit = LengthUnit.Byte

        '・枠外テキスト代替表示
        Me.Ellipsis = EllipsisMode.EllipsisEnd

        '    ・内部Autosizeの停止（引伸し対応の為とmsgが出ていた為）
        '・複数行テキストモード（初期値）
        Me.AcceptsCrLf = CrLfMode.Cut

        'サイドボタン（参照ボタン追加）
        Me.SideButtons.Add(New DropDownButton)

        '罫線なし（フォーカスが外れたとき・ロック時”Flat”を、フォーカス時Flatだと文字部分に枠　線が入ってしまうので”Standard”）
        Me.FlatStyle = FlatStyleEx.Standard

        '検索用初期設定
        m_NeedValidCheck = True
        ' These defaults turn on Validating checks, clearing of unmatched codes and the space-key
        ' search. They search every usage class and skip the stock-only item filter.
        m_InvalidCdClear = True
        m_NeedKeyDownSansyo = True
        m_SiyoFlg = FK02Siyokbn.SiyoAll
        m_ZaikoYou = False

        '構成チェック
        m_KouseiCheckOn = 0
        ' Zero leaves the Kousei filter and lock unset until a form assigns them.
        m_KouseiLockOn = 0
        '外国為替チェック
        m_GaikokuCheckOn = 0
        ' Zero means no FK02GaikokuParam bits, so the foreign-type filter and lock stay off until
        ' a form assigns the enum values declared above.
        m_GaikokuLockOn = 0


    End Sub

#End Region

#End Region

#Region " 表示イベント "

    ''' <summary>
    ''' 編集モードのフォーカス時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ctl_CdBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        ' When read-only, the locked colours from ReadOnlyChanged stay in place. The three name
        ' fields are cleared instead, so a caller that reads m_Rm after focusing a locked box gets
        ' "".
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        Else
            m_Rm = ""
            m_Nm1 = ""
            m_Nm2 = ""
        End If

    End Sub

#End Region

#Region " キー入力 "

    ''' <summary>
    ''' 編集モードのキー入力時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">
    ''' e.KeyChar(Char)：キー入力された文字  ※ただし「特殊キー」は不明の対応コード「４」が入る
    ''' </param>
    ''' <remarks></remarks>
    Private Sub Ctl_CdBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' A read-only box ignores typed characters here, so neither space form can open the
        ' search.
        If Me.ReadOnly = True Then Exit Sub

        'GridControlで検索コントロールを利用する場合、検索コントロールのKeyPressは参照ボタンを自動的に押下するため、キー制御しない
        If orgNeedKeyDownSansyo Then

            'スペースキー
            If e.KeyChar = " " Or e.KeyChar = "　" Then

                '参照ボタンを押下扱い
                Dim e2 As New KeyEventArgs(Keys.Space)
                ' Keys.Space is one of the two key codes ShowSansyo accepts. Both half-width and
                ' full-width spaces map to it.
                ShowSansyo(e2)
                ' Marking the key handled stops the space from being inserted into Text, so the
                ' code is not altered by the key that opened the search.
                e.Handled = True

            End If

        End If

    End Sub

#End Region

#Region " フォーカスロスト "

    ''' <summary>
    ''' 編集モードのフォーカスロスト時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ctl_CdBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

        ' Editable boxes return to the unfocused colours. A read-only box keeps its locked
        ' colours.
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        Else
            'ロック時
        End If

    End Sub

#End Region

#Region " ロック "

    ''' <summary>
    ''' ロック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ctl_CdBox_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReadOnlyChanged

        With Me

            If .ReadOnly Then
                ' Every side button is disabled, including the DropDownButton added in
                ' initializeCollections, so a locked box cannot open the search through the
                ' button.
                For w_cnt As Integer = 0 To .SideButtons.Count - 1
                    .SideButtons(w_cnt).Enabled = False
                Next
                ' The locked colours are applied regardless of focus. Enter and Leave leave them
                ' alone while ReadOnly stays True.
                Me.ForeColor = m_lockedForeColor
                Me.BackColor = m_lockedBackColor
            Else
                For w_cnt As Integer = 0 To .SideButtons.Count - 1
                    .SideButtons(w_cnt).Enabled = True
                Next
                ' When the box is unlocked while focused, the focus colours apply at once instead
                ' of waiting for the next Enter.
                If Me.Focused Then
                    Me.ForeColor = m_fucusForeColor
                    Me.BackColor = m_fucusBackColor
                Else
                    Me.ForeColor = m_unfucusForeColor
                    Me.BackColor = m_unfucusBackColor
                End If
            End If


        End With

    End Sub

#End Region

#Region " 入力データチェック "

    ''' <summary>
    ''' フォーカス（入力カーソル）が無くなる場合
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ctl_CdBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating

        ' Read-only boxes skip the lookup, so their Text, labels and name fields stay as they
        ' were.
        If Me.ReadOnly Then Exit Sub

        If m_NeedValidCheck = True Then
            '前回チェック時から変更がある場合のみチェック
            If Text <> m_PreVal Then
                CdCheck()
                ' The value saved is Text after CdCheck, which may already be the rewritten code,
                ' so the next Validating compares against the code actually shown.
                m_PreVal = Text
            End If
        End If
    End Sub

#End Region

#Region " 選択（マスタ参照）（未使用のため削除検討） "

    ''' <summary>
    ''' 選択(マスタ参照)ﾎﾞﾀﾝ押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ctl_CdBox_DropDownOpening(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs) Handles MyBase.DropDownOpening

        ' The side button goes through the same ShowSansyo logic as the space key, using Keys.F4,
        ' the other accepted key code.
        If Not (Me.ReadOnly) Then
            '参照ボタンを押下扱い
            Dim e2 As New KeyEventArgs(Keys.F4)
            ShowSansyo(e2)
            ' Cancelling stops GcTextBox from opening its own dropdown, so the search screen is
            ' the only popup this button shows.
            e.Cancel = True
        Else
            ' A read-only box cancels as well, so its button never opens anything even if it is
            ' still enabled.
            e.Cancel = True
        End If

    End Sub

#End Region

#Region " プロパティー変更時のマスタ別初期設定 "

    ''' <summary>
    ''' 検索コントロールのプロパティーをマスタごとに設定する
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub SubChangeCdBoxMstType()

        ' Each case sets MaxLength in bytes and sets the input format. For example Jigyou allows 2
        ' bytes, Tuka and MitTekiyo 3, Koza and the classifications 4, Tekiyou and Busyo 7, and
        ' the customer, supplier, delivery, transport, send-to and item codes 14.
        Select Case m_TargetMaster

            '得意先マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Toksk, CdBoxMstType.Seqsk

                ' Toksk, Seqsk, Sirsk, Sihsk, Nounyu, Chokuso and Hin take Format and ImeMode from
                ' the shared gusrEditerCharSet_MstCd, so changing that shared value changes all of
                ' these masters together.
                Me.MaxLength = 14
                Me.Format = gusrEditerCharSet_MstCd.Format
                Me.ImeMode = gusrEditerCharSet_MstCd.ImeMode

            '仕入先マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Sirsk, CdBoxMstType.Sihsk

                Me.MaxLength = 14
                Me.Format = gusrEditerCharSet_MstCd.Format
                Me.ImeMode = gusrEditerCharSet_MstCd.ImeMode

            '納入先マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Nounyu
                Me.MaxLength = 14
                Me.Format = gusrEditerCharSet_MstCd.Format
                Me.ImeMode = gusrEditerCharSet_MstCd.ImeMode

            '直送先マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Chokuso
                Me.MaxLength = 14
                Me.Format = gusrEditerCharSet_MstCd.Format
                Me.ImeMode = gusrEditerCharSet_MstCd.ImeMode

            '運送手マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Unsou
                Me.MaxLength = 14
                ' Unsou, Soufu, Tekiyou and Koza disable the IME and use the "Aa9" format. Most of
                ' the other short-code masters use "Aa9#".
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"

            '送付先マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Soufu
                Me.MaxLength = 14
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"

            '品物マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Hin
                Me.MaxLength = 14
                Me.Format = gusrEditerCharSet_MstCd.Format
                Me.ImeMode = gusrEditerCharSet_MstCd.ImeMode

            '摘要マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Tekiyou
                ' Tekiyou shares the "Aa9" format with Unsou but allows only 7 bytes instead of
                ' 14.
                Me.MaxLength = 7
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"

            '口座マスタ
            Case CdBoxMstType.Koza
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9"

            '担当者マスタ
            Case CdBoxMstType.Tanto
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '部課マスタ
            Case CdBoxMstType.Buka
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '事業所マスタ
            Case CdBoxMstType.Jigyou
                ' Jigyou is the narrowest code, at 2 bytes.
                Me.MaxLength = 2
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '倉庫マスタ
            Case CdBoxMstType.Souko
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '地区マスタ
            Case CdBoxMstType.Tiku
                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '得意先分類
            Case CdBoxMstType.TokskBnr1, CdBoxMstType.TokskBnr2, CdBoxMstType.TokskBnr3, _
                    CdBoxMstType.TokskBnr4, CdBoxMstType.TokskBnr5

                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '仕入先分類
            Case CdBoxMstType.SirskBnr1, CdBoxMstType.SirskBnr2, CdBoxMstType.SirskBnr3, _
                    CdBoxMstType.SirskBnr4, CdBoxMstType.SirskBnr5

                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '品物分類
            Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3, _
                    CdBoxMstType.HinBnr4, CdBoxMstType.HinBnr5, CdBoxMstType.HinBnr6

                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '倉庫分類
            Case CdBoxMstType.SoukoBnr

                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '回収条件
            Case CdBoxMstType.Kaisyu

                Me.MaxLength = 4
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '通貨マスタコード
            Case CdBoxMstType.Tuka

                ' Tuka allows 3 bytes, the same as MitTekiyo below.
                Me.MaxLength = 3
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '部署マスタコード
            Case CdBoxMstType.Busyo

                ' 7 bytes here matches Tekiyou's limit.
                Me.MaxLength = 7 '6文字+数字1文字
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

            '見積摘要マスタコード
            Case CdBoxMstType.MitTekiyo

                Me.MaxLength = 3
                Me.ImeMode = ImeMode.Disable
                Me.Format = "Aa9#"

        End Select

    End Sub

#End Region

#Region " 入力データチェック実行（検索コントロールのValidating時，検索実行） "

    ''' <summary>
    ''' 入力データチェックを行う
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CdCheck()

        ' w_Count holds the FK02 search return; the only value this method tests is 15.
        Dim w_Count As Integer

        ' Text is saved before the lookup can rewrite it, so m_PreCheckCd still holds the entry as
        ' typed after CdCheck returns.
        m_PreCheckCd = Text


        '存在チェック
        Select Case m_TargetMaster

            '得意先マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Toksk
                ' The second argument False selects the silent lookup; ShowSansyo passes True. The
                ' Jigyou filter is "" and the foreign lock is 0 here, while m_GaikokuCheckOn still
                ' narrows the match.
                w_Count = FK02_Search_Toksk(Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)

                '売掛先設定
                usrToksk = gusrFK02_Toksk

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    ' Reached unless the return is 15 with clearing off. The trimmed strings are
                    ' compared so that padding alone causes no rewrite. Example: typed " 12" and
                    ' record "12  " both trim to "12", so Text is unchanged; a different trimmed
                    ' code replaces Text and marks Modified.
                    If Text.Trim <> usrToksk.TOKSK_CD.Trim Then
                        ' Modified is set before Text is assigned, so a code corrected by the
                        ' lookup counts as a change even though the user did not type it.
                        Me.Modified = True
                        Text = Trim(usrToksk.TOKSK_CD)
                    End If
                End If

                '何も検索がない状態での分岐用に変数に格納（←都度検索するため不要？）
                '1行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrToksk.TOKSK_RM)
                '2行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrToksk.TOKSK_NM1)
                '3行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrToksk.TOKSK_NM2)
                '【変数】の格納は上と下どちらが良い？（放置するわけにもいかず）
                m_Rm = Trim(usrToksk.TOKSK_RM)
                ' Names are trimmed here, whereas ShowSansyo stores them untrimmed. Labels and
                ' fields are written whatever the return value, so they show whatever the copied
                ' record holds, even after a 15 that kept the typed text.
                m_Nm1 = Trim(usrToksk.TOKSK_NM1)
                m_Nm2 = Trim(usrToksk.TOKSK_NM2)

            '売掛先マスタ
            Case CdBoxMstType.Seqsk
                ' Seqsk follows the same pattern as Toksk, with the same arguments, but reads the
                ' SEQSK_ fields of a record of the same type.
                w_Count = FK02_Search_Seqsk(Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)

                '売掛先設定
                usrSeqsk = gusrFK02_Seqsk

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrSeqsk.SEQSK_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrSeqsk.SEQSK_CD)
                    End If
                End If

                '何も検索がない状態での分岐用に変数に格納（←都度検索するため不要？）
                '1行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSeqsk.SEQSK_RM)
                '2行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSeqsk.SEQSK_NM1)
                '3行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSeqsk.SEQSK_NM2)
                '【変数】の格納は上と下どちらが良い？（放置するわけにもいかず）
                m_Rm = Trim(usrSeqsk.SEQSK_RM)
                m_Nm1 = Trim(usrSeqsk.SEQSK_NM1)
                m_Nm2 = Trim(usrSeqsk.SEQSK_NM2)

            '売掛仕入先マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Sirsk
                ' Sirsk uses the same filter arguments as the customer searches: m_GaikokuCheckOn
                ' is passed, and the Jigyou filter and lock are empty.
                w_Count = FK02_Search_Sirsk(Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)

                '仕入先設定
                usrSirsk = gusrFK02_Sirsk

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrSirsk.SIRSK_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrSirsk.SIRSK_CD)
                    End If
                End If

                '何も検索がない状態での分岐用に変数に格納（←都度検索するため不要？）
                '1行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSirsk.SIRSK_RM)
                '2行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSirsk.SIRSK_NM1)
                '3行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSirsk.SIRSK_NM2)
                '【変数】の格納は上と下どちらが良い？（放置するわけにもいかず）
                m_Rm = Trim(usrSirsk.SIRSK_RM)
                m_Nm1 = Trim(usrSirsk.SIRSK_NM1)
                m_Nm2 = Trim(usrSirsk.SIRSK_NM2)

            '仕入先マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Sihsk
                ' Sihsk mirrors Sirsk but fills usrSihsk from gusrFK02_Sihsk.
                w_Count = FK02_Search_Sihsk(Text, False, m_SiyoFlg, "", m_GaikokuCheckOn, 0)
                '仕入先設定
                usrSihsk = gusrFK02_Sihsk

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrSihsk.SIHSK_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrSihsk.SIHSK_CD)
                    End If
                End If

                '何も検索がない状態での分岐用に変数に格納（←都度検索するため不要？）
                '1行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSihsk.SIHSK_RM)
                '2行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSihsk.SIHSK_NM1)
                '3行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSihsk.SIHSK_NM2)
                '【変数】の格納は上と下どちらが良い？（放置するわけにもいかず）
                m_Rm = Trim(usrSihsk.SIHSK_RM)
                m_Nm1 = Trim(usrSihsk.SIHSK_NM1)
                m_Nm2 = Trim(usrSihsk.SIHSK_NM2)

            '納入先マスタ
            Case CdBoxMstType.Nounyu
                ' Unlike ShowSansyo, the delivery search here passes "" as its last argument. It
                ' takes no foreign-type arguments.
                w_Count = FK02_Search_Nounyusaki("", Text, False, m_SiyoFlg, "")

                '納入先設定
                usrNounyu = gusrFK02_Nounyu

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrNounyu.NOUNYU_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrNounyu.NOUNYU_CD)
                    End If
                End If

                '何も検索がない状態での分岐用に変数に格納（←都度検索するため不要？）
                '1行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrNounyu.NOUNYU_RM)
                '2行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrNounyu.NOUNYU_NM1)
                '3行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrNounyu.NOUNYU_NM2)
                '【変数】の格納は上と下どちらが良い？（放置するわけにもいかず）
                m_Rm = Trim(usrNounyu.NOUNYU_RM)
                m_Nm1 = Trim(usrNounyu.NOUNYU_NM1)
                m_Nm2 = Trim(usrNounyu.NOUNYU_NM2)

            '直送先マスタ
            Case CdBoxMstType.Chokuso
                w_Count = FK02_Search_Chokuso("", Text, False, m_SiyoFlg, "")

                '直送先設定
                usrChokuso = gusrFK02_Chokuso

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrChokuso.CHOKUSO_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrChokuso.CHOKUSO_CD)
                    End If
                End If

                '何も検索がない状態での分岐用に変数に格納（←都度検索するため不要？）
                '1行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrChokuso.CHOKUSO_RM)
                '2行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrChokuso.CHOKUSO_NM1)
                '3行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrChokuso.CHOKUSO_NM2)
                '【変数】の格納は上と下どちらが良い？（放置するわけにもいかず）
                m_Rm = Trim(usrChokuso.CHOKUSO_RM)
                m_Nm1 = Trim(usrChokuso.CHOKUSO_NM1)
                m_Nm2 = Trim(usrChokuso.CHOKUSO_NM2)

            '運送手マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Unsou
                ' The transport search takes only code, mode and usage class.
                w_Count = FK02_Search_Unsou(Text, False, m_SiyoFlg)

                '運送手マスタ設定
                usrUnsou = gusrFK02_Unsou

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrUnsou.UNSOU_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrUnsou.UNSOU_CD)
                    End If
                End If

                '運送手マスタ
                '下１行目（あればRmLbl、なければNm1Lbl）
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrUnsou.UNSOU_NM)
                ' Only the Nm1 label and m_Nm1 are set for this master. m_Rm and m_Nm2 keep
                ' whatever an earlier lookup left in them, whereas ShowSansyo writes UNSOU_NM into
                ' both m_Rm and m_Nm1.
                m_Nm1 = Trim(usrUnsou.UNSOU_NM)

            '送付先マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Soufu
                ' The send-to master has three names and fills all three labels and fields, like
                ' the customer masters.
                w_Count = FK02_Search_Soufu(Text, False, m_SiyoFlg)

                '送付先マスタ設定
                usrSoufu = gusrFK02_Soufu

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrSoufu.SOUFU_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrSoufu.SOUFU_CD)
                    End If
                End If

                '送付先マスタ
                '１行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSoufu.SOUFU_RM)
                '２行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSoufu.SOUFU_NM1)
                '３行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSoufu.SOUFU_NM2)
                m_Rm = Trim(usrSoufu.SOUFU_RM)
                m_Nm1 = Trim(usrSoufu.SOUFU_NM1)
                m_Nm2 = Trim(usrSoufu.SOUFU_NM2)

            '品物マスタ（KeyPress、KeyChar）
            Case CdBoxMstType.Hin
                ' The Boolean is converted to the 1 or 0 that FK02_Search_Hin takes as its seventh
                ' argument.
                Dim w_ZaikoYou As Integer
                If m_ZaikoYou Then
                    w_ZaikoYou = 1
                Else
                    w_ZaikoYou = 0
                End If
                ' Besides the stock flag, m_KouseiCheckOn is passed and the Kousei lock is 0. The
                ' Jigyou filter, sixth argument, is "" here, whereas ShowSansyo passes the current
                ' Jigyou setting.
                w_Count = FK02_Search_Hin(Text, False, m_SiyoFlg, "", "", "", w_ZaikoYou, m_KouseiCheckOn, 0, "", 0, 0)

                '品物マスタ
                usrHin = gusrFK02_Hin

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrHin.HIN_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrHin.HIN_CD)
                    End If
                End If

                '品物マスタ
                '１行目
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrHin.HIN_RM)
                '２行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrHin.HIN_NM)
                '３行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrHin.HIN_NM2)
                m_Rm = Trim(usrHin.HIN_RM)
                m_Nm1 = Trim(usrHin.HIN_NM)
                m_Nm2 = Trim(usrHin.HIN_NM2)

            '摘要マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Tekiyou
                ' The remark search takes no usage-class filter, so orgSiyoFlg has no effect on
                ' this master.
                w_Count = FK02_Search_Tekiyou(Text, False)

                '摘要マスタ設定
                usrTekiyou = gusrFK02_Tekiyou

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrTekiyou.TEKI_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrTekiyou.TEKI_CD)
                    End If
                End If


                '３行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTekiyou.TEKI_NM1)
                '４行目
                If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrTekiyou.TEKI_NM2)
                ' m_Rm is cleared explicitly because remark records carry no short name. No Rm
                ' label is written, so a bound Rm label keeps its old text.
                m_Rm = ""
                m_Nm1 = Trim(usrTekiyou.TEKI_NM1)
                m_Nm2 = Trim(usrTekiyou.TEKI_NM2)

            '口座マスタ
            Case CdBoxMstType.Koza

                ' The usage class is fixed at SiyoAll here, so an account excluded by orgSiyoFlg
                ' in the search screen still matches on Validating.
                w_Count = FK02_Search_Koza(Text, False, FK02Siyokbn.SiyoAll)

                '口座マスタ設定
                usrKoza = gusrFK02_Koza

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrKoza.KOZA_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrKoza.KOZA_CD)
                    End If
                End If

                'RmLbl設定
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrKoza.KOZA_NM)
                ' Both labels receive KOZA_NM, since the account record offers one name.
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrKoza.KOZA_NM)
                m_Rm = Trim(usrKoza.KOZA_NM)
                m_Nm1 = Trim(usrKoza.KOZA_NM)
                m_Nm2 = ""

            '担当者マスタ
            Case CdBoxMstType.Tanto

                ' The two trailing arguments are "" on both paths.
                w_Count = FK02_Search_Tanto(Text, False, m_SiyoFlg, "", "")

                '担当者マスタ設定
                usrTanto = gusrFK02_Tanto

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrTanto.TAN_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrTanto.TAN_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTanto.TAN_RM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTanto.TAN_NM)
                m_Rm = Trim(usrTanto.TAN_RM)
                m_Nm1 = Trim(usrTanto.TAN_NM)
                m_Nm2 = ""

            '部課マスタ（ひらがか入力可能、半角カナも許容）
            Case CdBoxMstType.Buka
                ' The department search takes a code, the mode and "" only; no usage-class filter
                ' is applied.
                w_Count = FK02_Search_Buka(Text, False, "")

                '部課マスタ設定
                usrBuka = gusrFK02_Buka

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrBuka.BUKA_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrBuka.BUKA_CD)
                    End If
                End If

                '部課マスタ
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrBuka.BUKA_RM)
                '２行目
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrBuka.BUKA_NM)
                m_Rm = Trim(usrBuka.BUKA_RM)
                m_Nm1 = Trim(usrBuka.BUKA_NM)
                m_Nm2 = ""

            '事業所マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Jigyou
                ' The Jigyou lookup takes no filters at all, either here or in ShowSansyo.
                w_Count = FK02_Search_Jigyou(Text, False)

                '事業所マスタ設定
                usrJigyou = gusrFK02_Jigyou

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrJigyou.JIGYOU_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrJigyou.JIGYOU_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrJigyou.JIGYOU_RM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrJigyou.JIGYOU_NM)
                m_Rm = Trim(usrJigyou.JIGYOU_RM)
                m_Nm1 = Trim(usrJigyou.JIGYOU_NM)
                m_Nm2 = ""

            '倉庫マスタ（ひらがな入力可能・半角カナも許容）
            Case CdBoxMstType.Souko
                ' The warehouse lookup passes m_SiyoFlg with an empty Jigyou filter, whereas
                ' ShowSansyo passes the current Jigyou setting.
                w_Count = FK02_Search_Souko(Text, False, m_SiyoFlg, "")

                '倉庫マスタ設定
                usrSouko = gusrFK02_Souko

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrSouko.SOUKO_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrSouko.SOUKO_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSouko.SOUKO_RM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSouko.SOUKO_NM)
                m_Rm = Trim(usrSouko.SOUKO_RM)
                m_Nm1 = Trim(usrSouko.SOUKO_NM)
                m_Nm2 = ""

            '地区マスタ
            Case CdBoxMstType.Tiku
                ' CdCheck fills both the Rm and Nm1 labels from BNR_NM, but ShowSansyo fills only
                ' the Rm label for Tiku.
                w_Count = FK02_Search_Tiku(Text, False)

                '地区マスタ設定
                usrTiku = gusrFK02_Tiku

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrTiku.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrTiku.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTiku.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTiku.BNR_NM)
                m_Rm = Trim(usrTiku.BNR_NM)
                m_Nm1 = Trim(usrTiku.BNR_NM)
                m_Nm2 = ""

            '得意先分類
            Case CdBoxMstType.TokskBnr1, CdBoxMstType.TokskBnr2, CdBoxMstType.TokskBnr3, _
                    CdBoxMstType.TokskBnr4, CdBoxMstType.TokskBnr5

                ' The digit chosen here selects which of the five customer classifications is
                ' searched. All five results land in the same gusrFK02_TokskBnr record.
                Select Case m_TargetMaster
                    Case CdBoxMstType.TokskBnr1
                        w_Count = FK02_Search_TokskBnr("1", Text, False)
                    Case CdBoxMstType.TokskBnr2
                        w_Count = FK02_Search_TokskBnr("2", Text, False)
                    Case CdBoxMstType.TokskBnr3
                        w_Count = FK02_Search_TokskBnr("3", Text, False)
                    Case CdBoxMstType.TokskBnr4
                        w_Count = FK02_Search_TokskBnr("4", Text, False)
                    Case CdBoxMstType.TokskBnr5
                        w_Count = FK02_Search_TokskBnr("5", Text, False)
                End Select

                '得意先分類マスタ設定
                usrTokskBnr = gusrFK02_TokskBnr

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrTokskBnr.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrTokskBnr.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTokskBnr.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTokskBnr.BNR_NM)
                m_Rm = Trim(usrTokskBnr.BNR_NM)
                m_Nm1 = Trim(usrTokskBnr.BNR_NM)
                m_Nm2 = ""

            '仕入先分類
            Case CdBoxMstType.SirskBnr1, CdBoxMstType.SirskBnr2, CdBoxMstType.SirskBnr3, _
                    CdBoxMstType.SirskBnr4, CdBoxMstType.SirskBnr5

                ' Same digit scheme for supplier classifications 1 to 5.
                Select Case m_TargetMaster
                    Case CdBoxMstType.SirskBnr1
                        w_Count = FK02_Search_SirskBnr("1", Text, False)
                    Case CdBoxMstType.SirskBnr2
                        w_Count = FK02_Search_SirskBnr("2", Text, False)
                    Case CdBoxMstType.SirskBnr3
                        w_Count = FK02_Search_SirskBnr("3", Text, False)
                    Case CdBoxMstType.SirskBnr4
                        w_Count = FK02_Search_SirskBnr("4", Text, False)
                    Case CdBoxMstType.SirskBnr5
                        w_Count = FK02_Search_SirskBnr("5", Text, False)
                End Select

                '仕入先分類マスタ設定
                usrSirskBnr = gusrFK02_SirskBnr

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrSirskBnr.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrSirskBnr.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSirskBnr.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSirskBnr.BNR_NM)
                m_Rm = Trim(usrSirskBnr.BNR_NM)
                m_Nm1 = Trim(usrSirskBnr.BNR_NM)
                m_Nm2 = ""

            '品物分類
            Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3, _
                    CdBoxMstType.HinBnr4, CdBoxMstType.HinBnr5, CdBoxMstType.HinBnr6

                ' Item classifications go up to "6", one more level than the customer and supplier
                ' ones.
                Select Case m_TargetMaster
                    Case CdBoxMstType.HinBnr1
                        w_Count = FK02_Search_HinBnr("1", Text, False)
                    Case CdBoxMstType.HinBnr2
                        w_Count = FK02_Search_HinBnr("2", Text, False)
                    Case CdBoxMstType.HinBnr3
                        w_Count = FK02_Search_HinBnr("3", Text, False)
                    Case CdBoxMstType.HinBnr4
                        w_Count = FK02_Search_HinBnr("4", Text, False)
                    Case CdBoxMstType.HinBnr5
                        w_Count = FK02_Search_HinBnr("5", Text, False)
                    Case CdBoxMstType.HinBnr6
                        w_Count = FK02_Search_HinBnr("6", Text, False)
                End Select

                '品物分類マスタ設定
                usrHinBnr = gusrFK02_HinBnr

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrHinBnr.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrHinBnr.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrHinBnr.BNR_NM)
                m_Rm = Trim(usrHinBnr.BNR_NM)
                m_Nm1 = Trim(usrHinBnr.BNR_NM)
                m_Nm2 = ""

            '倉庫分類
            Case CdBoxMstType.SoukoBnr

                ' The warehouse classification has a single level, so no digit is passed.
                w_Count = FK02_Search_SoukoBnr(Text, False)

                '倉庫分類設定
                usrSoukoBnr = gusrFK02_SoukoBnr

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrSoukoBnr.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrSoukoBnr.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSoukoBnr.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSoukoBnr.BNR_NM)
                m_Rm = Trim(usrSoukoBnr.BNR_NM)
                m_Nm1 = Trim(usrSoukoBnr.BNR_NM)
                m_Nm2 = ""

            '回収条件
            Case CdBoxMstType.Kaisyu

                ' The collection-term lookup follows the BNR pattern with no level digit.
                w_Count = FK02_Search_Kaisyu(Text, False)

                '回収条件設定
                usrKaisyu = gusrFK02_Kaisyu

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrKaisyu.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrKaisyu.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrKaisyu.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrKaisyu.BNR_NM)
                m_Rm = Trim(usrKaisyu.BNR_NM)
                m_Nm1 = Trim(usrKaisyu.BNR_NM)
                m_Nm2 = ""

            '通貨マスタコード
            Case CdBoxMstType.Tuka

                ' The third argument is "" here. ShowSansyo passes the current year and month
                ' instead.
                w_Count = FK02_Search_Tuka(Text, False, "")

                '通貨コード設定
                usrTuka = gusrFK02_Tuka

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrTuka.TUKA_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrTuka.TUKA_CD)
                    End If
                End If

                ' The Rm label shows TUKA_KIGO, not a short name, while Nm1 shows TUKA_NM.
                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTuka.TUKA_KIGO)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTuka.TUKA_NM)
                m_Rm = Trim(usrTuka.TUKA_KIGO)
                m_Nm1 = Trim(usrTuka.TUKA_NM)
                m_Nm2 = ""

            '部署マスタコード
            Case CdBoxMstType.Busyo

                ' Busyo reads BNR_CD and BNR_NM like the classification masters and writes the
                ' same name to both labels.
                w_Count = FK02_Search_Busyo(Text, False)

                '部署コード設定
                usrBusyo = gusrFK02_Busyo

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrBusyo.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrBusyo.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrBusyo.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrBusyo.BNR_NM)
                m_Rm = Trim(usrBusyo.BNR_NM)
                m_Nm1 = Trim(usrBusyo.BNR_NM)
                m_Nm2 = ""

            '見積摘要マスタコード
            Case CdBoxMstType.MitTekiyo

                ' The quotation remark lookup ends the chain. A target outside every listed case
                ' leaves the text, labels and fields untouched.
                w_Count = FK02_Search_MitTekiyo(Text, False)

                '見積摘要コード設定
                usrMitTekiyo = gusrFK02_MitTekiyo

                'If (判別完了かつ不明エラーあり) Then
                If w_Count = 15 And Not m_InvalidCdClear Then
                    'エラーでもクリアしない場合抜ける
                Else
                    If Text.Trim <> usrMitTekiyo.BNR_CD.Trim Then
                        Me.Modified = True
                        Text = Trim(usrMitTekiyo.BNR_CD)
                    End If
                End If

                If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrMitTekiyo.BNR_NM)
                If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrMitTekiyo.BNR_NM)
                m_Rm = Trim(usrMitTekiyo.BNR_NM)
                m_Nm1 = Trim(usrMitTekiyo.BNR_NM)
                m_Nm2 = ""

        End Select

    End Sub

#End Region

#Region " 参照検索ロジック "

    ''' <summary>
    ''' 検索実行。マスタメンテ用画面の情報を取得する．
    ''' </summary>
    ''' <param name="e">KeyCodeのKey.Space の場合，ValidateをFalseで実行する．</param>
    ''' <remarks></remarks>
    Public Sub ShowSansyo(ByVal e As KeyEventArgs)

        'データが見つかった場合作動
        Dim w_KakuteiData As Integer
        'データ確定時に選択された
        Dim w_Sentaku As Boolean = False
        '検索画面前の値を保管し、データ分岐に使用
        Dim w_Modified As Boolean = Me.Modified


        '検索開始処理。スペースもしくは、F4キー入力時に呼び出される。
        Select Case e.KeyCode
            ' Only Space (from KeyPress) and F4 (from DropDownOpening) open a search; any other
            ' key code returns at once. Each case calls the FK02 search with True and treats a
            ' return of 0 as a confirmed choice. m_PreVal is not updated, so the next Validating
            ' normally runs CdCheck again on the chosen code.
            Case Keys.Space, Keys.F4

                '事業所
                Dim w_strJigyou As String
                ' When the configured initial Jigyou mode is Nasi, the search screens get "".
                ' Otherwise they get gstrInpJigyou. The Toksk, Seqsk, Sirsk, Sihsk, Nounyu,
                ' Chokuso, Hin and Souko searches receive this value.
                If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.Nasi Then
                    w_strJigyou = ""
                Else
                    w_strJigyou = gstrInpJigyou
                End If


                '存在チェック
                Select Case m_TargetMaster

                    '得意先マスタ（KeyPress、KeyChar）
                    Case CdBoxMstType.Toksk

                        '画面選択
                        If Not m_SeqSansyoGamen Then
                            ' With m_SeqSansyoGamen False, the customer search opens directly,
                            ' using both Gaikoku filter fields and the Jigyou value.
                            w_KakuteiData = FK02_Search_Toksk(Me.Text, True, m_SiyoFlg, w_strJigyou, m_GaikokuCheckOn, m_GaikokuLockOn)

                            '売掛仕入先
                        Else
                            'Toksk→Seqsk
                            w_KakuteiData = FK02_Search_Seqsk(Me.Text, True, m_SiyoFlg, w_strJigyou, m_GaikokuCheckOn, m_GaikokuLockOn)

                            '売掛仕入先が選択された場合
                            If w_KakuteiData = 0 Then
                                'Seqsk→Toksk
                                gusrFK02_Toksk = gusrFK02_Seqsk
                            End If

                        End If

                        ' Any nonzero return is left alone: Text, labels, name fields and Modified
                        ' stay as they were, and no event is raised.
                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '得意先マスタ
                            usrToksk = gusrFK02_Toksk

                            ' The untrimmed code is compared. Example: Text "A1" and chosen code
                            ' "B2" → w_Modified becomes True; if Text already reads "B2",
                            ' w_Modified keeps its value from before the search.
                            If Me.Text <> usrToksk.TOKSK_CD Then
                                w_Modified = True
                            End If

                            ' Text takes the code untrimmed, unlike CdCheck, which trims before
                            ' assigning.
                            Me.Text = usrToksk.TOKSK_CD

                            'CancelLabel対応
                            m_Rm = usrToksk.TOKSK_RM
                            m_Nm1 = usrToksk.TOKSK_NM1
                            m_Nm2 = usrToksk.TOKSK_NM2

                            '得意先マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrToksk.TOKSK_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrToksk.TOKSK_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrToksk.TOKSK_NM2)


                            ' Restoring Modified after the Text assignment makes the final flag
                            ' depend only on its earlier value and on whether the code changed,
                            ' whatever the assignment itself did to it.
                            Me.Modified = w_Modified

                            ' Selecting all text lets the next keystroke replace the chosen code,
                            ' matching the HighlightText setting from initializeCollections.
                            Me.SelectAll()

                        End If


                    '売掛先マスタ
                    Case CdBoxMstType.Seqsk
                        ' A Seqsk target always opens the Seqsk screen; m_SeqSansyoGamen is
                        ' checked only for the Toksk and Sirsk targets.
                        w_KakuteiData = FK02_Search_Seqsk(Me.Text, True, m_SiyoFlg, w_strJigyou, m_GaikokuCheckOn, m_GaikokuLockOn)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '売掛先マスタ
                            usrSeqsk = gusrFK02_Seqsk

                            If Me.Text <> usrSeqsk.SEQSK_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrSeqsk.SEQSK_CD

                            'CancelLabel対応
                            m_Rm = usrSeqsk.SEQSK_RM
                            m_Nm1 = usrSeqsk.SEQSK_NM1
                            m_Nm2 = usrSeqsk.SEQSK_NM2

                            '売掛先マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSeqsk.SEQSK_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSeqsk.SEQSK_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSeqsk.SEQSK_NM2)


                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '売掛仕入先マスタ（KeyPress、KeyChar）
                    Case CdBoxMstType.Sirsk

                        '画面選択
                        If Not m_SeqSansyoGamen Then
                            ' usrSirsk is filled here and again after the shared check below, from
                            ' the same record.
                            w_KakuteiData = FK02_Search_Sirsk(Me.Text, True, m_SiyoFlg, w_strJigyou, m_GaikokuCheckOn, m_GaikokuLockOn)
                            If w_KakuteiData = 0 Then
                                usrSirsk = gusrFK02_Sirsk
                            End If

                            '売掛先
                        Else
                            'Sirsk→Sihsk
                            w_KakuteiData = FK02_Search_Sihsk(Me.Text, True, m_SiyoFlg, w_strJigyou, m_GaikokuCheckOn, m_GaikokuLockOn)

                            '売掛先
                            If w_KakuteiData = 0 Then
                                'Sihsk→Sirsk
                                gusrFK02_Sirsk = gusrFK02_Sihsk
                            End If

                        End If

                        ' Either screen has copied its record into gusrFK02_Sirsk by this point,
                        ' so the shared code below reads one source.
                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '売掛仕入先マスタ
                            usrSirsk = gusrFK02_Sirsk

                            If Me.Text <> usrSirsk.SIRSK_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrSirsk.SIRSK_CD

                            'CancelLabel対応
                            m_Rm = usrSirsk.SIRSK_RM
                            m_Nm1 = usrSirsk.SIRSK_NM1
                            m_Nm2 = usrSirsk.SIRSK_NM2

                            '売掛仕入先マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSirsk.SIRSK_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSirsk.SIRSK_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSirsk.SIRSK_NM2)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '仕入先マスタ（KeyPress、KeyChar）
                    Case CdBoxMstType.Sihsk
                        w_KakuteiData = FK02_Search_Sihsk(Me.Text, True, m_SiyoFlg, w_strJigyou, m_GaikokuCheckOn, m_GaikokuLockOn)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '仕入先マスタ
                            usrSihsk = gusrFK02_Sihsk

                            If Me.Text <> usrSihsk.SIHSK_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrSihsk.SIHSK_CD

                            'CancelLabel対応
                            m_Rm = usrSihsk.SIHSK_RM
                            m_Nm1 = usrSihsk.SIHSK_NM1
                            m_Nm2 = usrSihsk.SIHSK_NM2

                            '仕入先マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSihsk.SIHSK_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSihsk.SIHSK_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSihsk.SIHSK_NM2)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '納入先マスタ
                    Case CdBoxMstType.Nounyu

                        ' Unlike CdCheck, the delivery search receives the Jigyou value as its
                        ' last argument.
                        w_KakuteiData = FK02_Search_Nounyusaki("", Me.Text, True, m_SiyoFlg, w_strJigyou)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '納入先マスタ
                            usrNounyu = gusrFK02_Nounyu

                            If Me.Text <> usrNounyu.NOUNYU_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrNounyu.NOUNYU_CD

                            'CancelLabel対応
                            m_Rm = usrNounyu.NOUNYU_RM
                            m_Nm1 = usrNounyu.NOUNYU_NM1
                            m_Nm2 = usrNounyu.NOUNYU_NM2

                            '納入先マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrNounyu.NOUNYU_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrNounyu.NOUNYU_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrNounyu.NOUNYU_NM2)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '直送先マスタ
                    Case CdBoxMstType.Chokuso

                        w_KakuteiData = FK02_Search_Chokuso("", Me.Text, True, m_SiyoFlg, w_strJigyou)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '直送先マスタ
                            usrChokuso = gusrFK02_Chokuso

                            If Me.Text <> usrChokuso.CHOKUSO_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrChokuso.CHOKUSO_CD

                            'CancelLabel対応
                            m_Rm = usrChokuso.CHOKUSO_RM
                            m_Nm1 = usrChokuso.CHOKUSO_NM1
                            m_Nm2 = usrChokuso.CHOKUSO_NM2

                            '直送先マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrChokuso.CHOKUSO_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrChokuso.CHOKUSO_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrChokuso.CHOKUSO_NM2)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '運送手マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Unsou

                        ' The transport search takes no Jigyou filter.
                        w_KakuteiData = FK02_Search_Unsou(Me.Text, True, m_SiyoFlg)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '運送手マスタ
                            usrUnsou = gusrFK02_Unsou

                            If Me.Text <> usrUnsou.UNSOU_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrUnsou.UNSOU_CD

                            'CancelLabel対応
                            m_Rm = usrUnsou.UNSOU_NM
                            ' UNSOU_NM goes into both m_Rm and m_Nm1, and into whichever of the
                            ' two labels is bound.
                            m_Nm1 = usrUnsou.UNSOU_NM

                            '運送手マスタ名称
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrUnsou.UNSOU_NM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrUnsou.UNSOU_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '送付先マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Soufu

                        '送付先マスタ　一覧画面
                        w_KakuteiData = FK02_Search_Soufu(Me.Text, True, m_SiyoFlg)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '送付先マスタ
                            usrSoufu = gusrFK02_Soufu

                            If Me.Text <> usrSoufu.SOUFU_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrSoufu.SOUFU_CD

                            'CancelLabel対応
                            m_Rm = usrSoufu.SOUFU_RM
                            m_Nm1 = usrSoufu.SOUFU_NM1
                            m_Nm2 = usrSoufu.SOUFU_NM2

                            '送付先マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSoufu.SOUFU_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSoufu.SOUFU_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrSoufu.SOUFU_NM2)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '品物マスタ（KeyPress、KeyChar）
                    Case CdBoxMstType.Hin
                        ' The two calls differ only in the stock flag, 1 or 0. Both pass the
                        ' Jigyou value and the Kousei lock, which CdCheck replaces with "" and 0.
                        If m_ZaikoYou Then
                            '在庫用
                            w_KakuteiData = FK02_Search_Hin(Me.Text, True, m_SiyoFlg, "", "", w_strJigyou, 1, m_KouseiCheckOn, m_KouseiLockOn, "", 0, 0)
                        Else
                            w_KakuteiData = FK02_Search_Hin(Me.Text, True, m_SiyoFlg, "", "", w_strJigyou, 0, m_KouseiCheckOn, m_KouseiLockOn, "", 0, 0)
                        End If

                        If w_KakuteiData = 0 Then
                            w_Sentaku = True

                            '品物マスタ
                            usrHin = gusrFK02_Hin

                            If Me.Text <> usrHin.HIN_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrHin.HIN_CD

                            'CancelLabel対応
                            m_Rm = usrHin.HIN_RM
                            m_Nm1 = usrHin.HIN_NM
                            m_Nm2 = usrHin.HIN_NM2

                            '品物マスタ
                            '１行目
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrHin.HIN_RM)
                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrHin.HIN_NM)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrHin.HIN_NM2)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '摘要マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Tekiyou

                        ' Remarks have no usage-class or Jigyou filter in the search.
                        w_KakuteiData = FK02_Search_Tekiyou(Me.Text, True)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '摘要マスタ
                            usrTekiyou = gusrFK02_Tekiyou

                            If Me.Text <> usrTekiyou.TEKI_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrTekiyou.TEKI_CD

                            ' m_Rm is left as it was, because remark records have no short name
                            ' and no Rm label is written.
                            m_Nm1 = usrTekiyou.TEKI_NM1
                            m_Nm2 = usrTekiyou.TEKI_NM2

                            '２行目
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTekiyou.TEKI_NM1)
                            '３行目
                            If Not m_Nm2Lbl Is Nothing Then m_Nm2Lbl.Text = Trim(usrTekiyou.TEKI_NM2)

                            Me.Modified = w_Modified

                            Me.SelectAll()


                        End If


                    '口座マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Koza

                        ' The search screen receives m_SiyoFlg, so it can show fewer accounts than
                        ' the SiyoAll lookup in CdCheck accepts.
                        w_KakuteiData = FK02_Search_Koza(Me.Text, True, m_SiyoFlg)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '口座マスタ
                            usrKoza = gusrFK02_Koza

                            If Me.Text <> usrKoza.KOZA_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrKoza.KOZA_CD

                            'CancelLabel対応
                            m_Rm = usrKoza.KOZA_NM
                            m_Nm1 = usrKoza.KOZA_NM

                            '口座マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrKoza.KOZA_NM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrKoza.KOZA_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '担当者マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Tanto

                        ' The two trailing arguments are "", as in CdCheck, so orgSiyoFlg is the
                        ' only filter.
                        w_KakuteiData = FK02_Search_Tanto(Me.Text, True, m_SiyoFlg, "", "")

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '担当者マスタ
                            usrTanto = gusrFK02_Tanto

                            If Me.Text <> usrTanto.TAN_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrTanto.TAN_CD

                            'CancelLabel対応
                            m_Rm = usrTanto.TAN_RM
                            m_Nm1 = usrTanto.TAN_NM

                            '担当者マスタ
                            '下１行目（あればRmLbl、なければNm1Lbl）
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTanto.TAN_RM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTanto.TAN_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '部課マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Buka

                        ' The department screen gets no usage-class or Jigyou filter.
                        w_KakuteiData = FK02_Search_Buka(Me.Text, True, "")

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '部課マスタ
                            usrBuka = gusrFK02_Buka

                            If Me.Text <> usrBuka.BUKA_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrBuka.BUKA_CD

                            'CancelLabel対応
                            m_Rm = usrBuka.BUKA_RM
                            m_Nm1 = usrBuka.BUKA_NM

                            '部課マスタ
                            '下１行目（あればRmLbl、なければNm1Lbl）
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrBuka.BUKA_RM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrBuka.BUKA_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()
                        End If

                    '事業所マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Jigyou

                        ' The Jigyou screen itself takes no Jigyou filter.
                        w_KakuteiData = FK02_Search_Jigyou(Me.Text, True)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '事業所マスタ
                            usrJigyou = gusrFK02_Jigyou

                            If Me.Text <> usrJigyou.JIGYOU_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrJigyou.JIGYOU_CD

                            'CancelLabel対応
                            m_Rm = usrJigyou.JIGYOU_RM
                            m_Nm1 = usrJigyou.JIGYOU_NM

                            '事業所マスタ
                            '下１行目（あればRmLbl、なければNm1Lbl）
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrJigyou.JIGYOU_RM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrJigyou.JIGYOU_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()
                        End If

                    '倉庫マスタ（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Souko

                        ' Warehouses are filtered by usage class and by the Jigyou value from
                        ' above.
                        w_KakuteiData = FK02_Search_Souko(Me.Text, True, m_SiyoFlg, w_strJigyou)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '倉庫マスタ
                            usrSouko = gusrFK02_Souko

                            If Me.Text <> usrSouko.SOUKO_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrSouko.SOUKO_CD

                            'CancelLabel対応
                            m_Rm = usrSouko.SOUKO_RM
                            m_Nm1 = usrSouko.SOUKO_NM

                            '倉庫マスタ
                            '下１行目（あればRmLbl、なければNm1Lbl）
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSouko.SOUKO_RM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrSouko.SOUKO_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()
                        End If


                    '地区マスタ
                    Case CdBoxMstType.Tiku

                        ' The area search takes no filters.
                        w_KakuteiData = FK02_Search_Tiku(Me.Text, True)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '地区マスタ
                            usrTiku = gusrFK02_Tiku

                            If Me.Text <> usrTiku.BNR_CD Then
                                w_Modified = True
                            End If

                            ' Only m_Rm and the Rm label are written for this master and the
                            ' classification masters below. m_Nm1 and the Nm1 label keep earlier
                            ' values, while CdCheck writes both.
                            Me.Text = usrTiku.BNR_CD

                            'CancelLabel対応
                            m_Rm = usrTiku.BNR_NM

                            '地区マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTiku.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '得意先分類
                    Case CdBoxMstType.TokskBnr1, CdBoxMstType.TokskBnr2, CdBoxMstType.TokskBnr3, _
                            CdBoxMstType.TokskBnr4, CdBoxMstType.TokskBnr5

                        ' The same digit mapping as in CdCheck picks the customer classification
                        ' level.
                        Select Case m_TargetMaster
                            Case CdBoxMstType.TokskBnr1
                                w_KakuteiData = FK02_Search_TokskBnr("1", Me.Text, True)
                            Case CdBoxMstType.TokskBnr2
                                w_KakuteiData = FK02_Search_TokskBnr("2", Me.Text, True)
                            Case CdBoxMstType.TokskBnr3
                                w_KakuteiData = FK02_Search_TokskBnr("3", Me.Text, True)
                            Case CdBoxMstType.TokskBnr4
                                w_KakuteiData = FK02_Search_TokskBnr("4", Me.Text, True)
                            Case CdBoxMstType.TokskBnr5
                                w_KakuteiData = FK02_Search_TokskBnr("5", Me.Text, True)
                        End Select

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '得意先分類マスタ
                            usrTokskBnr = gusrFK02_TokskBnr

                            If Me.Text <> usrTokskBnr.BNR_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrTokskBnr.BNR_CD

                            'CancelLabel対応
                            m_Rm = usrTokskBnr.BNR_NM

                            '得意先分類マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTokskBnr.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '仕入先分類（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.SirskBnr1, CdBoxMstType.SirskBnr2, CdBoxMstType.SirskBnr3, _
                            CdBoxMstType.SirskBnr4, CdBoxMstType.SirskBnr5

                        Select Case m_TargetMaster
                            Case CdBoxMstType.SirskBnr1
                                w_KakuteiData = FK02_Search_SirskBnr("1", Me.Text, True)
                            Case CdBoxMstType.SirskBnr2
                                w_KakuteiData = FK02_Search_SirskBnr("2", Me.Text, True)
                            Case CdBoxMstType.SirskBnr3
                                w_KakuteiData = FK02_Search_SirskBnr("3", Me.Text, True)
                            Case CdBoxMstType.SirskBnr4
                                w_KakuteiData = FK02_Search_SirskBnr("4", Me.Text, True)
                            Case CdBoxMstType.SirskBnr5
                                w_KakuteiData = FK02_Search_SirskBnr("5", Me.Text, True)
                        End Select

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '仕入先分類マスタ
                            usrSirskBnr = gusrFK02_SirskBnr


                            If Me.Text <> usrSirskBnr.BNR_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrSirskBnr.BNR_CD

                            'CancelLabel対応
                            m_Rm = usrSirskBnr.BNR_NM

                            '仕入先分類マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSirskBnr.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '品物分類（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.HinBnr1, CdBoxMstType.HinBnr2, CdBoxMstType.HinBnr3, _
                            CdBoxMstType.HinBnr4, CdBoxMstType.HinBnr5, CdBoxMstType.HinBnr6
                        Select Case m_TargetMaster
                            Case CdBoxMstType.HinBnr1
                                w_KakuteiData = FK02_Search_HinBnr("1", Me.Text, True)
                            Case CdBoxMstType.HinBnr2
                                w_KakuteiData = FK02_Search_HinBnr("2", Me.Text, True)
                            Case CdBoxMstType.HinBnr3
                                w_KakuteiData = FK02_Search_HinBnr("3", Me.Text, True)
                            Case CdBoxMstType.HinBnr4
                                w_KakuteiData = FK02_Search_HinBnr("4", Me.Text, True)
                            Case CdBoxMstType.HinBnr5
                                w_KakuteiData = FK02_Search_HinBnr("5", Me.Text, True)
                            Case CdBoxMstType.HinBnr6
                                w_KakuteiData = FK02_Search_HinBnr("6", Me.Text, True)
                        End Select

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '品物分類マスタ
                            usrHinBnr = gusrFK02_HinBnr

                            If Me.Text <> usrHinBnr.BNR_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrHinBnr.BNR_CD

                            'CancelLabel対応
                            m_Rm = usrHinBnr.BNR_NM

                            '品物分類マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrHinBnr.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '倉庫分類（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.SoukoBnr

                        w_KakuteiData = FK02_Search_SoukoBnr(Me.Text, True)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '倉庫分類マスタ
                            usrSoukoBnr = gusrFK02_SoukoBnr

                            If Me.Text <> usrSoukoBnr.BNR_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrSoukoBnr.BNR_CD

                            'CancelLabel対応
                            m_Rm = usrSoukoBnr.BNR_NM

                            '倉庫分類マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrSoukoBnr.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '回収条件（ひらがな入力可能・半角カナも許容）
                    Case CdBoxMstType.Kaisyu

                        w_KakuteiData = FK02_Search_Kaisyu(Me.Text, True)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '回収条件マスタ
                            usrKaisyu = gusrFK02_Kaisyu

                            If Me.Text <> usrKaisyu.BNR_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrKaisyu.BNR_CD

                            'CancelLabel対応
                            m_Rm = usrKaisyu.BNR_NM

                            '回収条件マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrKaisyu.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '通貨マスタコード
                    Case CdBoxMstType.Tuka

                        ' The third argument is the current year and month as six digits,
                        ' formatted with the invariant culture so the string does not depend on
                        ' the user's calendar or locale settings.
                        w_KakuteiData = FK02_Search_Tuka(Me.Text, True, Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo))

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '通貨マスタ
                            usrTuka = gusrFK02_Tuka

                            If Me.Text <> usrTuka.TUKA_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrTuka.TUKA_CD

                            'CancelLabel対応
                            m_Rm = usrTuka.TUKA_KIGO
                            m_Nm1 = usrTuka.TUKA_NM

                            '通貨マスタ
                            '下１行目（あればRmLbl、なければNm1Lbl）
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrTuka.TUKA_KIGO)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrTuka.TUKA_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()
                        End If

                    '部署マスタコード
                    Case CdBoxMstType.Busyo

                        ' Busyo writes the name to both the Rm and Nm1 labels, unlike the
                        ' classification cases above.
                        w_KakuteiData = FK02_Search_Busyo(Me.Text, True)


                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '部署マスタ
                            usrBusyo = gusrFK02_Busyo


                            If Me.Text <> usrBusyo.BNR_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrBusyo.BNR_CD

                            'CancelLabel対応
                            m_Rm = usrBusyo.BNR_NM
                            m_Nm1 = usrBusyo.BNR_NM

                            '部署マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrBusyo.BNR_NM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrBusyo.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    '見積摘要コード
                    Case CdBoxMstType.MitTekiyo

                        ' MitTekiyo writes m_Rm and m_Nm1 without a CancelLabel note but otherwise
                        ' matches Busyo.
                        w_KakuteiData = FK02_Search_MitTekiyo(Me.Text, True)

                        If w_KakuteiData = 0 Then

                            w_Sentaku = True

                            '見積摘要マスタ
                            usrMitTekiyo = gusrFK02_MitTekiyo

                            If Me.Text <> usrMitTekiyo.BNR_CD Then
                                w_Modified = True
                            End If

                            Me.Text = usrMitTekiyo.BNR_CD

                            m_Rm = usrMitTekiyo.BNR_NM
                            m_Nm1 = usrMitTekiyo.BNR_NM

                            '見積摘要マスタ
                            If Not m_RmLbl Is Nothing Then m_RmLbl.Text = Trim(usrMitTekiyo.BNR_NM)
                            If Not m_Nm1Lbl Is Nothing Then m_Nm1Lbl.Text = Trim(usrMitTekiyo.BNR_NM)

                            Me.Modified = w_Modified

                            Me.SelectAll()

                        End If

                    ' Targets with no case of their own open nothing and leave w_Sentaku False.
                    Case Else

                End Select

                ' The event fires once, after the whole Select, and only when a search returned 0.
                ' It carries the final Text, which is the untrimmed code from the chosen record.
                If w_Sentaku Then
                    RaiseEvent_SansyoSelected(Me.Text)
                End If

        End Select


    End Sub

#End Region

#Region " キー入力チェック "


    ''' <summary>
    ''' キー入力チェックイベント
    ''' </summary>
    ''' <remarks>
    ''' デリゲートと設定して使用する。
    ''' </remarks>
    Private Sub Ctl_CdBox_TextChanging(ByVal sender As Object, ByVal e As TextChangingEventArgs) Handles MyBase.TextChanging

        '文字列チェック
        If e.Result.IndexOf("'") <> -1 Then
            ' e.Result holds the text as it would stand after the change. Any half-width
            ' apostrophe anywhere in it rejects the whole edit. Example: pasting "AB'C" leaves the
            ' previous text unchanged and shows this message.
            MessageBox.Show("半角のシングルクォーテーション[']は入力できません" & vbCrLf & _
                                "別の文字（全角のシングルクォーテーション[’]など）を使用してください", "入力禁止文字", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Cancelling keeps the previous text in place, so no value containing a half-width
            ' apostrophe is ever entered by typing.
            e.Cancel = True
        End If

    End Sub

#End Region

#Region " デリゲート用"

    ''' <summary>
    ''' Handlers receive this control as sender and the chosen code as Cd. sender is declared ByRef,
    ''' so a handler could replace the reference it was passed.
    ''' </summary>
    Public Event SansyoSelected(ByRef sender As Object, ByVal Cd As String)

    ''' <summary>
    ''' Public so that code outside ShowSansyo can raise the same event with any code string, for
    ''' example after setting Text by other means.
    ''' </summary>
    Public Sub RaiseEvent_SansyoSelected(ByVal PI_Cd As String)
        RaiseEvent SansyoSelected(Me, PI_Cd)
    End Sub


#End Region

End Class
