''' <summary>
''' Drives the journal-entry creation screen. It restores the company's last saved conditions and
''' lets the user pick the output kind, a date range, and per slip category a transfer method,
''' compound aggregation and description setting. The text file and, optionally, an Excel list of
''' the entries are then produced. Choices are pushed into shared g_ variables that SiwakeProc and
''' the description sub-form read. SubChangeMode moves the screen through InitErr, BeforeSiwake and
''' AfterSiwake; F5 must succeed before F11 becomes usable, because the list is built from
''' g_SiwakeByKessan, which SubMakeSiwakeTxt reads after SiwakeProc returns. The output folder and
''' window layout persist in the INI file between sessions.
''' </summary>
Public Class FRM_F22_001
  '/*==========================================================================*/
  '/*  全PG共用定数宣言                                                        */
  '/*==========================================================================*/
  '----------------------------------------------------------------------------
  '２．共通化コントロールプロパティ定義
  '----------------------------------------------------------------------------
    Inherits FRM_COM01_001                       '  共通親PG

  '/*==========================================================================*/
  '/*  機能内共用定数宣言                                                      */
  '/*==========================================================================*/
  Const C_GAMEN_NAME As String = "奉行仕訳作成"
  ''' <summary>
  ''' InputFileName joins this prefix with an underscore, the server time as yyMMdd_HHmm and .txt to
  ''' form the default name offered in the save dialog.
  ''' </summary>
  Const C_SIWAKETXT_FILETITLE As String = "奉行仕訳データ_手動取込用"   '出力txtファイル名（ﾌｧｲﾙ名プレフィックス）
  ''' <summary>
  ''' Caption handed to the progress form that ReportOut shows while the list is being built.
  ''' </summary>
  Const C_NOTICE_MAKE_XLS As String = "仕訳作成リスト出力"        'エクセル出力待ち画面表示文字列

  '・仕訳作成リストエクセルフォーマットシート名
  Const C_LIST_FORMAT_SHEETNAME As String = "奉行仕訳作成リスト"

  '・出力区分による「処理概要」文字列の定義
  Const C_GAIYOU_MITENKI_AKA As String = "【未転記分-赤黒仕訳】" & vbCrLf &
                                         "　仕訳作成で実行した時に「転記済」として販売管理のデータに記憶されます。" & vbCrLf &
                                         "　一度「転記済」となったデータを販売管理で修正/削除した場合、次回の" & vbCrLf &
                                         "　未転記分での仕訳作成時に赤黒仕訳され、前回転記分を打ち消すことが" & vbCrLf &
                                         "　できます。" & vbCrLf & vbCrLf &
                                         "※指定期間内の本データで黒仕訳すると同時に、その本データの最終履歴データ" & vbCrLf &
                                         "　で赤仕訳しますが、赤仕訳分は指定期間外であっても必ず出力されます。"
  ''' <summary>
  ''' radOutKbn_Click chooses among the three explanation texts: TENKIZUMI for the
  ''' already-transferred choice, and for the untransferred choice AKA or KURO, depending on whether
  ''' the company's red/black transfer setting is Ari.
  ''' </summary>
  Const C_GAIYOU_MITENKI_KURO As String = "【未転記分-黒仕訳】" & vbCrLf &
                                          "　仕訳作成で実行した時に「転記済」として販売管理のデータに記憶されます。" & vbCrLf &
                                          "　一度「転記済」となったデータは販売管理で修正しても再仕訳作成はされません。" & vbCrLf &
                                          "　したがって、販売管理で伝票を修正/削除した場合は、同時に会計も修正/削除" & vbCrLf &
                                          "　してください。"
  Const C_GAIYOU_TENKIZUMI_KURO As String = "【転記済分-黒仕訳】" & vbCrLf &
                                            "　「転記済」の中から再度仕訳作成します。" & vbCrLf &
                                            "　会計に取込済みの場合はだぶって計上されます。" & vbCrLf &
                                            "　会計システムで伝票削除してから取込処理をしてください。"


  '/*==========================================================================*/
  '/*  構造体定義                                                              */
  '/*==========================================================================*/
    '・処理ステップ・進捗バー管理用
    Private Structure typStepInfo
        ''' <summary>
        ''' StepNo is passed to the progress form unchanged after being reset to 0. PbrVal counts
        ''' the entries written so far and PbrMax holds their total, so the bar is full when every
        ''' entry of every fiscal-period group has been placed.
        ''' </summary>
        Public StepNo As Integer
        Public PbrVal As Integer
        Public PbrMax As Integer
    End Structure

  '/*==========================================================================*/
  '/*  列挙体宣言                                                              */
  '/*==========================================================================*/
    '・画面初期表示モード　定義
    Private Enum MyMode
        ''' <summary>
        ''' SubChangeMode stores the chosen value in m_Mode. FormClosing checks for AfterSiwake to
        ''' warn when no list has been produced.
        ''' </summary>
        InitErr = 0                              '- 初期表示不能
        BeforeSiwake = 1                         '- 仕訳作成実行前
        AfterSiwake = 2                          '- 仕訳作成実行後
    End Enum

    ''' <summary>
    ''' Layout of the list template. Rows 1–64 are repeated for each new page and each entry takes
    ''' Dtl_Dansuu rows, so 54 detail rows hold 27 entries at offsets 0, 2, … 52. The 28th entry
    ''' sees the offset reach 54 and starts a new page at offset 0.
    ''' </summary>
    Private Enum RptDesign
        Page_StartRow = 1
        Page_EndRow = 64
        Dtl_RowCnt = 54
        Dtl_Dansuu = 2
    End Enum

  '/*==========================================================================*/
  '/*  メンバー変数宣言                                                        */
  '/*==========================================================================*/
    '・画面の状態
    Private m_Mode As MyMode

    '・呼出元画面の情報
    Private m_Yobidasimoto_Handle As Integer = 0

  '・実行結果のtxtファイルを格納するフォルダ
  ' （スコープはプライベートだが、このフォームが表示されている間のみ値を
  '    保持し、終了する度に記憶しておくため、フォームレベル変数とする)
  Private m_sSiwakeTxt_Dir As String

  '・仕訳作成リストのエクセルテンプレートファイル
  Public m_ExcelTemplateNm As String

    '・仕訳作成リスト印刷処理のステップ管理用
    Private m_Step_MakeXls As typStepInfo
    ''' <summary>
    ''' Server time taken when the text file is made. It is written into the processing-time cell of
    ''' every list page, so the list shows when its data was created rather than when it was
    ''' printed.
    ''' </summary>
    Private m_sSyoriTime As String = ""
    ''' <summary>
    ''' Only set True after ReportOut succeeds, and nothing resets it. FormClosing asks for
    ''' confirmation while it is False in AfterSiwake mode.
    ''' </summary>
    Private m_bMadeXls As Boolean = False

  '/*==========================================================================*/
  '/*  コンストラクタ                                                          */
  '/*==========================================================================*/
  Public Sub New()

    ' この呼び出しは、Windows フォーム デザイナで必要です。
    InitializeComponent()

    ' A message left here at the end, whether from the permission check or from an exception, is
    ' shown by Finally, and the dialog result is then set to Abort.
    Dim PL_ErrMsg As String = ""

    Try
      ' The window caption follows the title label. The help label starts blank until a control
      ' gets focus.
      Me.Text = Me.lblFrmTitle.Text
      lblSetumei.Text = ""

      '実行権限チェック
      If Not FK01_Kengen_CanExecute(-1) Then
        ' Exit Sub still runs Finally, which displays this message and sets the Abort result.
        PL_ErrMsg = "奉行仕訳作成の実行権限がありません。"
        Exit Sub
      End If

    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      If PL_ErrMsg <> "" Then
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
        Me.DialogResult = Windows.Forms.DialogResult.Abort
      End If
    End Try
  End Sub

  '/*==========================================================================*/
  '/*  ｲﾍﾞﾝﾄ定義                                                              */
  '/*==========================================================================*/
  '
  Private Sub FRM_F22_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    'まだ印刷が行われていない？
    If (m_Mode = MyMode.AfterSiwake) And (m_bMadeXls = False) Then
      ' The question is asked only in AfterSiwake mode when no list has been made yet. Any answer
      ' but Yes cancels the close and also skips the INI save below.
      If MessageBox.Show(
          "仕訳作成リストを出力していませんが、終了してもよろしいですか？",
          C_GAMEN_NAME,
          MessageBoxButtons.YesNo,
          MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
        '  終了しない場合、ここで処理をぬける
        e.Cancel = True
        Exit Sub
      End If
    End If

    ' Every value is written under the form's name as the section. Exceptions are swallowed so
    ' that an INI write problem never blocks closing.
    Try
      'txtファイル出力パス記憶
      Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SiwakeTxt_Dir", m_sSiwakeTxt_Dir)

      ' The window state is stored as its integer value. Position and size are saved in every
      ' state, but Load restores them only when the saved state is neither Maximized nor
      ' Minimized.
      Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString)
      Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)
      Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
      Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
      Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)

      '  呼び出し元画面がある場合、表示をさせる(仕訳作成画面が表示されている場合、それが前面に来る)
      If m_Yobidasimoto_Handle <> 0 Then
        ' The integer handle taken from the caller's parameters is converted back to IntPtr so the
        ' calling screen can be brought to the front as this one closes.
        Dim PL_Handle As IntPtr
        PL_Handle = m_Yobidasimoto_Handle
        Call FK01_FncToTopGamenEx(PL_Handle, "")
      End If

    Catch ex As Exception
      '何もしない
    End Try
  End Sub

  ''' <summary>
  ''' Loading runs in a fixed order: register the active program, set control properties and
  ''' shortcuts, restore the window layout, restore the saved conditions, choose the output folder
  ''' and caller handle, then enter BeforeSiwake and apply the click rules.
  ''' </summary>
  Private Sub FRM_F22_001_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load

    ' Ret starts at -255 so an early exit is never taken for success. PL_ShokiKensaku is set only
    ' at the very end, so if any step exits first, Finally drops the screen into InitErr.
    Dim Ret As Integer = -255              ' 関数戻り値用
    Dim PL_ErrMsg As String = ""           ' エラーメッセージ
    Dim PL_ShokiKensaku As Boolean = False ' 初期検索済？
    Dim PL_IniVal As String = ""           ' Ini項目値

    Try
      'アクティブPG情報更新
      Ret = FK01_UpdateActivePG(gstrPgID, Me.Handle, PL_ErrMsg)
      ' A negative result aborts loading. Finally then applies InitErr and shows whatever message
      ' the call returned.
      If Ret < 0 Then
        Exit Sub
      End If

      ' ﾌｫｰﾑの共通ﾌﾟﾛﾊﾟティ設定
      Call SetNrmCtlProperty()

      ' ﾌｫｰﾑのショートカット設定
            Ret = SetShortcutsAll(PL_ErrMsg)
            If Ret <> 0 Then
                Exit Sub
            End If

            'エクセルテンプレート名設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

      '【Ｆ．その他】
      '・ｳｨﾝﾄﾞｳの大きさ等の初期設定
      'F-1:Windowサイズの復元
      Ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", PL_IniVal)
      ' What is restored depends on the saved state. Maximized is reapplied without touching
      ' position or size. Minimized is ignored, so the form opens normally. Any other value
      ' restores Left, Top, Width and Height one by one, each only when its own INI value is
      ' numeric.
      If Ret = 0 AndAlso IsNumeric(PL_IniVal) Then
        Select Case CInt(PL_IniVal)
          Case FormWindowState.Maximized
            Me.WindowState = FormWindowState.Maximized
          Case FormWindowState.Minimized
          Case Else
            'F-2:前回位置復元
            Ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", PL_IniVal)
            If Ret = 0 AndAlso IsNumeric(PL_IniVal) Then
              Me.Left = CInt(PL_IniVal)
            End If
            Ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", PL_IniVal)
            If Ret = 0 AndAlso IsNumeric(PL_IniVal) Then
              Me.Top = CInt(PL_IniVal)
            End If
            'F-3:前回サイズ復元
            Ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", PL_IniVal)
            If Ret = 0 AndAlso IsNumeric(PL_IniVal) Then
              Me.Width = CInt(PL_IniVal)
            End If
            Ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", PL_IniVal)
            If Ret = 0 AndAlso IsNumeric(PL_IniVal) Then
              Me.Height = CInt(PL_IniVal)
            End If
        End Select
      End If

      '・該当社の会社設定「税計算区分」により表示を変える
      With Me.lblZeiSansyutu
        ' Shows whether tax is computed per line or per slip, following the company setting.
        If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
          .Text = "行単位"
        Else
          .Text = "伝票単位"
        End If
      End With

      ' Fills the controls from the latest saved conditions and checks one radio in every group.
      ' This must run before the click-handler calls below, because CheckedRadio needs a checked
      ' button in each panel. A return of 15 (no saved row) still passes the check.
      Ret = Read_C33_KOUSIN(PL_ErrMsg)
      If Ret < 0 Then
        Exit Sub
      End If

      'txtファイル出力用パス取得
      Ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SiwakeTxt_Dir", PL_IniVal)
      ' An empty or missing INI value falls back to the temp folder, which gives InputFileName a
      ' starting folder.
      If Ret = 0 And PL_IniVal <> "" Then
        m_sSiwakeTxt_Dir = PL_IniVal
      Else
        'INIに未登録などの理由で取得できなかった
        m_sSiwakeTxt_Dir = gstrMyTmpDirNm
      End If

      '呼出元パラメータを設定
      If gstrAddParam.Length > 1 Then
        ' The second extra parameter is read as the caller's window handle, which FormClosing
        ' uses. A non-numeric value throws, and the Catch below reports it.
        m_Yobidasimoto_Handle = CInt(gstrAddParam(1))
      End If

      ' The mode is switched before the handlers below run. SetChildCtrlEnabled turns on every
      ' Button it reaches inside the panels, so calling it afterwards could overwrite the enabled
      ' state the handlers give the description buttons.
      Call SubChangeMode(MyMode.BeforeSiwake)

      '復元した選択に、クリックした時と同じ規則（処理概要、摘要設定ボタン、複合仕訳）をあてる
      Call radOutKbn_Click(CheckedRadio(pnlOutKbn), EventArgs.Empty)
      ' Setting Checked in code raises CheckedChanged, not Click. The Click handlers are therefore
      ' called directly so the g_n transfer kinds, description buttons and compound checkboxes
      ' match the restored choices.
      Call radUriTenkiKbn_Click(CheckedRadio(pnlUriTenkiKbn), EventArgs.Empty)
      Call radNykTenkiKbn_Click(CheckedRadio(pnlNykTenkiKbn), EventArgs.Empty)
      Call radSirTenkiKbn_Click(CheckedRadio(pnlSirTenkiKbn), EventArgs.Empty)
      Call radShaTenkiKbn_Click(CheckedRadio(pnlShaTenkiKbn), EventArgs.Empty)

      PL_ShokiKensaku = True

    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      ' Any early exit or exception leaves both condition groups hidden and F5–F11 out of use.
      If PL_ShokiKensaku = False Then
        SubChangeMode(MyMode.InitErr)
      End If
      If PL_ErrMsg <> "" Then
        ' The form is shown first so the warning appears over it during Load.
        Me.Show()
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Because the wait cursor and animation are tied to Enabled, every long operation that disables
  ''' the form (text creation, list output) shows the busy state. Both stop when the form is enabled
  ''' again.
  ''' </summary>
  Private Sub FRM_F22_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
    'emn  Form表示制御
    With Me
      If .Enabled = True Then

        .Cursor = Cursors.Default
        .Ani_ProgressRev1.EndDsp()

      Else

        .Cursor = Cursors.WaitCursor
        .Ani_ProgressRev1.StartDsp()

      End If
    End With
  End Sub
  ''' <summary>
  ''' A single handler serves every input and function button. It updates the help label for the
  ''' focused control and, for date controls, preselects part of the value.
  ''' </summary>
  Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles radOutKbn_Mi.GotFocus _
            , radOutKbn_Sumi.GotFocus _
      , txtDenYmd_Fr.GotFocus _
            , txtDenYmd_To.GotFocus _
            , radUriTenkiKbn_None.GotFocus _
            , radUriTenkiKbn_Denpyo.GotFocus _
            , radUriTenkiKbn_DayGrp.GotFocus _
            , radUriTenkiKbn_ToriskGrp.GotFocus _
            , radUriTenkiKbn_Gokei.GotFocus _
            , chkUriFukugou.GotFocus _
            , btnUriTekiyou.GotFocus _
            , radNykTenkiKbn_None.GotFocus _
            , radNykTenkiKbn_Denpyo.GotFocus _
            , radNykTenkiKbn_DayGrp.GotFocus _
            , radNykTenkiKbn_ToriskGrp.GotFocus _
            , radNykTenkiKbn_Gokei.GotFocus _
            , chkNykFukugou.GotFocus _
            , btnNykTekiyou.GotFocus _
            , radSirTenkiKbn_None.GotFocus _
            , radSirTenkiKbn_Denpyo.GotFocus _
            , radSirTenkiKbn_DayGrp.GotFocus _
            , radSirTenkiKbn_ToriskGrp.GotFocus _
            , radSirTenkiKbn_Gokei.GotFocus _
            , chkSirFukugou.GotFocus _
            , btnSirTekiyou.GotFocus _
            , radShaTenkiKbn_None.GotFocus _
            , radShaTenkiKbn_Denpyo.GotFocus _
            , radShaTenkiKbn_DayGrp.GotFocus _
            , radShaTenkiKbn_ToriskGrp.GotFocus _
            , radShaTenkiKbn_Gokei.GotFocus _
            , chkShaFukugou.GotFocus _
            , btnShaTekiyou.GotFocus _
            , btnF5.GotFocus _
            , btnF6.GotFocus _
            , btnF7.GotFocus _
            , btnF8.GotFocus _
            , btnF9.GotFocus _
            , btnF10.GotFocus _
            , btnF11.GotFocus _
            , btnF12.GotFocus
    'emn  ｺﾝﾄﾛｰﾙにフォーカスが当たった際の動作(ヘルプ表示など)
    ShowSetumei(CType(sender, System.Windows.Forms.Control).Name)

    '日付項目の場合、月部分を選択状態に。
    If TypeName(sender) = "Ctl_GcColorDate" Then
      With CType(sender, MiteRio.Ctl_GcColorDate)
        ' This runs only when a date is present, so an empty date control keeps its normal caret.
        ' The two characters starting at index 4 of the text are selected.
        If IsNothing(.Value) = False Then '日付が入っている場合 
          .SelectionStart = 4  '月部分の先頭に移動
          .SelectionLength = 2  'mmの2文字だけを選択
        End If
      End With
    End If

  End Sub

  ''' <summary>
  ''' Returns the first checked RadioButton directly inside the panel. Enumerable.First throws
  ''' InvalidOperationException when none is checked, so a button must already be checked in the
  ''' panel, as Read_C33_KOUSIN ensures for every group.
  ''' </summary>
  Private Function CheckedRadio(ByVal PI_Panel As Control) As RadioButton
    Return PI_Panel.Controls.OfType(Of RadioButton).First(Function(PL_Rad) PL_Rad.Checked)
  End Function

  ''' <summary>
  ''' Maps the clicked radio to g_nOutKbn and picks the explanation text. Any sender other than
  ''' radOutKbn_Sumi counts as untransferred.
  ''' </summary>
  Private Sub radOutKbn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles radOutKbn_Mi.Click, _
            radOutKbn_Sumi.Click

    Dim PL_CtrlName As String = CType(sender, System.Windows.Forms.Control).Name

    If PL_CtrlName = "radOutKbn_Sumi" Then
      g_nOutKbn = genmOutKbn.Sumi
    Else
      g_nOutKbn = genmOutKbn.Mi
    End If

    If g_nOutKbn = genmOutKbn.Sumi Then
      '転記済なので、一度出力した仕訳をさらに黒仕訳するケース
      lblGaiyou.Text = C_GAIYOU_TENKIZUMI_KURO
    Else
      '未転記なので、赤黒仕訳出力のケース
      '一度出力した仕訳を発展修正した可能性のある場合に、赤黒仕訳になる
      If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
        lblGaiyou.Text = C_GAIYOU_MITENKI_AKA
      Else
        lblGaiyou.Text = C_GAIYOU_MITENKI_KURO
      End If
    End If

  End Sub

  ''' <summary>
  ''' Copies each compound checkbox into its own global. This also runs when the transfer handlers
  ''' clear a box in code, so the global follows that reset.
  ''' </summary>
  Private Sub chkUriFukugou_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles chkShaFukugou.CheckedChanged, _
            chkSirFukugou.CheckedChanged, _
            chkNykFukugou.CheckedChanged, _
            chkUriFukugou.CheckedChanged

    Dim PL_CtrlName As String = CType(sender, System.Windows.Forms.Control).Name

    If PL_CtrlName = "chkUriFukugou" Then
      g_bUriFukugou = chkUriFukugou.Checked
    ElseIf PL_CtrlName = "chkNykFukugou" Then
      g_bNykFukugou = chkNykFukugou.Checked
    ElseIf PL_CtrlName = "chkSirFukugou" Then
      g_bSirFukugou = chkSirFukugou.Checked
    ElseIf PL_CtrlName = "chkShaFukugou" Then
      g_bShaFukugou = chkShaFukugou.Checked
    End If

  End Sub

  ''' <summary>
  ''' This sales handler follows the same pattern as the receipts, purchases and payments handlers
  ''' below. The clicked name sets the transfer kind, and an unmatched name means None. The
  ''' description button is usable only for per-slip transfer, and choosing None clears and hides
  ''' the compound checkbox.
  ''' </summary>
  Private Sub radUriTenkiKbn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles radUriTenkiKbn_Denpyo.Click, _
            radUriTenkiKbn_DayGrp.Click, _
            radUriTenkiKbn_ToriskGrp.Click, _
            radUriTenkiKbn_Gokei.Click, _
            radUriTenkiKbn_None.Click

    Dim PL_CtrlName As String = CType(sender, System.Windows.Forms.Control).Name

    If PL_CtrlName = "radUriTenkiKbn_Denpyo" Then
      g_nUriTenkiKbn = genmTenkiKbn.Denpyo

    ElseIf PL_CtrlName = "radUriTenkiKbn_DayGrp" Then
      g_nUriTenkiKbn = genmTenkiKbn.DayGrp

    ElseIf PL_CtrlName = "radUriTenkiKbn_ToriskGrp" Then
      g_nUriTenkiKbn = genmTenkiKbn.ToriskGrp

    ElseIf PL_CtrlName = "radUriTenkiKbn_Gokei" Then
      g_nUriTenkiKbn = genmTenkiKbn.Gokei

    Else
      g_nUriTenkiKbn = genmTenkiKbn.None

    End If

    With Me
            '仕訳作成摘要設定ボタンの使用不可、使用可設定（伝票転記の時のみ使用可）
            .btnUriTekiyou.Enabled = (g_nUriTenkiKbn = genmTenkiKbn.Denpyo)

            '複合仕訳集計ONにするチェックボックスは、出力なし選択時にOFFとし、利用不可（非表示）設定
            If g_nUriTenkiKbn = genmTenkiKbn.None Then
        ' > 転記なしなら複合集計はOFFにしておく
        .chkUriFukugou.Checked = False
        ' Clearing the box just above raised CheckedChanged, which set g_bUriFukugou to False
        ' before the box is hidden.
        .chkUriFukugou.Visible = False
      Else
        .chkUriFukugou.Visible = True
      End If
    End With

  End Sub

  ''' <summary>
  ''' Receipts version of the sales handler, driving g_nNykTenkiKbn, btnNykTekiyou and
  ''' chkNykFukugou.
  ''' </summary>
  Private Sub radNykTenkiKbn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles radNykTenkiKbn_Denpyo.Click, _
            radNykTenkiKbn_DayGrp.Click, _
            radNykTenkiKbn_ToriskGrp.Click, _
            radNykTenkiKbn_Gokei.Click, _
            radNykTenkiKbn_None.Click

    Dim PL_CtrlName As String = CType(sender, System.Windows.Forms.Control).Name

    If PL_CtrlName = "radNykTenkiKbn_Denpyo" Then
      g_nNykTenkiKbn = genmTenkiKbn.Denpyo

    ElseIf PL_CtrlName = "radNykTenkiKbn_DayGrp" Then
      g_nNykTenkiKbn = genmTenkiKbn.DayGrp

    ElseIf PL_CtrlName = "radNykTenkiKbn_ToriskGrp" Then
      g_nNykTenkiKbn = genmTenkiKbn.ToriskGrp

    ElseIf PL_CtrlName = "radNykTenkiKbn_Gokei" Then
      g_nNykTenkiKbn = genmTenkiKbn.Gokei

    Else
      g_nNykTenkiKbn = genmTenkiKbn.None

    End If

    With Me
            '仕訳作成摘要設定ボタンの使用不可、使用可設定（伝票転記の時のみ使用可）
            .btnNykTekiyou.Enabled = (g_nNykTenkiKbn = genmTenkiKbn.Denpyo)
            '複合仕訳集計ONにするチェックボックスは、出力なし選択時にOFFとし、利用不可（非表示）設定
            If g_nNykTenkiKbn = genmTenkiKbn.None Then
        ' > 転記なしなら複合集計はOFFにしておく
        .chkNykFukugou.Checked = False
        .chkNykFukugou.Visible = False
      Else
        .chkNykFukugou.Visible = True
      End If
    End With

  End Sub

  ''' <summary>
  ''' Purchases version of the sales handler, driving g_nSirTenkiKbn, btnSirTekiyou and
  ''' chkSirFukugou.
  ''' </summary>
  Private Sub radSirTenkiKbn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles radSirTenkiKbn_Denpyo.Click, _
            radSirTenkiKbn_DayGrp.Click, _
            radSirTenkiKbn_ToriskGrp.Click, _
            radSirTenkiKbn_Gokei.Click, _
            radSirTenkiKbn_None.Click

    Dim PL_CtrlName As String = CType(sender, System.Windows.Forms.Control).Name

    If PL_CtrlName = "radSirTenkiKbn_Denpyo" Then
      g_nSirTenkiKbn = genmTenkiKbn.Denpyo

    ElseIf PL_CtrlName = "radSirTenkiKbn_DayGrp" Then
      g_nSirTenkiKbn = genmTenkiKbn.DayGrp

    ElseIf PL_CtrlName = "radSirTenkiKbn_ToriskGrp" Then
      g_nSirTenkiKbn = genmTenkiKbn.ToriskGrp

    ElseIf PL_CtrlName = "radSirTenkiKbn_Gokei" Then
      g_nSirTenkiKbn = genmTenkiKbn.Gokei

    Else
      g_nSirTenkiKbn = genmTenkiKbn.None

    End If

    With Me
            '仕訳作成摘要設定ボタンの使用不可、使用可設定（伝票転記の時のみ使用可）
            .btnSirTekiyou.Enabled = (g_nSirTenkiKbn = genmTenkiKbn.Denpyo)
            '複合仕訳集計ONにするチェックボックスは、出力なし選択時にOFFとし、利用不可（非表示）設定
            If g_nSirTenkiKbn = genmTenkiKbn.None Then
        ' > 転記なしなら複合集計はOFFにしておく
        .chkSirFukugou.Checked = False
        .chkSirFukugou.Visible = False
      Else
        .chkSirFukugou.Visible = True
      End If
    End With

  End Sub

  ''' <summary>
  ''' Payments version of the sales handler, driving g_nShaTenkiKbn, btnShaTekiyou and
  ''' chkShaFukugou.
  ''' </summary>
  Private Sub radShaTenkiKbn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles radShaTenkiKbn_Denpyo.Click, _
            radShaTenkiKbn_DayGrp.Click, _
            radShaTenkiKbn_ToriskGrp.Click, _
            radShaTenkiKbn_Gokei.Click, _
            radShaTenkiKbn_None.Click

    Dim PL_CtrlName As String = CType(sender, System.Windows.Forms.Control).Name

    If PL_CtrlName = "radShaTenkiKbn_Denpyo" Then
      g_nShaTenkiKbn = genmTenkiKbn.Denpyo

    ElseIf PL_CtrlName = "radShaTenkiKbn_DayGrp" Then
      g_nShaTenkiKbn = genmTenkiKbn.DayGrp

    ElseIf PL_CtrlName = "radShaTenkiKbn_ToriskGrp" Then
      g_nShaTenkiKbn = genmTenkiKbn.ToriskGrp

    ElseIf PL_CtrlName = "radShaTenkiKbn_Gokei" Then
      g_nShaTenkiKbn = genmTenkiKbn.Gokei

    Else
      g_nShaTenkiKbn = genmTenkiKbn.None

    End If

    With Me
            '仕訳作成摘要設定ボタンの使用不可、使用可設定（伝票転記の時のみ使用可）
            .btnShaTekiyou.Enabled = (g_nShaTenkiKbn = genmTenkiKbn.Denpyo)
            '複合仕訳集計ONにするチェックボックスは、出力なし選択時にOFFとし、利用不可（非表示）設定
            If g_nShaTenkiKbn = genmTenkiKbn.None Then
        ' > 転記なしなら複合集計はOFFにしておく
        .chkShaFukugou.Checked = False
        .chkShaFukugou.Visible = False
      Else
        .chkShaFukugou.Visible = True
      End If
    End With

  End Sub

  ''' <summary>
  ''' Passes the chosen category's label and current description setting to FRM_F22_003 through
  ''' g_sDenBnrNm and g_nTekiyou. Only an OK result copies the edited g_nTekiyou back into that
  ''' category's global, so Cancel leaves the setting unchanged.
  ''' </summary>
  Private Sub btnTekiyou_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles btnNykTekiyou.Click, _
            btnSirTekiyou.Click, _
            btnShaTekiyou.Click, _
            btnUriTekiyou.Click

    Dim PL_ErrMsg As String = ""
    Dim PL_Frm As FRM_F22_003 = Nothing

    Try

      Dim PL_CtrlName As String = CType(sender, System.Windows.Forms.Control).Name

      If PL_CtrlName = "btnUriTekiyou" Then
        g_sDenBnrNm = "売上"
        g_nTekiyou = g_nUriTekiyou
      ElseIf PL_CtrlName = "btnNykTekiyou" Then
        g_sDenBnrNm = "入金"
        g_nTekiyou = g_nNykTekiyou
      ElseIf PL_CtrlName = "btnSirTekiyou" Then
        g_sDenBnrNm = "仕入"
        g_nTekiyou = g_nSirTekiyou
      ElseIf PL_CtrlName = "btnShaTekiyou" Then
        g_sDenBnrNm = "支払"
        g_nTekiyou = g_nShaTekiyou
      Else
        Exit Sub
      End If

      PL_Frm = New FRM_F22_003

      ' Modal, with this form as owner, so execution waits here until the sub-form closes.
      PL_Frm.ShowDialog(Me)

      If PL_Frm.DialogResult = Windows.Forms.DialogResult.OK Then
        If PL_CtrlName = "btnUriTekiyou" Then
          g_nUriTekiyou = g_nTekiyou
        ElseIf PL_CtrlName = "btnNykTekiyou" Then
          g_nNykTekiyou = g_nTekiyou
        ElseIf PL_CtrlName = "btnSirTekiyou" Then
          g_nSirTekiyou = g_nTekiyou
        ElseIf PL_CtrlName = "btnShaTekiyou" Then
          g_nShaTekiyou = g_nTekiyou
        End If
      End If

      ' Disposed and cleared here so Finally does not dispose the form again. Finally disposes it
      ' only when an exception skipped these lines.
      PL_Frm.Dispose()
      PL_Frm = Nothing

      ' Moves focus to the next control after the pressed button, tab stops only, entering nested
      ' containers and wrapping around.
      Me.SelectNextControl(sender, True, True, True, True)

    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      If Not PL_Frm Is Nothing Then
        Try
          PL_Frm.Dispose()
          PL_Frm = Nothing
        Catch ex2 As Exception
          '何もしない
        End Try
      End If
      If PL_ErrMsg <> "" Then
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If

    End Try
  End Sub

  '/*==========================================================================*/
  '/*  プロシージャ定義                                                        */
  '/*==========================================================================*/
  '
  Private Sub XlsReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport7.ReportErrorEventArgs) Handles XlsxReport1.Error
    ' Report component errors are passed to the shared handler.
    Com02_JudgeVBReportError(XlsxReport1, e)
  End Sub

  'emu  各処理ﾎﾞﾀﾝイベントプロシージャ
  Protected Overrides Sub SubF5Syori()
    ' F5 runs text-file creation. F6–F9 are left empty, and SubChangeMode keeps them out of use in
    ' every mode.
    SubMakeSiwakeTxt()
  End Sub
  Protected Overrides Sub SubF6Syori()

  End Sub

  Protected Overrides Sub SubF7Syori()

  End Sub

  Protected Overrides Sub SubF8Syori()

  End Sub

  Protected Overrides Sub SubF9Syori()

  End Sub

  ''' <summary>
  ''' F10 opens the history screen modally. It is usable both before and after a run.
  ''' </summary>
  Protected Overrides Sub SubF10Syori()
    Dim PL_ErrMsg As String = ""
    Dim PL_Frm As FRM_F22_002 = Nothing

    Try
      PL_Frm = New FRM_F22_002()
      PL_Frm.ShowDialog(Me)
      PL_Frm.Dispose()
      PL_Frm = Nothing
    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      If Not PL_Frm Is Nothing Then
        Try
          PL_Frm.Dispose()
          PL_Frm = Nothing
        Catch ex2 As Exception
          '何もしない
        End Try
      End If
      If PL_ErrMsg <> "" Then
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If
    End Try
  End Sub

  Protected Overrides Sub SubF11Syori()
    ' F11 builds the list; SubChangeMode enables it only in AfterSiwake.
    SubMakeSiwakeXls()
  End Sub

  ''' <summary>
  ''' Walks the container's controls, matching on the exact type name. The listed input, check,
  ''' radio and Button types receive the flag, and a Panel or GroupBox with children is walked
  ''' recursively. Any other type is left as it is.
  ''' </summary>
  Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
    'emn  指定されたコンテナ内にあるコントロールのEnabledプロパティ
    '     を指定されたかたちに設定する
    For Each PL_Ctrl As Control In PI_Container.Controls
      Select Case TypeName(PL_Ctrl)
        Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox"
          PL_Ctrl.Enabled = PI_ChildEnabled
        Case "Ctl_ColorCheck", "Ctl_ColorRadio"
          PL_Ctrl.Enabled = PI_ChildEnabled
        Case "Button"
          PL_Ctrl.Enabled = PI_ChildEnabled
        Case "Panel", "GroupBox"
          If PL_Ctrl.HasChildren = True Then
            'Panel,GroupBoxであってコンテナ内にコントロールがある。
            '再帰的にこのサブを呼ぶ
            'しかし、できればコントロールはコンテナを通さず直接画面(form)
            'に貼り付ける設計にしてほしい
            SetChildCtrlEnabled(PL_Ctrl, PI_ChildEnabled)
          End If
      End Select
    Next

  End Sub

  ''' <summary>
  ''' The label is cleared first, so controls that match no case (the None radios, F6–F9) leave it
  ''' blank.
  ''' </summary>
  Private Sub ShowSetumei(ByVal PI_CtrlName As String)

    lblSetumei.Text = ""

    Select Case PI_CtrlName
      Case Me.radOutKbn_Mi.Name, radOutKbn_Sumi.Name

        lblSetumei.Text = "【出力区分】仕訳出力の対象を選択します"

      Case Me.txtDenYmd_Fr.Name _
              , Me.txtDenYmd_To.Name

        lblSetumei.Text = "【出力期間】仕訳出力の対象とする伝票日付の範囲を指定します"

      Case radUriTenkiKbn_Denpyo.Name _
              , radUriTenkiKbn_DayGrp.Name _
              , radUriTenkiKbn_ToriskGrp.Name _
              , radUriTenkiKbn_Gokei.Name _
              , radNykTenkiKbn_Denpyo.Name _
              , radNykTenkiKbn_DayGrp.Name _
              , radNykTenkiKbn_ToriskGrp.Name _
              , radNykTenkiKbn_Gokei.Name _
              , radSirTenkiKbn_Denpyo.Name _
              , radSirTenkiKbn_DayGrp.Name _
              , radSirTenkiKbn_ToriskGrp.Name _
              , radSirTenkiKbn_Gokei.Name _
              , radShaTenkiKbn_Denpyo.Name _
              , radShaTenkiKbn_DayGrp.Name _
              , radShaTenkiKbn_ToriskGrp.Name _
              , radShaTenkiKbn_Gokei.Name

        lblSetumei.Text = "【転記種類】伝票分類ごとに勘定奉行への転記方法を指定します"

      Case chkUriFukugou.Name _
              , chkNykFukugou.Name _
              , chkSirFukugou.Name _
              , chkShaFukugou.Name

        lblSetumei.Text = "【複合仕訳】チェックONにすると、その伝票分類の仕訳は借方/貸方科目単位で集約して出力されます"

      Case btnUriTekiyou.Name _
              , btnNykTekiyou.Name _
              , btnSirTekiyou.Name _
              , btnShaTekiyou.Name

        lblSetumei.Text = "【摘要設定】仕訳データの摘要への出力内容を選択するための子画面が表示されます"

      Case btnF5.Name     '仕訳実行ボタン
        lblSetumei.Text = "【実行】仕訳用テキストデータの作成を行います"

      Case btnF6.Name, btnF7.Name, btnF8.Name, btnF9.Name

      Case btnF10.Name     '履歴表示ボタン
        lblSetumei.Text = "【履歴】仕訳作成履歴画面が表示されます"

      Case btnF11.Name     '印刷表示ボタン
        lblSetumei.Text = "【印刷】作成した仕訳用テキストデータの内容を確認できるリストを作成します"

      Case btnF12.Name     '終了ボタン
        lblSetumei.Text = "【終了】この画面を終了します"

    End Select
  End Sub

  ''' <summary>
  ''' Sets the allowed range of both period date controls to the same bounds.
  ''' </summary>
  Private Sub SetNrmCtlProperty()

    With Me.txtDenYmd_Fr
      .orgMinValue = "1901/01/01"
      .orgMaxValue = "2999/12/31"
    End With

    With Me.txtDenYmd_To
      .orgMinValue = "1901/01/01"
      .orgMaxValue = "2999/12/31"
    End With

  End Sub
  ''' <summary>
  ''' Returns 0 when SetShortcuts completes, otherwise -255 with the exception text in PO_ErrMsg.
  ''' The ignore list is passed empty, so no key combination is excluded.
  ''' </summary>
  Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

    Dim PL_Ret As Integer = -255
    Dim PL_CombineIgnoreKeys As New List(Of String)

    Try
      PO_ErrMsg = ""

      'ここにすてるべき組み合わせキーを連ねる
      PL_CombineIgnoreKeys.Clear()

      Call SetShortcuts(Me, Me.GcShortcut1, PL_CombineIgnoreKeys.ToArray, True)

      PL_Ret = 0

    Catch ex As Exception
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name

    Finally
    End Try

    Return PL_Ret

  End Function

  ''' <summary>
  ''' Applies a screen state. InitErr hides and disables both groups and takes F5–F11 out of use.
  ''' BeforeSiwake shows and enables every input, with F5 and F10 usable. AfterSiwake keeps the
  ''' groups visible but disables their inputs, and enables F10 and F11. m_Mode is updated after the
  ''' switch.
  ''' </summary>
  Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

    Dim PL_ErrMsg As String = ""

    Try
      Select Case PI_Mode
        Case MyMode.InitErr
          With Me.grpJoken
            .Enabled = False
            .Visible = False
          End With
          With Me.grpTenkiKbn
            .Enabled = False
            .Visible = False
          End With
          Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

        Case MyMode.BeforeSiwake
          With Me.grpJoken
            .Enabled = True
            .Visible = True
          End With
          Me.SetChildCtrlEnabled(Me.pnlJoken, True)
          With Me.grpTenkiKbn
            .Enabled = True
            .Visible = True
          End With
          Me.SetChildCtrlEnabled(Me.pnlTenkiKbn, True)

          Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

        Case MyMode.AfterSiwake
          With Me.grpJoken
            .Enabled = True
            .Visible = True
          End With
          ' The group box itself stays enabled and only its inner controls are switched off, so
          ' the conditions of the finished run stay visible but cannot be edited.
          Me.SetChildCtrlEnabled(Me.pnlJoken, False)
          With Me.grpTenkiKbn
            .Enabled = True
            .Visible = True
          End With
          Me.SetChildCtrlEnabled(Me.pnlTenkiKbn, False)
          Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
          Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

        Case Else
          PL_ErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                      "PI_Mode = " & CInt(PI_Mode).ToString & "  " & _
                      "SubChangeModeプロシージャ"

      End Select

      m_Mode = PI_Mode

    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      If PL_ErrMsg <> "" Then
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If
    End Try

  End Sub

  '●初期検索
  Private Function Read_C33_KOUSIN(ByRef PO_ErrMsg As String) As Integer

    ' Returns 0 when a saved row was applied. It returns 15 when the adapter answers Inv, after
    ' defaults are set (per-slip transfer, no compound aggregation, DataNo description, empty
    ' period). It stays -255, with a message, for any other result or an exception.
    Dim PL_Ret As Integer = -255
    Dim PL_AdapterRet As Com01Err
    Dim PL_SQL As String

    Dim PL_Ds As DataSet = Nothing

    Try

      PO_ErrMsg = ""

      PL_SQL = ""
      PL_SQL = PL_SQL & "SELECT TOP 1 "
      PL_SQL = PL_SQL & " SKR.* "
      PL_SQL = PL_SQL & "FROM "
      PL_SQL = PL_SQL & " C33_KOUSIN AS SKR "
      PL_SQL = PL_SQL & "WHERE "
      ' Single quotes in the company code are doubled so the code stays inside the SQL string
      ' literal. TOP 1 with UPDATE_YMD DESC picks that company's most recently saved conditions.
      PL_SQL = PL_SQL & " SKR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
      PL_SQL = PL_SQL & "ORDER BY "
      PL_SQL = PL_SQL & " SKR.UPDATE_YMD DESC "

      PL_Ds = New Data.DataSet
      PL_AdapterRet = gcnnMain.ExecuteAdapter(PL_SQL, PL_Ds, "")

      Select Case PL_AdapterRet
        Case Com01Def.Com01Err.Ok

          ' On Ok, the first row of the first table is read. Each column is converted with CInt,
          ' CStr or CBool, so a NULL value raises an exception that the Catch turns into a
          ' message.
          Dim dr As DataRow = PL_Ds.Tables(0).Rows(0)

          g_nOutKbn = CInt(dr.Item("OUTKBN"))
          ' When red/black transfer is Ari, the saved kind is overridden to untransferred, so such
          ' companies always open on that choice.
          If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
            g_nOutKbn = genmOutKbn.Mi
          End If

          If g_nOutKbn = genmOutKbn.Sumi Then
            Me.radOutKbn_Sumi.Checked = True
          Else
            Me.radOutKbn_Mi.Checked = True
          End If

          Me.txtDenYmd_Fr.Text = CStr(dr.Item("KIKAN_FROM")).Trim
          Me.txtDenYmd_To.Text = CStr(dr.Item("KIKAN_TO")).Trim

          g_nUriTenkiKbn = CInt(dr.Item("TENKIKBN_URI"))
          ' A stored value matching none of the four kinds checks the None radio. g_nUriTenkiKbn
          ' keeps the raw value until the click call in Load recalculates it from the checked
          ' radio.
          Select Case g_nUriTenkiKbn
            Case genmTenkiKbn.Denpyo
              Me.radUriTenkiKbn_Denpyo.Checked = True
            Case genmTenkiKbn.DayGrp
              Me.radUriTenkiKbn_DayGrp.Checked = True
            Case genmTenkiKbn.ToriskGrp
              Me.radUriTenkiKbn_ToriskGrp.Checked = True
            Case genmTenkiKbn.Gokei
              Me.radUriTenkiKbn_Gokei.Checked = True
            Case Else
              Me.radUriTenkiKbn_None.Checked = True
          End Select

          g_nNykTenkiKbn = CInt(dr.Item("TENKIKBN_NYK"))
          Select Case g_nNykTenkiKbn
            Case genmTenkiKbn.Denpyo
              Me.radNykTenkiKbn_Denpyo.Checked = True
            Case genmTenkiKbn.DayGrp
              Me.radNykTenkiKbn_DayGrp.Checked = True
            Case genmTenkiKbn.ToriskGrp
              Me.radNykTenkiKbn_ToriskGrp.Checked = True
            Case genmTenkiKbn.Gokei
              Me.radNykTenkiKbn_Gokei.Checked = True
            Case Else
              Me.radNykTenkiKbn_None.Checked = True

          End Select

          g_nSirTenkiKbn = CInt(dr.Item("TENKIKBN_SIR"))
          Select Case g_nSirTenkiKbn
            Case genmTenkiKbn.Denpyo
              Me.radSirTenkiKbn_Denpyo.Checked = True
            Case genmTenkiKbn.DayGrp
              Me.radSirTenkiKbn_DayGrp.Checked = True
            Case genmTenkiKbn.ToriskGrp
              Me.radSirTenkiKbn_ToriskGrp.Checked = True
            Case genmTenkiKbn.Gokei
              Me.radSirTenkiKbn_Gokei.Checked = True
            Case Else
              Me.radSirTenkiKbn_None.Checked = True

          End Select

          g_nShaTenkiKbn = CInt(dr.Item("TENKIKBN_SHA"))
          Select Case g_nShaTenkiKbn
            Case genmTenkiKbn.Denpyo
              Me.radShaTenkiKbn_Denpyo.Checked = True
            Case genmTenkiKbn.DayGrp
              Me.radShaTenkiKbn_DayGrp.Checked = True
            Case genmTenkiKbn.ToriskGrp
              Me.radShaTenkiKbn_ToriskGrp.Checked = True
            Case genmTenkiKbn.Gokei
              Me.radShaTenkiKbn_Gokei.Checked = True
            Case Else
              Me.radShaTenkiKbn_None.Checked = True

          End Select

          ' Setting each checkbox raises CheckedChanged, which writes the same value back into its
          ' global.
          g_bUriFukugou = CBool(dr.Item("FUKUGOU_URI"))
          Me.chkUriFukugou.Checked = g_bUriFukugou

          g_bNykFukugou = CBool(dr.Item("FUKUGOU_NYK"))
          Me.chkNykFukugou.Checked = g_bNykFukugou

          g_bSirFukugou = CBool(dr.Item("FUKUGOU_SIR"))
          Me.chkSirFukugou.Checked = g_bSirFukugou

          g_bShaFukugou = CBool(dr.Item("FUKUGOU_SHA"))
          Me.chkShaFukugou.Checked = g_bShaFukugou

          ' The description settings have no control on this screen. They are held in globals and
          ' edited through btnTekiyou_Click.
          g_nUriTekiyou = CInt(dr.Item("TEKIYOU_URI"))
          g_nNykTekiyou = CInt(dr.Item("TEKIYOU_NYK"))
          g_nSirTekiyou = CInt(dr.Item("TEKIYOU_SIR"))
          g_nShaTekiyou = CInt(dr.Item("TEKIYOU_SHA"))

          PL_Ret = 0

        Case Com01Def.Com01Err.Inv

          g_nOutKbn = genmOutKbn.Mi
          Me.radOutKbn_Mi.Checked = True

          Me.txtDenYmd_Fr.Text = ""
          Me.txtDenYmd_To.Text = ""

          g_nUriTenkiKbn = genmTenkiKbn.Denpyo
          Me.radUriTenkiKbn_Denpyo.Checked = True
          g_nNykTenkiKbn = genmTenkiKbn.Denpyo
          Me.radNykTenkiKbn_Denpyo.Checked = True
          g_nSirTenkiKbn = genmTenkiKbn.Denpyo
          Me.radSirTenkiKbn_Denpyo.Checked = True

          g_nShaTenkiKbn = genmTenkiKbn.Denpyo
          Me.radShaTenkiKbn_Denpyo.Checked = True

          g_bUriFukugou = False
          Me.chkUriFukugou.Checked = g_bUriFukugou
          g_bNykFukugou = False
          Me.chkNykFukugou.Checked = g_bNykFukugou
          g_bSirFukugou = False
          Me.chkSirFukugou.Checked = g_bSirFukugou
          g_bShaFukugou = False
          Me.chkShaFukugou.Checked = g_bShaFukugou

          g_nUriTekiyou = genmTekiyou.DataNo
          g_nNykTekiyou = genmTekiyou.DataNo
          g_nSirTekiyou = genmTekiyou.DataNo
          g_nShaTekiyou = genmTekiyou.DataNo

          ' 15 is positive, so Load treats the absence of saved conditions as a normal start.
          PL_Ret = 15

        Case Else
          'ｴﾗｰ

          PO_ErrMsg = "仕訳作成更新履歴の読み込みに失敗しました。"

      End Select

    Catch ex As Exception
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name

    Finally
      Try
        If PL_Ds IsNot Nothing Then
          PL_Ds.Dispose()
          PL_Ds = Nothing
        End If
      Catch ex As Exception
        '何もしない
      End Try
    End Try

    Return PL_Ret

  End Function

  '/*==========================================================================*/
  '/*  仕訳テキストファイル作成処理                                            */
  '/*==========================================================================*/
  Private Sub SubMakeSiwakeTxt()

    ' Receives the control to focus afterwards: the offending field from the checks, or the print
    ' button after success. When it is Nothing or disabled, focus moves to the control after
    ' pnlJoken.
    Dim PL_FocusCtl As Control = Nothing
    Dim PL_ErrMsg As String = ""
    Dim PL_Ret As Integer

    Try
      ' Disabling the form starts the wait cursor and animation through EnabledChanged. Finally
      ' enables the form again on every path.
      Me.Enabled = False

      'txtファイル吐き出し時の和暦変換設定
      g_nWarekiHosei = gunyBUGYO_21_WAREKI_HOSEI

      '・入力チェック
      PL_Ret = ErrCheck_Joken(PL_FocusCtl, PL_ErrMsg)
      ' Exit Sub still passes through Finally, which focuses the field named by the check and
      ' shows its message. An empty message, left when the user declined to continue, shows
      ' nothing.
      If PL_Ret <> 0 Then
        Exit Sub
      End If

      '・出力ファイル指定
      PL_Ret = InputFileName(g_sSiwakeTxt_FullPath)
      ' Cancel (50) or a failed delete ends here without a further message, because InputFileName
      ' has already shown any error.
      If PL_Ret <> 0 Then
        Exit Sub
      End If

      '・処理対象期間枠に入力された値を処理用変数に代入
      g_sDenYmdFr = Me.txtDenYmd_Fr.Text
      g_sDenYmdTo = Me.txtDenYmd_To.Text

      ' The server time is fetched once, passed to SiwakeProc and kept for the list header, so
      ' both outputs carry the same processing time.
      m_sSyoriTime = gcnnMain.GetSvrTime(False)

      '・仕訳処理開始
      PL_Ret = SiwakeProc(Me, m_sSyoriTime, PL_ErrMsg)
      ' On failure the screen stays in BeforeSiwake so the user can adjust the conditions and
      ' retry. Finally shows the returned message.
      If PL_Ret <> 0 Then
        Exit Sub
      End If

      '・本画面を前面に表示する
      Call FK01_FncToTopGamen(Me.Handle, "")

      '・終了メッセージ出力(決算期で分けたファイルができた場合)
      If g_SiwakeByKessan.Length > 2 Then
        ' Element 0 is not used, so a length above 2 means more than one fiscal-period group. A
        ' length of 3, for example, reports 2 files.
        MessageBox.Show("仕訳作成処理を完了しました。" & vbCrLf & _
                        "（決算期が異なる仕訳が混在したため、ファイルを分けて" & vbCrLf & _
                        "　作成しました。" & vbCrLf & _
                        "　作成したファイルの総数は " & CStr(g_SiwakeByKessan.Length - 1) & " です。）" & vbCrLf & _
                        vbCrLf & _
                        "仕訳作成リストの出力を行う場合は[印刷]ボタンを押下して下さい。",
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
      Else
        '  決算期が変わらず出力した
        MessageBox.Show("仕訳作成処理を完了しました。" & vbCrLf & _
                        vbCrLf & _
                        "仕訳作成リストの出力を行う場合は[印刷]ボタンを押下して下さい。",
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
      End If

      ' Reached only after a successful run: the inputs lock and F11 becomes usable.
      SubChangeMode(MyMode.AfterSiwake)

      '[印刷]ボタンへフォーカス移すよう、処理をしておく
      PL_FocusCtl = Me.btnF11

    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      Me.Enabled = True
      Try
        If Not PL_FocusCtl Is Nothing AndAlso PL_FocusCtl.Enabled Then
          PL_FocusCtl.Focus()
        Else
          With Me
            ' Falls back to the control that follows pnlJoken in tab order, then focuses whatever
            ' became active. Errors here are ignored.
            .SelectNextControl(.pnlJoken, True, True, True, True)

            .ActiveControl.Focus()
          End With
        End If
        PL_FocusCtl = Nothing
      Catch ex As Exception
        '何もしない
      End Try
      If PL_ErrMsg <> "" Then
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If
    End Try
  End Sub

  '/// <summary>
  '/// 入力されているべき項目がきちんと入力されているかチェックする
  '/// </summary>
  '/// <returns></returns>
  '/// <remarks></remarks>
  Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
    ' The result is -255 unless every check passes. It is assigned to the function name in
    ' Finally, so each Exit Function returns -255 and the caller stops.
    Dim PL_Ret As Integer = -255
    Dim PL_DR As DialogResult

    Try
      PO_FocusCtl = Nothing
      PO_ErrMsg = ""

      '■チェック処理１　必須項目‐出力期間
      If txtDenYmd_Fr.Value Is Nothing Then
        PO_FocusCtl = Me.txtDenYmd_Fr
        PO_ErrMsg = "出力期間を入力して下さい。"
        Exit Function
      End If
      If txtDenYmd_To.Value Is Nothing Then
        PO_FocusCtl = Me.txtDenYmd_To
        PO_ErrMsg = "出力期間を入力して下さい。"
        Exit Function
      End If
      ' The dates are compared as strings. The order check therefore relies on both texts having
      ' the same fixed-width layout, with year before month before day.
      If txtDenYmd_Fr.Text <= txtDenYmd_To.Text Then
        '（入力された範囲は正常）
      Else
        PO_FocusCtl = Me.txtDenYmd_To
        PO_ErrMsg = "出力期間の範囲指定が不正です。"
        Exit Function
      End If

      '■チェック処理２　条件項目‐出力期間 入力可能年月日（開始）以降かどうか
      If Trim(gunyINP_MIN_YMD) <> "" Then
        ' The user may still go on with a from-date before the company's allowed start. Yes clears
        ' the focus target and message and continues. No returns with focus on the from-date and
        ' no message, so the caller stops quietly.
        If gunyINP_MIN_YMD <= txtDenYmd_Fr.Text Then
          '正常(条件満足)
        Else
          '前提条件無視して入力された場合
          '続行してよいかチェック
          Me.Enabled = True
          ' The caller has already disabled the form, so it is enabled for the question and
          ' disabled again afterwards to keep the busy state.
          Me.txtDenYmd_Fr.Focus()
          PL_DR = MessageBox.Show("出力期間には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。" & vbCrLf &
                                  "続行しますか？",
                                  C_GAMEN_NAME,
                                  MessageBoxButtons.YesNo,
                                  MessageBoxIcon.Question,
                                  MessageBoxDefaultButton.Button2)
          Me.Enabled = False
          If PL_DR = Windows.Forms.DialogResult.Yes Then
            '規定日付以前で検索するケースを継続
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
          Else
            '検索しない
            PO_FocusCtl = Me.txtDenYmd_Fr
            PO_ErrMsg = ""
            Exit Function
          End If
        End If
      End If

      '■チェック処理３　条件項目‐出力期間 入力可能年月日（終了）以前かどうか
      If Trim(gunyINP_MAX_YMD) <> "" Then
        ' Same confirmation for the to-date against the allowed end date, with No leaving focus on
        ' the to-date.
        If Me.txtDenYmd_To.Text <= gunyINP_MAX_YMD Then
          '正常(条件満足)
        Else
          '前提条件無視して入力された場合
          '続行してよいかチェック
          Me.Enabled = True
          Me.txtDenYmd_To.Focus()
          PL_DR = MessageBox.Show("出力期間には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。" & vbCrLf &
                                  "続行しますか？",
                                  C_GAMEN_NAME,
                                  MessageBoxButtons.YesNo,
                                  MessageBoxIcon.Question,
                                  MessageBoxDefaultButton.Button2)
          Me.Enabled = False
          If PL_DR = Windows.Forms.DialogResult.Yes Then
            '規定日付以降で検索するケースを継続
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
          Else
            '検索しない
            PO_FocusCtl = Me.txtDenYmd_To
            PO_ErrMsg = ""
            Exit Function
          End If
        End If
      End If

      '■チェック処理４　処理関連項目‐転記種類
      If g_nUriTenkiKbn = genmTenkiKbn.None _
      AndAlso g_nNykTenkiKbn = genmTenkiKbn.None _
      AndAlso g_nSirTenkiKbn = genmTenkiKbn.None _
      AndAlso g_nShaTenkiKbn = genmTenkiKbn.None Then
        '転記種類が全て[出力なし]だった
        PO_FocusCtl = Me.radUriTenkiKbn_None
        ' At least one category must produce output; otherwise focus goes to the sales None radio.
        PO_ErrMsg = "転記種類が全て「出力なし」になっています。"
        Exit Function
      End If

      PL_Ret = 0

    Catch ex As Exception
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      ErrCheck_Joken = PL_Ret
    End Try

  End Function

  '/// <summary>
  '/// 仕訳テキストファイル出力パスを作成する
  '/// </summary>
  '/// <returns></returns>
  '/// <remarks></remarks>
  Private Function InputFileName( _
                                 ByRef PO_FullPath As String _
                                 ) As Integer
    '
    Dim PL_Ret As Integer = -255
    ' Holds the output folder, always ending in a backslash, while the next variable holds the
    ' proposed file name. After the dialog, Com05_PathSeparate overwrites both with the chosen
    ' folder and name.
    Dim PL_SaveFileDialog_DefaultExt As String = ""
    Dim PL_SaveFileDialog_DefaultFileName As String = ""
    Dim PL_ErrMsg As String = ""

    Try

      ' Cleared first so a cancelled or failed dialog leaves the caller an empty path.
      PO_FullPath = ""

      PL_SaveFileDialog_DefaultExt = m_sSiwakeTxt_Dir
      If Strings.Right(PL_SaveFileDialog_DefaultExt, 1) = "\" Then
      Else
        PL_SaveFileDialog_DefaultExt = PL_SaveFileDialog_DefaultExt & "\"
      End If

      ' The default name is the prefix, an underscore, the server time as yyMMdd_HHmm with
      ' invariant formatting, and .txt. Two runs within the same minute therefore propose the same
      ' name.
      PL_SaveFileDialog_DefaultFileName = _
        C_SIWAKETXT_FILETITLE & _
         "_" & Com06_ToDate(gcnnMain.GetSvrTime(False), Com06.DATESTR_TYPE.ALL).ToString("yyMMdd_HHmm", System.Globalization.DateTimeFormatInfo.InvariantInfo) & _
         ".txt"

      With Me.SaveFileDialog1
        .Title = "出力先txtファイルの指定"
        .Filter = "テキストファイル (*.txt)|*.txt"
        .DefaultExt = "txt"
        ' The dialog checks that the folder exists and asks before replacing an existing file.
        .CheckPathExists = True
        .OverwritePrompt = True
        .InitialDirectory = PL_SaveFileDialog_DefaultExt
        '・.FileNameはpathもセットされていればその位置を初期表示に使う
        .FileName = PL_SaveFileDialog_DefaultExt & PL_SaveFileDialog_DefaultFileName
      End With

      If Me.SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
        PO_FullPath = Me.SaveFileDialog1.FileName
        Call Com05_PathSeparate(PO_FullPath, PL_SaveFileDialog_DefaultExt, PL_SaveFileDialog_DefaultFileName)
        '操作されたファイルが存在していたらDeleteを試みる 
        If Dir(PO_FullPath, FileAttribute.Normal) = PL_SaveFileDialog_DefaultFileName Then
          Try
            Kill(PO_FullPath)
          Catch ex As Exception
            ' Return inside Try still runs Finally, which displays this message.
            PL_Ret = -100
            PL_ErrMsg = "既存Textファイルの削除に失敗しました。"
            Return PL_Ret
          End Try
        End If
        ' The chosen folder becomes the new default, and FormClosing writes it to the INI file.
        m_sSiwakeTxt_Dir = PL_SaveFileDialog_DefaultExt
        PL_Ret = 0
      Else
        'キャンセルされた場合Ret<0にするため、
        'それ以外の値を代入。
        PL_Ret = 50
      End If

    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      If PL_ErrMsg <> "" Then
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If
    End Try
    Return PL_Ret
  End Function

  '/*==========================================================================*/
  '/*  仕訳作成リスト用組版エクセル出力処理                                    */
  '/*==========================================================================*/
  Private Sub SubMakeSiwakeXls()
    Dim PL_Ret As Integer
    Dim PL_ErrMsg As String = ""

    Try
      Me.Enabled = False

      ' The step state is reset on each call so repeated prints start the bar from zero.
      m_Step_MakeXls.StepNo = 0
      m_Step_MakeXls.PbrVal = 0
      m_Step_MakeXls.PbrMax = 0

            '・出力する行数分の進捗バーMax値設定(伝票行数)
            For ix As Integer = 1 To g_SiwakeByKessan.Length - 1
                ' Both arrays are used from index 1, so each group adds Length − 1 entries. Groups
                ' whose Siwake lengths are 11 and 6 give a PbrMax of 15.
                m_Step_MakeXls.PbrMax = m_Step_MakeXls.PbrMax + (g_SiwakeByKessan(ix).Siwake.Length - 1)
            Next

            '・Excel出力
            PL_Ret = ReportOut(PL_ErrMsg)
      If PL_Ret <> 0 Then
        Exit Sub
      End If

      ' Set only after ReportOut returns 0, which happens after the preview has been closed. A
      ' cancelled or failed list keeps the close warning active.
      m_bMadeXls = True

    Catch ex As Exception
      PL_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      Me.Enabled = True
      'これで終わると本画面と「処理中」MessageBoxが同じような大きさで重なっている場合、本画面ばかり前面に残ったりしてしまう
      'その解消策として
      With Me
        ' Toggling TopMost brings this form to the front once without keeping it on top.
        .TopMost = True
        .TopMost = False
      End With
      If PL_ErrMsg <> "" Then
        MessageBox.Show(PL_ErrMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If
    End Try

  End Sub

  Private Function ReportOut(ByRef PO_ErrMsg As String) As Integer

    ' Returns 0 only after the whole list has been built and previewed. It returns -255 when the
    ' template file is missing and -100 when the user cancels, or passes on a failure code from
    ' ReportOut_SetOneLine.
    Dim PL_Ret As Integer = -255
    Dim PL_Frm As FRM_COM09_001 = Nothing
    Dim PL_GyoNo As Integer = 0
    Dim PL_PreviewFrm As FRM_COM01_Preview

    Try
      PO_ErrMsg = ""
      ' The previous report object is disposed and replaced, so each print starts from a fresh
      ' document.
      XlsxReport1.Dispose()

      XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport()

      '◆プログレスバー表示
      PL_Frm = New FRM_COM09_001(Me, _
                                 True, _
                                 New String() {C_NOTICE_MAKE_XLS})

            With m_Step_MakeXls
                ' The progress form first appears with the values SubMakeSiwakeXls prepared,
                ' before any page is written.
                PL_Frm.ShowProgress(.StepNo, .PbrVal, .PbrMax)
            End With

      ' The template path is the Excel folder plus the name Load built from the program ID and
      ' name.
      If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
        PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
        Return PL_Ret
      End If

      ' ﾚﾎﾟｰﾄ定義ファイルからレポートフォームを生成する
      XlsxReport1.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
      XlsxReport1.Report.Start(C_GAMEN_NAME)
      XlsxReport1.Report.File()

            ' Each fiscal-period group gets its own sheet, started from the named template sheet.
            ' A missing or damaged sheet ends the run with its own message.
            For ix As Integer = 1 To g_SiwakeByKessan.Length - 1        '（決算ごとに分けて出力する仕訳データそれぞれでループ）

                PL_GyoNo = 0
                Try
                    XlsxReport1.Page.Start(C_LIST_FORMAT_SHEETNAME, "1")     'シート名指定にて出力開始
                Catch ex As Exception
                    PO_ErrMsg = "奉行仕訳作成リストのデザインファイル" & vbCrLf & "　" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & vbCrLf & "内に、シート名「奉行仕訳作成リスト」が存在しないか破損しているため、" & vbCrLf & "処理を行えません。"
                    Return PL_Ret
                End Try

                For i As Integer = 1 To g_SiwakeByKessan(ix).Siwake.Length - 1    'レポート出力
                    ' Page.Next(True) closes the current page before the offset is reset,
                    ' following the RptDesign sizes.
                    If PL_GyoNo >= RptDesign.Dtl_RowCnt Then
                        XlsxReport1.Page.Next(True)
                        PL_GyoNo = 0
                    End If

                    If PL_GyoNo = 0 Then
                        With XlsxReport1
                            ' At the top of every page the template rows are repeated and the
                            ' processing time is written, so each page carries the same time.
                            .Page.Repeat(RptDesign.Page_StartRow, RptDesign.Page_EndRow)
                            .Cell("**処理日時").Value = m_sSyoriTime
                        End With
                    End If

                    PL_Ret = ReportOut_SetOneLine(g_SiwakeByKessan(ix).Siwake(i), PL_GyoNo, PO_ErrMsg)
                    If PL_Ret <> 0 Then
                        Return PL_Ret
                    End If

                    ' Each entry uses two rows, so offsets within a page run 0, 2, 4 and so on.
                    PL_GyoNo = PL_GyoNo + RptDesign.Dtl_Dansuu

          With m_Step_MakeXls
            .PbrVal = .PbrVal + 1
            Call PL_Frm.ShowProgress(.StepNo, .PbrVal, .PbrMax)
          End With
                    ' DoEvents lets the progress form process a Cancel click between entries. A
                    ' click ends the run with -100, and no preview is shown.
                    System.Windows.Forms.Application.DoEvents()
                    If PL_Frm.CancelClicked = True Then
                        PL_Ret = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Return PL_Ret
                    End If

                Next
                ' Each group's last page and its sheet are closed before the next group starts its
                ' own sheet.
                XlsxReport1.Page.Next(True)
                XlsxReport1.Page.End()

            Next
            XlsxReport1.Report.End()

      ' The preview is given the document the report produced, with a work path under the temp
      ' folder. The preview form is disposed even if showing it fails.
      PL_PreviewFrm = New FRM_COM01_Preview(C_GAMEN_NAME, FK01.gstrMyTmpDirNm & "\" & "奉行仕訳作成", "")
      Try
        PL_PreviewFrm.SetDocument(XlsxReport1.GetDocument(C_GAMEN_NAME))
        PL_PreviewFrm.ShowDialog(Me)
      Finally
        PL_PreviewFrm.Dispose()
        PL_PreviewFrm = Nothing
      End Try

      PL_Frm.Close()

      PL_Frm = Nothing

      PL_Ret = 0

    Catch ex As Exception
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
      Try
        ' Ending the page and report again here covers early returns. On the normal path these
        ' calls repeat ones already made, and any exception from them is ignored.
        XlsxReport1.Page.End()

        XlsxReport1.Report.End()
      Catch ex As Exception
        '何もしない
      End Try
      Try
        If PL_Frm IsNot Nothing Then
          PL_Frm.Close()
          PL_Frm = Nothing
        End If
      Catch ex As Exception
        '何もしない
      End Try
    End Try


    Return PL_Ret

  End Function

  ''' <summary>
  ''' Writes one entry into the template cells whose names start with **, shifted down by
  ''' PI_RowPosGap rows; an offset of 4 places the entry in the third two-row slot of the page.
  ''' Returns 0, or -255 with the exception text.
  ''' </summary>
  Private Function ReportOut_SetOneLine(ByRef PI_SiwakeRec As gtypSiwakeRec, ByVal PI_RowPosGap As Integer, ByRef PO_ErrMsg As String) As Integer

    Dim PL_Ret As Integer = -255
    Dim PL_Str As String

    Try
      PO_ErrMsg = ""

      '出力
      With XlsxReport1

        'B-1 決算処理フラグ
        If PI_SiwakeRec.KESSAN_FL = "1" Then
          ' KESSAN_FL of "1" is shown as a settlement entry; any other value is shown as normal.
          PL_Str = "決算"
        Else
          PL_Str = "通常"
        End If
        .Cell("**決算処理ﾌﾗｸﾞ", 0, PI_RowPosGap).Value = PL_Str

        'B-2 伝票日付ﾌｫｰﾏｯﾄ変換 付き出力
        .Cell("**伝票日付", 0, PI_RowPosGap).Value = ToYMDFormat(PI_SiwakeRec.DENPYO_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

        'B-3 伝票No
        .Cell("**伝票番号", 0, PI_RowPosGap).Value = PI_SiwakeRec.DENPYO_NO

        'B-4 借方部門コード
        If Trim(PI_SiwakeRec.KARI_BMN) = "" Then
          ' Codes that are empty or only spaces are written as an empty string; any other code is
          ' written untrimmed. The same rule applies to each department, account and sub-account
          ' code below.
          PL_Str = ""
        Else
          PL_Str = PI_SiwakeRec.KARI_BMN
        End If
        .Cell("**借方部門", 0, PI_RowPosGap).Value = PL_Str

        'B-5 貸方部門コード
        If Trim(PI_SiwakeRec.KASI_BMN) = "" Then
          PL_Str = ""
        Else
          PL_Str = PI_SiwakeRec.KASI_BMN
        End If
        .Cell("**貸方部門", 0, PI_RowPosGap).Value = PL_Str

        'B-6 借方科目コード
        If Trim(PI_SiwakeRec.KARI_KMK) = "" Then
          PL_Str = ""
        Else
          PL_Str = PI_SiwakeRec.KARI_KMK
        End If
        .Cell("**借方科目", 0, PI_RowPosGap).Value = PL_Str

        'B-7 貸方科目コード
        If Trim(PI_SiwakeRec.KASI_KMK) = "" Then
          PL_Str = ""
        Else
          PL_Str = PI_SiwakeRec.KASI_KMK
        End If
        .Cell("**貸方科目", 0, PI_RowPosGap).Value = PL_Str

        'B-9 借方補助コード
        If Trim(PI_SiwakeRec.KARI_HJO) = "" Then
          PL_Str = ""
        Else
          PL_Str = PI_SiwakeRec.KARI_HJO
        End If
        .Cell("**借方補助", 0, PI_RowPosGap).Value = PL_Str

        'B-10 貸方補助コード
        If Trim(PI_SiwakeRec.KASI_HJO) = "" Then
          PL_Str = ""
        Else
          PL_Str = PI_SiwakeRec.KASI_HJO
        End If
        .Cell("**貸方補助", 0, PI_RowPosGap).Value = PL_Str

        'B-11 借方金額
        .Cell("**借方金額", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_GAK

        'B-12 貸方金額
        .Cell("**貸方金額", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_GAK

        'B-13 借方消費税
        .Cell("**借方消費税", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEI

        'B-14 貸方消費税
        .Cell("**貸方消費税", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEI

        'B-15 借方税計算区分
        .Cell("**借方税計算区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEIKEISAN

        'B-16 貸方税計算区分
        .Cell("**貸方税計算区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEIKEISAN

        'B-17 借方税区分
        .Cell("**借方税区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEIKBN

        'B-18 貸方税区分
        .Cell("**貸方税区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEIKBN

        '摘要
        .Cell("**摘要", 0, PI_RowPosGap).Value = PI_SiwakeRec.TEKIYOU

        'B-19 借方事業区分
        .Cell("**借方事業区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_JIGYO

        'B-20 貸方事業区分
        .Cell("**貸方事業区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_JIGYO

      End With

      PL_Ret = 0

    Catch ex As Exception
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.ToString & vbNewLine & _
                  System.Reflection.MethodInfo.GetCurrentMethod.Name
    Finally
    End Try

    Return PL_Ret

  End Function

End Class
