' Resets a voucher grid screen, loads one item list for each of five voucher types into the shared
' MDL_Main.g_DenBnr array, and draws a chosen list into its sheet of spd1.
' HensuuClear_On_DataInput empties all five sheets, the saved cell position and editor,
' m_GamenKyoka and every g_DenBnr entry. Read_C82_BUGYO then fills each KmkLst through
' m_clsBugyo.GetMstLst and gives default flags to items whose ExistFlg is not set. SetSpdFromList
' renders one list, so it must run after the load. It also reads m_GamenKyoka.EditValue and leaves
' the first editable cell in m_curRow and m_curCol.
Option Strict Off
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_C82_001
    Inherits MiteRio.FRM_COM01_001

#Region "共有宣言、定数定義"
    '画面名称定数
    'SPD情報

    '現在のセル行位置（データ修正モード時・・・データ削除・データ更新にて使用）

    '現在のセル列位置（データ修正モード時・・・データ削除・データ更新にて使用）

    '現在のセルのエディター（データ修正モード時・・・データ削除にて使用）

    '画面許可

#End Region

    '-------------------------------------------------------------------------------
    '   機能      :項目初期化処理
    '  
    '   返り値    :なし
    '  
    '   機能説明  :
    '  
    '   備考      :
    '-------------------------------------------------------------------------------
    Private Sub HensuuClear_On_DataInput()
        ' strErrMsg stays empty unless the Catch fills it, and the Finally shows a message box
        ' only when it is non-empty, so a failure is reported to the user but never rethrown to
        ' the caller.
        Dim strErrMsg As String

        strErrMsg = ""
        Try
            'データ表示イベント時にクリア処理をした場合にクリアすべき変数をここに記述します
            m_curRow = -1                                   '現在のセル行位置退避
            m_curCol = -1                                   '現在のセル列位置退避
            ' The open cell editor is hidden before its reference is dropped, so it does not stay
            ' on screen over rows that are about to be removed.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()                          '現在のセルエディターを非表示
                m_curEditor = Nothing
            End If

            'SPDのデータ部をクリア
            spd1.Sheets((MDL_Main.DenBnrIdx.Uri)).RowCount = 0
            ' Setting RowCount to 0 removes every data row of a sheet, and the same is done for
            ' each of the five voucher sheets.
            spd1.Sheets((MDL_Main.DenBnrIdx.Sir)).RowCount = 0
            spd1.Sheets((MDL_Main.DenBnrIdx.Nyk)).RowCount = 0
            spd1.Sheets((MDL_Main.DenBnrIdx.Sha)).RowCount = 0
            spd1.Sheets((MDL_Main.DenBnrIdx.Jdo)).RowCount = 0

            '編集許可
            m_GamenKyoka.Initialize()

            '売上伝票データのクリア
            MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Uri).Initialize(MDL_Main.DenBnrIdx.Uri)
            '仕入伝票データのクリア
            MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Sir).Initialize(MDL_Main.DenBnrIdx.Sir)
            '入金伝票データのクリア
            MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Nyk).Initialize(MDL_Main.DenBnrIdx.Nyk)
            '出金伝票データのクリア
            MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Sha).Initialize(MDL_Main.DenBnrIdx.Sha)
            '振替伝票データのクリア
            MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Jdo).Initialize(MDL_Main.DenBnrIdx.Jdo)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message gives the
            ' exception text followed by this class and method name.
            Dim objStcFrm As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStcFrm.GetMethod().ReflectedType.ToString & vbCrLf & objStcFrm.GetMethod().Name

        Finally
            'エラー
            If strErrMsg <> "" Then
                ' The screen-name constant is used as the caption of the error box.
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#Region "■C82_BUGYO"
    '-------------------------------------------------------------------------------
    '   機能      :BUGYOテーブルの読込処理
    '  
    '   返り値    :-255以下：失敗、0以上：Read件数      
    '  
    '   引き数    :PO_ErrMsg	(OUT)エラーメッセージ
    '  
    '   機能説明  :
    '  
    '   備考      :
    '-------------------------------------------------------------------------------
    Private Function Read_C82_BUGYO(ByRef PO_ErrMsg As String) As Integer
        ' intRet takes each GetMstLst result, and any negative value ends the load at once.
        Dim intRet As Integer
        Dim udtBugyo As CLS_C82_Bugyo.gtypBugyoKmk
        Dim i As Integer
        Dim j As Integer

        ' The result starts at -255, so every early Exit Function and the Catch report failure,
        ' and only a run that reaches the end returns 0.
        Read_C82_BUGYO = -255
        Try
            ' The message is cleared first, so a caller sees empty text on success; when GetMstLst
            ' fails, whatever it wrote into PO_ErrMsg is passed back unchanged.
            PO_ErrMsg = ""

            'BUGYOテーブル:売上伝票データの読込
            intRet = m_clsBugyo.GetMstLst("5", CInt(MDL_Main.g_nTenkiKbn), MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Uri).KmkLst, PO_ErrMsg, "")
            ' The load stops at the first failure, so the lists loaded before it stay filled and
            ' the later lists keep whatever Initialize left in them.
            If intRet < 0 Then
                Exit Function
            End If

            'BUGYOテーブル:仕入伝票データの読込
            intRet = m_clsBugyo.GetMstLst("1", CInt(MDL_Main.g_nTenkiKbn), MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Sir).KmkLst, PO_ErrMsg, "")
            If intRet < 0 Then
                Exit Function
            End If

            'BUGYOテーブル:入金伝票データの読込
            intRet = m_clsBugyo.GetMstLst("6", CInt(MDL_Main.g_nTenkiKbn), MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Nyk).KmkLst, PO_ErrMsg, "")
            If intRet < 0 Then
                Exit Function
            End If

            'BUGYOテーブル:出金伝票データの読込
            intRet = m_clsBugyo.GetMstLst("3", CInt(MDL_Main.g_nTenkiKbn), MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Sha).KmkLst, PO_ErrMsg, "")
            If intRet < 0 Then
                Exit Function
            End If

            'BUGYOテーブル:振替伝票データの読込
            intRet = m_clsBugyo.GetMstLst("9", CInt(MDL_Main.g_nTenkiKbn), MDL_Main.g_DenBnr(MDL_Main.DenBnrIdx.Jdo).KmkLst, PO_ErrMsg, "")
            If intRet < 0 Then
                Exit Function
            End If

            '伝票種類＝売上、仕入、入金、出金、振替
            For i = 0 To 4

                '件数分以下のループ
                With MDL_Main.g_DenBnr(i)
                    ' The outer loop indexes g_DenBnr with 0 to 4 directly, not with the named
                    ' DenBnrIdx values used in the calls above.
                    For j = 0 To .KmkLst.Count - 1
                        udtBugyo = CType(.KmkLst.Item(j), CLS_C82_Bugyo.gtypBugyoKmk)

                        ' Items with ExistFlg set are written back as loaded, and only the other
                        ' items receive the default values below.
                        If udtBugyo.ExistFlg Then
                            '既存である場合
                        Else
                            '存在しない場合は取得した値をＡＤ、Ｆｌに書き込む
                            udtBugyo.KAISYA_CD = FK01.gstrKaiCd                 '会社コード
                            udtBugyo.TENKI_KBN = MDL_Main.g_nTenkiKbn           '転記区分（aka、buk、kari）
                            udtBugyo.DENKU_CD = udtBugyo.C06_DENKU_CD           '伝票区分
                            udtBugyo.KESSAN_FL = Space(1)                       '決算Ｆｌ

                            ' When TENKI_KBN is 2 or 4, only the sixteen DENKU_CD codes listed
                            ' below take their flags from C06_UTIWAKE_FL, and every other code
                            ' gets 0 and 0. For any other TENKI_KBN, every item takes its flags
                            ' from C06_UTIWAKE_FL.
                            Select Case udtBugyo.TENKI_KBN
                                Case 2, 4
                                    '科目使用可能判定　※使用不可である場合は項目不要な行であると判定する
                                    Select Case Trim(udtBugyo.DENKU_CD)
                                        ' DENKU_CD is trimmed before the match. With TENKI_KBN 2,
                                        ' "610 " and Kasi give KARI_HJO_FL 0 and KASI_HJO_FL 1,
                                        ' while "620" gets 0 and 0 whatever its C06_UTIWAKE_FL is.
                                        Case "610", "611", "613", "614", _
                                             "680", "681", "683", "684", _
                                             "310", "311", "313", "314", _
                                             "380", "381", "383", "384"

                                            '科目対応有り
                                            Select Case udtBugyo.C06_UTIWAKE_FL
                                                ' Kari sets only the KARI flag, Kasi sets only the
                                                ' KASI flag, Both sets both, and any other value
                                                ' clears both.
                                                Case FKDef.genmUtiwakeFl.Kari
                                                    udtBugyo.KARI_HJO_FL = 1
                                                    udtBugyo.KASI_HJO_FL = 0
                                                Case FKDef.genmUtiwakeFl.Kasi
                                                    udtBugyo.KARI_HJO_FL = 0
                                                    udtBugyo.KASI_HJO_FL = 1
                                                Case FKDef.genmUtiwakeFl.Both
                                                    udtBugyo.KARI_HJO_FL = 1
                                                    udtBugyo.KASI_HJO_FL = 1
                                                Case Else
                                                    udtBugyo.KARI_HJO_FL = 0
                                                    udtBugyo.KASI_HJO_FL = 0
                                            End Select
                                        Case Else
                                            '科目対応なし
                                            udtBugyo.KARI_HJO_FL = 0
                                            udtBugyo.KASI_HJO_FL = 0
                                    End Select
                                ' Same mapping as the inner block, applied here without the code
                                ' filter.
                                Case Else
                                    '科目対応有り
                                    Select Case udtBugyo.C06_UTIWAKE_FL
                                        Case FKDef.genmUtiwakeFl.Kari
                                            udtBugyo.KARI_HJO_FL = 1
                                            udtBugyo.KASI_HJO_FL = 0
                                        Case FKDef.genmUtiwakeFl.Kasi
                                            udtBugyo.KARI_HJO_FL = 0
                                            udtBugyo.KASI_HJO_FL = 1
                                        Case FKDef.genmUtiwakeFl.Both
                                            udtBugyo.KARI_HJO_FL = 1
                                            udtBugyo.KASI_HJO_FL = 1
                                        Case Else
                                            udtBugyo.KARI_HJO_FL = 0
                                            udtBugyo.KASI_HJO_FL = 0
                                    End Select
                            End Select
                        End If

                        ' Every item is stored back into its list at the same index, whether it
                        ' was changed or not.
                        .KmkLst.Item(j) = udtBugyo
                    Next

                End With

            Next

            ' 0 is returned only after all five lists are loaded and adjusted.
            Read_C82_BUGYO = 0

        Catch ex As Exception
            ' The Catch fills PO_ErrMsg and leaves the result at -255, so the lists may be only
            ' partly adjusted.
            Dim objStcFrm As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStcFrm.GetMethod().ReflectedType.ToString & vbCrLf & objStcFrm.GetMethod().Name

        End Try

    End Function
#End Region

    '-------------------------------------------------------------------------------
    '   機能      :構成要素をListからSPⅮへセットするサブルーチン
    '  
    '   返り値    :-255以下：失敗、0以上：Read件数
    '  
    '   引き数    :PI_DenBnrIdx   (IN) 伝票区分インデックス
    '            PO_ErrMsg	   (OUT)エラーメッセージ　.... ByRef  
    '  
    '   機能説明  :
    '  
    '   備考      :
    '-------------------------------------------------------------------------------    
    Private Function SetSpdFromList(ByVal PI_DenBnrIdx As MDL_Main.DenBnrIdx, ByRef PO_ErrMsg As String) As Integer
        ' Each list item takes a block of m_SpdInfo.DanSuu grid rows, and intRowIdx is the first
        ' row of the current block.
        Dim intRowIdx As Integer
        Dim i As Integer
        Dim j As Integer
        Dim strCAISYA_CD As String
        Dim k As Integer

        ' The result stays -255 unless the whole sheet is built, so the Catch returns failure.
        SetSpdFromList = -255

        Try

            'エラー文字列初期化
            PO_ErrMsg = ""

            'SPD初期化
            spd1.Sheets(PI_DenBnrIdx).RowCount = 0

            ' For each item, AddNewRow appends a new block at the sheet's current RowCount and
            ' labels it with the item number i + 1.
            For i = 0 To MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst.Count - 1
                Call SpdComm2.AddNewRow(m_SpdInfo, spd1.Sheets(PI_DenBnrIdx), spd1.Sheets(PI_DenBnrIdx).RowCount, SpdComm2.cellBorderType.Meisai_Top, CStr(i + 1))

                ' Fld(n).Dan is a row offset within the block and Fld(n).Retu is a column. With
                ' DanSuu 2, item 3 starts at row 6, so a field with Dan 1 lands on row 7.
                intRowIdx = i * m_SpdInfo.DanSuu

                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).DENKU_CD, False) '伝票区分コード
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu, MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).C06_DENKU_RM, False) '伝票区分名
                With MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i)
                    ' The kind text comes from C06_GENKAKE_FL, and for Mae, C06_MUKE_FUGO picks
                    ' between the two advance texts. Any unlisted value shows empty.
                    Select Case .C06_GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Kake
                            ' strCAISYA_CD is the scratch text for every cell written in this
                            ' loop, not only this one.
                            strCAISYA_CD = "掛"
                        Case FKDef.genmGenKakeFl.Cash
                            strCAISYA_CD = "現金"
                        Case FKDef.genmGenKakeFl.Mae
                            If .C06_MUKE_FUGO Then
                                strCAISYA_CD = "前受"
                            Else
                                strCAISYA_CD = "前払"
                            End If
                        Case Else
                            strCAISYA_CD = ""
                    End Select
                End With
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, strCAISYA_CD, False) '種類

                ' The edit column shows "編集" only for items whose DelChk is not set.
                If MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).DelChk Then
                    strCAISYA_CD = ""
                Else
                    strCAISYA_CD = "編集"
                End If
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, strCAISYA_CD, False) '編集
                Call SetCellValue_Boolean(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).DelChk, False) '削除　チェックボックス

                ' A flag shows "■" only when it equals 1; 0 and every other value show "□".
                If MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).KARI_BMN_FL = 1 Then
                    strCAISYA_CD = "■"
                Else
                    strCAISYA_CD = "□"
                End If
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, strCAISYA_CD, False) '部門　借方　FL

                With MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i)
                    ' A blank or all-space code shows as empty. Any other code is trimmed and
                    ' right-aligned to width 4, so "12 " becomes "  12", and longer codes are not
                    ' cut.
                    If Trim(.KARI_BMN) = "" Then
                        strCAISYA_CD = ""
                    Else
                        strCAISYA_CD = .KARI_BMN.Trim().PadLeft(4)
                    End If
                End With
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, strCAISYA_CD, False) '部門　借方　コード

                With MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i)
                    If Trim(.KARI_KMK) = "" Then
                        strCAISYA_CD = ""
                    Else
                        strCAISYA_CD = .KARI_KMK.Trim().PadLeft(4)
                    End If
                End With
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, strCAISYA_CD, False) '科目　借方　コード

                'ver9.0.0-0 残対応
                If MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).KARI_HJO_FL = 1 Then
                    strCAISYA_CD = "■"
                Else
                    strCAISYA_CD = "□"
                End If
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, strCAISYA_CD, False)

                With MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i)
                    If Trim(.KARI_HJO) = "" Then
                        strCAISYA_CD = ""
                    Else
                        strCAISYA_CD = .KARI_HJO.Trim().PadLeft(4)
                    End If
                End With
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, strCAISYA_CD, False)

                If MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).KASI_BMN_FL = 1 Then
                    strCAISYA_CD = "■"
                Else
                    strCAISYA_CD = "□"
                End If
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, strCAISYA_CD, False) '部門　貸方　FL

                With MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i)
                    If Trim(.KASI_BMN) = "" Then
                        strCAISYA_CD = ""
                    Else
                        strCAISYA_CD = .KASI_BMN.Trim().PadLeft(4)
                    End If
                End With
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, strCAISYA_CD, False) '部門　貸方　コード

                With MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i)
                    If Trim(.KASI_KMK) = "" Then
                        strCAISYA_CD = ""
                    Else
                        strCAISYA_CD = .KASI_KMK.Trim().PadLeft(4)
                    End If
                End With
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, strCAISYA_CD, False) '科目　貸方　コード

                'ver9.0.0-0 残対応
                If MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).KASI_HJO_FL = 1 Then
                    strCAISYA_CD = "■"
                Else
                    strCAISYA_CD = "□"
                End If
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, strCAISYA_CD, False)

                With MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i)
                    If Trim(.KASI_HJO) = "" Then
                        strCAISYA_CD = ""
                    Else
                        strCAISYA_CD = .KASI_HJO.Trim().PadLeft(4)
                    End If
                End With
                Call SetCellValue_String(spd1.Sheets(PI_DenBnrIdx), intRowIdx + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, strCAISYA_CD, False)

                '削除fkデータ以外はカラーグレーにする
                If MDL_Main.g_DenBnr(PI_DenBnrIdx).KmkLst(i).DelChk Then
                    For j = intRowIdx To intRowIdx + m_SpdInfo.DanSuu - 1
                        For k = m_SpdInfo.Fld(4).Retu + 1 To m_SpdInfo.ColCnt_Dsp - 1
                            Call SetCellState_Editable(spd1.Sheets(PI_DenBnrIdx), j, k, False)
                        Next k
                    Next j

                    spd1.Sheets(PI_DenBnrIdx).Cells(intRowIdx, m_SpdInfo.Fld(4).Retu + 1, intRowIdx + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = spdDeathRowBackColor

                End If
                ' The per-block cell-state routine runs for every item, deleted or not, and is
                ' given the block's first row.
                Call SpdSetCellState_OneLine(spd1.Sheets(PI_DenBnrIdx), intRowIdx)

            Next i

            '編集許可がない場合
            If m_GamenKyoka.EditValue = False Then
                With spd1.Sheets(PI_DenBnrIdx)
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SetCellState(spd1.Sheets(PI_DenBnrIdx), 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            ' Only a sheet with rows becomes active, so an empty list leaves the active sheet and
            ' the saved cell position as they were.
            If spd1.Sheets(PI_DenBnrIdx).RowCount > 0 Then
                spd1.ActiveSheetIndex = PI_DenBnrIdx
                With spd1
                    Dim intFreezeRow As Integer = 0
                    Dim intFreezeCol As Integer = 0
                    With .ActiveSheet
                        ' The active cell is first set at the first unfrozen cell and scrolled to
                        ' the top-left, so the view starts at the top of the scrollable area.
                        If .FrozenRowCount > 0 Then
                            intFreezeRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            intFreezeCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(intFreezeRow, intFreezeCol)
                    End With
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With
                With spd1
                    '次の入力可セルを探す
                    SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    'アクティブセル設定
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Nearest scrolls only as far as needed to bring the chosen cell into view.
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            ' 0 is returned only after every row is written and the active cell is set.
            SetSpdFromList = 0

        Catch ex As Exception
            ' On an exception the sheet keeps the rows added so far, and the caller gets -255 with
            ' the message.
            Dim objStcFrm As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStcFrm.GetMethod().ReflectedType.ToString & vbCrLf & objStcFrm.GetMethod().Name
        End Try
    End Function

End Class
