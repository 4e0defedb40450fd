Option Explicit On

''' <summary>　（FB方式）023 の SpdComm2 に無い、呼出し元（024 契約入力）が使う関数</summary>
Partial Public Module SpdComm2

    ''' <summary>　前のスキップしない編集セルを返す（Shift+Enter。NextEditableNoSkip の逆方向）</summary>
    ''' <param name="PI_SpdInfo">(I)スプレッド管理情報</param>
    ''' <param name="PI_Sheet">(I)スプレッド参照</param>
    ''' <param name="PI_Row">(I)起点となる行位置</param>
    ''' <param name="PI_Col">(I)起点となる列位置</param>
    ''' <param name="PO_BackRow">(O)移動先の行位置（移動先が見つからない場合はPI_Row に等しい）</param>
    ''' <param name="PO_BackCol">(O)移動先の列位置（移動先が見つからない場合はPI_Col に等しい）</param>
    Public Sub SearcBackCell(ByRef PI_SpdInfo As gtypSpdInfo, ByRef PI_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByRef PO_BackRow As Integer, ByRef PO_BackCol As Integer)
        Dim intFld As Integer
        Dim intFirstRow As Integer
        ' Both outputs start as the start cell, so if no earlier editable cell is found the caller
        ' gets the start cell back unchanged.
        PO_BackRow = PI_Row
        PO_BackCol = PI_Col
        ' 起点の項目（無ければその明細の末尾の次）から項目配列の逆順に、前の明細へと遡る
        If GetSpdFldIdx(PI_SpdInfo, PI_Row, PI_Col, intFld, intFirstRow) = FldIdxSearchResult.BlankCell Then
            ' For a BlankCell result, scanning begins at the last displayed field of that detail,
            ' because the inner loop starts at intFld - 1.
            intFld = PI_SpdInfo.FldCnt_Dsp
        End If
        ' Each detail spans DanSuu sheet rows, so stepping back by DanSuu visits the first row of
        ' each earlier detail; e.g. DanSuu 2 from row 4 checks 4, 2, then 0.
        For intRow As Integer = intFirstRow To 0 Step -PI_SpdInfo.DanSuu
            ' The loop starts one field before intFld, so the start field itself is never
            ' returned.
            For ii As Integer = intFld - 1 To 0 Step -1
                With PI_SpdInfo.Fld(ii)
                    ' A field sits at the detail's first row plus its Dan offset; a hidden row or
                    ' column rules the cell out.
                    If PI_Sheet.Rows(intRow + .Dan).Visible AndAlso PI_Sheet.Columns(.Retu).Visible AndAlso
                       SpdComm.GetCellState(PI_Sheet, intRow + .Dan, .Retu) = SpdComm.genmCellState.Editable_NoSkip Then
                        PO_BackRow = intRow + .Dan
                        PO_BackCol = .Retu
                        Exit Sub
                    End If
                End With
            Next
            ' Every earlier detail is searched from its last displayed field.
            intFld = PI_SpdInfo.FldCnt_Dsp
        Next
    End Sub

End Module
