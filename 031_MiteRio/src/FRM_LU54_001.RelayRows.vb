' The code fills and formats the detail spreadsheet spdMain on this form. ShowData_MeisaiRelay
' looks up related voucher lines in the RELAY table of m_ds and writes them, starting at a given
' sheet row, into one of seven 9-column blocks picked by the DEN_BNR_CD code, adding and styling
' rows when the sheet is too short. SpdWriteKeisen draws the outer, inner and per-block divider
' borders over a band of rows. SubChangeMode sets panel visibility and function-key states for a
' screen mode and stores the mode in m_mode. All three show errors in the same way: the exception
' message is turned into text and shown in a warning box from Finally.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports System.Drawing.Printing

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    '基本スタイル名

    'エクセル出力用のシート名(スプレッドシート(仮))

    'モード

    '画面データテーブル

    Private Function ShowData_MeisaiRelay(ByVal PI_DataNo As Integer, ByVal PI_LineNo As Integer, ByVal PI_firstSpdRow As Integer, ByVal PI_DenBnrCd As String) As Integer
        ' Holds any error text; Finally shows a message box only when this is not empty.
        Dim strMsg As String = ""
        Dim rowData() As System.Data.DataRow
        ' Sheet row being written for the current related row.
        Dim lngRowCnt As Integer = 0
        ' Rows appended to the sheet. It stays unassigned when no related rows are found, but that
        ' path returns 0 before it is used.
        Dim lngAddRowCnt As Integer
        ' -255 is what the caller gets if an exception occurs, because the real result is assigned
        ' only at the end of the Try block or on the no-data path.
        ShowData_MeisaiRelay = -255

        Try
            ' Every Cells, AddRows and RowCount below refers to the active sheet of spdMain.
            With Me.spdMain.ActiveSheet

                '---------------------------------------------------------------
                '指定された基準伝票番号、基準行番号に関連する自他バンクの関連伝票番号
                '、関連行番号を取得する
                '---------------------------------------------------------------
                rowData = m_ds.Tables("RELAY").Select( _
                        "Kijun_DATA_NO = '" & PI_DataNo & "' AND " & _
                        "Kijun_LINE_NO = '" & PI_LineNo & "' AND " & _
                        "DEN_BNR_CD = '" & PI_DenBnrCd & "' AND " & _
                        "Relay_DATA_NO <> '0'", _
                        "Relay_DEN_YMD ASC, Relay_DATA_NO ASC, Relay_LINE_NO ASC ,DEN_BNR_CD ASC")

                ' When nothing is related, the sheet is left untouched and 0 is returned. Exit Try
                ' still runs Finally, but strMsg is empty, so no message appears.
                If rowData.Length = 0 Then
                    ShowData_MeisaiRelay = 0
                    Exit Try
                End If

                'スプレッド終端行
                Dim PI_lastRow As Integer = .RowCount

                'スプレッド行数を確保
                lngAddRowCnt = PI_firstSpdRow + rowData.Length - .RowCount

                ' The rows needed end at PI_firstSpdRow + rowData.Length - 1. Example: RowCount
                ' 10, first row 8 and 5 related rows give 8 + 5 - 10 = 3, so rows 10 to 12 are
                ' appended. PI_lastRow was read before AddRows, so the style ranges below cover
                ' only the new rows.
                If lngAddRowCnt > 0 Then
                    '---------------------------------------------------------------
                    '行を追加するスタイルを作成する場合は「AddRows」、
                    '数量等で内部的に作成する場合は「InsertRows」とする
                    '---------------------------------------------------------------
                    .AddRows(.RowCount, lngAddRowCnt)
                    '-----------------------------------------
                    '追加行のスタイルコピーをおこなう
                    '-----------------------------------------
                    '基本スタイル
                    .Cells(PI_lastRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    '項目スタイル
                    .Cells(PI_lastRow, 11, .RowCount - 1, 12).StyleName = C_STYLENAME_TEXT_RIGHT
                    ' Each block is 9 columns wide, starting at 10, 19, 28, 37, 46, 55 and 64. The
                    ' two right-aligned columns in each block are its voucher-number and
                    ' line-number columns (base+1 and base+2).
                    .Cells(PI_lastRow, 20, .RowCount - 1, 21).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(PI_lastRow, 29, .RowCount - 1, 30).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(PI_lastRow, 38, .RowCount - 1, 39).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(PI_lastRow, 47, .RowCount - 1, 48).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(PI_lastRow, 56, .RowCount - 1, 57).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(PI_lastRow, 65, .RowCount - 1, 66).StyleName = C_STYLENAME_TEXT_RIGHT

                    ' Quantity columns (base+6 of each block) get the SUR style. The unit price
                    ' (base+7) and amount (base+8) columns follow with their own styles.
                    .Cells(PI_lastRow, 16, .RowCount - 1, 16).StyleName = C_STYLENAME_SUR
                    .Cells(PI_lastRow, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_SUR
                    .Cells(PI_lastRow, 34, .RowCount - 1, 34).StyleName = C_STYLENAME_SUR
                    .Cells(PI_lastRow, 43, .RowCount - 1, 43).StyleName = C_STYLENAME_SUR
                    .Cells(PI_lastRow, 52, .RowCount - 1, 52).StyleName = C_STYLENAME_SUR
                    .Cells(PI_lastRow, 61, .RowCount - 1, 61).StyleName = C_STYLENAME_SUR
                    .Cells(PI_lastRow, 70, .RowCount - 1, 70).StyleName = C_STYLENAME_SUR

                    ' Unit-price column of each of the seven blocks.
                    .Cells(PI_lastRow, 17, .RowCount - 1, 17).StyleName = C_STYLENAME_TANKA
                    .Cells(PI_lastRow, 26, .RowCount - 1, 26).StyleName = C_STYLENAME_TANKA
                    .Cells(PI_lastRow, 35, .RowCount - 1, 35).StyleName = C_STYLENAME_TANKA
                    .Cells(PI_lastRow, 44, .RowCount - 1, 44).StyleName = C_STYLENAME_TANKA
                    .Cells(PI_lastRow, 53, .RowCount - 1, 53).StyleName = C_STYLENAME_TANKA
                    .Cells(PI_lastRow, 62, .RowCount - 1, 62).StyleName = C_STYLENAME_TANKA
                    .Cells(PI_lastRow, 71, .RowCount - 1, 71).StyleName = C_STYLENAME_TANKA

                    ' Amount column of each of the seven blocks.
                    .Cells(PI_lastRow, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_KIN
                    .Cells(PI_lastRow, 27, .RowCount - 1, 27).StyleName = C_STYLENAME_KIN
                    .Cells(PI_lastRow, 36, .RowCount - 1, 36).StyleName = C_STYLENAME_KIN
                    .Cells(PI_lastRow, 45, .RowCount - 1, 45).StyleName = C_STYLENAME_KIN
                    .Cells(PI_lastRow, 54, .RowCount - 1, 54).StyleName = C_STYLENAME_KIN
                    .Cells(PI_lastRow, 63, .RowCount - 1, 63).StyleName = C_STYLENAME_KIN
                    .Cells(PI_lastRow, 72, .RowCount - 1, 72).StyleName = C_STYLENAME_KIN

                End If

                'スプレッドへのデータ設定を行う
                For ii As Integer = 0 To rowData.Length - 1
                    ' The related rows go to consecutive sheet rows in the sort order given to
                    ' Select. With first row 8 and 5 rows, rows 8 to 12 are written. The code
                    ' picks the block: "4" starts at column 10, "5" at 19, "0" at 28, "1" at 37,
                    ' "H" at 46, "7" at 55 and "A" at 64. Any other code writes nothing, although
                    ' rows may already have been added.
                    lngRowCnt = PI_firstSpdRow + ii

                    '銀行が4指定の場合は一山目に設定する
                    If PI_DenBnrCd = "4" Then
                        '=====================入力不可項目===========================
                        'データNo.
                        .Cells(lngRowCnt, 10).Value = CStr(rowData(ii).Item("Relay_DATA_NO"))
                        '伝票番号
                        .Cells(lngRowCnt, 11).Value = CStr(rowData(ii).Item("Relay_DEN_NO")).Trim()
                        '伝票日付
                        .Cells(lngRowCnt, 13).Text = Com06_DayFmt(rowData(ii).Item("Relay_DEN_YMD"))
                        '行No.
                        If CStr(rowData(ii).Item("Relay_LINE_NO")).Trim() = "0" Then
                            ' A line number of 0 is shown as an empty cell. The value is trimmed
                            ' first, so a padded "0" counts as zero too.
                            .Cells(lngRowCnt, 12).Text = ""
                        Else
                            ' A non-zero line number is assigned as stored, without trimming.
                            .Cells(lngRowCnt, 12).Text = rowData(ii).Item("Relay_LINE_NO")
                        End If
                        '相手先コード・名称
                        .Cells(lngRowCnt, 14).Text = rowData(ii).Item("Relay_TOKSIR_RM")
                        '品名
                        .Cells(lngRowCnt, 15).Text = rowData(ii).Item("Relay_HIN_NM1")

                        '=====================入力可項目=============================
                        '数量
                        .Cells(lngRowCnt, 16).Value = CStr(rowData(ii).Item("Relay_SUR"))
                        '単価
                        .Cells(lngRowCnt, 17).Value = CStr(rowData(ii).Item("Relay_TANKA"))
                        '金額
                        .Cells(lngRowCnt, 18).Value = CStr(rowData(ii).Item("Relay_KIN"))

                        '銀行が5指定の場合は二山目に設定する
                    ElseIf PI_DenBnrCd = "5" Then
                        '=====================入力不可項目===========================
                        'データNo.
                        .Cells(lngRowCnt, 19).Value = CStr(rowData(ii).Item("Relay_DATA_NO"))
                        '伝票番号
                        .Cells(lngRowCnt, 20).Value = CStr(rowData(ii).Item("Relay_DEN_NO")).Trim()
                        '伝票日付
                        .Cells(lngRowCnt, 22).Text = Com06_DayFmt(rowData(ii).Item("Relay_DEN_YMD"))
                        '行No.
                        If CStr(rowData(ii).Item("Relay_LINE_NO")).Trim() = "0" Then
                            ' Line-number cell of the code "5" block (19+2). It is left blank for
                            ' 0, as in the code "4" block.
                            .Cells(lngRowCnt, 21).Text = ""
                        Else
                            ' Non-zero line number for the code "5" block.
                            .Cells(lngRowCnt, 21).Text = rowData(ii).Item("Relay_LINE_NO")
                        End If
                        '相手先コード・名称
                        .Cells(lngRowCnt, 23).Text = rowData(ii).Item("Relay_TOKSIR_RM")
                        '品名
                        .Cells(lngRowCnt, 24).Text = rowData(ii).Item("Relay_HIN_NM1")

                        '=====================入力可項目=============================
                        '数量
                        .Cells(lngRowCnt, 25).Value = CStr(rowData(ii).Item("Relay_SUR"))
                        '単価
                        .Cells(lngRowCnt, 26).Value = CStr(rowData(ii).Item("Relay_TANKA"))
                        '金額
                        .Cells(lngRowCnt, 27).Value = CStr(rowData(ii).Item("Relay_KIN"))

                        '銀行が0指定の場合は三山目に設定する
                    ElseIf PI_DenBnrCd = "0" Then
                        '=====================入力不可項目===========================
                        'データNo.
                        .Cells(lngRowCnt, 28).Value = CStr(rowData(ii).Item("Relay_DATA_NO"))
                        '伝票番号
                        .Cells(lngRowCnt, 29).Value = CStr(rowData(ii).Item("Relay_DEN_NO")).Trim()
                        '伝票日付
                        .Cells(lngRowCnt, 31).Text = Com06_DayFmt(rowData(ii).Item("Relay_DEN_YMD"))
                        '行No.
                        If CStr(rowData(ii).Item("Relay_LINE_NO")).Trim() = "0" Then
                            ' Line-number cell of the code "0" block (28+2). It is left blank for
                            ' 0.
                            .Cells(lngRowCnt, 30).Text = ""
                        Else
                            ' Non-zero line number for the code "0" block.
                            .Cells(lngRowCnt, 30).Text = rowData(ii).Item("Relay_LINE_NO")
                        End If
                        '相手先コード・名称
                        .Cells(lngRowCnt, 32).Text = rowData(ii).Item("Relay_TOKSIR_RM")
                        '品名
                        .Cells(lngRowCnt, 33).Text = rowData(ii).Item("Relay_HIN_NM1")

                        '=====================入力可項目=============================
                        '数量
                        .Cells(lngRowCnt, 34).Value = CStr(rowData(ii).Item("Relay_SUR"))
                        '単価
                        .Cells(lngRowCnt, 35).Value = CStr(rowData(ii).Item("Relay_TANKA"))
                        '金額
                        .Cells(lngRowCnt, 36).Value = CStr(rowData(ii).Item("Relay_KIN"))

                        '銀行が1指定の場合は四山目に設定する
                    ElseIf PI_DenBnrCd = "1" Then
                        '=====================入力不可項目===========================
                        'データNo.
                        .Cells(lngRowCnt, 37).Value = CStr(rowData(ii).Item("Relay_DATA_NO"))
                        '伝票番号
                        .Cells(lngRowCnt, 38).Value = CStr(rowData(ii).Item("Relay_DEN_NO")).Trim()
                        '伝票日付
                        .Cells(lngRowCnt, 40).Text = Com06_DayFmt(rowData(ii).Item("Relay_DEN_YMD"))
                        '行No.
                        If CStr(rowData(ii).Item("Relay_LINE_NO")).Trim() = "0" Then
                            ' Line-number cell of the code "1" block (37+2). It is left blank for
                            ' 0.
                            .Cells(lngRowCnt, 39).Text = ""
                        Else
                            ' Non-zero line number for the code "1" block.
                            .Cells(lngRowCnt, 39).Text = rowData(ii).Item("Relay_LINE_NO")
                        End If
                        '相手先コード・名称
                        .Cells(lngRowCnt, 41).Text = rowData(ii).Item("Relay_TOKSIR_RM")
                        '品名
                        .Cells(lngRowCnt, 42).Text = rowData(ii).Item("Relay_HIN_NM1")

                        '=====================入力可項目=============================
                        '数量
                        .Cells(lngRowCnt, 43).Value = CStr(rowData(ii).Item("Relay_SUR"))
                        '単価
                        .Cells(lngRowCnt, 44).Value = CStr(rowData(ii).Item("Relay_TANKA"))
                        '金額
                        .Cells(lngRowCnt, 45).Value = CStr(rowData(ii).Item("Relay_KIN"))

                        '銀行がH指定の場合は五山目に設定する
                    ElseIf PI_DenBnrCd = "H" Then
                        '=====================入力不可項目===========================
                        'データNo.
                        .Cells(lngRowCnt, 46).Value = CStr(rowData(ii).Item("Relay_DATA_NO"))
                        '伝票番号
                        .Cells(lngRowCnt, 47).Value = CStr(rowData(ii).Item("Relay_DEN_NO")).Trim()
                        '伝票日付
                        .Cells(lngRowCnt, 49).Text = Com06_DayFmt(rowData(ii).Item("Relay_DEN_YMD"))
                        '行No.
                        If CStr(rowData(ii).Item("Relay_LINE_NO")).Trim() = "0" Then
                            ' Line-number cell of the code "H" block (46+2). It is left blank for
                            ' 0.
                            .Cells(lngRowCnt, 48).Text = ""
                        Else
                            ' Non-zero line number for the code "H" block.
                            .Cells(lngRowCnt, 48).Text = rowData(ii).Item("Relay_LINE_NO")
                        End If
                        '相手先コード・名称
                        .Cells(lngRowCnt, 50).Text = rowData(ii).Item("Relay_TOKSIR_RM")
                        '品名
                        .Cells(lngRowCnt, 51).Text = rowData(ii).Item("Relay_HIN_NM1")

                        '=====================入力可項目=============================
                        '数量
                        .Cells(lngRowCnt, 52).Value = CStr(rowData(ii).Item("Relay_SUR"))
                        '単価
                        .Cells(lngRowCnt, 53).Value = CStr(rowData(ii).Item("Relay_TANKA"))
                        '金額
                        .Cells(lngRowCnt, 54).Value = CStr(rowData(ii).Item("Relay_KIN"))

                        '銀行が7指定の場合は六山目に設定する
                    ElseIf PI_DenBnrCd = "7" Then
                        '=====================入力不可項目===========================
                        'データNo.
                        .Cells(lngRowCnt, 55).Value = CStr(rowData(ii).Item("Relay_DATA_NO"))
                        '伝票番号
                        .Cells(lngRowCnt, 56).Value = CStr(rowData(ii).Item("Relay_DEN_NO")).Trim()
                        '伝票日付
                        .Cells(lngRowCnt, 58).Text = Com06_DayFmt(rowData(ii).Item("Relay_DEN_YMD"))
                        '行No.
                        If CStr(rowData(ii).Item("Relay_LINE_NO")).Trim() = "0" Then
                            ' Line-number cell of the code "7" block (55+2). It is left blank for
                            ' 0.
                            .Cells(lngRowCnt, 57).Text = ""
                        Else
                            ' Non-zero line number for the code "7" block.
                            .Cells(lngRowCnt, 57).Text = rowData(ii).Item("Relay_LINE_NO")
                        End If
                        '相手先コード・名称
                        .Cells(lngRowCnt, 59).Text = rowData(ii).Item("Relay_TOKSIR_RM")
                        '品名
                        .Cells(lngRowCnt, 60).Text = rowData(ii).Item("Relay_HIN_NM1")

                        '=====================入力可項目=============================
                        '数量
                        .Cells(lngRowCnt, 61).Value = CStr(rowData(ii).Item("Relay_SUR"))
                        '単価
                        .Cells(lngRowCnt, 62).Value = CStr(rowData(ii).Item("Relay_TANKA"))
                        '金額
                        .Cells(lngRowCnt, 63).Value = CStr(rowData(ii).Item("Relay_KIN"))

                        '銀行がA指定の場合は七山目に設定する
                    ElseIf PI_DenBnrCd = "A" Then
                        '=====================入力不可項目===========================
                        'データNo.
                        .Cells(lngRowCnt, 64).Value = CStr(rowData(ii).Item("Relay_DATA_NO"))
                        '伝票番号
                        .Cells(lngRowCnt, 65).Value = CStr(rowData(ii).Item("Relay_DEN_NO")).Trim()
                        '伝票日付
                        .Cells(lngRowCnt, 67).Text = Com06_DayFmt(rowData(ii).Item("Relay_DEN_YMD"))
                        '行No.
                        If CStr(rowData(ii).Item("Relay_LINE_NO")).Trim() = "0" Then
                            ' Line-number cell of the code "A" block (64+2). It is left blank for
                            ' 0.
                            .Cells(lngRowCnt, 66).Text = ""
                        Else
                            ' Non-zero line number for the code "A" block.
                            .Cells(lngRowCnt, 66).Text = rowData(ii).Item("Relay_LINE_NO")
                        End If
                        '相手先コード・名称
                        .Cells(lngRowCnt, 68).Text = rowData(ii).Item("Relay_TOKSIR_RM")
                        '品名
                        .Cells(lngRowCnt, 69).Text = rowData(ii).Item("Relay_HIN_NM1")

                        '=====================入力可項目=============================
                        '数量
                        .Cells(lngRowCnt, 70).Value = CStr(rowData(ii).Item("Relay_SUR"))
                        '単価
                        .Cells(lngRowCnt, 71).Value = CStr(rowData(ii).Item("Relay_TANKA"))
                        '金額
                        .Cells(lngRowCnt, 72).Value = CStr(rowData(ii).Item("Relay_KIN"))

                    End If

                Next ii

            End With

            ' When the sheet already had enough rows, the difference is zero or negative and is
            ' reported as 0. Example: RowCount 20, first row 8 and 5 rows give -7, which becomes
            ' 0.
            If lngAddRowCnt < 0 Then lngAddRowCnt = 0
            ' On success the result is the number of rows appended, not the number of rows
            ' written.
            ShowData_MeisaiRelay = lngAddRowCnt

        Catch ex As Exception
            ' GetFrame(0) of a stack trace created here is this method's own frame, so the message
            ' names this class and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' Runs on success, on Exit Try and after a caught exception. Only the caught-exception
            ' path sets strMsg.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Draws borders over PI_RowCount rows starting at PI_TopRow, across every column: a
    ''' double-line outline, thin inner lines, and a dash-dot-dot divider before each block's
    ''' voucher-number column. It returns 0 on success and -255 if an exception is caught.
    ''' </summary>
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer, ByVal PI_RowCount As Integer) As Integer

        Dim strMsg As String = ""
        ' Stays -255 unless every border call completes.
        SpdWriteKeisen = -255

        Try
            ' blnKEISEN is never assigned, so its side of the outer outline is passed as Nothing.
            Dim blnKEISEN As ComplexBorderSide = Nothing
            Dim blnHIDARI_KEISEN As ComplexBorderSide = Nothing
            Dim blnUE_KEISEN As ComplexBorderSide = Nothing
            Dim blnSHITA_KEISEN As ComplexBorderSide = Nothing

            ' CellRange takes a start row, a start column, a row count and a column count, so
            ' PI_RowCount is a count here, not an end row.
            With Me.spdMain.ActiveSheet

                '罫線の設定
                'ブックの外枠と内枠で設定する罫線をわける
                'セル範囲設定 ※外枠を大外
                Dim outrange As New CellRange(PI_TopRow, 0, PI_RowCount, .ColumnCount)

                'ブックの外枠の罫線設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                ' The same double-line side objects are reused below for the last side of each
                ' block divider.
                blnUE_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                blnSHITA_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
                ' The outline border gets double lines on three sides. Its second argument is
                ' blnKEISEN, which is Nothing.
                .SetOutlineBorder(outrange, New ComplexBorder(blnHIDARI_KEISEN, blnKEISEN, blnUE_KEISEN, blnSHITA_KEISEN))

                '内枠の罫線設定
                Dim Inrange As New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
                ' Only the first side of the inner border is set (a thin line). The other three
                ' arguments are Nothing.
                .SetInsideBorder(outrange, New ComplexBorder(Inrange, Nothing, Nothing, Nothing))

                '縦線の設定

                '1山目各列間の罫線設定
                'セル範囲を設定
                'セル範囲 伝票番号列
                Dim DenNo1Range As New CellRange(PI_TopRow, 11, PI_RowCount, 1)

                '罫線スタイルを二点鎖線に設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDot)
                ' The divider range is the single voucher-number column of block 1 (column 11).
                ' The first side is dash-dot-dot, and the last side reuses the double line made
                ' for the outer outline.
                .SetOutlineBorder(DenNo1Range, New ComplexBorder(blnHIDARI_KEISEN, Nothing, Nothing, blnSHITA_KEISEN))

                'セル範囲 2山目伝票番号列
                Dim DenNo2Range As New CellRange(PI_TopRow, 20, PI_RowCount, 1)

                '罫線スタイルを二点鎖線に設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDot)
                ' Same divider on the block 2 voucher-number column (20).
                .SetOutlineBorder(DenNo2Range, New ComplexBorder(blnHIDARI_KEISEN, Nothing, Nothing, blnSHITA_KEISEN))

                'セル範囲 3山目伝票番号列
                Dim DenNo3Range As New CellRange(PI_TopRow, 29, PI_RowCount, 1)

                '罫線スタイルを二点鎖線に設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDot)
                ' Same divider on the block 3 voucher-number column (29).
                .SetOutlineBorder(DenNo3Range, New ComplexBorder(blnHIDARI_KEISEN, Nothing, Nothing, blnSHITA_KEISEN))

                'セル範囲 4山目伝票番号列
                Dim DenNo4Range As New CellRange(PI_TopRow, 38, PI_RowCount, 1)

                '罫線スタイルを二点鎖線に設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDot)
                ' Same divider on the block 4 voucher-number column (38).
                .SetOutlineBorder(DenNo4Range, New ComplexBorder(blnHIDARI_KEISEN, Nothing, Nothing, blnSHITA_KEISEN))

                'セル範囲 5山目伝票番号列
                Dim DenNo5Range As New CellRange(PI_TopRow, 47, PI_RowCount, 1)

                '罫線スタイルを二点鎖線に設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDot)
                ' Same divider on the block 5 voucher-number column (47).
                .SetOutlineBorder(DenNo5Range, New ComplexBorder(blnHIDARI_KEISEN, Nothing, Nothing, blnSHITA_KEISEN))

                'セル範囲 6山目伝票番号列
                Dim DenNo6Range As New CellRange(PI_TopRow, 56, PI_RowCount, 1)

                '罫線スタイルを二点鎖線に設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDot)
                ' Same divider on the block 6 voucher-number column (56).
                .SetOutlineBorder(DenNo6Range, New ComplexBorder(blnHIDARI_KEISEN, Nothing, Nothing, blnSHITA_KEISEN))

                'セル範囲 7山目伝票番号列
                Dim DenNo7Range As New CellRange(PI_TopRow, 65, PI_RowCount, 1)

                '罫線スタイルを二点鎖線に設定
                blnHIDARI_KEISEN = New ComplexBorderSide(ComplexBorderSideStyle.DashDotDot)
                ' Same divider on the block 7 voucher-number column (65). These seven columns
                ' match the right-aligned voucher-number columns styled in ShowData_MeisaiRelay.
                .SetOutlineBorder(DenNo7Range, New ComplexBorder(blnHIDARI_KEISEN, Nothing, Nothing, blnSHITA_KEISEN))

            End With

            ' Reached only when no border call threw.
            SpdWriteKeisen = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The error text is built the same way as in ShowData_MeisaiRelay: the exception
            ' message, then the class and the method name.
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                ' The warning box uses C_XLS_SHEET_NM_MEI as its caption, as the other methods
                ' here do.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Applies a screen mode by setting pnl1 or spdMain visibility and the F5 to F11 key states
    ''' through SyoriBtnChg, then records the mode in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try

            Select Case PI_Mode
                ' The error state hides pnl1 and disables F5 to F11.
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' The initial state shows pnl1 but keeps F5 to F11 disabled, the same key states
                ' as InitErr.
                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Display mode leaves pnl1 as it was, keeps F5 to F10 disabled and enables only
                ' F11.
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    ' spdMain is made visible before it is given focus.
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                ' An unrecognized mode changes no controls but builds an error message, which
                ' Finally shows.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' m_mode is set even after the Case Else branch, because that branch only fills strMsg
            ' and throws nothing. It is skipped only when an exception is raised first.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name

        Finally
            ' One message box covers both the invalid-mode text and caught exceptions.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

End Class
