' Lays out and switches the screens of a form that looks up the change history of one contract.
' SubModeKeyInp, SubModeRirekiDsp and SubModeQuickDsp each prepare data and then call
' SubChangeMode, which shows or hides the key, header, body and history areas, sets the F6 button
' and stores the new mode in m_Mode. SubModeInit reads m_Mode to go back from history display to
' key input. The display modes read the shared m_Rireki list, and SetHd_FromRireki copies one of
' its records into the header labels. ShrinkHeaderPanel and SpdInitialize size the header and set
' up the grid, and ShowSetumei fills the help label for the focused control.
Option Strict Off
Option Explicit On

Imports MiteRio.FKDef
Imports FarPoint.Win.Spread                         'FpSpread関連
Imports FarPoint.Win.Spread.Model                   'FpSpread関連

Partial Public Class ContractHistoryForm
    Inherits FRM_COM01_001

#Region "画面の共通処理"
    ''' <summary>
    ''' 初期化：ヘッダ部（伝票の内容）が表示されているパネルを縮小表示する
    ''' </summary>
    ''' <param name="PO_ErrMsg">（O)エラーメッセージ</param>
    ''' <returns>0:正常終了／0以外:異常終了</returns>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 so that any exception returns a nonzero failure code; only a run that
        ' reaches the end of the Try sets 0.
        ShrinkHeaderPanel = -255

        Dim cX As New Control                       'LOOP用
        Dim cY As New Control                       'LOOP用
        Dim LastBtmPixel As Integer                 'Panel最下部のY座標(ピクセル）
        Dim PanelHasVisibleControl As Boolean       'Panel表示中Control有無

        Try
            PO_ErrMsg = ""

            'パネルの中にVisible=Trueのコントロールがない場合は当該パネルを非表示にする
            For Each cX In HeaderPanel.Controls
                ' The match is on the exact runtime class name "Panel", so a control of any other
                ' class, including a class derived from Panel, is skipped by both passes.
                If cX.GetType().Name = "Panel" Then
                    ' Reset for each panel so that the result for one panel does not carry over to
                    ' the next one.
                    PanelHasVisibleControl = False
                    For Each cY In cX.Controls
                        If cY.Visible Then
                            PanelHasVisibleControl = True
                            Exit For
                        End If
                    Next
                    ' An empty panel is collapsed to height 0 and disabled, but it stays Visible,
                    ' so it still counts in the bottom calculation below.
                    If Not PanelHasVisibleControl Then
                        cX.Enabled = False
                        cX.Height = 0
                    End If
                End If
            Next

            'パネルの最下部のY座標(Visibleプロパティを見ないことに注意)をLastBtmPixelに取得
            For Each cX In HeaderPanel.Controls
                ' This second pass runs after the collapse, so collapsed panels add only their
                ' Top.
                If cX.GetType().Name = "Panel" Then
                    With cX
                        ' Example: panels at Top 10 with Height 40 and at Top 60 collapsed to 0
                        ' have bottoms 50 and 60, so LastBtmPixel becomes 60 even though the lower
                        ' panel shows nothing.
                        If .Top + .Height > LastBtmPixel Then
                            LastBtmPixel = .Top + .Height
                        End If
                    End With
                End If
            Next

            'GroupBoxの高さを最下部のY座標＋37に設定
            HeaderGroup.Height = LastBtmPixel + 37

            ShrinkHeaderPanel = 0       'Success

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this class and method. Every
            ' handler in this file builds its error text the same way.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
            & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 初期化：スプレッドの設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">（O)エラーメッセージ</param>
    ''' <returns>0:正常終了／0以外:異常終了</returns>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Uses the same -255 failure, 0 success return convention as ShrinkHeaderPanel.
        SpdInitialize = -255

        Try
            PO_ErrMsg = ""

            DetailSpread.TabStripPolicy = TabStripPolicy.Always      'タブストリップを常に表示する
            DetailSpread.Dock = DockStyle.Fill

            'フォーカス行表示、特殊キー設定
            SpdComm.SetFocusIndicator(DetailSpread)
            SpdComm.ChangeInputmap(DetailSpread)
            ' Block selection is turned off on the control, and the sheet settings below also
            ' limit selection to a single cell.
            DetailSpread.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                .ReferenceStyle = ReferenceStyle.R1C1
                .SelectionPolicy = SelectionPolicy.Single       '単一選択
                .SelectionUnit = SelectionUnit.Cell             '選択単位 ： セル単位

                ' Read-only mode means no cell can be edited, so the grid is display-only.
                .OperationMode = OperationMode.ReadOnly         '読み取り専用
                ' In FarPoint Spread an index of -1 addresses all rows or columns of that area, so
                ' no header column or row can be resized.
                .RowHeader.Columns(-1).Resizable = False        '行ヘッダーのリサイズ不可
                .Rows.Default.Height = 20                       '行の高さ

                .Rows(-1).Resizable = False                     '固定列の行のサイズ
                .ColumnHeader.Rows(-1).Resizable = False        '列ヘッダーの行のサイズ変更

                '列数設定（全列数）
                .ColumnCount = m_SpdInfo.ColCnt_All


                'Visiblesはデフォルトで有り
                'そのためコントロール列（隠し列)は表示されているのでデフォルトでは表示しない
                .Columns(m_SpdInfo.ColCnt_Dsp, (m_SpdInfo.ColCnt_All - 1)).Visible = False

                '------------------------------------------------
                '列番号をセット（各Fld毎に左から順番に）
                '------------------------------------------------
                Dim idx As Integer
                ' Covers only the display columns 0 to ColCnt_Dsp-1. The control columns from
                ' ColCnt_Dsp up were hidden in the step above. Example: with ColCnt_Dsp = 8 the
                ' indexes are 0 to 7.
                Dim colUsed(m_SpdInfo.ColCnt_Dsp - 1) As Boolean '各列が他の要素に使用されているか（False:使用していない／True:使用している）

                For idx = 0 To colUsed.Length - 1
                    colUsed(idx) = False
                Next
                ' The fixed range reads exactly 11 Fld entries, numbered 0 to 10, so Fld must hold
                ' at least 11 elements.
                For iSpread As Integer = 0 To 10
                    With m_SpdInfo.Fld(iSpread)
                        If .IsDisp Then
                            ' Marks every column that a displayed field spans. For example, Retu =
                            ' 3 with ColSpan = 2 marks columns 3 and 4. Retu+ColSpan-1 must stay
                            ' below ColCnt_Dsp, or the exception handler below returns the failure
                            ' code.
                            For idx = .Retu To .Retu + .ColSpan - 1
                                colUsed(idx) = True
                            Next
                        End If
                    End With
                Next

                ' Any display column that no displayed field claims is hidden, so only the columns
                ' of shown fields remain visible.
                For idx = 0 To colUsed.Length - 1
                    If Not colUsed(idx) Then
                        '使用されていない場合は非表示
                        spd1_Main.Columns(idx).Visible = False
                    End If
                Next
            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
            & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' モードを変更する
    ''' </summary>
    ''' <param name="PI_Mode">変更するモード(InitErr / KeyInp / RirekiDsp / QuickDsp)</param>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' An empty Msg means success; the Finally block shows a message box only when Msg has been
        ' set.
        Dim Msg As String = ""      'エラーメッセージ

        Try
            ' InitErr hides every area. KeyInp shows only the key group, with its inputs enabled.
            ' RirekiDsp shows everything, locks the key inputs and makes F6 usable. QuickDsp is
            ' the same as RirekiDsp, except that the history panel is hidden and F6 is out of use.
            Select Case PI_Mode
                Case MyMode.InitErr
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    With BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    With HistoryPanel
                        .Enabled = False
                        .Visible = False
                    End With
                    MaintProgramLabel.Visible = False
                    MaintPcLabel.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.KeyInp
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        ' Enables the inputs nested inside pnlKey as well, so that a new contract
                        ' number can be entered.
                        SetChildCtrlEnabled(pnlKey, True)
                    End With
                    With HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    With BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    With HistoryPanel
                        .Enabled = False
                        .Visible = False
                    End With
                    MaintProgramLabel.Visible = False
                    MaintPcLabel.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.RirekiDsp
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        ' The key group stays visible, but its inputs are locked, so the displayed
                        ' key cannot be edited while its data is on screen.
                        SetChildCtrlEnabled(pnlKey, False)
                    End With
                    With HeaderGroup
                        .Enabled = True
                        .Visible = True
                    End With
                    With BodyGroup
                        .Enabled = True
                        .Visible = True
                    End With
                    With HistoryPanel
                        .Enabled = True
                        .Visible = True
                    End With
                    MaintProgramLabel.Visible = True
                    MaintPcLabel.Visible = True
                    ' RirekiDsp is the only mode that enables F6; ShowSetumei describes F6 as
                    ' going back to selecting the slip.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                Case MyMode.QuickDsp
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        SetChildCtrlEnabled(pnlKey, False)
                    End With
                    With HeaderGroup
                        .Enabled = True
                        .Visible = True
                    End With
                    With BodyGroup
                        .Enabled = True
                        .Visible = True
                    End With
                    With HistoryPanel
                        .Enabled = False
                        .Visible = False
                    End With
                    MaintProgramLabel.Visible = True
                    MaintPcLabel.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unknown mode changes no control, but execution continues, so m_Mode below
                    ' still receives PI_Mode.
                    Msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            'モードを保存
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
            & sf.GetMethod.Name

        Finally
            If Msg <> "" Then MessageBox.Show(Msg, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' 指定されたコンテナの中にあるコントロールに対し、使用可否を設定する
    ''' </summary>
    ''' <param name="PI_Container">対象のコンテナ</param>
    ''' <param name="PI_ChildEnabled">使用可否</param>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        Dim ctl As Control
        For Each ctl In PI_Container.Controls
            ' TypeName returns the runtime class name, so only the listed classes have Enabled
            ' changed. Other controls, such as labels, are left as they are.
            Select Case TypeName(ctl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox" _
                        , "Ctl_ColorCheck", "Ctl_ColorRadio" _
                        , "Button"
                    ctl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    ' Recurses into Panel and GroupBox so that inputs at any depth are reached;
                    ' the Enabled state of the container itself is not changed.
                    If ctl.HasChildren = True Then SetChildCtrlEnabled(ctl, PI_ChildEnabled)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' 操作説明欄に表示する操作説明の内容を設定する
    ''' </summary>
    ''' <param name="PI_CtrlName">フォーカスを持っているコントロールのName</param>
    ''' <param name="PI_Row">フォーカスがある行数</param>
    ''' <param name="PI_Col">フォーカスがある列数</param>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        ' Clearing first means the empty cases (F5, F7 to F11) and any unlisted control name leave
        ' the label blank.
        lblSetumei.Text = ""

        ' Matches the name of the focused control against control names at run time. PI_Row and
        ' PI_Col are not used anywhere in this body.
        Select Case PI_CtrlName

            Case ContractNoBox.Name
                lblSetumei.Text = "【契約No】対象の契約Noを入力します"

            Case DetailSpread.Name
                lblSetumei.Text = "【売上予定】売上予定の内容を表示しています。表示しきれていない列や行がある場合は、" _
                               & "矢印キー等でスクロールします"

            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。" _
                                & "ショートカットキーは Ctrl＋↑ です"

            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。" _
                                & "ショートカットキーは Ctrl＋← です"

            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。" _
                                & "ショートカットキーは Ctrl＋→ です"

            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。" _
                                & "ショートカットキーは Ctrl＋↓ です"

            Case btnF5.Name

            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"

            Case btnF7.Name

            Case btnF8.Name

            Case btnF9.Name

            Case btnF10.Name

            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select
    End Sub

#End Region

#Region "キー入力画面"
    ''' <summary>
    ''' キー入力モードに変更する
    ''' </summary>
    Private Sub SubModeKeyInp()
        Dim Msg As String = ""      'エラーメッセージ
        Dim cFocusCtrl As Control = Nothing     '処理終了後フォーカスを設定するコントロール

        Try
            'キー情報クリア
            SetKeyKoumoku_Clear()

            'フォーカス設定
            cFocusCtrl = ContractNoBox

            'キー入力モードに変更する
            SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
            & sf.GetMethod.Name

        Finally
            ' The Finally block shows the form and sets focus even after an error. The inner Try
            ' swallows any focus failure so that the message box below is still shown.
            Try
                'フォーム再表示
                Me.Show()

                'フォーカス設定
                If cFocusCtrl IsNot Nothing AndAlso cFocusCtrl.Enabled Then
                    cFocusCtrl.Focus()
                Else
                    ' Fallback: moves forward through tab stops, including nested ones and
                    ' wrapping around, starting from pnlKey. If ActiveControl is then Nothing, the
                    ' exception is swallowed.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                cFocusCtrl = Nothing

            Catch ex As Exception
            End Try

            If Msg <> "" Then MessageBox.Show(Msg, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "画面表示モード"
    ''' <summary>
    ''' 画面表示モードに変更する
    ''' </summary>
    Private Sub SubModeRirekiDsp()
        Dim Msg As String = ""      'エラーメッセージ
        Dim cFocusCtrl As Control = Nothing     '処理終了後フォーカスを設定するコントロール

        Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'データを表示するとき毎回行う処理
            '   1.データを表示している時に処理を受け付けないようにする
            '   2.入力項目等をクリア
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Call FK01.FK01_WriteOpeLog("表示", "契約No: " & Me.ContractNoBox.Text & ",  得意先コード: " & Me.lblTokskCd.Text)
            ' The form is disabled while data loads. Finally re-enables it on every path,
            ' including the early Exit Sub after a failed check.
            Me.Enabled = False                  'データを表示している時に処理を受け付けないようにする
            ' Clears fields and related variables before validation, so a failed check leaves no
            ' values from a previous display.
            HensuuClear_On_DataInput()          '入力項目等の初期化

            'エラーチェック
            If ValidateInput(cFocusCtrl, Msg) <> 0 Then Exit Sub


            '表示に必要な値を一部取得
            lblTokskCd.Text = m_Rireki(m_nRirekiPos).TOKSK_CD       'データを表示する際に使用
            ' Shows the size of the loaded history list. The line above reads the record at
            ' m_nRirekiPos from the same list.
            lblRirekiCnt.Text = m_Rireki.Count                      'データを表示する際に使用
            ' The notice label is hidden in history display; quick display instead shows it only
            ' for deleted log records.
            lblNotice.Visible = False

            '履歴をセット
            If RefreshRireki(Msg) <> 0 Then Exit Sub

            '画面表示モードに変更する
            SubChangeMode(MyMode.RirekiDsp)

            'フォーカス設定
            cFocusCtrl = btnMovePrevious

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
            & sf.GetMethod.Name

        Finally
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'データを表示するとき毎回行う処理
            '   1.データを表示している時に処理を受け付けないようにする
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Me.Enabled = True

            ' Focus goes to btnMovePrevious on success. Otherwise, if validation set cFocusCtrl,
            ' focus goes there; failing both, it goes to the next tab stop after HeaderPanel.
            Try
                'フォーカス設定
                If cFocusCtrl IsNot Nothing AndAlso cFocusCtrl.Enabled Then
                    cFocusCtrl.Focus()
                Else
                    Me.SelectNextControl(HeaderPanel, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                cFocusCtrl = Nothing

            Catch ex As Exception
            End Try

            If Msg <> "" Then MessageBox.Show(Msg, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

#Region "かんたん表示モード"
    ''' <summary>
    ''' かんたん表示モードに変更する
    ''' </summary>
    ''' <param name="PI_DataNo">表示するデータNo</param>
    Private Sub SubModeQuickDsp(PI_DataNo As Integer)
        Dim Msg As String = ""      'エラーメッセージ
        Dim cFocusCtrl As Control = Nothing     '処理終了後フォーカスを設定するコントロール
        ' This flag is set only at the very end of the Try. Any early Exit Sub or exception leaves
        ' it False, so Finally switches to InitErr and hides all areas.
        Dim doneSetupView As Boolean = False

        Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'データを表示するとき毎回行う処理
            '   1.データを表示している時に処理を受け付けないようにする
            '   2.入力項目等をクリア
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Me.Enabled = False                  'データを表示している時に処理を受け付けないようにする
            HensuuClear_On_DataInput()          '入力項目等の初期化

            ' The requested data number is stored in the field before the check runs.
            m_nDataNo = PI_DataNo

            'エラーチェック
            If ErrCheck_QuickDsp(Msg) <> 0 Then Exit Sub

            ' Quick display always reads the first list entry, index 0, rather than m_nRirekiPos.
            With m_Rireki(0)

                ContractNoBox.Text = .KYK_NO
                QuoteNoLabel.Text = .MIT_NO
                lblMitLineNo.Text = .MIT_LINE_NO
                lblTokskCd.Text = .TOKSK_CD
                lblTokskNm1.Text = .TOKSK_NM1
                lblTokskNm2.Text = .TOKSK_NM2
                ' Sets the tax label from the record's tax flag.
                SetZeiKbnText(.TAX_PROC_FL)

                ' Any value other than TeikiUri, including unexpected ones, is shown as 前受請求.
                Select Case .KYK_URI_TYPE_FL
                    Case genmKykUriTypeFl.TeikiUri
                        lblKykUriType.Text = "定期売上"
                    Case Else
                        lblKykUriType.Text = "前受請求"
                End Select
                SequenceDestinationCodeLabel.Text = .SEQSK_CD
            End With

            ' The header labels are filled from the same first record.
            Call SetHd_FromRireki(0)

            'スプレッドシートをセット
            If SetSpdFromList(m_Rireki(0).Bd, Msg) <> 0 Then Exit Sub
            With m_Rireki(0)
                ' The notice is visible only when the record's log flag equals Delete; any other
                ' flag hides it.
                lblNotice.Visible = .LOG_FL = FKDef.genmLogKbn.Delete
                SetNumericLabelText(lblSumKin, .GokeiKin)
                SetNumericLabelText(lblSumGenka, .GokeiGenka)
            End With

            '画面表示モードに変更する
            SubChangeMode(MyMode.QuickDsp)

            'フォーカス設定
            cFocusCtrl = btnF12
            ' Reached only after every step above has succeeded.
            doneSetupView = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
            & sf.GetMethod.Name

        Finally
            If doneSetupView = False Then
                ' After a failure every area is hidden, so the user cannot act on a partly filled
                ' screen.
                SubChangeMode(MyMode.InitErr)
            End If

            ' Re-enables and shows the form on every path, so a failed load does not leave it
            ' disabled.
            Me.Enabled = True
            Me.Show()

            Try
                'フォーカス設定
                If cFocusCtrl IsNot Nothing AndAlso cFocusCtrl.Enabled Then
                    cFocusCtrl.Focus()
                Else
                    Me.SelectNextControl(HeaderPanel, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                cFocusCtrl = Nothing

            Catch ex As Exception
            End Try

            If Msg <> "" Then MessageBox.Show(Msg, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

#Region "転記処理"

    ''' <summary>
    ''' ヘッダ部にデータをセットする
    ''' </summary>
    ''' <param name="PI_rirekiIdx">セットする履歴インデックス</param>
    Private Sub SetHd_FromRireki(ByRef PI_rirekiIdx As Integer)

        ' PI_rirekiIdx is ByRef but is never assigned, so the caller's value does not change.
        With m_Rireki(PI_rirekiIdx)

            lblDenYmd.Text = ToYMDFormat(.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
            ContractDateLabel.Text = ToYMDFormat(.KYK_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
            lblKikanYmFrom.Text = ToYMDFormat(.KIKAN_YM_FROM, FORMAT_DATE_TYPE.JP_YM)
            lblKikanYmTo.Text = ToYMDFormat(.KIKAN_YM_TO, FORMAT_DATE_TYPE.JP_YM)
            lblKaisu.Text = .KAISU
            lblKeijoDD.Text = .KEIJO_DD
            ' The closing date is converted with Com06_99toDD before it is formatted as a date.
            lblSimeYmd.Text = ToYMDFormat(Com06_99toDD(.SIME_YMD), FORMAT_DATE_TYPE.SLASH_YMD)
            lblHinCd.Text = .HIN_CD
            lblHinNm1.Text = .HIN_NM1
            lblKikaku.Text = .KIKAKU
            ' With 0 display decimals the text is used as formatted. Otherwise trailing zeros are
            ' trimmed, and then a trailing dot. For example, "12.500" becomes "12.5" and "12.000"
            ' becomes "12".
            If FK01.gKetaSUR_SYOSU_DISP = 0 Then
                lblSur.Text = ToCurrency(ToEffectiveDigit_Zero(.SUR.ToString(), FK01.gKetaSUR_SYOSU_DISP))
            Else
                lblSur.Text = ToCurrency(ToEffectiveDigit_Zero(.SUR.ToString(), FK01.gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
            End If
            lblTaniNm.Text = .TANI_NM
            If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                lblTanka.Text = ToCurrency(ToEffectiveDigit_Zero(.TANKA.ToString(), FK01.gKetaTANKA_SYOSU_DISP))
            Else
                lblTanka.Text = ToCurrency(ToEffectiveDigit_Zero(.TANKA.ToString(), FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
            End If
            ' The cost unit price uses the same decimal setting as the selling unit price above.
            If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                lblGentanka.Text = ToCurrency(ToEffectiveDigit_Zero(.GENTANKA.ToString(), FK01.gKetaTANKA_SYOSU_DISP))
            Else
                lblGentanka.Text = ToCurrency(ToEffectiveDigit_Zero(.GENTANKA.ToString(), FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
            End If
            SetNumericLabelText(lblKin, .KIN)
            SetNumericLabelText(lblGenZeioff, .GEN_ZEIOFF)
            lblKazeiRm.Text = .KAZEI_RM
            SetNumericLabelText(lblZei, .IKKATUZEI)
            ' Gross profit is the tax-excluded amount minus the tax-excluded cost.
            SetNumericLabelText(lblArari, .ZEIOFF - .GEN_ZEIOFF)
            Dim arariRitu As Integer = 0
            ' The profit rate is a percentage rounded to a whole number, and the guard leaves it
            ' at 0 when ZEIOFF is 0. Example: ZEIOFF 1000 and GEN_ZEIOFF 667 give 33.3, shown as
            ' 33.
            If .ZEIOFF <> 0 Then arariRitu = COM07_RoundDecimal((.ZEIOFF - .GEN_ZEIOFF) * 100 / .ZEIOFF, 0, Com07_RoundKbn.UpDown, False)
            SetNumericLabelText(lblArariRitu, arariRitu)
            lblTanCd.Text = .TAN_CD
            lblTanRm.Text = .TAN_RM
            BusinessRemarkLabel.Text = .JIGYOU_RM
            lblGotantou.Text = .GOTANTOU
            lblNounyuCd.Text = .NOUNYU_CD
            lblNounyuNm1.Text = .NOUNYU_NM1
            lblNounyuNm2.Text = .NOUNYU_NM2
            lblPostNo.Text = .POST_NO
            lblAdr1.Text = .ADR1
            lblAdr2.Text = .ADR2
            lblTelNo.Text = .TELNO
            lblFaxNo.Text = .FAXNO
            lblBusyoCd.Text = .BUSYO_CD
            lblBusyoNm.Text = .BUSYO_NM
            lblTikuCd.Text = .TIKU_CD
            lblTikuNm.Text = .TIKU_NM
            lblTokskTno.Text = .TOKSK_TNO
            lblKenmei.Text = .KENMEI
            lblTekiCd.Text = .TEKI_CD
            lblTekiNm1.Text = .TEKI_NM1
            lblTekiNm2.Text = .TEKI_NM2

            'メモ
            MDL_Main.g_sMemo = .MEMO
            ' The memo is also kept in a module-level variable. A memo of only spaces counts as
            ' empty for the button text and colour.
            If .MEMO.Trim = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = CtlDef.btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = CtlDef.btnColorMemoOn
            End If
            ' CR and LF are each replaced by a space, so a CRLF becomes two spaces and the label
            ' shows a single line.
            lblMemo.Text = .MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")
        End With
    End Sub

    ''' <summary>
    ''' 画面初期状態にする
    ''' </summary>
    Private Sub SubModeInit()
        Dim Msg As String = ""      'エラーメッセージ

        Try
            ' Acts only in history display mode; in any other mode the call does nothing.
            Select Case m_Mode
                Case MyMode.RirekiDsp
                    SubChangeMode(MyMode.KeyInp)
                    ContractNoBox.Focus()
                    ' When m_bAutoDenpyoBox is set, calls the key handler directly with an F4 key
                    ' event, as if F4 had been pressed in the contract number box.
                    If m_bAutoDenpyoBox Then txtDenNo_KeyDown(ContractNoBox, New KeyEventArgs(Keys.F4))
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
            & sf.GetMethod.Name

        Finally
            If Msg <> "" Then MessageBox.Show(Msg, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

#End Region

End Class
