' Lays out and navigates multi-row records in a FarPoint Spread sheet. Each record takes DanSuu
' sheet rows, and each field sits at a column (Retu) and a row offset inside the record (Dan),
' possibly merged over ColSpan columns and RowSpan rows. CheckSpdInfo validates a gtypSpdInfo
' layout, including that no two fields overlap. GetSpdFldIdx maps a sheet cell back to the field
' that covers it, and SearchNextCell uses it to pick the cursor target for arrow moves or for the
' next editable unskipped field. AddNewRow inserts one record and writes spans, values, styles,
' cell states and borders from the same layout, through SpdComm.SetCellState; SearchNextCell later
' reads those states back with SpdComm.GetCellState. GetSpdFldIdx, SearchNextCell and AddNewRow
' show caught errors in a MessageBox instead of returning them, while CheckSpdInfo hands its
' message back to the caller.
Option Strict On
Option Explicit On
Option Infer Off

Imports FarPoint.Win.Spread

''' <summary>　（FB方式）</summary>
''' <remarks>FB方式用スプレッド制御処理群</remarks>
Public Module SpdComm2

    ' ===================================================================================================
    '   定数定義
    ' ===================================================================================================
#Region "定数定義"

    ''' <summary>
    ''' Used as the MessageBox caption for every error this module displays.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "SpdComm2"

#End Region

    ' ===================================================================================================
    '   型宣言
    ' ===================================================================================================
#Region "型宣言"

    ''' <summary>　スプレッド項目情報型</summary>
    Public Structure gtypSpdFldInfo
        ''' <summary>　項目名称</summary>
        Public Nm As String
        ''' <summary>　列位置</summary>
        Public Retu As Integer
        ''' <summary>　段位置（0開始）</summary>
        Public Dan As Integer
        ''' <summary>　結合列数</summary>
        Public ColSpan As Integer
        ''' <summary>　結合行数</summary>
        Public RowSpan As Integer
        ''' <summary>　有効／無効フラグ</summary>
        Public IsYuko As Boolean
        ''' <summary>　表示フラグ</summary>
        Public IsDisp As Boolean
        ''' <summary>　入力対象／スキップフラグ</summary>
        Public IsSkip As Boolean
        ''' <summary>　セルのCellStyle名称</summary>
        Public CellStyleNm As String
        ''' <summary>　新規行追加時に初期セットする値</summary>
        Public ValueAsNewRow As Object
        ''' <summary>　EditableセルかUnEditableセルか（スプレッドのロック機能使用時に設定）</summary>
        ''' <remarks>IsSkip=True の場合はCanEditAsNewRow=Trueでない限り、UnEditable_Skipとする。</remarks>
        Public CanEditAsNewRow As Boolean

        ''' <summary>スプレッド項目情報のイニシャライズ処理</summary>
        Public Sub Initialize()
            ' Resets a field to one unmerged cell at column 0, row offset 0: valid, hidden,
            ' skipped and not editable on a new row. Call it before filling in an entry, because
            ' an unset Structure leaves ColSpan and RowSpan at 0, and then CheckSpdInfo's
            ' occupancy loop (For Retu To Retu - 1) runs zero times for that field.
            Me.Nm = ""
            Me.Retu = 0
            Me.Dan = 0
            ' A span of 1 means the field covers exactly its own cell; every range test in this
            ' module treats Retu + ColSpan - 1 and Dan + RowSpan - 1 as the last covered column
            ' and row.
            Me.ColSpan = 1
            Me.RowSpan = 1
            Me.IsYuko = True
            ' With IsDisp False, AddNewRow gives the cell UnEditable_Skip whatever IsSkip and
            ' CanEditAsNewRow say, and CheckSpdInfo does not hold the field to the ColCnt_Dsp
            ' limit.
            Me.IsDisp = False
            Me.IsSkip = True
            Me.CellStyleNm = ""
            Me.ValueAsNewRow = Nothing
            Me.CanEditAsNewRow = False
        End Sub
    End Structure

    ''' <summary>　スプレッド管理情報型</summary>
    Public Structure gtypSpdInfo
        ''' <summary>　1明細あたりの行数</summary>
        Public DanSuu As Integer
        ''' <summary>　列数（表示分）</summary>
        Public ColCnt_Dsp As Integer
        ''' <summary>　列数（全体）</summary>
        Public ColCnt_All As Integer
        ''' <summary>　項目数（表示分）</summary>
        Public FldCnt_Dsp As Integer
        ''' <summary>　項目数（全体）</summary>
        Public FldCnt_All As Integer
        ''' <summary>　項目情報</summary>
        Public Fld() As gtypSpdFldInfo
        ''' <summary>　空セルのCellStyle名称</summary>
        Public BlankCellStyleNm As String
        ''' <summary>　空セルにセットする値</summary>
        Public BlankCellValue As Object
    End Structure
    ''' <summary>　スプレッド項目検索結果</summary>
    Public Enum FldIdxSearchResult
        ''' <summary>　検索位置ピッタリの項目が見つかった。</summary>
        JustHit
        ''' <summary>　検索位置を含むスパンセルが見つかた。</summary>
        SpanCell
        ''' <summary>　ピッタリも含むスパンセルも見つからなかった。</summary>
        BlankCell
    End Enum

    ''' <summary>　カーソル移動方向</summary>
    Public Enum SearchDirection
        ''' <summary>　上方向</summary>
        Up
        ''' <summary>　下方向</summary>
        Down
        ''' <summary>　左方向</summary>
        Left
        ''' <summary>　右方向</summary>
        Right
        ''' <summary>　次の非スキップセル</summary>
        NextEditableNoSkip
    End Enum

    ''' <summary>　スプレッドセル枠線設定パターン</summary>
    Public Enum cellBorderType
        ''' <summary>　セルの枠線を描画しない。</summary>
        None
        ''' <summary>　全てのセルの枠線を描画する（白黒色、幅1、上枠線）</summary>
        EveryCell_Top
        ''' <summary>　全てのセルの枠線を描画する（白黒色、幅1、左上枠線）</summary>
        EveryCell_LeftTop
        ''' <summary>　全てのセルの枠線を描画する（白黒色、幅1、右下枠線）</summary>
        EveryCell_RightBottom
        ''' <summary>　明細項目セルの枠線を描画する（白黒色、幅1、上枠線）</summary>
        Meisai_Top
        ''' <summary>　明細項目セルの枠線を描画する（白黒色、幅1、左上枠線）</summary>
        Meisai_LeftTop
        ''' <summary>　明細項目セルの枠線を描画する（白黒色、幅1、右下枠線）</summary>
        Meisai_RightBottom
    End Enum
#End Region

    ''' <summary>　スプレッド管理情報の項目情報チェック</summary>
    ''' <param name="PI_SpdInfo">(I) スプレッド管理情報</param>
    ''' <param name="PO_ErrMsg">(O) エラーメッセージ</param>
    ''' <returns> 0=正常
    '''          -1=異常
    ''' </returns>
    Public Function CheckSpdInfo(ByRef PI_SpdInfo As gtypSpdInfo, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every early Exit Try and when an exception is caught; only getting past
        ' all checks sets 0, so callers should treat any non-zero result as failure and show
        ' PO_ErrMsg.
        CheckSpdInfo = -255

        Try
            Dim j As Integer
            Dim i As Integer
            Dim i_f As Integer

            ' Cleared first so that a successful check hands back an empty message.
            PO_ErrMsg = ""

            ' ----------------------------------
            ' チェック
            ' ----------------------------------
            ' 1明細あたりの行数のチェック
            If PI_SpdInfo.DanSuu < 1 Then
                ' DanSuu is also the divisor in GetSpdFldIdx's Mod and the row count AddNewRow
                ' inserts, so a value below 1 is rejected before anything else.
                PO_ErrMsg = "スプレッド管理情報の1明細あたりの行数の設定が不正です。" & vbNewLine & vbNewLine & _
                            "（.DanSuu = " & CStr(PI_SpdInfo.DanSuu) & "）"
                Exit Try
            End If
            ' 列数のチェック
            If PI_SpdInfo.ColCnt_Dsp < 1 OrElse PI_SpdInfo.ColCnt_All < 1 OrElse PI_SpdInfo.ColCnt_Dsp > PI_SpdInfo.ColCnt_All Then
                ' The displayed column count may not exceed the total, because displayed fields
                ' are later held to ColCnt_Dsp and every field to ColCnt_All.
                PO_ErrMsg = "スプレッド管理情報の列数の設定が不正です。" & vbNewLine & vbNewLine & _
                            "（.ColCnt_Dsp = " & CStr(PI_SpdInfo.ColCnt_Dsp) & "、" & _
                              ".ColCnt_All = " & CStr(PI_SpdInfo.ColCnt_All) & "）"
                Exit Try
            End If
            ' 項目数のチェック
            If PI_SpdInfo.FldCnt_Dsp < 1 OrElse PI_SpdInfo.FldCnt_All < 1 OrElse _
               PI_SpdInfo.FldCnt_Dsp > PI_SpdInfo.FldCnt_All OrElse _
               PI_SpdInfo.FldCnt_All <> PI_SpdInfo.Fld.Length Then
                ' FldCnt_All must equal Fld.Length. If Fld was never allocated, reading Fld.Length
                ' throws NullReferenceException and the Catch below supplies the message instead.
                PO_ErrMsg = "スプレッド管理情報の項目数の設定が不正です。" & vbNewLine & vbNewLine & _
                            "（.FldCnt_Dsp = " & CStr(PI_SpdInfo.FldCnt_Dsp) & "、" & _
                              ".FldCnt_All = " & CStr(PI_SpdInfo.FldCnt_All) & "、" & _
                              ".Fld.Length = " & CStr(PI_SpdInfo.Fld.Length) & "）"
                Exit Try
            End If
            ' 項目位置（列段）のチェック
            ' 　項目配列を捜査し、1項目のはみ出し（範囲外）チェック
            ' 　データ表示フラグ=ONの項目が表示画面範囲内に収まっているかチェック
            ' 　項目の重複チェック
            Dim ColDan(,) As Integer
            ' Occupancy grid of ColCnt_All columns by DanSuu row offsets, where each entry holds
            ' the index of the field covering that cell and -1 means free. One record is enough
            ' because every record repeats the same layout.
            ReDim ColDan(PI_SpdInfo.ColCnt_All - 1, PI_SpdInfo.DanSuu - 1)
            For i_f = 0 To PI_SpdInfo.ColCnt_All - 1
                For i = 0 To PI_SpdInfo.DanSuu - 1
                    ColDan(i_f, i) = -1
                Next
            Next
            With PI_SpdInfo
                ' Fields are claimed in array order, so an overlap message names field j together
                ' with the earlier field already stored in ColDan.
                For j = 0 To PI_SpdInfo.FldCnt_All - 1
                    With .Fld(j)
                        ' 1項目の位置（列段）が全体のはみ出しチェック
                        If (.Retu + .ColSpan - 1) >= PI_SpdInfo.ColCnt_All OrElse _
                           (.Dan + .RowSpan - 1) >= PI_SpdInfo.DanSuu Then
                            ' Only the far edge is tested. For ColCnt_All = 5, a field at Retu 3
                            ' with ColSpan 2 ends at column 4 and passes, while ColSpan 3 ends at
                            ' column 5 and fails. A negative Retu or Dan instead makes the ColDan
                            ' access below throw, which ends in the Catch.
                            PO_ErrMsg = "スプレッド管理情報の位置情報の設定が不正です。" & vbNewLine & vbNewLine & _
                                        "項目Idx=" & CStr(j) & "（" & .Nm & "）--- " & vbNewLine & _
                                        "  .Retu = " & CStr(.Retu) & "、.ColSpan = " & CStr(.ColSpan) & "、.Dan = " & CStr(.Dan) & "、.RowSpan = " & CStr(.RowSpan)
                            Exit Try
                        End If
                        ' データ表示フラグ=ONの項目が表示画面範囲内に収まっているかチェック
                        If .IsDisp AndAlso (.Retu + .ColSpan - 1) >= PI_SpdInfo.ColCnt_Dsp Then
                            ' Only fields with IsDisp set must end inside the displayed columns;
                            ' hidden fields may use the columns from ColCnt_Dsp up to ColCnt_All -
                            ' 1.
                            PO_ErrMsg = "スプレッド管理情報の項目Idx=" & CStr(j) & "（" & .Nm & "）の表示設定が不正です。" & vbNewLine & vbNewLine & _
                                        "（.Retu = " & CStr(.Retu) & "、.ColSpan = " & CStr(.ColSpan) & "、.ColCnt_Dsp = " & CStr(PI_SpdInfo.ColCnt_Dsp) & "）"
                            Exit Try
                        End If
                        ' 項目の位置（列段）が重複していないかチェック
                        For i_f = .Retu To .Retu + .ColSpan - 1
                            For i = .Dan To .Dan + .RowSpan - 1
                                ' Every covered cell is marked, so spans that only partly overlap
                                ' are rejected too, not just fields that share an anchor.
                                If ColDan(i_f, i) = -1 Then
                                    ColDan(i_f, i) = j
                                Else
                                    PO_ErrMsg = "スプレッド管理情報の項目の位置が重複しています。" & vbNewLine & vbNewLine & _
                                                "項目Idx=" & CStr(j) & "（" & .Nm & "）--- " & vbNewLine & _
                                                "  .Retu = " & CStr(.Retu) & "、.ColSpan = " & CStr(.ColSpan) & "、.Dan = " & CStr(.Dan) & "、.RowSpan = " & CStr(.RowSpan) & vbNewLine & _
                                                "項目Idx=" & CStr(ColDan(i_f, i)) & "（" & PI_SpdInfo.Fld(ColDan(i_f, i)).Nm & "）--- " & vbNewLine & _
                                                "  .Retu = " & CStr(PI_SpdInfo.Fld(ColDan(i_f, i)).Retu) & "、.ColSpan = " & CStr(PI_SpdInfo.Fld(ColDan(i_f, i)).ColSpan) & "、.Dan = " & CStr(PI_SpdInfo.Fld(ColDan(i_f, i)).Dan) & "、.RowSpan = " & CStr(PI_SpdInfo.Fld(ColDan(i_f, i)).RowSpan)
                                    Exit Try
                                End If
                            Next
                        Next
                    End With
                Next
            End With

            ' ----------------------------------
            ' 終了処理
            ' ----------------------------------
            CheckSpdInfo = 0

        Catch exp As Exception
            ' 例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 of a StackTrace created here is this method, so the message names the module
            ' type and the method that failed.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' 常に実行する処理

        End Try

    End Function

    ''' <summary>　指定した行/列位置を含む項目のIdxを返す</summary>
    ''' <param name="PI_SpdInfo">(I)スプレッド管理情報</param>
    ''' <param name="PI_Row">(I)行位置</param>
    ''' <param name="PI_Col">(I)列位置</param>
    ''' <param name="PO_FldIdx">(O)項目配列のIdx [PO_Idx＝0、PI_SpdInfo.Fld.Length-1]</param>
    ''' <param name="PO_FirstRow">(O)項目の先頭行位置</param>
    ''' <returns>項目検索結果</returns>
    Public Function GetSpdFldIdx(ByRef PI_SpdInfo As gtypSpdInfo, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByRef PO_FldIdx As Integer, ByRef PO_FirstRow As Integer) As FldIdxSearchResult
        ' Starts as BlankCell, and PO_FldIdx is set to -1 just below; only the loop changes them.
        ' After an exception the MessageBox is shown and the caller still receives BlankCell.
        GetSpdFldIdx = FldIdxSearchResult.BlankCell
        Dim j As Integer
        Dim strMsg As String = ""
        Try
            PO_FldIdx = -1
            ' Rounds the row down to the first row of its record: with DanSuu 3, row 7 gives 7 -
            ' (7 Mod 3) = 6. A DanSuu of 0 throws DivideByZeroException here.
            PO_FirstRow = PI_Row - (PI_Row Mod PI_SpdInfo.DanSuu)
            ' Fields are tried in array order and the first match wins. The result is unambiguous
            ' only when no two fields overlap, which CheckSpdInfo enforces.
            For j = 0 To PI_SpdInfo.Fld.Length - 1
                With PI_SpdInfo.Fld(j)
                    ' JustHit means the cell is the field's top-left anchor. For example, with the
                    ' record starting at row 6, a field at Retu 2, Dan 1 is hit exactly by row 7,
                    ' column 2.
                    If (.Retu = PI_Col) AndAlso (PO_FirstRow + .Dan = PI_Row) Then
                        ' Colが一致し、検索行が当該項目の包含する段の先頭行と一致した場合ピッタリと判断し、その位置をセット
                        GetSpdFldIdx = FldIdxSearchResult.JustHit
                        PO_FldIdx = j
                        Exit Try
                    ElseIf (.Retu <= PI_Col AndAlso PI_Col <= .Retu + .ColSpan - 1) AndAlso (PO_FirstRow + .Dan <= PI_Row AndAlso PI_Row <= PO_FirstRow + .Dan + .RowSpan - 1) Then
                        ' 当該項目の包含する列範囲および段範囲に検索Col、検索行が範囲入った場合、スパンセル内であると判定する。
                        GetSpdFldIdx = FldIdxSearchResult.SpanCell
                        ' Any other cell inside a field's merged area gives SpanCell. With the
                        ' record starting at row 6, a field at Retu 2, Dan 0 with ColSpan 2 and
                        ' RowSpan 2 covers rows 6 to 7 and columns 2 to 3, so row 7, column 3
                        ' returns SpanCell with that field's index.
                        PO_FldIdx = j
                        Exit Try
                    End If
                End With
            Next
        Catch exp As Exception
            ' 例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' 常に実行する処理
            If strMsg <> "" Then
                ' Errors are reported here rather than returned, so to the caller an exception
                ' looks like an ordinary BlankCell result.
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>　矢印方向の次のセルを返す　（矢印方向にある項目へ直接移動する）</summary>
    ''' <param name="PI_SpdInfo">(I)スプレッド管理情報</param>
    ''' <param name="PI_Sheet">(I)スプレッド参照</param>
    ''' <param name="PI_Row">(I)起点となる行位置</param>
    ''' <param name="PI_Col">(I)起点となる列位置</param>
    ''' <param name="PI_Direction">(I)移動方向</param>
    ''' <param name="PO_NextRow">(O)移動先の行位置（移動先が見つからない場合はPI_Row に等しい）</param>
    ''' <param name="PO_NextCol">(O)移動先の列位置（移動先が見つからない場合はPI_Col に等しい）</param>
    Public Sub SearchNextCell(ByRef PI_SpdInfo As gtypSpdInfo, ByRef PI_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Direction As SearchDirection, ByRef PO_NextRow As Integer, ByRef PO_NextCol As Integer)
        ' Retu_f and Retu hold the candidate row and column. Retu stays -1 until a target is
        ' found, and the outputs are overwritten after the Try only when it is 0 or more.
        Dim Retu_f As Integer = -1
        Dim Retu As Integer = -1
        Dim strMsg As String = ""
#Region "変数定義"
        ' 起点の明細の先頭行位置
        Dim strRow As Integer
        ' 移動先の明細の先頭行位置
        Dim d_row As Integer
        ' Several of these variables change role between branches: iRow_b and i_row also walk
        ' columns, and d_dan_b and d_row also receive a field index and a record start row from
        ' GetSpdFldIdx.
        Dim i_row As Integer
        Dim Fld_idx As Integer
        ' 検索起点の項目Idx
        Dim SKNN_idx As Integer
        Dim Hit_idx As Integer
        Dim iRow_b As Integer
        Dim d_dan_b As Integer
        Dim d_dan_e As Integer
        Dim i_row2 As Integer
#End Region
        Try
            ' ***************************
            ' 指定位置の項目をピックアップし、スパンセルの場合、その先頭位置に補正
            ' ***************************
            PO_NextRow = PI_Row
            ' Until a target is found, the outputs hold the start cell, moved to its field's
            ' anchor just below when the start lies inside a span.
            PO_NextCol = PI_Col
            ' This call fills Fld_idx and strRow whatever it returns. Fld_idx is -1 on a blank
            ' cell, and strRow is the first row of the start's record, which the
            ' NextEditableNoSkip branch relies on.
            If (GetSpdFldIdx(PI_SpdInfo, PI_Row, PI_Col, Fld_idx, strRow) = FldIdxSearchResult.SpanCell) Then
                ' 指定位置を含む（スパン含む）の項目ある場合
                With PI_SpdInfo.Fld(Fld_idx)
                    ' 段、列位置を計算し回答
                    PI_Row = strRow + .Dan
                    ' Moving to the anchor makes each direction search measure from the field's
                    ' edges rather than from the clicked cell inside it.
                    PI_Col = .Retu
                    PO_NextRow = PI_Row
                    PO_NextCol = PI_Col
                End With
            End If
            ' ***************************
            Select Case PI_Direction
                Case SearchDirection.Up
                    ' ***************************
                    ' 上へ移動
                    ' ***************************
                    If (PI_Row > 0) Then
                        ' Walks up to the nearest visible row in the same column, skipping hidden
                        ' rows; the first visible row ends the search even when its cell is blank.
                        For iRow_b = PI_Row - 1 To 0 Step -1
                            If (PI_Sheet.Rows(iRow_b).Visible) Then
                                Retu_f = iRow_b : Retu = PI_Col
                                ' If the landing cell lies inside a merged field, the target
                                ' becomes that field's anchor, so the cursor lands on the field
                                ' and not in its middle. JustHit and BlankCell cells are used as
                                ' they are.
                                If (GetSpdFldIdx(PI_SpdInfo, Retu_f, Retu, d_dan_b, d_row) = FldIdxSearchResult.SpanCell) Then
                                    With PI_SpdInfo.Fld(d_dan_b)
                                        ' 指定位置を含む（スパン含む）の項目ある場合
                                        Retu_f = d_row + .Dan
                                        Retu = .Retu
                                    End With
                                End If
                                ' Jumps to PROC_EXIT at the end of the Try and leaves the Select.
                                ' The Finally still runs, and the outputs are then set from Retu_f
                                ' and Retu.
                                GoTo PROC_EXIT
                            End If
                        Next
                    End If

                Case SearchDirection.Down
                    ' ***************************
                    ' 下へ移動
                    ' ***************************
                    iRow_b = PI_Row + 1
                    If Fld_idx <> -1 Then
                        iRow_b = PI_Row + PI_SpdInfo.Fld(Fld_idx).RowSpan - 1 + 1
                    End If
                    ' The search runs to the sheet's last row, so it can move into the following
                    ' records.
                    If (iRow_b <= PI_Sheet.RowCount - 1) Then
                        For i_row2 = iRow_b To PI_Sheet.RowCount - 1
                            If (PI_Sheet.Rows(i_row2).Visible) Then
                                Retu_f = i_row2 : Retu = PI_Col
                                If (GetSpdFldIdx(PI_SpdInfo, Retu_f, Retu, d_dan_b, d_row) = FldIdxSearchResult.SpanCell) Then
                                    With PI_SpdInfo.Fld(d_dan_b)
                                        ' 指定位置を含む（スパン含む）の項目ある場合
                                        Retu_f = d_row + .Dan
                                        Retu = .Retu
                                    End With
                                End If
                                GoTo PROC_EXIT
                            End If
                        Next
                    End If

                Case SearchDirection.Left
                    ' ***************************
                    ' 左へ移動
                    ' ***************************
                    If (PI_Col > 0) Then
                        ' Walks left over the columns, skipping hidden ones and keeping the start
                        ' row; it can reach any column down to 0.
                        For iRow_b = PI_Col - 1 To 0 Step -1
                            If (PI_Sheet.Columns(iRow_b).Visible) Then
                                Retu_f = PI_Row : Retu = iRow_b
                                If (GetSpdFldIdx(PI_SpdInfo, Retu_f, Retu, d_dan_b, d_row) = FldIdxSearchResult.SpanCell) Then
                                    With PI_SpdInfo.Fld(d_dan_b)
                                        ' 指定位置を含む（スパン含む）の項目ある場合
                                        Retu_f = d_row + .Dan
                                        Retu = .Retu
                                    End With
                                End If
                                GoTo PROC_EXIT
                            End If
                        Next
                    End If

                Case SearchDirection.Right
                    ' ***************************
                    ' 右へ移動
                    ' ***************************
                    ' 検索開始Col（スパンを加味して定義）
                    iRow_b = PI_Col + 1

                    If Fld_idx <> -1 Then
                        ' The search starts to the right of the whole field: an anchor at column 2
                        ' with ColSpan 3 starts at column 5.
                        iRow_b = PI_Col + PI_SpdInfo.Fld(Fld_idx).ColSpan - 1 + 1
                    End If

                    ' The right search stops at the last displayed column, ColCnt_Dsp - 1, so
                    ' columns beyond it are never reached.
                    If iRow_b <= PI_SpdInfo.ColCnt_Dsp - 1 Then
                        For i_row = iRow_b To PI_SpdInfo.ColCnt_Dsp - 1
                            If (PI_Sheet.Columns(i_row).Visible) Then
                                Retu_f = PI_Row : Retu = i_row
                                If (GetSpdFldIdx(PI_SpdInfo, Retu_f, Retu, d_dan_b, d_row) = FldIdxSearchResult.SpanCell) Then
                                    With PI_SpdInfo.Fld(d_dan_b)
                                        ' 指定位置を含む（スパン含む）の項目ある場合
                                        Retu_f = d_row + .Dan
                                        Retu = .Retu
                                    End With
                                End If
                                GoTo PROC_EXIT
                            End If
                        Next
                    End If

                Case SearchDirection.NextEditableNoSkip
                    ' ***************************
                    ' 次のスキップしない編集セル
                    ' ***************************
                    ' 検索起点Rowの項目検索・・・スパン内でも可
                    SKNN_idx = -1
                    If Fld_idx <> -1 Then
                        ' When the start is a field, checking begins with the field after it, so
                        ' the current field is never picked again within this record.
                        SKNN_idx = Fld_idx + 1
                    Else
                        ' 指定位置に項目が存在しない場合、指定位置より指定位置が属する段の末尾まで １セル づつ検索
                        For iRow_b = PI_Row To strRow + PI_SpdInfo.DanSuu - 1
                            ' On a blank start, the first field found at or below it in the same
                            ' column, down to the record's last row, becomes the first candidate
                            ' itself. The literal 0 passed for the ByRef PO_FirstRow makes VB pass
                            ' a temporary, so the record start written there is discarded.
                            If (GetSpdFldIdx(PI_SpdInfo, iRow_b, PI_Col, Hit_idx, 0) <> FldIdxSearchResult.BlankCell) Then
                                SKNN_idx = Hit_idx
                                Exit For
                            End If
                        Next
                        ' If that column has no field, the columns to the right up to ColCnt_Dsp -
                        ' 1 are scanned, each from the record's top row to its bottom row, and the
                        ' first field found becomes the candidate.
                        If SKNN_idx = -1 Then
                            ' Col単位にその明細の先頭段から末尾段まで検索
                            For i_row = PI_Col + 1 To PI_SpdInfo.ColCnt_Dsp - 1
                                For d_dan_e = strRow To strRow + PI_SpdInfo.DanSuu - 1
                                    If GetSpdFldIdx(PI_SpdInfo, d_dan_e, i_row, Hit_idx, 0) <> FldIdxSearchResult.BlankCell Then
                                        SKNN_idx = Hit_idx
                                        Exit For
                                    End If
                                Next d_dan_e
                                If SKNN_idx <> -1 Then
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    If SKNN_idx <> -1 Then
                        ' A field qualifies only if its row and its column are both visible and
                        ' its cell state is Editable_NoSkip. Only the first FldCnt_Dsp entries of
                        ' Fld are ever examined.
                        For d_dan_b = SKNN_idx To PI_SpdInfo.FldCnt_Dsp - 1
                            If (PI_Sheet.Rows(strRow + PI_SpdInfo.Fld(d_dan_b).Dan).Visible) AndAlso _
                               (PI_Sheet.Columns(PI_SpdInfo.Fld(d_dan_b).Retu).Visible) AndAlso _
                               (SpdComm.GetCellState(PI_Sheet, strRow + PI_SpdInfo.Fld(d_dan_b).Dan, PI_SpdInfo.Fld(d_dan_b).Retu) = SpdComm.genmCellState.Editable_NoSkip) Then
                                Retu_f = strRow + PI_SpdInfo.Fld(d_dan_b).Dan : Retu = PI_SpdInfo.Fld(d_dan_b).Retu
                                GoTo PROC_EXIT
                            End If
                        Next
                    End If
                    ' ***************************
                    ' 検索起点Rowの項目で次がなかったら以降の行でスキップされない項目を追う
                    For d_row = strRow + PI_SpdInfo.DanSuu To PI_Sheet.RowCount - PI_SpdInfo.DanSuu Step PI_SpdInfo.DanSuu
                        ' When this record has no match, each later record is tried from field 0.
                        ' d_row steps one record at a time and stops at RowCount - DanSuu, so only
                        ' records with all DanSuu rows in the sheet are searched. There is no wrap
                        ' back to earlier records, so with no later match the outputs keep the
                        ' start cell.
                        For d_dan_b = 0 To PI_SpdInfo.FldCnt_Dsp - 1
                            If (PI_Sheet.Rows(d_row + PI_SpdInfo.Fld(d_dan_b).Dan).Visible) AndAlso _
                               (PI_Sheet.Columns(PI_SpdInfo.Fld(d_dan_b).Retu).Visible) AndAlso _
                               (SpdComm.GetCellState(PI_Sheet, d_row + PI_SpdInfo.Fld(d_dan_b).Dan, PI_SpdInfo.Fld(d_dan_b).Retu) = SpdComm.genmCellState.Editable_NoSkip) Then
                                Retu_f = d_row + PI_SpdInfo.Fld(d_dan_b).Dan : Retu = PI_SpdInfo.Fld(d_dan_b).Retu
                                GoTo PROC_EXIT
                            End If
                        Next
                    Next

            End Select

' Every successful search jumps here; reaching it by falling through means nothing was found and
' Retu is still -1.
PROC_EXIT:
        Catch exp As Exception
            ' 例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' 常に実行する処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Applied outside the Try, so the outputs move only when a target was found and otherwise
        ' keep the start or anchor set earlier.
        If Retu >= 0 Then
            PO_NextRow = Retu_f : PO_NextCol = Retu
        End If
    End Sub

    ''' <summary>　スプレッドに１明細分の空行（項目分）を追加する</summary>
    ''' <param name="PI_SpdInfo">(I)スプレッド管理情報</param>
    ''' <param name="P_Sheet">(I/O)スプレッド参照</param>
    ''' <param name="PI_RowPos">(I)１明細分追加する位置（現存する●Row目の前に追加）</param>
    ''' <param name="PI_cellBorderType">(I)１明細分の項目セルに順次枠線をセットする</param>
    ''' <param name="PI_RowHeaderStr">(I)１明細分の行ヘッダーの値（必要ならば）</param>
    Public Sub AddNewRow(ByRef PI_SpdInfo As gtypSpdInfo, ByRef P_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_RowPos As Integer, ByVal PI_cellBorderType As cellBorderType, Optional ByVal PI_RowHeaderStr As String = Nothing)
        ' Any message set below, including the argument check, is shown in the Finally. The Sub
        ' returns nothing, so the caller cannot tell a rejected call from a successful one.
        Dim strMsg As String = ""
#Region "変数定義"
        Dim j As Integer
        Dim State As SpdComm.genmCellState
        Dim Retu_s As Integer
        Dim Retu_e As Integer
        Dim row_b As Boolean
        Dim row_a As Boolean
#End Region
        Try
            ' **************************
            ' 1明細分の空行追加
            ' **************************
            If PI_RowPos < 0 OrElse P_Sheet.RowCount < PI_RowPos Then
                ' PI_RowPos may equal RowCount, which appends the record after the last row; a
                ' negative or larger value is rejected before the sheet is touched.
                strMsg = "SpdAddNewRow関数の呼出し引数が不正です。" & vbNewLine & "（PI_RowPos＝" & CStr(PI_RowPos) & "）"
                Exit Try
            End If
            ' Inserts DanSuu rows before PI_RowPos, so the new record spans PI_RowPos to PI_RowPos
            ' + DanSuu - 1. GetSpdFldIdx finds record starts with Mod DanSuu, so its fields line
            ' up only when PI_RowPos is a multiple of DanSuu.
            P_Sheet.AddRows(PI_RowPos, PI_SpdInfo.DanSuu)
            ' ***************************
            ' 行ヘッダー（１セル結合）設定（ただし、行ヘッダーとして使用している場合）
            ' ***************************
            With P_Sheet.RowHeader.Cells(PI_RowPos, 0)
                ' Merges the row header cell over the record's rows so one label covers the
                ' record; the header value is left unchanged when no string is given.
                .RowSpan = PI_SpdInfo.DanSuu
                If Not PI_RowHeaderStr Is Nothing Then
                    .Value = PI_RowHeaderStr
                End If
            End With
            ' ***************************
            ' セル値設定・CellState初期化
            ' ***************************
            With P_Sheet.Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_All - 1)
                ' Every cell of the record, hidden columns up to ColCnt_All - 1 included, first
                ' gets the blank style and value. The field loop below then overwrites the anchors
                ' of valid fields, so this order must stay.
                .StyleName = PI_SpdInfo.BlankCellStyleNm
                .Value = PI_SpdInfo.BlankCellValue
            End With
            ' UnEditable_Skip で初期化
            SpdComm.SetCellState(P_Sheet, PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_All - 1, SpdComm.genmCellState.UnEditable_Skip)
            ' ***************************
            ' 項目セル初期化（基本は CellState = UnEditable_Skip  へ）
            ' ***************************
            For j = 0 To PI_SpdInfo.Fld.Length - 1
                ' Unlike the navigation code, this loop covers all Fld.Length fields, hidden ones
                ' included.
                With PI_SpdInfo.Fld(j)
                    ' 項目のCellState判定
                    If (.IsYuko) AndAlso (.IsDisp) Then
                        ' For fields that are both valid and displayed, CanEditAsNewRow selects
                        ' Editable or UnEditable and IsSkip selects Skip or NoSkip, giving four
                        ' states. For example, CanEditAsNewRow True with IsSkip False gives
                        ' Editable_NoSkip, the only state that NextEditableNoSkip stops on.
                        If .CanEditAsNewRow Then
                            If .IsSkip Then
                                State = SpdComm.genmCellState.Editable_Skip
                            Else
                                State = SpdComm.genmCellState.Editable_NoSkip
                            End If
                        Else
                            If .IsSkip Then
                                State = SpdComm.genmCellState.UnEditable_Skip
                            Else
                                State = SpdComm.genmCellState.UnEditable_NoSkip
                            End If
                        End If
                    Else
                        ' A field that is invalid or not displayed falls back to UnEditable_Skip,
                        ' but the state is written below only for valid fields.
                        State = SpdComm.genmCellState.UnEditable_Skip
                    End If
                    With P_Sheet.Cells(PI_RowPos + PI_SpdInfo.Fld(j).Dan, PI_SpdInfo.Fld(j).Retu)
                        ' Spans are applied to every field, valid or not, so the merge layout
                        ' matches the one CheckSpdInfo verified.
                        .RowSpan = PI_SpdInfo.Fld(j).RowSpan
                        .ColumnSpan = PI_SpdInfo.Fld(j).ColSpan
                        ' Style, initial value and state go only to valid fields; an invalid
                        ' field's anchor keeps the blank style, blank value and UnEditable_Skip
                        ' set above.
                        If PI_SpdInfo.Fld(j).IsYuko Then
                            .StyleName = PI_SpdInfo.Fld(j).CellStyleNm
                            .Value = PI_SpdInfo.Fld(j).ValueAsNewRow
                            SpdComm.SetCellState(P_Sheet, PI_RowPos + PI_SpdInfo.Fld(j).Dan, PI_SpdInfo.Fld(j).Retu, State)
                        End If
                    End With
                End With
            Next

            ' ***************************
            ' 枠線設定
            ' ***************************
            Select Case PI_cellBorderType
                ' The LineBorder flags are left, top, right, bottom, in that order. The EveryCell
                ' cases give every cell of the record in the displayed columns the same border.
                Case cellBorderType.EveryCell_Top
                    ' 売上明細を上方向枠線描画形式
                    P_Sheet.Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_Dsp - 1).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, True, False, False)
                Case cellBorderType.EveryCell_LeftTop
                    ' 売上明細を左上枠線描画形式
                    P_Sheet.Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_Dsp - 1).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, True, False, False)
                Case cellBorderType.EveryCell_RightBottom
                    ' 売上明細を右下枠線描画形式
                    P_Sheet.Cells(PI_RowPos, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, PI_SpdInfo.ColCnt_Dsp - 1).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, True)

                ' Only the record's first row gets a top line, which draws one separator above
                ' each record.
                Case cellBorderType.Meisai_Top
                    ' 売上明細を上方向枠線描画形式
                    P_Sheet.Cells(PI_RowPos, 0, PI_RowPos, PI_SpdInfo.ColCnt_Dsp - 1).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, True, False, False)
                Case cellBorderType.Meisai_LeftTop
                    ' 売上明細を左上枠線描画形式
                    Retu_s = -1
                    For j = 0 To PI_SpdInfo.ColCnt_Dsp - 1
                        If P_Sheet.Columns(j).Visible Then
                            Retu_s = j
                            Exit For
                        End If
                    Next
                    If Retu_s <> -1 Then
                        ' The corner cell gets left and top, the rest of the first row gets top,
                        ' and the remaining rows of that column get left, outlining the record's
                        ' top and left sides.
                        P_Sheet.Cells(PI_RowPos, Retu_s).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, True, False, False)
                        If (PI_SpdInfo.ColCnt_Dsp - 1 > Retu_s) Then
                            P_Sheet.Cells(PI_RowPos, Retu_s + 1, PI_RowPos, PI_SpdInfo.ColCnt_Dsp - 1).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, True, False, False)
                        End If
                        If (PI_SpdInfo.DanSuu > 1) Then
                            P_Sheet.Cells(PI_RowPos + 1, Retu_s, PI_RowPos + PI_SpdInfo.DanSuu - 1, Retu_s).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                        End If
                    End If
                Case cellBorderType.Meisai_RightBottom
                    ' 売上明細を右下枠線描画形式
                    Retu_e = -1
                    For j = PI_SpdInfo.ColCnt_Dsp - 1 To 0 Step -1
                        If P_Sheet.Columns(j).Visible Then
                            Retu_e = j
                            Exit For
                        End If
                    Next
                    If Retu_e <> -1 Then
                        P_Sheet.Cells(PI_RowPos + PI_SpdInfo.DanSuu - 1, Retu_e).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, True)
                        If (Retu_e > 0) Then
                            P_Sheet.Cells(PI_RowPos + PI_SpdInfo.DanSuu - 1, 0, PI_RowPos + PI_SpdInfo.DanSuu - 1, Retu_e - 1).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, False, True)
                        End If
                        If (PI_SpdInfo.DanSuu > 1) Then
                            P_Sheet.Cells(PI_RowPos, Retu_e, PI_RowPos + PI_SpdInfo.DanSuu - 2, Retu_e).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, False)
                        End If
                        ' Merged fields need this extra pass only when the record has more than
                        ' one cell, so a one-row layout whose last visible column is column 0
                        ' skips it.
                        If PI_SpdInfo.DanSuu > 1 OrElse Retu_e > 0 Then
                            For j = 0 To PI_SpdInfo.FldCnt_Dsp - 1
                                With PI_SpdInfo.Fld(j)
                                    If (.ColSpan > 1) OrElse (.RowSpan > 1) Then
                                        row_a = False : row_b = False
                                        ' A merged field touches the right edge when its last
                                        ' column is Retu_e, and the bottom when Dan + RowSpan =
                                        ' DanSuu; with DanSuu 2, a field at Dan 0 with RowSpan 2
                                        ' gets a bottom line. The border is set on the field's
                                        ' anchor cell and replaces whatever border the steps above
                                        ' gave that cell.
                                        If .Retu + .ColSpan - 1 = Retu_e Then row_a = True
                                        If .Dan + .RowSpan = PI_SpdInfo.DanSuu Then row_b = True
                                        If row_a Or row_b Then
                                            P_Sheet.Cells(PI_RowPos + .Dan, .Retu).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, row_a, row_b)
                                        End If
                                    End If
                                End With
                            Next
                        End If
                    End If
            End Select
        Catch exp As Exception
            ' 例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = exp.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' 常に実行する処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Module
