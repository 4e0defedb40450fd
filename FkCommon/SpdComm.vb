Option Strict On
Option Explicit On
Option Infer Off


''' <summary>　スプレッド共通処理</summary>
''' <remarks>
''' 名前付きスタイルの登録、セル値の設定・取得、セル状態（編集可否・カーソルスキップ）の設定・取得、
''' フォーカス枠とキー割り当ての設定など、各画面のスプレッドで共通に使う処理群
''' </remarks>
Public Module SpdComm

    ' ===================================================================================================
    '   定数定義
    ' ===================================================================================================
#Region "定数定義"

    ''' <summary>エラー時のメッセージボックスのタイトル</summary>
    Private Const C_SPD_MODULE_NAME As String = "SpdComm"

    ''' <summary>正常終了</summary>
    Private Const C_SPD_RET_OK As Integer = 0
    ''' <summary>異常終了</summary>
    Private Const C_SPD_RET_ERR As Integer = -255

    ''' <summary>　削除行（削除マークの付いた明細行）の背景色</summary>
    Public ReadOnly spdDeathRowBackColor As System.Drawing.Color = System.Drawing.Color.Silver

    ''' <summary>　フォーカス枠の色</summary>
    Private ReadOnly C_SPD_FOCUS_COLOR As System.Drawing.Color = System.Drawing.Color.Blue
    ''' <summary>　フォーカス枠の太さ</summary>
    Private Const C_SPD_FOCUS_WIDTH As Integer = 2

#End Region

    ' ===================================================================================================
    '   型宣言
    ' ===================================================================================================
#Region "型宣言"

    ''' <summary>　セル状態（編集可否とカーソル移動時のスキップ有無）</summary>
    ''' <remarks>編集可否はセルのロック（Locked）、スキップはセルのタブストップ（TabStop）で表す。</remarks>
    Public Enum genmCellState
        ''' <summary>　編集可・スキップしない</summary>
        Editable_NoSkip = 0
        ''' <summary>　編集可・スキップする</summary>
        Editable_Skip = 1
        ''' <summary>　編集不可・スキップしない</summary>
        UnEditable_NoSkip = 2
        ''' <summary>　編集不可・スキップする</summary>
        UnEditable_Skip = 3
    End Enum

#End Region

    ' ===================================================================================================
    '   スプレッド全体の設定
    ' ===================================================================================================
#Region "スプレッド全体の設定"

    ''' <summary>　フォーカス枠（アクティブセルの枠）を設定する</summary>
    ''' <param name="P_Spd">(I/O)スプレッド</param>
    Public Sub SetFocusIndicator(ByRef P_Spd As FpSpread)
        ' Each call installs a new renderer, so calling again simply replaces the frame.
        P_Spd.FocusRenderer = New SolidFocusIndicatorRenderer(C_SPD_FOCUS_COLOR, C_SPD_FOCUS_WIDTH)
    End Sub

    ''' <summary>　キー割り当てを変更する（Enterキーで右のセルへ、Shift+Enterキーで左のセルへ移動）</summary>
    ''' <param name="P_Spd">(I/O)スプレッド</param>
    ''' <remarks>セル編集中と非編集中の両方の割り当てを変更する。行末では次の行の先頭へ移る。</remarks>
    Public Sub ChangeInputmap(ByRef P_Spd As FpSpread)
        ' WhenFocused covers the grid itself, and WhenAncestorOfFocused covers the time a cell
        ' editor has focus. Changing only one map would leave Enter with its default behaviour in
        ' the other state.
        For Each mode As InputMapMode In New InputMapMode() {InputMapMode.WhenFocused, InputMapMode.WhenAncestorOfFocused}
            With P_Spd.GetInputMap(mode)
                ' Plain Enter moves to the next column and wraps to the start of the next row at
                ' the row's end.
                .Put(New Keystroke(System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.None), SpreadActions.MoveToNextColumnWrap)
                ' Shift+Enter is the mirror move, wrapping back to the end of the previous row.
                .Put(New Keystroke(System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Shift), SpreadActions.MoveToPreviousColumnWrap)
            End With
        Next
    End Sub

    ''' <summary>　スプレッド内で重複しないシート名を返す</summary>
    ''' <param name="PI_Spd">(I)スプレッド</param>
    ''' <param name="PI_SheetNm">(I)付けたいシート名</param>
    ''' <param name="PI_IgnoreCase">(I)True=大文字・小文字を区別せずに比較する</param>
    ''' <param name="PI_No">(I)付加する連番（0=付加しない）</param>
    ''' <returns>既存のシート名と重ならない名前（重なる場合は「名前(連番)」）</returns>
    Public Function CheckSameSheetNm(ByRef PI_Spd As FpSpread, ByVal PI_SheetNm As String, ByVal PI_IgnoreCase As Boolean, ByVal PI_No As Integer) As String
        ' PI_No = 0 tries the bare name; any other number is appended in parentheses.
        Dim WW_Nm As String = If(PI_No = 0, PI_SheetNm, PI_SheetNm & "(" & CStr(PI_No) & ")")
        ' Ordinal comparison, with or without case, so the result does not depend on the current
        ' culture.
        Dim WW_Cmp As StringComparison = If(PI_IgnoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
        ' Example: with sheets "A" and "A(2)", a call with PI_No 0 tests "A" (taken), then "A(2)"
        ' (taken), then returns "A(3)". A starting PI_No of 1 tests "A(1)" first and then jumps to
        ' 2. The recursion ends because each step raises the number and the sheets are finite.
        For Each sheet As SheetView In PI_Spd.Sheets
            If String.Equals(sheet.SheetName, WW_Nm, WW_Cmp) Then
                ' 同名があれば連番を 2 から順に付けて探し直す
                Return CheckSameSheetNm(PI_Spd, PI_SheetNm, PI_IgnoreCase, If(PI_No < 2, 2, PI_No + 1))
            End If
        Next
        Return WW_Nm
    End Function

    ''' <summary>　セルの矩形（スプレッドの親コントロール上の座標）を返す</summary>
    ''' <param name="PI_Spd">(I)スプレッド</param>
    ''' <param name="PI_Sheet">(I)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <returns>セルの矩形（シートが表示中でない、またはセルが表示範囲外の場合は空の矩形）</returns>
    ''' <remarks>セル上にエディタ用のコントロールを重ねる位置として使う。</remarks>
    Public Function GetCellRectangle(ByRef PI_Spd As FpSpread, ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As System.Drawing.Rectangle
        ' Only the active sheet is on screen, so any other sheet gets an empty rectangle.
        If PI_Spd.ActiveSheet IsNot PI_Sheet Then Return System.Drawing.Rectangle.Empty
        ' Viewport row 0 and column 0 are used, so with split panes only the top-left pane is
        ' measured. An empty result is passed on as Empty.
        Dim WW_Rect As System.Drawing.Rectangle = PI_Spd.GetCellRectangle(0, 0, PI_Row, PI_Col)
        If WW_Rect.IsEmpty Then Return System.Drawing.Rectangle.Empty
        ' The spread returns coordinates relative to itself. Shifting by its Location converts
        ' them to the parent control's coordinates.
        WW_Rect.Offset(PI_Spd.Location)
        Return WW_Rect
    End Function

#End Region

    ' ===================================================================================================
    '   名前付きスタイル
    ' ===================================================================================================
#Region "名前付きスタイル"

    ''' <summary>　文字列セルの名前付きスタイルを登録する</summary>
    ''' <param name="P_Spd">(I/O)スプレッド</param>
    ''' <param name="PI_StyleNm">(I)スタイル名</param>
    ''' <param name="PO_ErrMsg">(O)エラーメッセージ</param>
    ''' <param name="PI_MaxLength">(I)最大文字数</param>
    ''' <param name="PI_Locked">(I)ロック（True=編集不可）</param>
    ''' <param name="PI_HAlign">(I)水平位置</param>
    ''' <param name="PI_VAlign">(I)垂直位置</param>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function AddNamedStyle_Text(ByRef P_Spd As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                       ByVal PI_MaxLength As Integer, ByVal PI_Locked As Boolean,
                                       ByVal PI_HAlign As CellHorizontalAlignment, ByVal PI_VAlign As CellVerticalAlignment) As Integer
        ' MaxLength limits how many characters the editor accepts.
        Dim WW_Type As New CellType.TextCellType()
        WW_Type.MaxLength = PI_MaxLength
        Return AddNamedStyle(P_Spd, PI_StyleNm, WW_Type, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>　金額（数値）セルの名前付きスタイルを登録する</summary>
    ''' <param name="P_Spd">(I/O)スプレッド</param>
    ''' <param name="PI_StyleNm">(I)スタイル名</param>
    ''' <param name="PI_DecimalPlaces">(I)小数部桁数</param>
    ''' <param name="PI_MinValue">(I)最小値</param>
    ''' <param name="PI_MaxValue">(I)最大値</param>
    ''' <param name="PI_ShowSeparator">(I)桁区切りを表示する</param>
    ''' <param name="PO_ErrMsg">(O)エラーメッセージ</param>
    ''' <param name="PI_ShowZero">(I)ゼロを表示する（False=ゼロは空欄で表示）</param>
    ''' <param name="PI_NegativeRed">(I)負数を赤で表示する</param>
    ''' <param name="PI_Locked">(I)ロック（True=編集不可）</param>
    ''' <param name="PI_HAlign">(I)水平位置</param>
    ''' <param name="PI_VAlign">(I)垂直位置</param>
    ''' <param name="PI_LeadingZero">(I)小数の先頭ゼロ表示</param>
    ''' <returns>0=正常、-255=異常</returns>
    ''' <remarks>通貨記号は表示しない。</remarks>
    Public Function AddNamedStyle_Currency(ByRef P_Spd As FpSpread, ByVal PI_StyleNm As String, ByVal PI_DecimalPlaces As Integer,
                                           ByVal PI_MinValue As Double, ByVal PI_MaxValue As Double, ByVal PI_ShowSeparator As Boolean,
                                           ByRef PO_ErrMsg As String, ByVal PI_ShowZero As Boolean, ByVal PI_NegativeRed As Boolean,
                                           ByVal PI_Locked As Boolean, ByVal PI_HAlign As CellHorizontalAlignment,
                                           ByVal PI_VAlign As CellVerticalAlignment, ByVal PI_LeadingZero As CellType.LeadingZero) As Integer
        ' All numeric rules are set on one CurrencyCellType object, which AddNamedStyle uses as
        ' both editor and renderer.
        Dim WW_Type As New CellType.CurrencyCellType()
        WW_Type.DecimalPlaces = PI_DecimalPlaces
        WW_Type.MinimumValue = PI_MinValue
        WW_Type.MaximumValue = PI_MaxValue
        WW_Type.ShowSeparator = PI_ShowSeparator
        ' Fixed off regardless of the arguments, so values show as plain numbers.
        WW_Type.ShowCurrencySymbol = False
        WW_Type.ShowZero = PI_ShowZero
        WW_Type.NegativeRed = PI_NegativeRed
        WW_Type.LeadingZero = PI_LeadingZero
        Return AddNamedStyle(P_Spd, PI_StyleNm, WW_Type, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>　チェックボックスセルの名前付きスタイルを登録する</summary>
    ''' <param name="P_Spd">(I/O)スプレッド</param>
    ''' <param name="PI_StyleNm">(I)スタイル名</param>
    ''' <param name="PO_ErrMsg">(O)エラーメッセージ</param>
    ''' <param name="PI_Locked">(I)ロック（True=クリックで切り替えない）</param>
    ''' <param name="PI_HAlign">(I)水平位置</param>
    ''' <param name="PI_VAlign">(I)垂直位置</param>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function AddNamedStyle_CheckBox(ByRef P_Spd As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                           ByVal PI_Locked As Boolean,
                                           ByVal PI_HAlign As CellHorizontalAlignment, ByVal PI_VAlign As CellVerticalAlignment) As Integer
        ' Check boxes need no extra settings. With PI_Locked True, a click does not toggle the
        ' value.
        Return AddNamedStyle(P_Spd, PI_StyleNm, New CellType.CheckBoxCellType(), PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>　日付セルの名前付きスタイルを登録する</summary>
    ''' <param name="P_Spd">(I/O)スプレッド</param>
    ''' <param name="PI_StyleNm">(I)スタイル名</param>
    ''' <param name="PO_ErrMsg">(O)エラーメッセージ</param>
    ''' <param name="PI_Format">(I)日付の表示形式</param>
    ''' <param name="PI_Locked">(I)ロック（True=編集不可）</param>
    ''' <param name="PI_HAlign">(I)水平位置</param>
    ''' <param name="PI_VAlign">(I)垂直位置</param>
    ''' <returns>0=正常、-255=異常</returns>
    Public Function AddNamedStyle_DateTime(ByRef P_Spd As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                           ByVal PI_Format As CellType.DateTimeFormat, ByVal PI_Locked As Boolean,
                                           ByVal PI_HAlign As CellHorizontalAlignment, ByVal PI_VAlign As CellVerticalAlignment) As Integer
        Dim WW_Type As New CellType.DateTimeCellType()
        ' The format decides how the editor parses and displays the date.
        WW_Type.DateTimeFormat = PI_Format
        Return AddNamedStyle(P_Spd, PI_StyleNm, WW_Type, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>　名前付きスタイルを登録する（同名のスタイルは置き換える）</summary>
    Private Function AddNamedStyle(ByRef P_Spd As FpSpread, ByVal PI_StyleNm As String, ByVal PI_Type As CellType.BaseCellType,
                                   ByVal PI_Locked As Boolean, ByVal PI_HAlign As CellHorizontalAlignment,
                                   ByVal PI_VAlign As CellVerticalAlignment, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' A null or empty name is refused before anything is registered.
            If String.IsNullOrEmpty(PI_StyleNm) Then
                PO_ErrMsg = "名前付きスタイルの名前が指定されていません。"
                Return C_SPD_RET_ERR
            End If
            Dim WW_Style As New NamedStyle(PI_StyleNm)
            ' The same cell type object serves as editor and renderer, so a cell is displayed in
            ' the format it is edited in.
            WW_Style.CellType = PI_Type
            WW_Style.Renderer = PI_Type
            WW_Style.Locked = PI_Locked
            WW_Style.HorizontalAlignment = PI_HAlign
            WW_Style.VerticalAlignment = PI_VAlign
            P_Spd.NamedStyles.Add(WW_Style)
            Return C_SPD_RET_OK
        Catch exp As Exception
            ' ErrMsgOf reads its caller's frame, so the message names this method as where the
            ' failure was caught.
            PO_ErrMsg = ErrMsgOf(exp)
            Return C_SPD_RET_ERR
        End Try
    End Function

#End Region

    ' ===================================================================================================
    '   セル値の設定・取得
    ' ===================================================================================================
#Region "セル値の設定・取得"

    ''' <summary>　セルに文字列をセットする</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PI_Value">(I)値</param>
    ''' <param name="PO_IsChanged">(O)True=値が変わった</param>
    Public Sub SetCellValue_String(ByRef P_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                   ByVal PI_Value As String, Optional ByRef PO_IsChanged As Boolean = False)
        ' A null value is stored as "". The change flag compares the old value's text with the new
        ' text, so a cell holding the number 5 set to "5" reports no change.
        Dim WW_New As String = If(PI_Value, "")
        PO_IsChanged = (GetCellValue_String(P_Sheet, PI_Row, PI_Col) <> WW_New)
        P_Sheet.Cells(PI_Row, PI_Col).Value = WW_New
    End Sub

    ''' <summary>　セルに数値（Decimal）をセットする</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PI_Value">(I)値</param>
    ''' <param name="PO_IsChanged">(O)True=値が変わった</param>
    Public Sub SetCellValue_Decimal(ByRef P_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                    ByVal PI_Value As Decimal, Optional ByRef PO_IsChanged As Boolean = False)
        ' An empty cell counts as changed even when the new value is 0. GetCellValue_Decimal would
        ' read the empty cell as 0 and hide the change.
        PO_IsChanged = IsEmptyValue(P_Sheet, PI_Row, PI_Col) OrElse (GetCellValue_Decimal(P_Sheet, PI_Row, PI_Col) <> PI_Value)
        P_Sheet.Cells(PI_Row, PI_Col).Value = PI_Value
    End Sub

    ''' <summary>　セルに数値（Integer）をセットする</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PI_Value">(I)値</param>
    ''' <param name="PO_IsChanged">(O)True=値が変わった</param>
    Public Sub SetCellValue_Integer(ByRef P_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                    ByVal PI_Value As Integer, Optional ByRef PO_IsChanged As Boolean = False)
        ' Same rule as the Decimal setter. The old value goes through Decimal and rounding first,
        ' so a cell holding 2.4 set to 2 reports no change.
        PO_IsChanged = IsEmptyValue(P_Sheet, PI_Row, PI_Col) OrElse (GetCellValue_Integer(P_Sheet, PI_Row, PI_Col) <> PI_Value)
        P_Sheet.Cells(PI_Row, PI_Col).Value = PI_Value
    End Sub

    ''' <summary>　セルに真偽値（チェックボックスの状態）をセットする</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PI_Value">(I)値</param>
    ''' <param name="PO_IsChanged">(O)True=値が変わった</param>
    Public Sub SetCellValue_Boolean(ByRef P_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                    ByVal PI_Value As Boolean, Optional ByRef PO_IsChanged As Boolean = False)
        ' An empty cell counts as changed even when setting False, for the same reason as the
        ' numeric setters.
        PO_IsChanged = IsEmptyValue(P_Sheet, PI_Row, PI_Col) OrElse (GetCellValue_Boolean(P_Sheet, PI_Row, PI_Col) <> PI_Value)
        P_Sheet.Cells(PI_Row, PI_Col).Value = PI_Value
    End Sub

    ''' <summary>　セルに日付をセットする</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PI_Value">(I)日付文字列（yyyyMMdd または yyyy/MM/dd、空文字=日付なし）</param>
    ''' <param name="PO_IsChanged">(O)True=値が変わった</param>
    ''' <remarks>日付として読めない文字列はそのまま文字列としてセットする。</remarks>
    Public Sub SetCellValue_Date(ByRef P_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                 ByVal PI_Value As String, Optional ByRef PO_IsChanged As Boolean = False)
        ' Blank or whitespace-only input clears the cell by storing Nothing.
        Dim WW_Text As String = If(PI_Value, "").Trim()
        Dim WW_Date As Date
        Dim WW_New As Object
        If WW_Text = "" Then
            WW_New = Nothing
        ElseIf Date.TryParseExact(WW_Text, New String() {"yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d"}, Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.None, WW_Date) Then
            ' Text matching yyyyMMdd, yyyy/MM/dd or yyyy/M/d under the invariant culture is stored
            ' as a Date value, so the cell type does the formatting.
            WW_New = WW_Date
        Else
            ' Anything else is kept as text, so unreadable input stays visible instead of being
            ' dropped.
            WW_New = WW_Text
        End If
        ' Both sides go through DateText, so the comparison is on 8-digit text. An old Date value
        ' and a new string that parses to the same day compare equal.
        PO_IsChanged = (GetCellValue_Date(P_Sheet, PI_Row, PI_Col) <> DateText(WW_New))
        P_Sheet.Cells(PI_Row, PI_Col).Value = WW_New
    End Sub

    ''' <summary>　セルの値を文字列で取得する（値なしは空文字）</summary>
    Public Function GetCellValue_String(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
        ' The current culture is used, so numbers and dates come back in the user's display
        ' format.
        Dim WW_Value As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        If WW_Value Is Nothing OrElse IsDBNull(WW_Value) Then Return ""
        Return Convert.ToString(WW_Value, Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>　セルの値を数値（Decimal）で取得する（値なし・数値でない値は 0）</summary>
    Public Function GetCellValue_Decimal(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Decimal
        Dim WW_Value As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        Dim WW_Dec As Decimal
        If WW_Value Is Nothing OrElse IsDBNull(WW_Value) Then Return 0D
        ' Text is parsed with NumberStyles.Number, which accepts a sign, a decimal point and group
        ' separators of the current culture. Text that fails to parse gives 0.
        If TypeOf WW_Value Is String Then
            If Decimal.TryParse(CStr(WW_Value), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, WW_Dec) Then Return WW_Dec
            Return 0D
        End If
        ' True reads as 1 and False as 0, which lets GetCellValue_Boolean and the numeric getters
        ' agree.
        If TypeOf WW_Value Is Boolean Then Return If(CBool(WW_Value), 1D, 0D)
        ' Other values go through Convert.ToDecimal. Only InvalidCastException becomes 0 here;
        ' other conversion exceptions reach the caller.
        Try
            Return Convert.ToDecimal(WW_Value, Globalization.CultureInfo.CurrentCulture)
        Catch exp As InvalidCastException
            Return 0D
        End Try
    End Function

    ''' <summary>　セルの値を数値（Integer）で取得する（値なし・数値でない値は 0）</summary>
    Public Function GetCellValue_Integer(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Integer
        ' Math.Round without a mode rounds halves to even: 2.5 gives 2 and 3.5 gives 4. A value
        ' outside the Integer range makes CInt throw.
        Return CInt(Math.Round(GetCellValue_Decimal(PI_Sheet, PI_Row, PI_Col)))
    End Function

    ''' <summary>　セルの値を真偽値（チェックボックスの状態）で取得する（値なしは False）</summary>
    Public Function GetCellValue_Boolean(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        Dim WW_Value As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        Dim WW_Bool As Boolean
        If WW_Value Is Nothing OrElse IsDBNull(WW_Value) Then Return False
        ' Boolean values pass through. Text is tried as True or False ignoring case, and anything
        ' else is judged as a number, non-zero meaning True, so the text "1" gives True.
        If TypeOf WW_Value Is Boolean Then Return CBool(WW_Value)
        If TypeOf WW_Value Is String AndAlso Boolean.TryParse(CStr(WW_Value), WW_Bool) Then Return WW_Bool
        Return GetCellValue_Decimal(PI_Sheet, PI_Row, PI_Col) <> 0D
    End Function

    ''' <summary>　セルの日付を yyyyMMdd 形式の文字列で取得する（値なしは空文字）</summary>
    Public Function GetCellValue_Date(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
        Return DateText(PI_Sheet.Cells(PI_Row, PI_Col).Value)
    End Function

    ''' <summary>　日付の値を yyyyMMdd 形式の文字列にする</summary>
    Private Function DateText(ByVal PI_Value As Object) As String
        If PI_Value Is Nothing OrElse IsDBNull(PI_Value) Then Return ""
        ' Formatting with the invariant culture gives yyyyMMdd regardless of the user's culture
        ' settings.
        If TypeOf PI_Value Is Date Then Return CDate(PI_Value).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        ' Text kept because it did not parse only loses its slashes, so such a value need not come
        ' back as 8 digits.
        Return Convert.ToString(PI_Value, Globalization.CultureInfo.InvariantCulture).Replace("/", "")
    End Function

    ''' <summary>　セルに値がないか</summary>
    Private Function IsEmptyValue(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        Dim WW_Value As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        ' Only Nothing, DBNull and "" count as empty; a string of spaces does not.
        Return WW_Value Is Nothing OrElse IsDBNull(WW_Value) OrElse (TypeOf WW_Value Is String AndAlso CStr(WW_Value) = "")
    End Function

#End Region

    ' ===================================================================================================
    '   セル状態（編集可否・スキップ）
    ' ===================================================================================================
#Region "セル状態"

    ''' <summary>　セル状態をセットする（背景色・文字色も状態に合わせる）</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PI_State">(I)セル状態</param>
    Public Sub SetCellState(ByRef P_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_State As genmCellState)
        ' A single cell is handled as a one-cell range.
        SetCellState(P_Sheet, PI_Row, PI_Col, PI_Row, PI_Col, PI_State)
    End Sub

    ''' <summary>　範囲のセル状態をセットする（背景色・文字色も状態に合わせる）</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row1">(I)開始行位置</param>
    ''' <param name="PI_Col1">(I)開始列位置</param>
    ''' <param name="PI_Row2">(I)終了行位置</param>
    ''' <param name="PI_Col2">(I)終了列位置</param>
    ''' <param name="PI_State">(I)セル状態</param>
    Public Sub SetCellState(ByRef P_Sheet As SheetView, ByVal PI_Row1 As Integer, ByVal PI_Col1 As Integer,
                            ByVal PI_Row2 As Integer, ByVal PI_Col2 As Integer, ByVal PI_State As genmCellState)
        ' A reversed range is ignored rather than swapped.
        If PI_Row2 < PI_Row1 OrElse PI_Col2 < PI_Col1 Then Exit Sub
        SetCellState_NoColor(P_Sheet, PI_Row1, PI_Col1, PI_Row2, PI_Col2, PI_State)
        ' Colours follow only the editable half of the state and are applied to the whole block at
        ' once; the skip half has no colour effect.
        SetStateColor(P_Sheet.Cells(PI_Row1, PI_Col1, PI_Row2, PI_Col2), IsEditable(PI_State))
    End Sub

    ''' <summary>　範囲のセル状態をセットする（背景色・文字色は変えない）</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row1">(I)開始行位置</param>
    ''' <param name="PI_Col1">(I)開始列位置</param>
    ''' <param name="PI_Row2">(I)終了行位置</param>
    ''' <param name="PI_Col2">(I)終了列位置</param>
    ''' <param name="PI_State">(I)セル状態</param>
    Public Sub SetCellState_NoColor(ByRef P_Sheet As SheetView, ByVal PI_Row1 As Integer, ByVal PI_Col1 As Integer,
                                    ByVal PI_Row2 As Integer, ByVal PI_Col2 As Integer, ByVal PI_State As genmCellState)
        If PI_Row2 < PI_Row1 OrElse PI_Col2 < PI_Col1 Then Exit Sub
        With P_Sheet.Cells(PI_Row1, PI_Col1, PI_Row2, PI_Col2)
            ' Editable maps to Locked False and skip maps to TabStop False. GetCellState reads
            ' them back the same way.
            .Locked = Not IsEditable(PI_State)
            .TabStop = Not IsSkip(PI_State)
        End With
    End Sub

    ''' <summary>　セルの編集可否をセットする（スキップ有無はそのまま、背景色・文字色は合わせる）</summary>
    ''' <param name="P_Sheet">(I/O)シート</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PI_Editable">(I)True=編集可</param>
    Public Sub SetCellState_Editable(ByRef P_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Editable As Boolean)
        ' TabStop is not touched, so an existing skip setting survives this change.
        P_Sheet.Cells(PI_Row, PI_Col).Locked = Not PI_Editable
        SetStateColor(P_Sheet.Cells(PI_Row, PI_Col), PI_Editable)
    End Sub

    ''' <summary>　セル状態を取得する</summary>
    Public Function GetCellState(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As genmCellState
        With PI_Sheet.Cells(PI_Row, PI_Col)
            ' Reverses SetCellState_NoColor: Locked picks the uneditable pair, and TabStop False
            ' picks its skip variant.
            If .Locked Then
                Return If(.TabStop, genmCellState.UnEditable_NoSkip, genmCellState.UnEditable_Skip)
            Else
                Return If(.TabStop, genmCellState.Editable_NoSkip, genmCellState.Editable_Skip)
            End If
        End With
    End Function

    ''' <summary>　セルが編集可か</summary>
    Public Function GetCellState_Editable(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        Return IsEditable(GetCellState(PI_Sheet, PI_Row, PI_Col))
    End Function

    ''' <summary>　現在のセルから右方向（行末なら次の行の先頭から）に、編集可でスキップしない表示中のセルを探す</summary>
    ''' <param name="PI_Sheet">(I)シート</param>
    ''' <param name="PI_Row">(I)起点の行位置</param>
    ''' <param name="PI_Col">(I)起点の列位置</param>
    ''' <param name="PO_NextRow">(O)移動先の行位置（見つからない場合は起点の行位置）</param>
    ''' <param name="PO_NextCol">(O)移動先の列位置（見つからない場合は起点の列位置）</param>
    Public Sub SubSearchNextCell(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                                 ByRef PO_NextRow As Integer, ByRef PO_NextCol As Integer)
        ' The outputs start at the origin, so a failed search leaves the cursor where it is.
        PO_NextRow = PI_Row : PO_NextCol = PI_Col
        ' The search begins one column to the right of the origin, in the origin row.
        Dim WW_Col As Integer = PI_Col + 1
        For WW_Row As Integer = PI_Row To PI_Sheet.RowCount - 1
            ' Hidden rows are skipped whole. Within a visible row, hidden columns and cells in any
            ' state other than Editable_NoSkip are passed over.
            If PI_Sheet.Rows(WW_Row).Visible Then
                ' The inner loop reuses WW_Col as its counter, so the first row is searched from
                ' PI_Col + 1 and later rows from 0.
                For WW_Col = WW_Col To PI_Sheet.ColumnCount - 1
                    If PI_Sheet.Columns(WW_Col).Visible AndAlso
                       GetCellState(PI_Sheet, WW_Row, WW_Col) = genmCellState.Editable_NoSkip Then
                        PO_NextRow = WW_Row : PO_NextCol = WW_Col
                        Exit Sub
                    End If
                Next
            End If
            ' Example with 5 columns: from (2,4) nothing lies to the right, so the search
            ' continues at (3,0). It stops after the last row and does not wrap to the top.
            WW_Col = 0
        Next
    End Sub

    ''' <summary>
    ''' True for both editable states, whatever the skip flag.
    ''' </summary>
    Private Function IsEditable(ByVal PI_State As genmCellState) As Boolean
        Return PI_State = genmCellState.Editable_NoSkip OrElse PI_State = genmCellState.Editable_Skip
    End Function

    ''' <summary>
    ''' True for both skip states, whatever the edit flag.
    ''' </summary>
    Private Function IsSkip(ByVal PI_State As genmCellState) As Boolean
        Return PI_State = genmCellState.Editable_Skip OrElse PI_State = genmCellState.UnEditable_Skip
    End Function

    ''' <summary>　編集可否に合わせてセルの背景色・文字色をセットする</summary>
    Private Sub SetStateColor(ByVal P_Cell As Cell, ByVal PI_Editable As Boolean)
        ' Editable cells get CtlDef's unfocused colours and locked cells get CtlDef's locked
        ' colours. Nothing here sets a focused look.
        If PI_Editable Then
            P_Cell.BackColor = CtlDef.unfucusBackColor
            P_Cell.ForeColor = CtlDef.unfucusForeColor
        Else
            P_Cell.BackColor = CtlDef.lockedBackColor
            P_Cell.ForeColor = CtlDef.lockedForeColor
        End If
    End Sub

#End Region

    ''' <summary>　例外のメッセージに発生箇所を添える</summary>
    Private Function ErrMsgOf(ByVal exp As Exception) As String
        ' Frame 1 is the method that called ErrMsgOf, the one that caught the exception, and its
        ' name follows the module name.
        Dim sf As New System.Diagnostics.StackFrame(1)
        Return exp.Message & vbCrLf & vbCrLf & C_SPD_MODULE_NAME & vbCrLf & sf.GetMethod().Name
    End Function

End Module
