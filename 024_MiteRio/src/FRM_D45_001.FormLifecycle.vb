' Builds, opens and closes an entry form that keeps its layout in the program's INI file. The
' constructor sets captions, combos, spreadsheet styles, permission flags and data-access objects.
' Load reads tax and unit lists, the server date and numbering, restores column widths, window
' placement and the sales-type choice, then picks a starting mode from the launch parameters or
' permissions. FormClosing asks before discarding input and writes the same INI keys back for the
' next Load. The caller handle kept by Load is used at closing to bring the calling window
' forward.
Option Strict On


Imports System.Linq
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Runtime.InteropServices

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region " 定数 "

#End Region

#Region " 構造体 "

#End Region

#Region " 内部変数 "

    ''' <summary>
    ''' When True, FormClosing writes every column width of spd1's active sheet to the "spdWidth"
    ''' INI key, which Load reads back.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True
    Private m_curRow As Integer = -1              'スプレッドのカレント行
    Private m_curCol As Integer = -1              'スプレッドのカレント列
    Private m_SpdMouseDownFlg As Boolean = False  'スプレッド行選択(行色付け)用

    Private m_bCopyAddExMode As Boolean = False
    Private m_bAutoDenpyoBox As Boolean = False
    ''' <summary>
    ''' Window handle of the calling screen, set only on a quick-edit start; zero means no caller,
    ''' and non-zero makes FormClosing bring that window forward.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    ''#1238 課税（明細）は売上のため売上用の税率構造体を使用

    Private m_sKnskInitJigyouCd As String = ""

    ''' <summary>
    ''' Both events are raised through public methods, so other code can fire them with this form as
    ''' the argument.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    Public Event AfterBgwKick As AfterBgwKickEventHandler
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub
#End Region

#Region " イニシャライザ "

    ''' <summary>
    ''' Each setup function returns non-zero on failure and fills sErr; Exit Sub inside Try still
    ''' runs Finally, which shows the message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        '基底画面に文言の無いファンクションキー（ShowSetumei の【取消】【新規】【削除】）
        btnF6.Text = "取消" : btnF7.Text = "新規" : btnF9.Text = "削除"

        Dim sErr As String = ""
        Try
            'タイトルセット
            Me.Text = lblFrmTitle.Text
            ' 説明セット
            ''#945 説明をセットすると広範囲の再描画が走るので、一旦空文字を入れる対応とする。
            lblSetumei.Text = ""

            '表示データのデータ型に応じたプロパティ設定
            SetNrmCtlProperty()

            '静的コンボをセット
            If SetStaticCombo(sErr) <> 0 Then Exit Sub

            'スプレッドの設定
            If SpdMakeNamedStyle(sErr) <> 0 Then Exit Sub
            If SetSpdInfo(sErr) <> 0 Then Exit Sub

            '操作権限の初期化
            With m_Kengen
                ' Flags are read with -1 and later decide which mode Load starts in.
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With

            'クラスのインスタンス作成
            m_clsKyk = New CLS_D45_Kyk(gcnnMain)
            m_clsMit = New CLS_D01_Mit(gcnnMain)

            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            'メニュー/ツールストリップのタイトル部分は画面コントロールのタイトルから取得する
            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method that caught the exception.
            Dim objSt As StackTrace = New StackTrace()
            Dim objSf As StackFrame = objSt.GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & objSf.GetMethod().ReflectedType.ToString() & vbCrLf & objSf.GetMethod().Name

        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region " イベント "

#Region " FORMイベント "

    '-------------------------------------------------------------------------------
    '　処理概要::初期処理
    '　引　数::（入）sender : オブジェクト
    '　　　　::（入）e ∈EventArgs := イベント引数
    '　戻り値::
    '　備　考::
    '-------------------------------------------------------------------------------
    Private Sub FRM_D45_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim nFnc As Integer
        Dim sErr As String = ""
        Dim sAns As String = ""
        Dim bOpend As Boolean = False

        ' Any failing step leaves through Exit Sub before bOpend is set, so Finally switches the
        ' form to InitErr mode.
        Try
            'G/L起動
            nFnc = FK01_UpdateActivePG(gstrPgID, Me.Handle, sErr)
            ' Only a negative result counts as failure here, unlike most later steps that stop on
            ' any non-zero value.
            If nFnc < 0 Then
                Exit Sub
            End If

            'ショートカットキー一括定義
            nFnc = SetShortcutsAll(sErr)
            If nFnc <> 0 Then Exit Sub

            ''#70 0019180 列幅の保持
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "spdWidth", sAns) = 0 Then
                ' Example: "120,80,,x" sets column 0 to 120 and column 1 to 80; the empty and
                ' non-numeric entries are skipped, and columns past the array keep their width.
                Dim arrWidths() As String = sAns.Split(CChar(","))
                For i As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    If i <= arrWidths.Count - 1 AndAlso IsNumeric(arrWidths(i)) Then
                        spd1.ActiveSheet.Columns(i).Width = CInt(arrWidths(i))
                    End If
                Next
            End If

            '課税関連を設定、事前に設定しておく。
            nFnc = FK14_SetKazeiInfo(m_KazeiAll, sErr)
            If nFnc <> 0 Then
                ' Return value 15 means the tax master is empty, so a fixed message replaces
                ' whatever sErr held.
                If nFnc = 15 Then
                    sErr = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            '単位（コード＆名称）を設定
            nFnc = FK07_SetTaniLst(m_Tani, cboTaniNm, sErr, "", True)
            ' A zero or positive result is accepted; only a negative one stops loading.
            If nFnc < 0 Then Exit Sub   'エラー

            'コード・名称を設定する場合
            nFnc = FK07_SetKazeiLst(genmZeibun.genmUri, m_KazeiUri, cboKazei, sErr, False)
            If nFnc < 0 Then Exit Sub   'エラー

            '漢字の日付データは最初に取得する(取消等で間違えないよう）
            With m_KjnDate      '初期値を設定
                .Initialize()
                ' Server time is read once at startup and also used as the default slip date and
                ' as the date for numbering below.
                .StartUpSysYmd = gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd
            End With

            '過去の伝票情報を保持する変数を初期化 ''#1000対応
            m_PreVal.Initialize()

            'ログインユーザに操作可能な起動状態のもろもろを確認する
            m_GamenKyoka.Initialize()

            ''#647 初期表示事業所コードを保持する
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            ''管理マスタから採番３（契約Ｎｏ）を取得
            With m_Saiban
                ' Must run after m_KjnDate is filled, because it passes the startup date.
                nFnc = FK01_GetSaiban(False, "H", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, sErr, .MIN_NO, .MAX_NO)
                If nFnc <> 0 Then Exit Sub
            End With

            '#1394 不要な項目の非表示対応
            'C11_KOUMOKU から不要な項目を非表示にする設定値を取得する
            nFnc = SkipSetting_By_C11_KOUMOKU(sErr)
            If nFnc <> 0 Then Exit Sub

            spd1_Main.RowCount = 0
            '画面の表示状態とその中で使用している請求関連の可否を読み込む
            g_Settei.Initialize()
            ReadUnyo_Settei()

            ChangeFromSettei_Hyoji()

            '各コントロールのFontSizeを変更する
            ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            nFnc = ShrinkHeaderPanel(sErr)
            If nFnc <> 0 Then Exit Sub

            '上を表示下を非表示にしておく。
            grpHd.Visible = False
            grpBd.Visible = False
            'スプレッドを初期化
            nFnc = SpdInitialize(sErr)
            If nFnc <> 0 Then Exit Sub   'エラー

            ' Minimized is never restored; Maximized sets only the state; any other stored value
            ' restores left, top, width and height, each key independently when present and
            ' numeric.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sAns) = 0 AndAlso IsNumeric(sAns) Then
                Select Case CInt(sAns)
                    Case FormWindowState.Minimized
                        '最小化状態は復元しない
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sAns) = 0 AndAlso IsNumeric(sAns) Then Me.Left = CInt(sAns)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sAns) = 0 AndAlso IsNumeric(sAns) Then Me.Top = CInt(sAns)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sAns) = 0 AndAlso IsNumeric(sAns) Then Me.Width = CInt(sAns)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sAns) = 0 AndAlso IsNumeric(sAns) Then Me.Height = CInt(sAns)
                End Select
            End If

            '' ''#992 登録時に可否をチェックするため、可否を取得しておく
            nFnc = FK01_GetKengen(C_TOKMST_PGID, gstrInpMan, m_nKyokaKbn_TokMst, sErr)
            ' Permission levels for two other program IDs are kept in fields for later checks;
            ' failing either stops loading.
            If nFnc <> 0 Then
                Exit Sub
            End If
            nFnc = FK01_GetKengen(C_HINMST_PGID, gstrInpMan, m_nKyokaKbn_HinMst, sErr)
            If nFnc <> 0 Then
                Exit Sub
            End If

            ' Clears the key fields before a mode is chosen, so the screen starts empty.
            With m_Target       '初期値を設定（データ部 REC)
                .Initialize()
                txtKykNo.Text = ""
                txtMitNo.Text = ""
                lblMitLineNo.Text = ""
                txtTokskCd.Text = ""
            End With

            m_Toksk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize(False)
            m_Hin.Initialize()

            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""
            lblSeqskCd.Text = ""

            ' Starts the tax-processing combo at genmTaxProcFl.DenSoto.
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.DenSoto)

            '' ''売上種類
            ' ''指定ファイルから読み込み
            Select Case True
                ' Select Case True takes the first true case: only a stored "1" checks
                ' radKykUriType_MaeSeiq; a missing key or any other value checks
                ' radKykUriType_TeikiUri.
                Case Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KykUriType", sAns) = 0 AndAlso sAns = "1"
                    radKykUriType_MaeSeiq.Checked = True
                Case Else
                    radKykUriType_TeikiUri.Checked = True
            End Select
            ' Calls the handler directly with Nothing arguments, so its setup runs even when
            ' setting Checked did not change the value.
            radKykAdd_TeikiUri_CheckedChanged(Nothing, Nothing)

            '追加パターンにより動作をきめる。
            ''#1098 起動オプション追加
            If gstrAddParam.Length = 4 AndAlso _
               IsNumeric(gstrAddParam(1)) AndAlso _
               gstrAddParam(2) = "即時修正" AndAlso _
               IsNumeric(gstrAddParam(3)) AndAlso _
               ((m_Kengen.Edit = True) Or (m_Kengen.Syokai = True)) Then
                '即時修正起動
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))
                ' Quick edit needs exactly four launch parameters, numeric elements 1 and 3, the
                ' literal in element 2, and edit or view permission; element 1 is kept as the
                ' caller handle and element 3 goes to SubModeQuickEdit_2.
                SubModeQuickEdit_2(CInt(gstrAddParam(3)), MyMode.Edit_2)
            Else
                ' Without quick edit the mode is chosen in order: add, then edit or view, then
                ' delete; with none of these the form shows a message and stays in InitErr.
                If m_Kengen.Add Then
                    SubModeAdd_1()
                ElseIf (m_Kengen.Edit = True) Or (m_Kengen.Syokai = True) Then
                    SubModeEdit_1(MyMode.Edit_1)
                ElseIf m_Kengen.Delete Then
                    SubModeEdit_1(MyMode.Delete_1)
                Else
                    'アクセス権がゼロは表示されない
                    sErr = "この画面の操作権限がありません。"
                    Exit Sub
                End If
            End If

            ' Set only after a mode has been entered, marking a complete load.
            bOpend = True
        Catch ex As Exception
            Dim objSt As StackTrace = New StackTrace()
            Dim objSf As StackFrame = objSt.GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & objSf.GetMethod().ReflectedType.ToString() & vbCrLf & objSf.GetMethod().Name

        Finally
            If Not bOpend Then
                '処理モードの設定、メニュー＆コマンドボタンの制御
                SubChangeMode(MyMode.InitErr)
            End If
            If sErr <> "" Then
                ' The form is shown before the message, so the warning appears over a visible
                ' screen.
                Me.Show()
                '初期表示のエラーはあらかじめエラー発生して画面表示されていない場合がある為、画面表示してからメッセージを表示する
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    '　処理概要::EnabledChanged イベント処理
    '　引　数::（入）sender : オブジェクト
    '　　　　::（入）e ∈EventArgs := イベント引数
    '　戻り値::
    '　備　考::
    '-------------------------------------------------------------------------------
    Private Sub FRM_D45_001_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged

        ' Disabling the form shows the wait cursor and busy animation; enabling it again restores
        ' the default cursor and stops the animation.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()    '処理中パネルのアニメーション表示終了

        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()    '処理中パネルのアニメーション表示開始

        End If
    End Sub

    Private Sub FRM_D45_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '入力画面(新規、修正、登録状態から喚起された場合
        '終了操作したら確認メッセージを表示 #632
        Select Case m_Mode
            ' Asks only in Add_2 or Edit_2 while btnF5 is enabled; any answer but Yes cancels the
            ' close and skips all saving below.
            Case MyMode.Add_2, MyMode.Edit_2
                If btnF5.Enabled Then
                    Dim sAns As DialogResult = MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If sAns <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' Errors while saving settings are swallowed, so closing always goes on.
        Try
            FK01_WriteOpeLog("終了", "")
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ''#70 0019180 列幅の保持
            If m_saveSpdWidth Then
                Dim line As String = ""
                For i As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    ' Example: widths 120 and 80 give "120,80,"; the empty item after the last
                    ' comma fails IsNumeric in Load and is skipped.
                    line = line & CStr(spd1.ActiveSheet.Columns(i).Width) & ","
                Next
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", line)
            End If

            ''#1197 売上種類の保持
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KykUriType", If(radKykUriType_TeikiUri.Checked, "0", "1"))

            If m_Yobidasimoto_Handle <> 0 Then
                ' The handle is stored as Integer and converted to IntPtr for the call.
                Dim mnYobidasimoto As IntPtr = CType(m_Yobidasimoto_Handle, IntPtr)
                Dim msErr As String = ""
                FK01_FncToTopGamenEx(mnYobidasimoto, msErr)
            End If
        Catch ex As Exception
            'エラーが出ても終了処理は止めない
        End Try
    End Sub

#End Region

#Region " ボタン・メニュー "
#End Region

#End Region

#Region "ほとんど使わないオブジェクトを定義"


    ''#731 突合欠陥集計の対応
#End Region

End Class
End Namespace
