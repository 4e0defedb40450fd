''' <summary>
''' Lists B-to-B cart order lines matching a customer-code range, an order-date range and a partial
''' order number, lets the user set a processing choice and an answer delivery date per order, and
''' turns the chosen lines into orders. A search (btnSearch or F1) runs FncShowItiran, which calls
''' GetItiranData to fill m_ds through CartListModule.GetCartList and then ShowData to copy it into
''' spdMain and build m_SpdHideFldLst, one hidden-field record per grid row in row order. Editing
''' happens in a floating editor that ShowEditor, SetEditor, ResizeEditor, HideEditor and
''' CellUpdateFromEditor keep over the cell tracked in m_curRow, m_curCol and m_curEditor. F5 runs
''' SubF5Syori, which rebuilds grid rows and hidden fields into ImportDataSet, hands them to
''' OrderImporter.DataImportJyu, records the outcome in m_TorikomiResult and lets SubAfterImportBtn
''' report it. SubChangeMode switches between the error, initial and displaying states and makes F5
''' usable only while rows are shown.
''' </summary>
Public Class BtoBOrderImportForm
#Region "コントロール配置調整"
    '枠組の型用に定義 VB.NET 用
    Public Enum enmCol
        ''' <summary>
        ''' Each value is the spread column index of its field. SetEditor, ShowSetumei and
        ''' FncItiranKeyDown also use the literals 2 and 12, which must stay equal to Syori and
        ''' KaitoNouki, and CellUpdateFromEditor and SetItiranCboList treat the column just left of
        ''' Syori (SyoriFL) as the hidden code for the processing choice.
        ''' </summary>
        row_No = 0
        SyoriFL = 1
        Syori = 2
        TokskCd = 3
        TokskRm = 4
        HtuYmd = 5
        HtuNo = 6
        HtuNoFll = 7
        UserName = 8
        UserMail = 9
        RecNo = 10
        KibouNouki = 11
        KaitoNouki = 12
        HinCd = 13
        HinNm1 = 14
        HinNm2 = 15
        Sur = 16
        Tani = 17
        Tanka = 18
        Kin = 19
        LeadTime = 20
        TaniJur = 21
        SpdHideFldLstIdx = 22
    End Enum

#End Region
#Region "定数定義"
    ''' <summary>
    ''' Named styles registered on spdMain by SetSpdDefine and assigned to whole column ranges in
    ''' ShowData.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"    'スタイル名 テキスト
    Private Const C_STYLENAME_SUR As String = "stySur"      'スタイル名 数量     小数点桁数無し
    Private Const C_STYLENAME_JUR As String = "styJur"      'スタイル名 重量     小数点桁数有り（実桁数）
    Private Const C_STYLENAME_TANKA As String = "styTanka"  'スタイル名 単価     小数点桁数有り（実桁数）
    Private Const C_STYLENAME_KIN As String = "styKin"      'スタイル名 金額     小数点桁数無し

#End Region
#Region "メンバー変数"
    ''' <summary>
    ''' Row and column the overlay editor belongs to; ShowEditor and SetItiranCboList set them, and
    ''' the key, scroll and closing handlers read them to move, refit or restore the editor.
    ''' </summary>
    Private m_curRow As Integer                             '現在のスプレッドの行
    Private m_curCol As Integer                             '現在のスプレッドの列
    ''' <summary>
    ''' Editor control currently floated over the current cell, or Nothing when the cell has no
    ''' editor or it was hidden; SetEditor picks it and HideEditor clears it after writing its value
    ''' back.
    ''' </summary>
    Private m_curEditor As Control                          '現在のスプレッドのエディター
    ''' <summary>
    ''' Set by a mouse press on the grid and cleared by Enter, EnterCell and LeaveCell, so
    ''' spdMaster_Enter can tell a click from keyboard entry.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False            'スプレッドを押下した
    ''' <summary>
    ''' Last state applied by SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
    Private Enum MyMode
        InitErr                                             '初期状態 エラー
        Init                                                '初期状態
        Hyoji                                               '表示中
    End Enum
    ''' <summary>
    ''' Result of the latest search; GetItiranData replaces it and SubF5Syori clones its schema for
    ''' the import table.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Log file path built per import in SubF5Syori; SubAfterImportBtn opens it in Notepad after a
    ''' data error or a warning.
    ''' </summary>
    Private m_sErrLogFullPath As String = ""

    '取込処理結果格納用構造体
    Private Structure typTorikomiResult
        ''' <summary>
        ''' Outcome of one F5 run, filled by SubF5Syori and read by SubAfterImportBtn, which focuses
        ''' FocusCtl and then clears it.
        ''' </summary>
        Dim Result As enmImportResult
        Dim ErrMsg As String
        Dim FocusCtl As Control
        Sub Initialize()
            ' Result defaults to Err, so a result never filled in counts as a failure.
            Me.Result = enmImportResult.Err
            Me.ErrMsg = ""
            Me.FocusCtl = Nothing
        End Sub
    End Structure
    ''' <summary>
    ''' Kept across F5 runs; SubAfterImportBtn clears only FocusCtl.
    ''' </summary>
    Private m_TorikomiResult As typTorikomiResult
    Private Enum enmImportResult
        ''' <summary>
        ''' SubF5Syori maps DataImportJyu return codes onto these: 0 Ok, 10 OkWarning, 100 Cancel,
        ''' -50 DataErr, -100 or -150 Warikomi, any other value Err.
        ''' </summary>
        Ok = 0
        OkWarning = 1
        Cancel = 2
        DataErr = 3
        Warikomi = 4
        Err = 5
    End Enum

    'バックグラウンド処理起動情報格納構造体
    Private Structure typBgKickInfo
        Dim TagerPdId As String         'キックする相手のプログラムＩＤ
        Dim ExeFullPath As String       '実行ファイルのフルパス
        Dim ExeCmdLine As String        'キック時のコマンドライン文字列
        Dim IsEntryOk As Boolean        '処理起動テーブルへの登録成否
        Dim IsKickOk As Boolean         'バッチキックの成否
        Dim ErrMsg As String            '起動に失敗した適切なエラーメッセージ
        Sub Initialize()
            Me.TagerPdId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Only ErrMsg is read in this form, by SubAfterImportBtn, which shows it after the import
    ''' messages.
    ''' </summary>
    Private m_BgKick As typBgKickInfo

#End Region

    ''' <summary>
    ''' Builds the grid and the processing-choice list before the form is shown; any exception is
    ''' shown in Finally and leaves DialogResult set to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim PracticeStr As String = ""
        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.m_curEditor = Nothing

            'コントロール最背面へ
            Me.pnl1.SendToBack()
            ' Each later call puts its panel behind the earlier ones; WinForms lays out docked
            ' controls from the back of the z-order forward, so pnl1, set to Fill below, is laid
            ' out last and takes the space the other panels leave.
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'ドックとレイアウト設定
            Me.pnl1.Dock = DockStyle.Fill                    'データ一覧（新品番１、新品番２etc・・・）
            Me.pnlItiran.Dock = DockStyle.Fill               'データ一覧パネル
            Me.spdMain.Dock = DockStyle.Fill                 'データ一覧

            'スプレッド初期処理
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '選択リストの作成
            Me.MakeSentakuList()

            '非表示設定
            Me.txtDummy.Visible = False
            ' The grid editors appear only when ShowEditor places one over a cell; txtDummy stays
            ' hidden and serves as a focus stop in CellUpdateFromEditor.
            Me.txtItiranNum.Visible = False
            Me.txtItiranDate.Visible = False

            'コントロール初期化
            txtTokskCdFrom.Text = ""
            ' Each code box is cleared and rechecked with CdCheck, the same call the Validated
            ' handlers run before testing the name labels.
            txtTokskCdFrom.CdCheck()
            txtTokskCdTo.Text = ""
            txtTokskCdTo.CdCheck()
            txtHtuYmdFrom.Text = ""
            txtHtuYmdTo.Text = ""
            txtHtuNoAimai.Text = ""

            'クラスインスタンス
            MDL_F90_Main.OrderClass = New CLS_D06_Jyu(FK01.gcnnMain)

        Catch ex As Exception
            ' Error text is the exception message plus the declaring type and name of the current
            ' method from the top stack frame; every handler in this form builds its message the
            ' same way.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If PracticeStr <> "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the form for operation logging, installs shortcuts, restores the window state and
    ''' bounds saved by FormClosing, then enters Init mode; an exception puts the form in InitErr
    ''' instead.
    ''' </summary>
    Private Sub FRM_F90_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim stErrMsg As String = ""
        Dim sWinStat As String = ""
        Try
            'コントロールに操作ログ設定
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, stErrMsg) < 0 Then
                ' A negative result skips window restore and leaves the mode unchanged; Finally
                ' still shows stErrMsg if it is not empty.
                Exit Sub
            End If

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranNum", "txtItiranDate", "cboItiranCombo"}, True)

            'ウィンドウステータス読み込み
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sWinStat) = 0 And sWinStat <> "") Then
                ' WindowState is stored as the enum's integer text, so it is compared with CStr of
                ' the enum value. A saved Minimized state is ignored, and saved size and position
                ' are applied only when the saved state is neither Maximized nor Minimized.
                If (sWinStat = CStr(FormWindowState.Maximized)) Then
                    'ウィンドウ状態：最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf (sWinStat <> CStr(FormWindowState.Minimized)) Then
                    'ウィンドウ状態：通常
                    'ウィンドウサイズ・表示位置の変更
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sWinStat) = 0 And sWinStat <> "") Then
                        ' Each value is applied only when its key was read and is non-empty; CInt
                        ' throws on non-numeric text, which lands in the Catch and sets InitErr.
                        Me.Width = CInt(sWinStat)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sWinStat) = 0 And sWinStat <> "") Then
                        Me.Height = CInt(sWinStat)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sWinStat) = 0 And sWinStat <> "") Then
                        Me.Top = CInt(sWinStat)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sWinStat) = 0 And sWinStat <> "") Then
                        Me.Left = CInt(sWinStat)
                    End If
                End If
            End If

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' InitErr hides the list panel and makes every processing button unusable.
            Call SubChangeMode(MyMode.InitErr)
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            stErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If stErrMsg <> "" Then
                MessageBox.Show(stErrMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 一覧画面が閉じられるイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_F90_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The question is asked only while btnF5 is enabled; SubChangeMode makes F5 usable only in
        ' Hyoji mode, so after a successful import (grid cleared, Init mode) the form closes
        ' without asking.
        If btnF5.Enabled Then       '←これをすると、取り込みなどの後の終了がすっきり
            If MessageBox.Show("終了してよろしいですか？", "BtoB受注インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                ' On cancel the editor is restored: at row 0 of the Syori column when no current
                ' row is recorded, otherwise at the saved cell. ShowEditor ignores cells outside
                ' the grid apart from its focus step, so with an empty list only focus moves.
                If Me.m_curRow < 0 Then
                    Me.ShowEditor(0, enmCol.Syori)
                Else
                    Me.ShowEditor(Me.m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        '操作ロク　画面が閉じられた時
        FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウステータス書き込み
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' These keys are read back by the Load handler; bounds are saved even when maximised but
        ' restored only for a normal window.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    ''' <summary>
    ''' アクティブコントロールがつかみ取った、Keyイベントを発生
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_F90_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        '現在のコントロールがDroppedDown状態ではなくて、かつこのフォームがEnableの場合
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then

            'こちらに処理を書くとすべての画面で共通の動作が行えます。
            Select Case e.KeyCode

                '１．ファンクションキー
                Case Keys.F1
                    ' F1 runs the same search as btnSearch; Handled keeps the key from being
                    ' processed further.
                    e.Handled = True
                    btnHyoji_Click(Nothing, Nothing)

            End Select
        End If
    End Sub

#Region "スプレッド・情報表示"

    ''' <summary>
    ''' スプレッド・情報表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        ' Sets spread behaviour (single-cell selection, R1C1 references, the shared key map),
        ' registers the five named styles, fixes the column count and hidden columns, and shows or
        ' hides the desired-delivery column from the BtoB settings table. Returns 0 on success,
        ' -255 otherwise; messages are shown here, so the caller only tests the value.
        Dim PracticeStr As String = "" 'エラー箇所表示用
        Dim RtnVal As Integer = -255    '関数戻り値
        Try

            spdMain.TabStripPolicy = CType(1, FarPoint.Win.Spread.TabStripPolicy)

            'FpSpreadコントロールのフォーカス枠を無くす。
            SpdComm.SetFocusIndicator(spdMain)
            'スプレッドのキーマップを書き換える。
            SpdComm.ChangeInputmap(spdMain)
            'スプレッドの範囲選択を次の設定に変更します
            spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            'セルポインタの設定（始点-終点は別ラインでExcel準拠)
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            '複数行選択は不可
            spdMain.ActiveSheet.Models.Selection.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
            ' Single-cell selection keeps exactly one current cell, which the overlay editor model
            ' depends on.
            spdMain.ActiveSheet.Models.Selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

            spdMain.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'セルタイプ定義  テキスト
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, PracticeStr, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ' Quantity style: no decimals, range -9999999 to 9999999. Any style call returning
            ' non-zero exits with RtnVal still -255.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, 0, -9999999, 9999999, True, PracticeStr, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then
                Exit Try
            End If
            ' Weight and unit-price styles take their decimal places from FK01 settings; unit
            ' price allows up to nine integer digits either sign.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PracticeStr, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PracticeStr, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then
                Exit Try
            End If
            ' Amount style: no decimals, up to eleven integer digits either sign.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PracticeStr, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then
                Exit Try
            End If

            'セルタイプ設定
            With spdMain.ActiveSheet
                ' Rows start at zero; ShowData sets RowCount from the query result.
                .ColumnCount = 22
                .RowCount = 0

                ' Hidden columns still carry data: row_No and SyoriFL go back into the import
                ' rows, HtuNoFll links the lines of one order, and UserMail is copied to
                ' USER_MAIL.
                .Columns(enmCol.row_No).Visible = False
                .Columns(enmCol.SyoriFL).Visible = False
                .Columns(enmCol.HtuNoFll).Visible = False
                .Columns(enmCol.UserMail).Visible = False

                '********************************************************************
                '*  希望納期欄　非表示設定の取得
                '********************************************************************
                '検索条件の設定
                Dim stSQL As String
                Dim dsRet As DataSet = Nothing
                stSQL = ""
                stSQL = stSQL & "SELECT "
                stSQL = stSQL & " BB01.KIBOU_NOUKI_HYOJI "
                stSQL = stSQL & "FROM "
                stSQL = stSQL & " App_BB01_UNYO AS BB01 "

                'データを参照する
                dsRet = New DataSet
                ' Reads KIBOU_NOUKI_HYOJI from the first row of App_BB01_UNYO. A Com01Err.Inv
                ' result counts as success and leaves the desired-delivery column at its default
                ' visibility; any other failure reports an error and returns -255.
                Dim wf_ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(stSQL, dsRet, "")
                If wf_ret <> Com01Def.Com01Err.Ok Then
                    If wf_ret = Com01Def.Com01Err.Inv Then
                        RtnVal = 0
                        Exit Try
                    Else
                        PracticeStr = "BtoB運用設定マスタの希望納期設定取得に失敗しました。"
                        Exit Try
                    End If
                End If
                'データが取得できた場合
                If CInt(dsRet.Tables(0).Rows(0)("KIBOU_NOUKI_HYOJI")) = 0 Then
                    ' A setting of 0 hides the desired-delivery column; any other value shows it.
                    .Columns(enmCol.KibouNouki).Visible = False
                Else
                    .Columns(enmCol.KibouNouki).Visible = True
                End If

            End With


            RtnVal = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' ５．セルロック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Sets edit states for rows PI_FirstRow to PI_LastRow: first every column from 1 to the
        ' last becomes editable, then TokskCd through KibouNouki (3 to 11) and TaniJur (21) are
        ' locked and skipped. That leaves Syori (2), KaitoNouki (12) and columns 13 to 20 editable
        ' in state, though SetEditor supplies editors only for 2 and 12. Returns 0, or -255 with
        ' PO_ErrMsg set on an exception.
        Dim PI_FirstCol As Integer
        Dim PI_LastCol As Integer
        Dim RtnVal As Integer = -255
        Try
            '変数初期化
            PO_ErrMsg = ""

            'ロック解除（色付け無）
            SpdComm.SetCellState_NoColor(spdMain.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMain.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            'ロック（色付け無）
            '->
            PI_FirstCol = enmCol.TokskCd
            PI_LastCol = enmCol.KibouNouki
            SpdComm.SetCellState_NoColor(spdMain.ActiveSheet, PI_FirstRow, PI_FirstCol, PI_LastRow, PI_LastCol, SpdComm.genmCellState.UnEditable_Skip)
            '->
            PI_FirstCol = enmCol.TaniJur
            PI_LastCol = enmCol.TaniJur
            SpdComm.SetCellState_NoColor(spdMain.ActiveSheet, PI_FirstRow, PI_FirstCol, PI_LastRow, PI_LastCol, SpdComm.genmCellState.UnEditable_Skip)


            RtnVal = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            SetSpdCellLock = RtnVal
        End Try
    End Function

    ''' <summary>
    ''' モード変更
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Applies a screen state: InitErr hides the list panel and makes F5 to F11 unusable, Init
        ' shows the panel with all of them unusable and focuses the first customer code, Hyoji
        ' makes only F5 usable. The new mode is stored even after an unknown value has been
        ' reported.
        Dim PracticeStr As String = "" 'エラー箇所表示用
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    Me.pnl1.Visible = True


                    'ボタン　利用可　利用不可
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)


                    Me.ActiveControl = txtTokskCdFrom

                Case MyMode.Hyoji
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case Else
                    PracticeStr = "入力パラメータが不正です。PI_Mode = " & CInt(PI_Mode)
            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 表示ボタンが押されたときに発生するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '検索ボタン（F1)同等の処理
        FncShowItiran()
    End Sub

    ''' <summary>
    ''' Resizing a column or row moves the current cell, so the overlay editor is refitted.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMain.ColumnWidthChanged
        Me.ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMain.RowHeightChanged
        Me.ResizeEditor()
    End Sub

    ''' <summary>
    ''' On keyboard entry into the grid, focus passes straight to a visible, enabled editor; after a
    ''' mouse press the grid keeps focus so the click can select its own cell.
    ''' </summary>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMain.Enter
        If Not Me.m_SpdMouseDownFlg AndAlso Me.m_curEditor IsNot Nothing Then
            If Me.m_curEditor.Visible AndAlso Me.m_curEditor.Enabled Then
                Me.ActiveControl = m_curEditor
            End If
        End If

        ' The mouse flag is consumed here, and the help text is refreshed for the current cell.
        Me.m_SpdMouseDownFlg = False
        Me.ShowSetumei(m_curRow, m_curCol)  '説明文表示

    End Sub

    ''' <summary>
    ''' Every cell change tries to open an editor for the new cell; ShowEditor and SetEditor decide
    ''' whether it has one.
    ''' </summary>
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell
        Me.m_SpdMouseDownFlg = False
        Me.ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMain.KeyDown
        Me.FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving a cell commits the editor's value to that cell before the grid moves on.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMain.LeaveCell
        Me.m_SpdMouseDownFlg = False

        '編集中のエディターを更新してから非表示にする
        '非表示（フォーカスをはずすとCellTypeのデータセットが起動→無限ループ）
        Me.HideEditor(True)
    End Sub

    ''' <summary>
    ''' Horizontal scrolling moves only non-frozen columns, so the editor is refitted only when its
    ''' column is not frozen; TopChange does the same for rows.
    ''' </summary>
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMain.LeftChange
        If Me.m_curEditor IsNot Nothing AndAlso Me.m_curCol >= spdMain.ActiveSheet.FrozenColumnCount Then
            Me.ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMain.MouseDown
        Me.m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMain.TopChange
        If Me.m_curEditor IsNot Nothing AndAlso Me.m_curRow >= spdMain.ActiveSheet.FrozenRowCount Then
            Me.ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' Makes (PI_Row, PI_Col) the current cell and floats its editor over it. Out-of-range
    ''' coordinates are ignored except for the focus step in Finally. The help text changes only
    ''' when the cell differs from the last one; the grid's active cell is then set and scrolled
    ''' into view before SetEditor chooses an editor and the cell value is loaded into it.
    ''' </summary>
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)
        Dim strErrMsg As String = ""
        Try
            '[Exit Sub] 行数列数のチェック
            If (PI_Row < 0 Or spdMain.ActiveSheet.RowCount <= PI_Row) _
                Or (PI_Col < 0 Or spdMain.ActiveSheet.ColumnCount <= PI_Col) Then
                Exit Sub
            End If

            If Me.m_curCol <> PI_Col OrElse Me.m_curRow <> PI_Row Then
                Me.m_curCol = PI_Col
                Me.m_curRow = PI_Row
                Call ShowSetumei(PI_Row, PI_Col)

            End If

            ' Cleared first so that, if SetEditor finds no editor for this cell, m_curEditor stays
            ' Nothing and Finally returns focus to the grid.
            Me.m_curEditor = Nothing
            spdMain.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            Call SetEditor()
            If Me.m_curEditor Is Nothing Then
                Exit Try
            End If

            ' The combo gets no value copy here: SetItiranCboList has already selected its item
            ' from the hidden code column.
            If TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' An empty cell gives 0; non-numeric text makes CDec throw and the message is
                ' shown in Finally.
                CType(Me.m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                ' The date editor is loaded with the cell text minus its slashes, so yyyy/MM/dd
                ' becomes yyyyMMdd; CellUpdateFromEditor formats it back through Com06_DayFmt.
                CType(Me.m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                Me.m_curEditor.Text = spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor sits 2 pixels inside each cell edge: a cell at (50, 30) sized 100 by 20
            ' gives an editor at (52, 32) sized 96 by 16.
            Dim rcCell As Rectangle = SpdComm.GetCellRectangle(spdMain, spdMain.ActiveSheet, PI_Row, PI_Col)
            Me.m_curEditor.Top = rcCell.Top + 2
            Me.m_curEditor.Left = rcCell.Left + 2
            Me.m_curEditor.Width = rcCell.Width - 4
            Me.m_curEditor.Height = rcCell.Height - 4
            Me.m_curEditor.BringToFront()
            Me.m_curEditor.Show()

            Me.ActiveControl = Me.m_curEditor

        Catch ex As Exception
            '　[エラーログ書き込み]
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name

        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus ends on the editor when there is one, otherwise on the grid, even after an
            ' early exit or an error.
            If Not Me.m_curEditor Is Nothing Then
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = Me.spdMain
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Refits the editor after scrolling or resizing. A cell rectangle with left or top at or below
    ''' 0 is treated as scrolled out of view, so the editor is committed and hidden. If no editor is
    ''' active but the cell is visible, ShowEditor reopens it, so scrolling a cell back into view
    ''' restores its editor.
    ''' </summary>
    Private Sub ResizeEditor()
        Dim rcCell As Rectangle = SpdComm.GetCellRectangle(Me.spdMain, Me.spdMain.ActiveSheet, Me.m_curRow, Me.m_curCol)
        If rcCell.Left <= 0 Or rcCell.Top <= 0 Then
            Me.HideEditor(True)
            Exit Sub
        End If

        If Me.m_curEditor Is Nothing Then
            Me.ShowEditor(Me.m_curRow, Me.m_curCol)
            Exit Sub
        End If

        Me.m_curEditor.Top = rcCell.Top + 2
        Me.m_curEditor.Left = rcCell.Left + 2
        Me.m_curEditor.Width = rcCell.Width - 4
        Me.m_curEditor.Height = rcCell.Height - 4
    End Sub

    ''' <summary>
    ''' Chooses the overlay for the current cell: Nothing for a locked cell, cboItiranCombo for
    ''' Syori and txtItiranDate for KaitoNouki, each only when the cell's back colour is white. The
    ''' light-grey follow-on lines of an order, shaded in ShowData, therefore get no editor in those
    ''' columns; every other column gets Nothing.
    ''' </summary>
    Private Sub SetEditor()
        '選択列のロック状態
        If SpdComm.GetCellState_Editable(Me.spdMain.ActiveSheet, Me.m_curRow, Me.m_curCol) = False Then
            Me.m_curEditor = Nothing
            Exit Sub
        End If

        '入力ロック以外なら
        Select Case m_curCol
            Case 2
                If Me.spdMain.ActiveSheet.Cells(Me.m_curRow, Me.m_curCol).BackColor = Color.White Then
                    ' The choice list is rebuilt and its item selected each time the combo is
                    ' opened.
                    Call SetItiranCboList(Me.m_curRow, Me.m_curCol)
                    Me.m_curEditor = Me.cboItiranCombo
                End If
                Exit Sub
            Case 12
                If Me.spdMain.ActiveSheet.Cells(Me.m_curRow, Me.m_curCol).BackColor = Color.White Then
                    Me.m_curEditor = Me.txtItiranDate
                End If
                Exit Sub
        End Select

        Me.m_curEditor = Nothing
    End Sub

    ''' <summary>
    ''' Commits the editor's value through CellUpdateFromEditor, hides it and clears m_curEditor;
    ''' with no editor it does nothing.
    ''' </summary>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim stErrMsg As String = ""

        Try
            If Me.m_curEditor Is Nothing Then Exit Try
            Call CellUpdateFromEditor()

            '非表示（フォーカスをはずすとCellTypeのデータセットが起動→無限ループ）
            Me.ActiveControl = Me.spdMain
            Me.m_curEditor.Hide()

            If PI_SpdFocus = True Then
                Me.ActiveControl = Me.spdMain
            End If
            Me.m_curEditor = Nothing

        Catch ex As Exception
            '　[エラーログ書き込み]
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            stErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name
        Finally
            If Not stErrMsg = "" Then
                MessageBox.Show(stErrMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the editor's value back to the current cell only when it differs from the cell,
    ''' comparing after trimming and after removing the grid's commas or slashes. For the combo, the
    ''' selected item's Tag is the code stored in the column to the left, and the item text goes
    ''' into the Syori cell.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim stErrMsg As String = ""
        Dim stEigTntCd As String = ""

        Try
            If Me.m_curEditor Is Nothing Then Exit Try
            ' Moving focus to txtDummy and back makes the editor go through Leave and validation
            ' before its Text is read.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = Me.m_curEditor
            With spdMain.ActiveSheet
                If TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    Dim ObjCbo1 As GrapeCity.Win.Editors.GcComboBox = CType(Me.m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                    ' A changed choice is copied from the current row to the end of the grid onto
                    ' every row whose full order number matches, so one choice covers the whole
                    ' order; rows above the current one are not touched. Example: an order on rows
                    ' 4 to 6, changed on row 4 to the code 3 item, gets code 3 on rows 4, 5 and 6.
                    If .Cells(Me.m_curRow, Me.m_curCol - 1).Text <> CStr(ObjCbo1.SelectedItem.Tag) Then
                        stEigTntCd = .Cells(Me.m_curRow, enmCol.HtuNoFll).Text
                        For Row As Integer = Me.m_curRow To .RowCount - 1
                            If .Cells(Row, enmCol.HtuNoFll).Text = stEigTntCd Then
                                .Cells(Row, Me.m_curCol).Text = Trim(Me.m_curEditor.Text)
                                .Cells(Row, Me.m_curCol - 1).Text = CStr(ObjCbo1.SelectedItem.Tag)
                            End If
                        Next
                    End If
                ElseIf TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' Numbers compare without thousands separators: a cell showing 1,200 and
                    ' editor text 1200 count as unchanged.
                    If Replace(Trim(.Cells(Me.m_curRow, Me.m_curCol).Text), ",", "") <> Trim(Me.m_curEditor.Text) Then
                        .Cells(Me.m_curRow, Me.m_curCol).Text = Trim(Me.m_curEditor.Text)
                    End If
                ElseIf TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                    ' Dates compare with slashes removed and are written back through
                    ' Com06_DayFmt.
                    If Replace(Trim(.Cells(Me.m_curRow, Me.m_curCol).Text), "/", "") <> Trim(Me.m_curEditor.Text) Then
                        .Cells(Me.m_curRow, Me.m_curCol).Text = Com06.Com06_DayFmt(Trim(Me.m_curEditor.Text))
                    End If
                Else
                    If Trim(.Cells(Me.m_curRow, Me.m_curCol).Text) <> Trim(Me.m_curEditor.Text) Then
                        .Cells(Me.m_curRow, Me.m_curCol).Text = Trim(Me.m_curEditor.Text)
                    End If
                End If
            End With
        Catch ex As Exception
            '　[エラーログ書き込み]
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            stErrMsg = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name
        Finally
            If Not stErrMsg = "" Then
                MessageBox.Show(stErrMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Help text for the two editable columns, keyed by the literal indices 2 (Syori) and 12
    ''' (KaitoNouki); every other column clears the label.
    ''' </summary>
    Private Sub ShowSetumei(PI_Row As Integer, PI_Col As Integer)
        Select Case PI_Col
            Case 2
                Me.lblSetumei.Text = "【処理】：選択してください"

            Case 12
                Me.lblSetumei.Text = "【回答納期】：受注伝票の納期に設定します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Help text for the search fields, chosen by the sender's control name.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtTokskCdFrom.Enter, txtTokskCdTo.Enter, txtHtuYmdFrom.Enter, txtHtuYmdTo.Enter, txtHtuNoAimai.Enter

        Select Case CType(sender, Control).Name

            Case "txtTokskCdFrom",
                    "txtTokskCdTo"
                Me.lblSetumei.Text = "【得意先】得意先で絞り込む場合は指定してください"

            Case "txtHtuYmdFrom",
                    "txtHtuYmdTo"
                Me.lblSetumei.Text = "【発注日】発注日で絞り込む場合は指定してください"

            Case "txtHtuNoAimai"
                Me.lblSetumei.Text = "【発注№】発注№で絞り込む場合は指定してください"

            Case Else
                Me.lblSetumei.Text = ""
        End Select


    End Sub

    ''' <summary>
    ''' Only F5 and F12 have help text; the other buttons clear the label.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnSearch.Enter, btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case CType(sender, Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【取込】表示中のデータを受注データとして取り込みます"

            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                Me.lblSetumei.Text = ""

        End Select
    End Sub

    ''' <summary>
    ''' All overlay editors share the grid's navigation handling in FncItiranKeyDown.
    ''' </summary>
    Private Sub txtItiran_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown, cboItiranCombo.KeyDown
        Me.FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' TAB・SHIFT+TAB処理用。一覧処理 KeyDown イベント
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' While a grid editor (name beginning with the nine characters txtItiran or cboItiran) has
        ' focus, a plain Tab moves to the control after spdMain in tab order instead of into the
        ' grid. Any other key, Shift+Tab included since its key data carries the Shift modifier,
        ' goes to the base handling.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
                Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                'TAB・SHIFT+TAB処理用（Enter処理はスプレッドのキーマップでスプレッドに移譲）
                Me.SelectNextControl(spdMain, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Grid-style navigation for the grid and its editors: each unmodified Enter, arrow, Home or
    ''' End commits the editor via HideEditor and opens the target cell through ShowEditor. Keys are
    ''' ignored while a drop-down is open, and Left, Right, Home and End stay with a text editor
    ''' unless its caret is at the matching edge with nothing selected. Returns whether the key was
    ''' handled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim PracticeStr As String = "" 'エラー箇所表示用
        Dim sitei_Row As Integer
        Dim sitei_Col As Integer
        Try
            'ドロップダウンされていない場合
            If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
                Select Case e.KeyCode
                    Case Keys.Enter
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            '［処理］  一覧でEnter後に次のフォーカス設定処理（上・下・左・右）
                            e.Handled = True
                            Me.HideEditor(True)
                            ' In the two editable columns Enter moves straight down and stays on
                            ' the last row; in other columns SubSearchNextCell chooses the target.
                            If m_curCol = 12 Or m_curCol = 2 Then
                                With spdMain.ActiveSheet
                                    If m_curRow = spdMain.ActiveSheet.RowCount - 1 Then
                                        sitei_Row = m_curRow
                                        sitei_Col = m_curCol
                                    Else
                                        sitei_Row = m_curRow + 1
                                        sitei_Col = m_curCol
                                    End If
                                End With
                            Else
                                SpdComm.SubSearchNextCell(spdMain.ActiveSheet, m_curRow, m_curCol, sitei_Row, sitei_Col)
                            End If
                            Call ShowEditor(sitei_Row, sitei_Col)
                        End If

                    Case Keys.Up
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' Up on row 0 and Down on the last row are not handled, so the key
                            ' passes on to the control.
                            If m_curRow <> 0 Then
                                e.Handled = True
                                Me.HideEditor(True)
                                sitei_Row = m_curRow - 1
                                sitei_Col = m_curCol
                                Call ShowEditor(sitei_Row, sitei_Col)
                            End If
                        End If

                    Case Keys.Down
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curRow <> spdMain.ActiveSheet.RowCount - 1 Then
                                e.Handled = True
                                Me.HideEditor(True)
                                sitei_Row = m_curRow + 1
                                sitei_Col = m_curCol
                                Call ShowEditor(sitei_Row, sitei_Col)
                            End If
                        End If

                    Case Keys.Left
                        'CTRLキー + CursorLeft フィルター操作に任せる
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curCol <> 0 Then
                                ' Left leaves an editor only when the caret is at position 0 with
                                ' no selection; otherwise Exit Try leaves Handled False and the
                                ' editor moves its caret. The combo is none of these types, so it
                                ' always allows the move.
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                        If .SelectionStart = 0 And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .SelectionStart = 0 And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                    With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                        If .SelectionStart = 0 And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Me.HideEditor(True)
                                sitei_Row = m_curRow
                                sitei_Col = m_curCol
                                ' The target is the nearest visible column to the left; hidden
                                ' ones are skipped. Example: from UserName (8), hidden HtuNoFll
                                ' (7) is skipped and the move lands on HtuNo (6); with no visible
                                ' column to the left, the column stays the same.
                                For i As Integer = m_curCol - 1 To 0 Step -1
                                    If spdMain.ActiveSheet.Columns(i).Visible = True Then
                                        sitei_Col = i
                                        Exit For
                                    End If
                                Next
                                Call ShowEditor(sitei_Row, sitei_Col)
                            End If
                        End If

                    Case Keys.Right
                        'CTRLキー + CursorRight フィルター操作に任せる
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' Right mirrors Left: the caret must sit at the end of the text, then
                            ' the nearest visible column to the right is chosen, e.g. from HtuNo
                            ' (6) past hidden HtuNoFll (7) to UserName (8).
                            If m_curCol <> spdMain.ActiveSheet.ColumnCount - 1 Then
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                        If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                    With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                        If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Me.HideEditor(True)
                                sitei_Row = m_curRow
                                sitei_Col = m_curCol
                                For i As Integer = m_curCol + 1 To spdMain.ActiveSheet.Columns.Count - 1 Step 1
                                    If spdMain.ActiveSheet.Columns(i).Visible = True Then
                                        sitei_Col = i
                                        Exit For
                                    End If
                                Next
                                Call ShowEditor(sitei_Row, sitei_Col)
                            End If
                        End If

                    Case Keys.Home
                        'CTRLキー + Home 無効
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curCol <> 0 Then
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                        If .SelectionStart = 0 And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .SelectionStart = 0 And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                    With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                        If .SelectionStart = 0 And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Me.HideEditor(True)
                                sitei_Row = m_curRow
                                ' Home jumps to the Syori column of the same row.
                                sitei_Col = enmCol.Syori
                                Call ShowEditor(sitei_Row, sitei_Col)
                            End If
                        End If
                    Case Keys.End
                        'CTRLキー + End 無効
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curCol <> spdMain.ActiveSheet.ColumnCount - 1 Then
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                        If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                    With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                        If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                            '←この部分にはなにも記述しないこと
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If

                                e.Handled = True
                                Me.HideEditor(True)
                                sitei_Row = m_curRow
                                ' End targets TaniJur, a locked column, so ShowEditor selects it
                                ' without an editor and focus goes to the grid.
                                sitei_Col = enmCol.TaniJur
                                Call ShowEditor(sitei_Row, sitei_Col)
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally

            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
        ' Handled is set before each move, so it stays True even if the move fails inside
        ' ShowEditor.
        Return e.Handled

    End Function
#End Region

#Region "表示処理"
    ''' <summary>
    ''' 一覧表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer
        ' Runs a search: checks the two ranges, commits any edit, clears the grid, loads the data
        ' under a progress form, fills the grid and picks Hyoji or Init by whether rows came back.
        ' Returns 0 on success, -255 otherwise; failures in GetItiranData and ShowData are
        ' reported by those functions.
        Dim PracticeStr As String = "" 'エラー箇所表示用
        Dim RtnVal As Integer = -255    '関数戻り値

        Try
            ' [Check]
            If Not txtTokskCdFrom.Text = "" And Not txtTokskCdTo.Text = "" Then
                ' Codes compare as strings: equal-length codes follow numeric order, but unequal
                ' ones compare by character, so 9 counts as greater than 10 and the range 9 to 10
                ' is rejected.
                If txtTokskCdFrom.Text > txtTokskCdTo.Text Then
                    MessageBox.Show("得意先の範囲指定が不正です", "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.ActiveControl = txtTokskCdTo
                    Exit Try
                End If
            End If
            ' [Check]
            If Not txtHtuYmdFrom.Text = "" And Not txtHtuYmdTo.Text = "" Then
                ' Dates compare the same way, which matches date order when both texts use the
                ' same fixed-width year-month-day form.
                If txtHtuYmdFrom.Text > txtHtuYmdTo.Text Then
                    MessageBox.Show("発注日の範囲指定が不正です", "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.ActiveControl = txtHtuYmdTo
                    Exit Try
                End If
            End If

            ''編集中かもしれない入力値を確定
            Call HideEditor()

            ''表ｸﾘｱ
            spdMain.ActiveSheet.RowCount = 0

            ''プログレスバー表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' GetItiranData and ShowData report progress and read the cancel flag on m_frmSyori,
            ' so the progress form must exist before they are called.
            m_frmSyori.SetBarValue(1, 0, 0)

            FK01.FK01_WriteOpeLog("検索", "得意先コード: " & txtTokskCdFrom.Text & " ～ " & txtTokskCdTo.Text & ", 発注日: " & txtHtuYmdFrom.Text & " ～ " & txtHtuYmdTo.Text)

            'データ取得
            If GetItiranData() < 0 Then
                ' On a data failure the form is brought to the top, the progress form closed and
                ' the mode left unchanged.
                FK01.FK01_FncToTopGamen(Me.Handle, PracticeStr)
                'プログレスバーを閉じる
                m_frmSyori.Close()
                m_frmSyori = Nothing
                Exit Try
            End If

            '[Check]
            If m_ds.Tables(0).Rows.Count = 0 Then
                ' An empty result is reported but still runs ShowData, which leaves zero rows, so
                ' the mode becomes Init.
                MessageBox.Show("対象のデータはありません", "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            'データ表示
            If ShowData() < 0 Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
                Exit Try
            End If

            If spdMain.ActiveSheet.RowCount > 0 Then
                'アクティブセル設定 
                '（フォーカスを一覧へ←表示処理からコールされた場合） 
                spdMain.ActiveSheet.SetActiveCell(0, spdMain_Bnr.FrozenColumnCount)   '選択セルが隠れないよう左上セルを決定
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left) '選択セルを表示

                'アクティブセル（行ごと選択）設定
                spdMain.ActiveSheet.SetActiveCell(0, 0)                    'アクティブセルを設定（他シートのスクロール位置を揃える）
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)  '選択セルを表示（他シートのスクロール位置を揃える）

            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0
            End If

            FK01.FK01_FncToTopGamen(Me.Handle, PracticeStr)

            'プログレスバーを閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            'フォームを再有効化
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Dim wkMode As MyMode
            ' The mode follows the row count, so F5 is offered only when there is something to
            ' import.
            If spdMain.ActiveSheet.RowCount = 0 Then
                wkMode = MyMode.Init
            Else
                wkMode = MyMode.Hyoji
            End If
            Call SubChangeMode(wkMode)

            RtnVal = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

            'フォームを再有効化
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Me.Ani_ProgressRev1.EndDsp()

        Finally
            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any message reaching Finally, including one set only in the Catch, sends the
                ' form to InitErr, which hides the list panel.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' データ表示処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        ' Copies m_ds into the grid one row per data row: visible and hidden cells, a computed
        ' answer delivery date, edit locks, and grey shading for follow-on lines of an order.
        ' Alongside it rebuilds m_SpdHideFldLst so entry i holds the non-grid fields of grid row
        ' i; SubF5Syori reads it by the same index, so rows must not be inserted, removed or
        ' reordered in between. Returns 0, or -255 on error or cancel.
        Dim PracticeStr As String = "" 'エラー箇所表示用
        Dim RtnVal As Integer = -255    '関数戻り値

        Dim workYmd As String = ""
        ' Previous-row keys for the grouping test; they start as a sentinel text so row 0 is
        ' compared against no real order.
        Dim GetkTokskCd As String = "--Dummy--"
        Dim GetkHtuYmd As String = "--Dummy--"
        Dim GetkHtuNo As String = "--Dummy--"
        Dim SpdHideFld As New typSpdHideFld

        Try
            '非表示項目格納リストのクリア（プログレスバークリック後でもいいかな）
            m_SpdHideFldLst.Clear()

            Dim wkCell = spdMain.ActiveSheet
            wkCell.RowCount = m_ds.Tables(0).Rows.Count

            'データ取得データ件数が存在する時に処理。foreach文だと列番号が取れないので、forに(en.Valueだと対応するカラムとれる)
            If wkCell.RowCount <> 0 Then
                'データタイプ名を設定
                wkCell.Cells(0, enmCol.Syori, wkCell.RowCount - 1, wkCell.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Every column from Syori rightwards gets the text style first, and the four
                ' numeric columns are then overridden, so this order matters.
                wkCell.Cells(0, enmCol.Sur, wkCell.RowCount - 1, enmCol.Sur).StyleName = C_STYLENAME_SUR
                wkCell.Cells(0, enmCol.TaniJur, wkCell.RowCount - 1, enmCol.TaniJur).StyleName = C_STYLENAME_JUR
                wkCell.Cells(0, enmCol.Tanka, wkCell.RowCount - 1, enmCol.Tanka).StyleName = C_STYLENAME_TANKA
                wkCell.Cells(0, enmCol.Kin, wkCell.RowCount - 1, enmCol.Kin).StyleName = C_STYLENAME_KIN
                For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1 Step 1
                    'Rowカウントアップ
                    wkCell.Cells(i, enmCol.row_No).Value = CInt(m_ds.Tables(0).Rows(i)("ROW_NO"))               'ROW_No取込
                    wkCell.Cells(i, enmCol.SyoriFL).Value = CInt(m_ds.Tables(0).Rows(i)("SYORI_FL"))            '処理FL取込
                    wkCell.Cells(i, enmCol.Syori).Text = "取込"                                                 '処理設定 
                    wkCell.Cells(i, enmCol.TokskCd).Text = CStr(m_ds.Tables(0).Rows(i)("TOKSK_CD"))             '得意先コード
                    wkCell.Cells(i, enmCol.TokskRm).Text = CStr(m_ds.Tables(0).Rows(i)("TOKSK_RM"))             '得意先略名
                    If CStr(m_ds.Tables(0).Rows(i)("HTU_YMD")).Trim <> "" Then
                        workYmd = CStr(m_ds.Tables(0).Rows(i)("HTU_YMD")).Trim
                        ' HTU_YMD is taken as eight characters and shown split 4-2-2 with slashes;
                        ' a shorter non-blank value makes Substring throw.
                        wkCell.Cells(i, enmCol.HtuYmd).Text = workYmd.Substring(0, 4) & "/" & workYmd.Substring(4, 2) & "/" & workYmd.Substring(6, 2)
                    End If             '発注日
                    ' The grid shows the order number from its eleventh character on, so a
                    ' 14-character number shows its last 4; the full value goes to hidden
                    ' HtuNoFll, which the choice copying and the import use.
                    wkCell.Cells(i, enmCol.HtuNo).Text = CStr(m_ds.Tables(0).Rows(i)("HTU_NO")).Substring(10)   '発注№
                    wkCell.Cells(i, enmCol.HtuNoFll).Text = CStr(m_ds.Tables(0).Rows(i)("HTU_NO"))              '発注№フル
                    wkCell.Cells(i, enmCol.UserName).Text = CStr(m_ds.Tables(0).Rows(i)("USER_NAME"))           'アカウント名
                    wkCell.Cells(i, enmCol.UserMail).Text = CStr(m_ds.Tables(0).Rows(i)("USER_MAIL"))           'メールアドレス
                    wkCell.Cells(i, enmCol.RecNo).Text = CStr(m_ds.Tables(0).Rows(i)("RECORD_NO"))              'レコードNo
                    wkCell.Cells(i, enmCol.HinCd).Text = CStr(m_ds.Tables(0).Rows(i)("HIN_CD"))                 '商品コード
                    wkCell.Cells(i, enmCol.HinNm1).Text = CStr(m_ds.Tables(0).Rows(i)("HIN_NM"))                '商品名１
                    wkCell.Cells(i, enmCol.HinNm2).Text = CStr(m_ds.Tables(0).Rows(i)("HIN_NM2"))               '商品名２
                    wkCell.Cells(i, enmCol.Sur).Value = CDec(m_ds.Tables(0).Rows(i)("SUR"))                     '数量
                    wkCell.Cells(i, enmCol.Tani).Text = CStr(m_ds.Tables(0).Rows(i)("TANI_NM"))                 '単位名
                    wkCell.Cells(i, enmCol.Tanka).Value = CDec(m_ds.Tables(0).Rows(i)("TANKA"))                 '単価
                    wkCell.Cells(i, enmCol.Kin).Value = CDec(m_ds.Tables(0).Rows(i)("KIN"))                     '売上金額
                    wkCell.Cells(i, enmCol.LeadTime).Value = CStr(m_ds.Tables(0).Rows(i)("LEAD_TIME"))          'リードタイム
                    If CStr(m_ds.Tables(0).Rows(i)("KIBOU_NOUKI_YMD")).Trim <> "" Then
                        workYmd = CStr(m_ds.Tables(0).Rows(i)("KIBOU_NOUKI_YMD")).Trim
                        ' The desired delivery date is copied as stored, without slashes added.
                        wkCell.Cells(i, enmCol.KibouNouki).Text = CStr(m_ds.Tables(0).Rows(i)("KIBOU_NOUKI_YMD"))   '希望納期
                    End If      '希望納期

                    '所定納期設定
                    If wkCell.Cells(i, enmCol.HtuYmd).Text <> "" Then
                        ' Answer delivery date = order date + LEAD_TIME days, so a lead time of 5
                        ' places it five days after the order date. CDate parses the slash form
                        ' built above and CStr writes the date in the current culture's short
                        ' form; rows without an order date get no answer date.
                        Dim workDate As Date = CDate(wkCell.Cells(i, enmCol.HtuYmd).Text)
                        workDate = workDate.AddDays(CInt(wkCell.Cells(i, enmCol.LeadTime).Value))
                        wkCell.Cells(i, enmCol.KaitoNouki).Text = CStr(workDate)
                    End If
                    wkCell.Cells(i, enmCol.TaniJur).Value = CStr(m_ds.Tables(0).Rows(i)("Hin_TANI_JUR"))           '単位

                    ' Per-row values needed to build the order but not shown in the grid.
                    SpdHideFld.Initialize()
                    '納品先情報設定
                    SpdHideFld.SORYO_KIN = CDec(m_ds.Tables(0).Rows(i)("SORYO_KIN"))
                    SpdHideFld.SORYO_KAZEI_URICD = CStr(m_ds.Tables(0).Rows(i)("SORYO_KAZEI_URICD")).Trim
                    SpdHideFld.SORYO_ZEIRIT = CInt(m_ds.Tables(0).Rows(i)("SORYO_ZEIRIT"))
                    SpdHideFld.Tok_SEQSK_CD = CStr(m_ds.Tables(0).Rows(i)("Tok_SEQSK_CD")).Trim
                    SpdHideFld.Tok_TOKSK_NM1 = CStr(m_ds.Tables(0).Rows(i)("Tok_TOKSK_NM1"))
                    SpdHideFld.Tok_TOKSK_NM2 = CStr(m_ds.Tables(0).Rows(i)("Tok_TOKSK_NM2"))
                    SpdHideFld.Tok_EIG_TNT_CD = CStr(m_ds.Tables(0).Rows(i)("Tok_EIG_TNT_CD"))
                    SpdHideFld.Tok_GENKAKE_FL = CType(CInt(m_ds.Tables(0).Rows(i)("Tok_GENKAKE_FL")), FKDef.genmGenKakeFl)
                    SpdHideFld.TAX_PROC_FL = CType(CInt(m_ds.Tables(0).Rows(i)("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                    SpdHideFld.Tok_KNG_HSU_FL = CType(CInt(m_ds.Tables(0).Rows(i)("Tok_KNG_HSU_FL")), FKDef.genmKngHsuFl)
                    SpdHideFld.TAX_HSU_FL = CType(CInt(m_ds.Tables(0).Rows(i)("TAX_HSU_FL")), FKDef.genmTaxHsuFl)
                    SpdHideFld.Tok_BUKA_CD = CStr(m_ds.Tables(0).Rows(i)("Tok_BUKA_CD")).Trim
                    SpdHideFld.Tok_JIGYOU_CD = CStr(m_ds.Tables(0).Rows(i)("Tok_JIGYOU_CD")).Trim
                    SpdHideFld.Hin_ZAIKO_YOUHI = CType(CInt(m_ds.Tables(0).Rows(i)("Hin_ZAIKO_YOUHI")), FKDef.genmZaikoYouhi)
                    SpdHideFld.Hin_SOUKO_CD = CStr(m_ds.Tables(0).Rows(i)("Hin_SOUKO_CD")).Trim
                    SpdHideFld.Hin_HIN_SYU_CD_JYU = CStr(m_ds.Tables(0).Rows(i)("Hin_HIN_SYU_CD_JYU")).Trim
                    SpdHideFld.KAZEI_URICD = CStr(m_ds.Tables(0).Rows(i)("KAZEI_URICD")).Trim
                    SpdHideFld.ZEIRIT = CInt(m_ds.Tables(0).Rows(i)("ZEIRIT"))
                    SpdHideFld.Hin_GENKA_HOU = CType(CInt(m_ds.Tables(0).Rows(i)("Hin_GENKA_HOU")), FKDef.genmGenkaHou)
                    SpdHideFld.Hin_HGEN_TNK_NUKI = CDec(m_ds.Tables(0).Rows(i)("Hin_HGEN_TNK_NUKI"))
                    SpdHideFld.KAISYA_NM = CStr(m_ds.Tables(0).Rows(i)("KAISYA_NM"))
                    SpdHideFld.BUSYO_NM = CStr(m_ds.Tables(0).Rows(i)("BUSYO_NM"))
                    SpdHideFld.TANTO_NAME = CStr(m_ds.Tables(0).Rows(i)("TANTO_NAME"))
                    SpdHideFld.POST_NO = CStr(m_ds.Tables(0).Rows(i)("POST_NO"))
                    SpdHideFld.ADR1 = CStr(m_ds.Tables(0).Rows(i)("ADR1"))
                    SpdHideFld.ADR2 = CStr(m_ds.Tables(0).Rows(i)("ADR2"))
                    SpdHideFld.TELNO = CStr(m_ds.Tables(0).Rows(i)("TELNO"))
                    'リストに追加
                    m_SpdHideFldLst.Add(SpdHideFld)

                    'セルロック
                    If SetSpdCellLock(i, i, PracticeStr) < 0 Then
                        ' A lock failure stops filling with RtnVal -255; SetSpdCellLock has put
                        ' its message in PracticeStr for Finally.
                        Exit Try
                    End If

                    '得意先／発注日／発注№が同じなら背景灰色
                    If CStr(m_ds.Tables(0).Rows(i)("TOKSK_CD")) = GetkTokskCd And
                            CStr(m_ds.Tables(0).Rows(i)("HTU_YMD")) = GetkHtuYmd And
                            CStr(m_ds.Tables(0).Rows(i)("HTU_NO")) = GetkHtuNo Then
                        ' A line whose customer, order date and order number all equal the
                        ' previous line's gets grey text on grey in the header columns, so each
                        ' order's header shows once. The grey Syori cell also stops SetEditor
                        ' opening the combo there, leaving the choice to the order's first line;
                        ' only adjacent lines are compared, so lines of one order must arrive
                        ' together.
                        wkCell.Cells(i, enmCol.Syori).BackColor = Color.LightGray                                       '処理
                        wkCell.Cells(i, enmCol.Syori).ForeColor = Color.LightGray
                        wkCell.Cells(i, enmCol.TokskCd).BackColor = Color.LightGray                                     '得意先コード
                        wkCell.Cells(i, enmCol.TokskRm).BackColor = Color.LightGray                                     '得意先名
                        wkCell.Cells(i, enmCol.TokskCd).ForeColor = Color.LightGray
                        wkCell.Cells(i, enmCol.TokskRm).ForeColor = Color.LightGray
                        wkCell.Cells(i, enmCol.HtuYmd).BackColor = Color.LightGray                                      '発注日付
                        wkCell.Cells(i, enmCol.HtuYmd).ForeColor = Color.LightGray
                        wkCell.Cells(i, enmCol.HtuNo).BackColor = Color.LightGray                                       '発注番号
                        wkCell.Cells(i, enmCol.HtuNo).ForeColor = Color.LightGray
                        wkCell.Cells(i, enmCol.UserName).BackColor = Color.LightGray                                    'アカウント名
                        wkCell.Cells(i, enmCol.UserName).ForeColor = Color.LightGray
                    End If
                    '今の行が次のループでの前の行となる
                    GetkTokskCd = CStr(m_ds.Tables(0).Rows(i)("TOKSK_CD"))                                          '得意先
                    GetkHtuYmd = CStr(m_ds.Tables(0).Rows(i)("HTU_YMD"))                                            '発注日付
                    GetkHtuNo = CStr(m_ds.Tables(0).Rows(i)("HTU_NO"))                                              '発注番号

                    ' Progress and cancel are polled per row; DoEvents lets the cancel click be
                    ' processed, and a cancel leaves the grid partly filled with RtnVal -255.
                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PracticeStr = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End If

            RtnVal = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnVal
    End Function

#End Region
#Region "データ取得"
    ''' <summary>
    ''' 一覧データ取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetItiranData() As Integer
        ' Copies the trimmed search fields into CartListModule.m_Joken, replaces m_ds with a new
        ' DataSet filled by GetCartList, then checks the progress form's cancel flag. Returns 0 or
        ' -255, and needs m_frmSyori to exist.
        Dim PracticeStr As String = "" 'エラー箇所表示用
        Dim RtnVal As Integer = -255    '関数戻り値
        Try

            'テキストをバインド変数にコピー
            CartListModule.m_Joken.TokskCdFrom = Trim(txtTokskCdFrom.Text)
            CartListModule.m_Joken.TokskCdTo = Trim(txtTokskCdTo.Text)
            CartListModule.m_Joken.HtuYmdFrom = Trim(txtHtuYmdFrom.Text)
            CartListModule.m_Joken.HtuYmdTo = Trim(txtHtuYmdTo.Text)
            CartListModule.m_Joken.HtuNoAimam = Trim(txtHtuNoAimai.Text)

            'プログレスバー表示
            m_frmSyori.SetBarValue(2, 0, 0)

            'スキーマを含めたデータセットの取得
            If m_ds IsNot Nothing Then
                ' The previous result is disposed before a new one is created.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If CartListModule.GetCartList(m_ds, PracticeStr) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            ' The cancel check comes after GetCartList returns, so a click during the query takes
            ' effect only once it has finished.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PracticeStr = "処理を中止しました。"
                Exit Try
            End If

            RtnVal = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnVal
    End Function

#End Region
#Region "データ処理 "
    ''' <summary>
    ''' F5取込ボタン押下
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        ' Imports the displayed lines: commits any edit, locks the form, copies each grid row and
        ' its m_SpdHideFldLst entry into a row of ImportDataSet, drops rows whose code is 3,
        ' builds a time-stamped error log path and calls OrderImporter.DataImportJyu. The return
        ' code sets m_TorikomiResult; only Ok and OkWarning show counts, clear the grid and return
        ' to Init. Every exit path, Exit Sub included, runs Finally, which calls
        ' SubAfterImportBtn, closes the progress form and unlocks the form.
        Dim PracticeStr As String = ""
        Dim imp_ret As Integer
        Dim RefreshFlg As Boolean = False
        Dim SpdHideFld As New typSpdHideFld
        Dim stImpMsg As String = ""
        Try
            '編集中かもしれない入力値を確定
            Call HideEditor()
            lblSetumei.Text = ""

            '表示パネルの画面ロック
            Me.Enabled = False

            '取込用データセットの初期化
            ImportDataSet = New DataSet
            'テーブル定義を利用してクローン
            ImportDataSet = m_ds.Clone()

            ''プログレスバーフォーム設定
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"一覧データ読込中", "読込データ加工中", "受注データ登録中", "カートリスト更新中"})

            'ループ中の変数・オブジェクト
            Dim dr As DataRow
            ' ImportDataSet was cloned from m_ds, so it has the query's columns and no rows; each
            ' grid row is written into a new row under the same column names.
            With spdMain.ActiveSheet
                For i As Integer = 0 To .RowCount - 1
                    '取得した一覧をコピーする
                    dr = ImportDataSet.Tables(0).NewRow()
                    ' Columns 0 and 1 are row_No and SyoriFL; SyoriFL holds the code chosen in the
                    ' Syori combo.
                    dr("ROW_NO") = .Cells(i, 0).Value
                    dr("SYORI_FL") = .Cells(i, 1).Value
                    dr("TOKSK_CD") = .Cells(i, enmCol.TokskCd).Text
                    dr("TOKSK_RM") = .Cells(i, enmCol.TokskRm).Text
                    ' The order date goes back in its displayed yyyy/MM/dd form, while the answer
                    ' date below has its slashes removed.
                    dr("HTU_YMD") = .Cells(i, enmCol.HtuYmd).Text
                    dr("HTU_NO") = .Cells(i, enmCol.HtuNoFll).Text
                    dr("USER_NAME") = .Cells(i, enmCol.UserName).Text
                    dr("USER_MAIL") = .Cells(i, enmCol.UserMail).Text
                    dr("RECORD_NO") = .Cells(i, enmCol.RecNo).Text
                    dr("HIN_CD") = .Cells(i, enmCol.HinCd).Text
                    dr("HIN_NM") = .Cells(i, enmCol.HinNm1).Text
                    dr("HIN_NM2") = .Cells(i, enmCol.HinNm2).Text
                    dr("SUR") = .Cells(i, enmCol.Sur).Value
                    dr("TANI_NM") = .Cells(i, enmCol.Tani).Text
                    dr("TANKA") = .Cells(i, enmCol.Tanka).Value
                    dr("KIN") = .Cells(i, enmCol.Kin).Value
                    dr("LEAD_TIME") = .Cells(i, enmCol.LeadTime).Value
                    dr("KIBOU_NOUKI_YMD") = .Cells(i, enmCol.KibouNouki).Text
                    dr("KAITOU_NOUKI") = Replace(.Cells(i, enmCol.KaitoNouki).Text, "/", "")
                    dr("Hin_TANI_JUR") = .Cells(i, enmCol.TaniJur).Value

                    '納品先情報設定
                    SpdHideFld.Initialize()
                    ' Hidden fields come from the list entry with the same index as the grid row.
                    SpdHideFld = m_SpdHideFldLst(i)
                    dr("Tok_EIG_TNT_CD") = SpdHideFld.Tok_EIG_TNT_CD
                    dr("Tok_SEQSK_CD") = SpdHideFld.Tok_SEQSK_CD
                    dr("Tok_TOKSK_NM1") = SpdHideFld.Tok_TOKSK_NM1
                    dr("Tok_TOKSK_NM2") = SpdHideFld.Tok_TOKSK_NM2
                    dr("Tok_GENKAKE_FL") = SpdHideFld.Tok_GENKAKE_FL
                    ' TAX_PROC_FL is written as 1 for DenSoto, 2 for DenUti and 1 for any other
                    ' value.
                    If SpdHideFld.TAX_PROC_FL.ToString = "DenSoto" Then
                        dr("TAX_PROC_FL") = 1
                    ElseIf SpdHideFld.TAX_PROC_FL.ToString = "DenUti" Then
                        dr("TAX_PROC_FL") = 2
                    Else
                        dr("TAX_PROC_FL") = 1
                    End If
                    dr("Tok_KNG_HSU_FL") = SpdHideFld.Tok_KNG_HSU_FL
                    dr("TAX_HSU_FL") = SpdHideFld.TAX_HSU_FL
                    dr("Tok_BUKA_CD") = SpdHideFld.Tok_BUKA_CD
                    dr("Tok_JIGYOU_CD") = SpdHideFld.Tok_JIGYOU_CD
                    dr("Hin_ZAIKO_YOUHI") = SpdHideFld.Hin_ZAIKO_YOUHI
                    dr("Hin_SOUKO_CD") = SpdHideFld.Hin_SOUKO_CD
                    dr("Hin_HIN_SYU_CD_JYU") = SpdHideFld.Hin_HIN_SYU_CD_JYU
                    dr("KAZEI_URICD") = SpdHideFld.KAZEI_URICD
                    dr("ZEIRIT") = SpdHideFld.ZEIRIT
                    dr("Hin_GENKA_HOU") = SpdHideFld.Hin_GENKA_HOU
                    dr("Hin_HGEN_TNK_NUKI") = SpdHideFld.Hin_HGEN_TNK_NUKI
                    dr("KAISYA_NM") = SpdHideFld.KAISYA_NM
                    dr("BUSYO_NM") = SpdHideFld.BUSYO_NM
                    dr("TANTO_NAME") = SpdHideFld.TANTO_NAME
                    dr("POST_NO") = SpdHideFld.POST_NO
                    dr("ADR1") = SpdHideFld.ADR1
                    dr("ADR2") = SpdHideFld.ADR2
                    dr("TELNO") = SpdHideFld.TELNO
                    dr("SORYO_KIN") = SpdHideFld.SORYO_KIN
                    dr("SORYO_KAZEI_URICD") = SpdHideFld.SORYO_KAZEI_URICD
                    dr("SORYO_ZEIRIT") = SpdHideFld.SORYO_ZEIRIT

                    ' Code 3 is the choice listed as 保留 in MakeSentakuList; those rows are left
                    ' out of the import but still counted in the progress.
                    If CInt(dr("SYORI_FL")) <> 3 Then
                        ImportDataSet.Tables(0).Rows.Add(dr)
                    End If

                    m_frmSyori.ShowProgress(0, i, .RowCount - 1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PracticeStr = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End With

            'データが１件もない場合は何もしない
            If ImportDataSet.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("取込、更新対象のデータはありません", "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            '操作ログ書き込み
            FK01.FK01_WriteOpeLog("インポート", "1行目の得意先コード: " & CStr(ImportDataSet.Tables(0).Rows(0)("TOKSK_CD")))

            'エラーログのファイルのフルパス設定
            Try
                ' The log name carries the current time to the second, so each import run writes a
                ' new file.
                Com05.Com05_PathBuild(FK01.gstrMyLogDirNm, "BtoB受注インポートエラー_" & Format(Now, "yyyyMMddHHmmss") & ".txt", m_sErrLogFullPath)
            Catch ex As Exception
                Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
                m_TorikomiResult.ErrMsg = "エラーログのファイルのフルパスの作成に失敗しました。" & vbCrLf & vbCrLf _
                                & ex.Message & vbCrLf & vbCrLf _
                                & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                                & stFrame.GetMethod().Name
                m_TorikomiResult.FocusCtl = txtTokskCdFrom
                ' Exit Sub still runs the outer Finally, where SubAfterImportBtn shows this
                ' message.
                Exit Sub
            End Try

            'データ取込処理
            imp_ret = OrderImporter.DataImportJyu(Me, m_sErrLogFullPath, m_TorikomiResult.ErrMsg, stImpMsg)
            If 0 <= imp_ret Then
                '一部取込が発生する場合。
                If imp_ret = 0 Then
                    m_TorikomiResult.Result = enmImportResult.Ok
                ElseIf imp_ret = 10 Then
                    m_TorikomiResult.Result = enmImportResult.OkWarning
                ElseIf imp_ret = 100 Then
                    ' Cancel and error results keep the grid, put focus back on btnSearch and
                    ' select row 0, column 0; column 0 is the hidden row_No, so ShowEditor selects
                    ' it without an editor.
                    m_TorikomiResult.Result = enmImportResult.Cancel
                    m_TorikomiResult.FocusCtl = btnSearch
                    Me.ShowEditor(0, 0)
                    Exit Sub
                Else
                    m_TorikomiResult.Result = enmImportResult.Err
                    m_TorikomiResult.FocusCtl = btnSearch
                    Me.ShowEditor(0, 0)
                    Exit Sub
                End If
            Else
                If imp_ret = -50 Then
                    m_TorikomiResult.Result = enmImportResult.DataErr
                    m_TorikomiResult.FocusCtl = btnSearch
                    Me.ShowEditor(0, 0)
                    Exit Sub
                ElseIf imp_ret = -100 Or imp_ret = -150 Then
                    ' Warikomi keeps the grid and focuses btnF5 so the user can press import
                    ' again, as the appended message asks.
                    m_TorikomiResult.Result = enmImportResult.Warikomi
                    m_TorikomiResult.FocusCtl = btnF5
                    m_TorikomiResult.ErrMsg &= vbCrLf & vbCrLf & "再度取込ボタンを押して下さい。"
                    Exit Sub
                Else
                    m_TorikomiResult.Result = enmImportResult.Err
                    m_TorikomiResult.FocusCtl = btnSearch
                    Me.ShowEditor(0, 0)
                    Exit Sub
                End If
            End If

            ' stImpMsg is an extra message from the import, shown before the result summary.
            If stImpMsg <> "" Then
                MessageBox.Show(stImpMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Counts are read from m_SyoriCnt; afterwards the imported list is cleared and the
            ' mode returns to Init, which makes F5 unusable.
            If m_TorikomiResult.Result = enmImportResult.Ok Or m_TorikomiResult.Result = enmImportResult.OkWarning Then
                MessageBox.Show(m_SyoriCnt.WriteCnt & "件の受注伝票を作成しました" & vbCrLf & _
                                m_SyoriCnt.CartLstCancel & "件のｶｰﾄﾘｽﾄをｷｬﾝｾﾙしました" & vbCrLf & _
                                m_SyoriCnt.CartLstDel & "件のｶｰﾄﾘｽﾄを削除しました" _
                                , "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

                '取込済みのデータは削除
                spdMain.ActiveSheet.RowCount = 0

                Call SubChangeMode(MyMode.Init)

            End If


        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                            & stFrame.GetMethod().Name

        Finally
            ' RefreshFlg is never set True in this method, so SubAfterImportBtn always runs.
            If RefreshFlg = False Then
                Call SubAfterImportBtn()
            End If
            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Try
                ' Closing the progress form is wrapped so a failure there cannot skip unlocking
                ' the form.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            '表示パネルのロック解除
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' F6 to F11 do nothing here; SubChangeMode keeps them unusable in every mode.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub
    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub
    Protected Overrides Sub SubF9Syori()

    End Sub
    Protected Overrides Sub SubF10Syori()

    End Sub
    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' 取込実施後処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubAfterImportBtn()
        ' Reports an import after SubF5Syori: brings the form forward and re-enables it, focuses
        ' the control chosen in m_TorikomiResult, opens the error log in Notepad for DataErr or
        ' OkWarning, then shows each g_Errmsg entry, the import error message and any
        ' background-kick message. All of it sits in Finally, so it runs even if an earlier step
        ' throws.
        Dim stErrMsg As String = ""

        Try

        Finally
            FK01.FK01_FncToTopGamen(Me.Handle, "")

            MyBase.Show()
            Me.Enabled = True

            Try
                ' FocusCtl is used once and cleared, and a disabled control is skipped; errors
                ' here are swallowed so the messages below still appear.
                If Not (m_TorikomiResult.FocusCtl Is Nothing) Then
                    If m_TorikomiResult.FocusCtl.Enabled Then
                        m_TorikomiResult.FocusCtl.Focus()
                    End If
                    m_TorikomiResult.FocusCtl = Nothing
                End If
            Catch ex As Exception
            End Try

            ' The log opens only when a path has been built in this run or an earlier one; a
            ' failure to start Notepad is ignored.
            If m_TorikomiResult.Result = enmImportResult.DataErr Or _
                m_TorikomiResult.Result = enmImportResult.OkWarning Then
                If m_sErrLogFullPath <> "" Then
                    Try
                        System.Diagnostics.Process.Start("notepad.exe", m_sErrLogFullPath)
                    Catch oExcept As Exception
                        '　[エラーログ書き込み]
                    End Try
                End If
            End If

            If g_Errmsg.Count <> 0 Then
                For i As Integer = 0 To g_Errmsg.Count - 1
                    MessageBox.Show(g_Errmsg(i).strErrMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Next
            End If

            If Not m_TorikomiResult.ErrMsg = "" Then
                MessageBox.Show(m_TorikomiResult.ErrMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' stErrMsg is still empty here, so this shows m_BgKick.ErrMsg alone when it is set.
            If stErrMsg = "" Then
                stErrMsg = m_BgKick.ErrMsg
            ElseIf Not m_BgKick.ErrMsg = "" Then
                stErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf & stErrMsg
            End If
            If Not stErrMsg = "" Then
                MessageBox.Show(stErrMsg, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' （一覧の）選択リストをセットする
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Fills cboItiranCombo with the choices for the given column and selects the one matching
        ' the code in the column to its left. Only Syori has a list; for any other column the
        ' combo is left empty.
        Dim PracticeStr As String = "" 'エラー箇所表示用
        Dim i As Integer
        Dim ListSrc As List(Of MstDef.gtypValList) = Nothing
        Try

            'エディタ用に選択行列が保持されていないので保存しておく（コンボBOXのbindingは終わってます）
            Me.m_curCol = PI_Col
            Me.m_curRow = PI_Row

            cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case enmCol.Syori
                    ListSrc = m_listSyori
            End Select

            If Not ListSrc Is Nothing Then
                For i = 0 To ListSrc.Count - 1
                    cboItiranCombo.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(ListSrc(i).nm, "", ContentAlignment.MiddleLeft, False, True)))
                    ' Each item's Tag holds the code; CellUpdateFromEditor writes that Tag into
                    ' the code column.
                    cboItiranCombo.Items(cboItiranCombo.Items.Count - 1).Tag = ListSrc(i).value
                Next
            End If

            FK04.FK04_GetComboSelectIndex(CObj(cboItiranCombo), spdMain.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PracticeStr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If Not PracticeStr = "" Then
                MessageBox.Show(PracticeStr, "BtoB受注インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared m_listSyori, the same list object SetItiranCboList reads, with the four
    ''' processing choices and their codes 2, 3, 9 and 10. Clearing first keeps a repeat call from
    ''' duplicating entries.
    ''' </summary>
    Private Sub MakeSentakuList()
        Dim ListSrc As List(Of MstDef.gtypValList) = m_listSyori
        ListSrc.Clear()
        Dim typVal As MstDef.gtypValList

        typVal.value = CStr(2)
        typVal.nm = "取込"
        ListSrc.Add(typVal)
        typVal.value = CStr(3)
        typVal.nm = "保留"
        ListSrc.Add(typVal)
        typVal.value = CStr(9)
        typVal.nm = "ｷｬﾝｾﾙ"
        ListSrc.Add(typVal)
        typVal.value = CStr(10)
        typVal.nm = "削除"
        ListSrc.Add(typVal)
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="PI_List"></param>
    ''' <param name="PO_Cbo"></param>
    ''' <remarks></remarks>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        ' Fills any Ctl_GcColorCombo from a value list in the same way: item text from nm, Tag
        ' from value.
        Dim i As Integer

        PO_Cbo.Items.Clear()
        For i = 0 To PI_List.Count - 1
            PO_Cbo.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(PI_List(i).nm, "", ContentAlignment.MiddleLeft, False, True)))
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Tag = PI_List(i).value
        Next
    End Sub

    ''' <summary>
    ''' 得意先ラベル設定（検索ボタン押下時にはコードのValidatedイベントは発生しない為研究）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCdTo_Validated(sender As Object, e As EventArgs) Handles txtTokskCdTo.Validated
        ' After CdCheck, an empty name label clears the code, so only codes that produced a name
        ' are kept as search filters.
        txtTokskCdTo.CdCheck()
        If lblTokskRmTo.Text = "" Then
            txtTokskCdTo.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check for the lower customer code.
    ''' </summary>
    Private Sub txtSirskCdFrom_Validated(sender As Object, e As EventArgs) Handles txtTokskCdFrom.Validated
        txtTokskCdFrom.CdCheck()
        If lblTokskRmFrom.Text = "" Then
            txtTokskCdFrom.Text = ""
        End If
        ' An empty upper bound is filled from the lower one, so entering one code searches that
        ' customer alone; an upper code already entered is not overwritten.
        If txtTokskCdTo.Text = "" Then
            txtTokskCdTo.Text = txtTokskCdFrom.Text
            txtTokskCdTo.CdCheck()
        End If
    End Sub
#End Region

End Class
