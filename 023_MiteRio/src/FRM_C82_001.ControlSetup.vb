' Configures an entry screen for journal account settings, shown in a spread grid with one sheet
' per voucher classification. The function keys act according to m_Mode, and SubChangeMode is the
' only code here that sets m_Mode, together with area visibility and the F5/F6 states.
' SpdMakeNamedStyle registers the named cell styles that SetSpdInfo assigns to each field in
' m_SpdInfo. SetSpdInfo lays every record over two stacked rows and derives the visible and total
' column counts. SpdInitialize reads those counts, so SetSpdInfo must run first, and SpdCopySheet
' clones the configured first sheet into four more tabs, so it belongs after SpdInitialize.
Imports MiteRio.CtlDef
Imports MiteRio.SpdComm
Imports MiteRio.SpdComm2
Imports GrapeCity.Win.Editors
Imports MiteRio.MDL_Main

Partial Public Class FRM_C82_001
    Inherits FRM_COM01_001

#Region " 定数宣言 "

#End Region

#Region " メンバー "

#End Region

#Region " コントロール "

#End Region

#Region " ヒントメッセージ"
    ''' <summary>
    ''' Joins the two hint texts with a blank line between them and shows them in a plain message
    ''' box; no form state is read or changed.
    ''' </summary>
    Private Sub mnuHint_Click(sender As Object, e As EventArgs) Handles mnuHint.Click
        ' キー操作に関するヒント
        Const CNS_KEY_HINT As String = _
            "【科目情報の編集】" + vbNewLine + _
            "  ・仕訳科目の編集を行うには、各行の編集ボタンを押して個別設定画面" + vbNewLine + _
            "  　で入力を行います。"
        ' The tab-switching keys described here are the same Ctrl+PageUp/PageDown pair that
        ' SpdInitialize maps to no action inside the grid, so the grid does not consume them
        ' itself.
        Const CNS_HEIMENN_HINT As String = _
            "【伝票分類の切り替え表示】" + vbNewLine + _
            "  ・明細部では伝票分類別に仕訳科目の情報を表示しています。" + vbNewLine + _
            "  　列ヘッダの上にあるタブをクリックすることで表示対象の伝票分類を" + vbNewLine + _
            "  　切り替えます。" + vbNewLine + _
            "  　ショートカットキーはCtrl＋PageUp/PageDownです。"
        ' メッセージ表示
        Dim WW_Msg As String
        WW_Msg = CNS_KEY_HINT
        'ヒントメッセージ表示
        WW_Msg += vbNewLine + vbNewLine + CNS_HEIMENN_HINT
        MessageBox.Show(WW_Msg, "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub
#End Region

#Region " システムボタンアクション判定処理 "

    ''' <summary>
    ''' F5 更新
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        ' Saving happens only in DataInp; in KeyInp, InitErr or any other mode, F5 falls through
        ' and does nothing.
        Select Case m_Mode
            ' ----- データ入力 -----
            Case MyMode.DataInp
                ' データ更新処理
                SubDataUpdate()
            Case Else
                ' データ更新はデータ入力時のみ
        End Select
    End Sub

    ''' <summary>
    ''' F6 クリア
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ' SubChangeMode makes F6 usable only in DataInp and marks it out of use in KeyInp and
        ' InitErr.
        SubModeInit()
    End Sub

    ''' <summary>
    ''' F7 終了
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub

    ''' <summary>
    ''' F8 前レコード
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F9 次レコード
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10 
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
    End Sub

    ''' <summary>
    ''' F11
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

#Region " コントロールの初期化 "

    ''' <summary>
    ''' コントロールの各種設定(Maxlength)
    ''' </summary>
    Private Sub SetNrmCtlMaxLength()
    End Sub

    ''' <summary>
    ''' 通常コントロールの各種設定(使用可能文字)
    ''' </summary>
    Private Sub SetNrmCtlCharSetting()
    End Sub

    ''基本情報_スプレッドのスタイル設定(カラム設定の名称スタイル)
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' The result starts as CTL_ERR, so any Exit Try or exception returns an error; only the
        ' assignment after the last style succeeds reports CTL_NORMAL.
        SpdMakeNamedStyle = CTL_ERR : PO_ErrMsg = ""

        Try

            ' Each style call is checked in turn, and the first failure stops the chain. Later
            ' styles stay unregistered, and PO_ErrMsg keeps whatever the failing helper wrote into
            ' it.
            If AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> CTL_NORMAL Then Exit Try

            '文字列  左詰 
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> CTL_NORMAL Then Exit Try

            '文字列  中央 
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> CTL_NORMAL Then Exit Try

            '文字列  右詰 
            If AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> CTL_NORMAL Then Exit Try

            '年月日
            If AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> CTL_NORMAL Then Exit Try

            '数字 M0ATENKI_RECLOW_KIN M0ATENKI_RECHIGH_KIN 
            If AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> CTL_NORMAL Then Exit Try

            '整数 M0ATENKI_RECLOW_DAY_LESSTHAN M0ATENKI_RECHIGH_DAY_LESSTHAN 
            If AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> CTL_NORMAL Then Exit Try

            ' This is reached only after all seven named styles are registered, and SetSpdInfo
            ' refers to them by these same names.
            SpdMakeNamedStyle = CTL_NORMAL
        Catch ex As Exception                           '例外が発生した時の処理
            ' A fresh StackTrace taken here puts this method at frame 0, so the message names this
            ' class and this function after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 固定情報設定
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' Same error pattern as SpdMakeNamedStyle: CTL_ERR unless both field loops finish.
        SetSpdInfo = CTL_ERR : PO_ErrMsg = ""
        Try

            ' 行数設定
            m_SpdInfo.DanSuu = 2

            ' 列数設定
            m_SpdInfo.ColCnt_Dsp = 0
            ' Both counts start at zero and grow in the loops below to cover the furthest column
            ' any field reaches.
            m_SpdInfo.ColCnt_All = 0

            ' 項目数設定
            m_SpdInfo.FldCnt_Dsp = fldId.Count_Dsp
            ' Count_Dsp is both the count of displayed fields and the last index. This holds
            ' only while every displayed field comes before it and it stays the final fldId value.
            m_SpdInfo.FldCnt_All = fldId.Count_Dsp + 1

            ' 項目情報の領域確保
            ReDim m_SpdInfo.Fld(m_SpdInfo.FldCnt_All - 1)

            ' 未入力セルのスタイル、初期値
            m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT
            ' Cells that no field occupies get the left-aligned text style and an empty value.
            m_SpdInfo.BlankCellValue = ""

            ' *セル各種設定
            For i As Integer = 0 To fldId.KASI_ZEIKEISAN
                ' Only indexes 0 to KASI_ZEIKEISAN are set up here. Any fldId added after
                ' KASI_ZEIKEISAN needs a Case below, or the loop range must change.
                With m_SpdInfo.Fld(i)
                    ' デフォルト設定を初期化
                    .Initialize()

                    ' 項目名
                    .Nm = CType(i, fldId).ToString
                    ' Every displayed field starts out visible, not skipped and locked on a new
                    ' row. The cases below only place the field and give its style and new-row
                    ' value.
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False
                    ' Dan 0 is a record's top row and Dan 1 its bottom row, and Retu is the
                    ' column. For example, DENKU_CD sits in column 0 on top with DENKU_RM below
                    ' it. KARI_ fields use columns 3 to 6, and KASI_ fields mirror them in columns
                    ' 7 to 10.
                    Select Case i
                        Case fldId.DENKU_CD
                            .Retu = 0
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""
                        Case fldId.DENKU_RM
                            .Retu = 0
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""
                        ' RowSpan 2 makes this field fill both rows of column 1, so no Dan 1 field
                        ' is defined for that column.
                        Case fldId.GENKAKE_FL_NM
                            .Retu = 1
                            .Dan = 0
                            .RowSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""
                        ' The edit button and the delete checkbox share column 2, with the button
                        ' on the top row and the checkbox below it.
                        Case fldId.EdtBtn
                            .Retu = 2
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""
                            ' EdtBtn and DelChk are the only displayed fields editable on a
                            ' new row.
                            .CanEditAsNewRow = True
                        Case fldId.DelChk
                            .Retu = 2
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_CHK
                            ' This new-row value is the Boolean False, matching the checkbox
                            ' style, while the other fields default to strings.
                            .ValueAsNewRow = False
                            .CanEditAsNewRow = True
                        Case fldId.KARI_BMN_FL
                            .Retu = 3
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            ' Each _FL field defaults to "□" on the top row above its paired
                            ' field. Columns 4, 6, 8 and 10 define only a Dan 1 field, so their
                            ' top rows hold no field.
                            .ValueAsNewRow = "□"
                        Case fldId.KARI_BMN
                            .Retu = 3
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.KARI_KMK
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.KARI_HJO_FL
                            .Retu = 5
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = "□"
                        Case fldId.KARI_HJO
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.KARI_ZEIKEISAN
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.KASI_BMN_FL
                            .Retu = 7
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = "□"
                        Case fldId.KASI_BMN
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.KASI_KMK
                            .Retu = 8
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.KASI_HJO_FL
                            .Retu = 9
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = "□"
                        Case fldId.KASI_HJO
                            .Retu = 9
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.KASI_ZEIKEISAN
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        ' Reached when an index from 0 to KASI_ZEIKEISAN has no case. The message
                        ' is set and Exit Try returns CTL_ERR, leaving later fields unconfigured.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + vbNewLine + _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select
                    ' Both counts move together here, so hidden columns are placed after the last
                    ' visible one. For example, KASI_ZEIKEISAN at Retu 10 with a span of 1 gives 11
                    ' visible columns.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            ' *隠し情報
            Dim w_iColIdx As Integer = m_SpdInfo.ColCnt_Dsp ' 列インデックス
            ' Hidden fields start in the first column after the visible ones. w_iDan begins at -1,
            ' so the first pass gives Dan 0, and every two hidden fields fill a column's two rows
            ' before the index advances. With ColCnt_Dsp at 11, Dummy lands at column 11, Dan 0.
            Dim w_iDan As Integer = -1      ' 段
            ' Only Dummy is covered, so any further hidden field needs this range widened and a
            ' Case added below.
            For i As Integer = fldId.Dummy To fldId.Dummy               ' fldIdの隠し項目スタートから
                w_iDan += 1
                If w_iDan > 1 Then
                    w_iDan = 0
                    w_iColIdx += 1
                End If

                With m_SpdInfo.Fld(i)
                    ' デフォルト設定を初期化
                    .Initialize()

                    ' 項目名
                    .Nm = CType(i, fldId).ToString
                    .Retu = w_iColIdx                       ' 列
                    .Dan = w_iDan                           ' 段
                    ' Hidden fields are neither displayed nor reached by cell movement, and they
                    ' cannot be edited on a new row.
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    Select Case i

                        Case fldId.Dummy

                            .CellStyleNm = C_STYLENAME_INTEGER
                            ' Dummy uses the integer style and starts new rows at 0.
                            .ValueAsNewRow = 0

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + vbNewLine + _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select
                    ' Only ColCnt_All grows here. Dummy at column 11 gives ColCnt_All 12, while
                    ' ColCnt_Dsp stays at 11.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next

            ' Success is returned only after the visible and hidden loops have both filled
            ' m_SpdInfo.Fld.
            Return CTL_NORMAL

        Catch ex As Exception                           '例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try
    End Function


#Region "★ショートカット設定"
    ''' <summary>
    ''' コントロールのショートカット設定(初期処理)
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Same CTL_ERR-first pattern. The name list is created before Try so it can be filled and
        ' then handed to the form-wide call.
        SetShortcutsAll = CTL_ERR : PO_ErrMsg = ""

        ' スプレッドにフォーカスを当てた状態でのショートカットキー
        Dim wwShortcutFocusOnSpd As New List(Of String)

        Try

            ''-----------------------------------------------------------------
            '' コンボボックスのショートカット設定
            ''-----------------------------------------------------------------
            ' フォーカスがある状態でショートカットキーを使用可能とする
            ' フォーカス制御に関わるショートカットキーは使用不可とする
            wwShortcutFocusOnSpd.Clear()

            'cbo
            wwShortcutFocusOnSpd.Add(Me.cboTenkiKbn.Name)
            ' The combo gets its own shortcut setup, and its name goes into the list that the
            ' form-wide SetShortcuts call below receives as an array.
            SetShortcuts_Combo(Me.cboTenkiKbn, GcShortcut1, Nothing, False)

            ' フォーカスはもってないけれどアクティブな状態でショートカットキーを使用可
            ' （フォーカス制御に関わるもの以外）
            SetShortcuts(Me, Me.GcShortcut1, wwShortcutFocusOnSpd.ToArray, True)
            Return CTL_NORMAL
        Catch ex As Exception  '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try
    End Function

#End Region

#End Region

    ''' <summary>
    ''' 初期処理(コンボデータ設定)
    ''' </summary>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds the transfer-type combo from scratch, so calling it again does not duplicate
        ' items.
        SetStaticCombo = CTL_ERR : PO_ErrMsg = ""
        Try
            With Me.cboTenkiKbn
                ' 変数を初期化
                .Items.Clear()

                ' A blank item at index 0 is added and hidden, which lets the combo hold an empty
                ' value without offering it in the dropdown.
                .AddList("", "")
                .Items(0).Visible = False

                ' Each visible item carries a genmTenkiKbn value alongside its caption.
                .AddList("伝票転記", genmTenkiKbn.Denpyo)
                .AddList("日別転記", genmTenkiKbn.DayGrp)
                .AddList("取引先別転記", genmTenkiKbn.ToriskGrp)
                .AddList("合計転記", genmTenkiKbn.Gokei)
            End With

            SetStaticCombo = CTL_NORMAL
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 初期処理(スプレッド初期設定)
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Same CTL_ERR-first pattern. The grid settings below apply to sheet 0 only, and the other
        ' sheets inherit them through SpdCopySheet.
        SpdInitialize = CTL_ERR : PO_ErrMsg = ""

        Try

            ' --------------------------------------------------
            ' *スプレッド設定
            ' --------------------------------------------------

            ' シートタブ文字設定
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            ' With AsNeeded, the tab strip appears only when the grid has more than one sheet,
            ' which is the case once SpdCopySheet adds its four copies. The scroll buttons stay
            ' hidden.
            spd1.TabStrip.ButtonPolicy = FarPoint.Win.Spread.TabStripButtonPolicy.Hidden

            ' スプレッドの固定設定
            spd1.Dock = DockStyle.Fill

            ' フォーカスインジケータの設定
            SpdComm.SetFocusIndicator(spd1)

            ' 入力モードの設定
            SpdComm.ChangeInputmap(spd1)

            ' Ctrl＋PageUp/PageDownの既定動作を無効化
            With spd1

                ' Ctrl+PageUp and Ctrl+PageDown are cleared both while the grid has focus and
                ' while a cell editor inside it has focus, so neither state triggers the grid's
                ' default action.
                With .GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageUp, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageDown, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                End With
                With .GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageUp, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                    .Put(New FarPoint.Win.Spread.Keystroke(Keys.PageDown, Keys.Control), FarPoint.Win.Spread.SpreadActions.None)
                End With

            End With

            ' ドラッグ＆ドロップ無効
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' 行・列のリサイズ無効
            ' 入力時の動作設定
            With spd1.Sheets(0)
                ' Selection is limited to one cell at a time, and operation stays in normal cell
                ' mode.
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                ' Index -1 addresses every column or row, so resizing is switched off for all of
                ' them, including the row header and the column header rows.
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False

                ' 行間の設定
                .Rows.Default.Height = 20

                .Rows(-1).Resizable = False

                .ColumnHeader.Rows(-1).Resizable = False

                ' 列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                ' Hides the columns reserved for hidden fields, from ColCnt_Dsp to ColCnt_All - 1.
                ' With the counts 11 and 12, that is column 11 alone.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

            End With
            Return CTL_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' sheetコピー
    ''' </summary>
    Private Function SpdCopySheet(ByRef PO_ErrMsg As String) As Integer
        ' The New SheetView is replaced before use by each deserialised copy.
        SpdCopySheet = CTL_ERR : PO_ErrMsg = ""
        Dim sheetView1 As New FarPoint.Win.Spread.SheetView

        Try
            ' Serialising sheet 0 to XML and loading it back gives an independent sheet with the
            ' same columns, styles and input settings. Each copy is taken from sheet 0 rather than
            ' the previous copy, so the four new sheets become indexes 1 to 4 in this order.
            sheetView1 = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                                                        FarPoint.Win.Serializer.GetObjectXml(spd1.Sheets(0), "temp"), "temp"), FarPoint.Win.Spread.SheetView)
            sheetView1.SheetName = "仕入"
            spd1.Sheets.Add(sheetView1)

            sheetView1 = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                                                        FarPoint.Win.Serializer.GetObjectXml(spd1.Sheets(0), "temp"), "temp"), FarPoint.Win.Spread.SheetView)
            sheetView1.SheetName = "入金"
            spd1.Sheets.Add(sheetView1)

            sheetView1 = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                                                        FarPoint.Win.Serializer.GetObjectXml(spd1.Sheets(0), "temp"), "temp"), FarPoint.Win.Spread.SheetView)
            sheetView1.SheetName = "支払"
            spd1.Sheets.Add(sheetView1)

            sheetView1 = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                                                        FarPoint.Win.Serializer.GetObjectXml(spd1.Sheets(0), "temp"), "temp"), FarPoint.Win.Spread.SheetView)
            sheetView1.SheetName = "自動"
            spd1.Sheets.Add(sheetView1)

            Return CTL_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' 各種ツールメニューの使用可否を指定行の状態に合わせて設定
    ''' </summary>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Moves the cell editor rather than changing menus. A record's top row is row - (row Mod
        ' 2). If m_curRow is 5 and PI_Row is 8, the records start at 4 and 8, so the editor
        ' reopens at row 9: the same Dan of the new record, in column m_curCol.
        ChangeMenuEnabled = CTL_ERR : PO_ErrMsg = ""

        Try

            ' セル移動前の行選択情報を表す段行情報を特定
            Dim w_iFromDanRow As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' セル移動後の行選択情報を表す段行情報を特定
            Dim w_iToDanRow As Integer = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)

            ' The editor at the current cell is closed before it is opened at the target cell.
            HideEditor(True)

            ShowEditor(m_curRow + (w_iToDanRow - w_iFromDanRow), m_curCol, True)

            Return CTL_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try
    End Function

#Region " その他処理 "
    ''' <summary>
    ''' 画面操作関連の各種フラグを基に、画面の操作モードを切り替える
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks>
    ''' 機　能：　指定されたモードに合わせて、画面の各種操作状態を切り替える
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)


        ' 実行時エラーメッセージ変数
        Dim w_ErrMsg As String
        ' An empty message means success, and the Finally block shows a dialog only when this has
        ' been filled.
        w_ErrMsg = ""

        Try

            ' ---- モード別制御 ----
            Select Case PI_Mode
                ' ---- 初期処理不良 ----
                Case MyMode.InitErr
                    ' キーエリアを操作不可＆非表示
                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With

                    ' 科目エリアを操作不可＆非表示
                    With Me.grpKmk
                        .Enabled = False
                        .Visible = False
                    End With

                    ' Systemボタン制御：更新F5、クリアF6を使用不可に
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    ' ---- キー入力時 ----
                Case MyMode.KeyInp
                    ' キーエリアを操作可＆表示
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' キーエリア操作制御
                    SetChildCtrlEnabled(pnlKey, True)
                    ' 科目エリアを操作不可＆非表示
                    With Me.grpKmk
                        .Enabled = False
                        .Visible = False
                    End With

                    ' Systemボタン制御
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    ' ---- データ入力時 ----
                Case MyMode.DataInp
                    ' キーエリアを操作可＆表示
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' キーエリア操作制御
                    SetChildCtrlEnabled(pnlKey, False)
                    ' 科目エリアを操作可＆表示
                    With Me.grpKmk
                        .Enabled = True
                        .Visible = True
                    End With

                    ' Systemボタン制御
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)

                ' An unknown mode only sets the message; execution still reaches the m_Mode
                ' assignment below.
                Case Else
                    w_ErrMsg = "入力パラメータが不正です。" & vbNewLine & _
                               "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' モード変更
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            ' This covers both an unknown mode and any exception, and uses the screen name as the
            ' dialog title.
            If w_ErrMsg <> "" Then
                ' 異常終了メッセージ表示
                MessageBox.Show(w_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ユーザ入力の可否を設定し、対象とする配下にあるコントロールのEnabledを切り替える
    ''' </summary>
    ''' <param name="PI_Container">設定対象のコントロール（探索の起点）</param>
    ''' <remarks>
    ''' 　画面上でグループ化された項目群に対する一括処理に利用することを想定。
    ''' </remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, ByVal PI_ChildEnabled As Boolean)
        ' Walks only the direct children of the container and recurses into nested panels and
        ' group boxes.
        For Each w_Ctrl As System.Windows.Forms.Control In PI_Container.Controls

            ' TypeName gives the runtime class name without its namespace, so matching is by exact
            ' simple name. A control whose class is not listed, such as a label, keeps its Enabled
            ' state.
            Select Case TypeName(w_Ctrl)

                Case _
                "Ctl_GcColorText", _
                "Ctl_GcColorNum", _
                "Ctl_GcColorDate", _
                "Ctl_GcColorCombo", _
                "Ctl_GcCdBox", _
                "Ctl_ColorCheck", _
                "Ctl_ColorRadio", _
                "Button"

                    ' コントロールの Enabled を更新
                    w_Ctrl.Enabled = PI_ChildEnabled


                ' A container's own Enabled is left unchanged; only the listed input controls
                ' inside it are switched.
                Case "Panel", "GroupBox"
                    If w_Ctrl.HasChildren Then
                        ' パネルやグループボックスが入れ子になっている場合は再帰呼出
                        SetChildCtrlEnabled(w_Ctrl, PI_ChildEnabled)
                    End If

            End Select

        Next
    End Sub
#End Region

End Class
