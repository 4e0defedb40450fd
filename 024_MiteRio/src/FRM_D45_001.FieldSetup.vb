' Sets up the form's header input area and its detail spread. SetSpdInfo fills the shared
' m_SpdInfo table with each spread field's column, cell style and new-row value.
' SkipSetting_By_C11_KOUMOKU then reads the user's skip settings from C11_KOUMOKU and marks fields
' as skipped: header controls lose TabStop, and spread fields get IsSkip. It must run after
' SetSpdInfo, because SetSpdInfo re-initializes every Fld entry and resets IsSkip to False. Every
' routine takes an error message by reference and returns 0 on success or -255 on failure.
Option Explicit On
Option Infer Off

Imports FarPoint.Win.Spread   ' FpSpreadのコードを記述時に「FarPoint.Win.Spread.」を省略するために定義
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors   ' GcTextBoxのコードを記述時に「GrapeCity.Win.Editors.」を省略するために定義

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数宣言（スプレッドのスタイル定義体名）"
    ' チェックボックス
    ' テキスト（スプレッド定義体名「sty」と文字列「Text」の連結。他の定数も同様）
    ' テキスト（右寄せ）
    ' 日付
    ' 金額
    ' 整数
    ' 数量
    ' 単価
#End Region

    ' スプレッド情報関連

    ''' <summary>
    ''' スプレッド項目情報のセット
    ''' </summary>
    ''' <returns>0:成功、-255:失敗</returns>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' The result starts at failure, so a GoTo to the end label or a caught exception returns
        ' -255. Only a full pass through both loops sets 0.
        SetSpdInfo = -255

        Try
            ' 変数初期化
            PO_ErrMsg = ""
            ' m_SpdInfo is form-level state that the spread setup reads later; the counts set here
            ' must match the fldId enum and the two loops below.
            With m_SpdInfo
                .DanSuu = 1                 ' 表示行数＝1
                .ColCnt_Dsp = 0             ' 表示列数クリア（項目定義ループの中で値をセットしていく）
                .ColCnt_All = 0             ' 全列数クリア（項目定義ループの中で値をセットしていく）
                .FldCnt_Dsp = 12             ' 表示項目数
                .FldCnt_All = 14            ' 全項目数
                ' Sizes Fld to FldCnt_All entries, 14 here, indexed 0 to 13; both loops below
                ' index into this array by fldId value.
                ReDim .Fld(.FldCnt_All - 1) ' 配列変数サイズの再定義
                ' ブランクセル関連の情報セット
                .BlankCellStyleNm = C_STYLENAME_TEXT ' スタイル定義体「styText」
                ' Cells with no field behind them get the text style and an empty string.
                .BlankCellValue = ""
            End With

            ' 列位置カウンタ初期化
            Dim intCol As Integer = 0
            ' 行位置カウンタ初期化
            Dim intRow As Integer = 0

            ' -----------------------------------------------------------------
            ' -- ★以下項目定義ループ★ --
            ' --　スプレッドのカラム設定の前に行う事。
            ' -----------------------------------------------------------------
            With m_SpdInfo
                ' The same index and the same intCol counter carry on into the second loop, so
                ' hidden columns sit to the right of the last visible column.
                Dim FldIdx As Integer
                ' Visible fields: each gets defaults first, then its Case sets the style and the
                ' value a new row starts with. The value type follows the cell kind: False for
                ' check boxes, "" for text and date, 0D for decimal amounts.
                For FldIdx = 0 To fldId.Count_Dsp - 1
                    With m_SpdInfo.Fld(FldIdx)
                        ' 項目インデックス初期化
                        .Initialize()
                        ' 項目インデックスセット（デバッグ用）
                        .Nm = CType(FldIdx, fldId).ToString
                        ' 表示対象フラグセット（デフォルトは表示）
                        .IsDisp = True
                        ' 項目スキップフラグセット（デフォルトはスキップ対象外）
                        .IsSkip = False
                        ' 新規行の編集可否
                        .CanEditAsNewRow = False
                        ' 列位置セット（見出し１段目とリンク）
                        .Retu = intCol
                        ' 行位置セット
                        .Dan = intRow

                        ' Each Case moves intCol on by one, so visible fields take consecutive
                        ' columns from 0 in enum order. Of these fields, only BIKOU and STOP_FL
                        ' are editable on a new row.
                        Select Case FldIdx
                            Case fldId.DelChk
                                ' チェックボックス
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                intCol += 1
                            Case fldId.URI_YMD
                                ' 見積日付
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""
                                intCol += 1
                            Case fldId.Yotei_SUR
                                ' 見積数量
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D
                                intCol += 1
                            Case fldId.Yotei_TANKA
                                ' 見積単価
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                                intCol += 1
                            Case fldId.Yotei_KIN
                                ' 見積金額
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                                intCol += 1
                            Case fldId.Yotei_GENTANKA
                                ' 見積原単価
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                                intCol += 1
                            Case fldId.Yotei_GEN_ZEIOFF
                                ' 見積原価（税抜）
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                                intCol += 1
                            Case fldId.SOUKO_CD
                                ' 倉庫コード
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                intCol += 1
                            Case fldId.SOUKO_RM
                                ' 倉庫名
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                intCol += 1
                            Case fldId.BIKOU
                                ' 備考
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                                intCol += 1
                            Case fldId.STOP_FL
                                ' 中止
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True
                                intCol += 1
                            Case fldId.URI_DEN_NO
                                ' SEQ
                                .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                                .ValueAsNewRow = ""
                                intCol += 1
                            ' An index with no Case means the enum and this routine have drifted
                            ' apart. The GoTo leaves the method with -255 and the message, and the
                            ' layout is left half built.
                            Case Else
                                ' 上記に該当しない列インデックスの場合、エラー
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                GoTo SetSpdInfo_EndPath
                        End Select
                        ' 表示列数・全列数の確定
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If
                    End With
                Next

                ' Hidden fields: not displayed and always skipped. They take the next free columns
                ' after the visible ones and start new rows as integer 0.
                For FldIdx = fldId.MEI_SEQ To fldId.URI_DATA_NO
                    With m_SpdInfo.Fld(FldIdx)
                        ' 項目インデックス初期化
                        .Initialize()
                        ' 項目インデックスセット（デバッグ用）
                        .Nm = CType(FldIdx, fldId).ToString
                        ' 表示対象フラグセット（非表示）
                        .IsDisp = False
                        ' 項目スキップフラグセット（スキップ対象）
                        .IsSkip = True
                        ' 新規行の編集可否
                        .CanEditAsNewRow = False
                        ' 列位置セット（見出し１段目とリンク）
                        .Retu = intCol
                        ' 行位置セット
                        .Dan = intRow

                        Select Case FldIdx
                            Case fldId.MEI_SEQ
                                ' Dummy
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case fldId.URI_DATA_NO
                                ' Dummy2
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case Else
                                ' 上記に該当しない列インデックスの場合、エラー
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                GoTo SetSpdInfo_EndPath
                        End Select
                        ' 表示列数・全列数の確定
                        intCol += 1
                        ' Only the total column count grows here, so hidden columns never count as
                        ' displayed. With 12 visible columns, MEI_SEQ at Retu 12 makes ColCnt_All
                        ' 13, and URI_DATA_NO at Retu 13 makes it 14.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If
                    End With
                Next
            End With
            SetSpdInfo = 0

        Catch ex As Exception
            ' Frame 0 of a trace built here is this method, so the message ends with this class
            ' and method name after the exception text.
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

' Both the normal path and the mismatch GoTo arrive here and return the current result.
SetSpdInfo_EndPath:
        Return SetSpdInfo
    End Function
    ''' <summary>
    ''' ショートカットキー設定
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Starts at failure; only a call to CtlDef.SetShortcuts that returns without an exception
        ' sets 0.
        SetShortcutsAll = -255

        ' The list is cleared and never filled, so an empty array is what goes to
        ' CtlDef.SetShortcuts.
        Dim colDisabled As New List(Of String)

        Try
            ' 変数初期化
            PO_ErrMsg = ""

            ' スキップするコントロールに設定されているショートカットを解除する。
            colDisabled.Clear()

            ' Registers shortcuts on GcShortcut1 for this form, passing the empty list and False.
            CtlDef.SetShortcuts(Me, GcShortcut1, colDisabled.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' Reads the skip settings for the current user and company, and applies each flagged item
    ''' either to a header control or to a spread field. Returns 0 when settings were applied or
    ''' none exist, and -255 on a read failure or an exception.
    ''' </summary>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) _
        As Integer

        ' Every failure path jumps to the end label or falls out of Catch, so this initial -255 is
        ' what such paths return.
        SkipSetting_By_C11_KOUMOKU = -255

        ' Holds the status from ExecuteAdapter. Ok means rows were found, Inv means no rows;
        ' anything else is treated as a read failure.
        Dim typErr As Com01Def.Com01Err
        Dim strSelect As String

        ' Kept outside Try so that Finally can dispose whichever DataSet is current.
        Dim dstMst As DataSet = Nothing

        Try
            ' 変数初期化
            PO_ErrMsg = ""

            strSelect = ""
            strSelect += "SELECT"
            strSelect += " A.* "
            strSelect += "FROM"
            strSelect += " C11_KOUMOKU AS A "
            strSelect += "WHERE"
            strSelect += " A.DEN_BNR_CD = 'H' AND"
            ' Single quotes in the user and company codes are doubled so they stay inside the SQL
            ' string literals.
            strSelect += " A.TAN_CD = '" & Replace(gstrInpMan, "'", "''") & "' AND"
            strSelect += " A.SIYO_KBN = 1 AND"
            strSelect += " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dstMst = New DataSet
            ' First lookup: rows for this user with DEN_BNR_CD 'H', SIYO_KBN 1 and the current
            ' company.
            typErr = gcnnMain.ExecuteAdapter(strSelect, dstMst, "")
            Select Case typErr
                Case Com01Def.Com01Err.Ok
                    ' 処理なし

                Case Com01Def.Com01Err.Inv
                    ' 該当データなしの場合
                    strSelect = ""
                    strSelect += "SELECT"
                    strSelect += " A.* "
                    strSelect += "FROM"
                    strSelect += " C11_KOUMOKU AS A "
                    strSelect += "WHERE"
                    strSelect += " A.DEN_BNR_CD = 'H' AND"
                    strSelect += " RTRIM(A.TAN_CD) = '' AND"
                    strSelect += " A.SIYO_KBN = 1 AND"
                    strSelect += " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                    ' The DataSet from the first query is replaced without Dispose; only the one
                    ' held at the end is disposed in Finally.
                    dstMst = New DataSet
                    typErr = gcnnMain.ExecuteAdapter(strSelect, dstMst, "")
                    Select Case typErr
                        Case Com01Def.Com01Err.Ok
                            ' 処理なし

                        Case Com01Def.Com01Err.Inv
                            ' With no user rows and no shared rows, nothing is skipped, and that
                            ' still counts as success.
                            SkipSetting_By_C11_KOUMOKU = 0
                            GoTo Label_END

                        Case Else
                            PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                            GoTo SkipSetting_By_C11_KOUMOKU_EndPath
                    End Select

                Case Else
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    GoTo SkipSetting_By_C11_KOUMOKU_EndPath
            End Select

            ' A row acts only when CHECK_FL is 1. A null or non-numeric CHECK_FL makes CInt throw,
            ' and the Catch turns that into -255.
            For ii As Integer = 0 To dstMst.Tables(0).Rows.Count - 1
                If CInt(dstMst.Tables(0).Rows(ii).Item("CHECK_FL")) = 1 Then
                    ' KOUMOKU is trimmed before matching, so padded names from the table still
                    ' match. Names with no Case here are ignored.
                    Select Case Trim(CStr(dstMst.Tables(0).Rows(ii).Item("KOUMOKU")))
                        Case "MIT_NO"
                            ' Header items are skipped by taking them out of the Tab order; the
                            ' control stays visible and enabled.
                            txtMitNo.TabStop = False

                        Case "HIN_NM1"
                            txtHinNm1.TabStop = False

                        Case "KIKAKU"
                            txtKikaku.TabStop = False

                        Case "SUR"
                            txtSur.TabStop = False

                        Case "TANI_NM"
                            cboTaniNm.TabStop = False

                        Case "TANKA"
                            txtTanka.TabStop = False

                        Case "GENTANKA"
                            txtGentanka.TabStop = False

                        Case "KIKAN_YM_FROM"
                            txtKikanYmFrom.TabStop = False

                        Case "KIKAN_YM_TO"
                            txtKikanYmTo.TabStop = False

                        Case "KEIJO_DD"
                            txtKeijoDD.TabStop = False

                        Case "KIN"
                            txtKin.TabStop = False

                        Case "ZEI"
                            txtZei.TabStop = False

                        Case "KAZEI_CD"
                            cboKazei.TabStop = False

                        Case "GEN_ZEIOFF"
                            txtGenZeioff.TabStop = False

                        Case "KYK_YMD"
                            txtKykYmd.TabStop = False

                        Case "SIME_YMD"
                            txtSimeYmd.TabStop = False

                        Case "DEN_YMD"
                            txtDenYmd.TabStop = False

                        Case "TAN_CD"
                            txtTanCd.TabStop = False

                        Case "GOTANTOU"
                            txtGotantou.TabStop = False

                        Case "NOUNYU_CD"
                            txtNounyuCd.TabStop = False

                        Case "NOUNYU_NM1"
                            txtNounyuNm1.TabStop = False

                        Case "NOUNYU_NM2"
                            txtNounyuNm2.TabStop = False

                        Case "POST_NO"
                            txtPostNo.TabStop = False

                        Case "ADR1"
                            txtAdr1.TabStop = False

                        Case "ADR2"
                            txtAdr2.TabStop = False

                        Case "TELNO"
                            txtTelNo.TabStop = False

                        Case "FAXNO"
                            txtFaxNo.TabStop = False

                        Case "BUSYO_CD"
                            txtBusyoCd.TabStop = False

                        Case "BUSYO_NM"
                            txtBusyoNm.TabStop = False

                        Case "TIKU_CD"
                            txtTikuCd.TabStop = False

                        Case "TOKSK_TNO"
                            txtTokskTno.TabStop = False

                        Case "KENMEI"
                            txtKenmei.TabStop = False

                        Case "TEKI_CD"
                            txtTekiCd.TabStop = False

                        Case "TEKI_NM1"
                            txtTekiNm1.TabStop = False

                        Case "TEKI_NM2"
                            txtTekiNm2.TabStop = False

                        Case "MEMO"
                            ' The memo button is listed under the item name MEMO.
                            btnMemo.TabStop = False

                        Case "URI_YMD"
                            ' Spread items are skipped through their m_SpdInfo entry instead,
                            ' which is why SetSpdInfo has to have filled Fld first.
                            m_SpdInfo.Fld(fldId.URI_YMD).IsSkip = True

                        Case "YOTEI_SUR"
                            m_SpdInfo.Fld(fldId.Yotei_SUR).IsSkip = True

                        Case "YOTEI_TANKA"
                            m_SpdInfo.Fld(fldId.Yotei_TANKA).IsSkip = True

                        Case "YOTEI_KIN"
                            m_SpdInfo.Fld(fldId.Yotei_KIN).IsSkip = True

                        Case "YOTEI_GENTANKA"
                            m_SpdInfo.Fld(fldId.Yotei_GENTANKA).IsSkip = True

                        Case "YOTEI_GEN_ZEIOFF"
                            m_SpdInfo.Fld(fldId.Yotei_GEN_ZEIOFF).IsSkip = True

                        Case "SOUKO_CD"
                            m_SpdInfo.Fld(fldId.SOUKO_CD).IsSkip = True

                        Case "BIKOU"
                            m_SpdInfo.Fld(fldId.BIKOU).IsSkip = True

                        Case "STOP_FL"
                            m_SpdInfo.Fld(fldId.STOP_FL).IsSkip = True

                    End Select
                End If
            Next

            ' Success is reached only after every row has been read.
            SkipSetting_By_C11_KOUMOKU = 0

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
            ' Jumping out of Catch still runs Finally before control reaches the end label.
            GoTo SkipSetting_By_C11_KOUMOKU_EndPath
        Finally
            ' Dispose is wrapped so that a failure while cleaning up cannot replace the result or
            ' the message set above.
            Try
                If dstMst IsNot Nothing Then
                    dstMst.Dispose()
                    dstMst = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

' The no-settings exit and the failure exit share this return.
Label_END:
SkipSetting_By_C11_KOUMOKU_EndPath:
        Return SkipSetting_By_C11_KOUMOKU

    End Function
    ''' <summary>
    ''' ヘッダーインプットマンの空いている部分を詰める。
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        ' Starts at failure; set to 0 only when both passes and the height change finish.
        ShrinkHeaderPanel = -255

        ' Both variables are reassigned by the For Each loops below before they are read.
        Dim ctlPanel As Control = New Control
        Dim ctlWk As Control = New Control
        Dim blnVisible As Boolean

        ' The lowest bottom edge seen so far; it stays 0 when no panel is visible.
        Dim intTopMax As Integer = 0

        Try
            PO_ErrMsg = ""

            '入力パネル内部には直接アイテムがなく、入力項目は全てPanel内部に配置されている前提
            '入力項目のPanelの表示・非表示行う
            For Each ctlPanel In pnlHd.Controls
                ' Matches the exact type name "Panel", so controls of any other type, subclasses
                ' included, are neither hidden nor measured.
                If ctlPanel.GetType.Name = "Panel" Then
                    blnVisible = False
                    '子アイテムのチェック
                    For Each ctlWk In ctlPanel.Controls
                        ' Stops at the first visible child: one visible item is enough to keep the
                        ' panel shown.
                        If ctlWk.Visible = True Then
                            blnVisible = True
                            Exit For
                        End If
                    Next
                    '子アイテムの全てが「表示＝False」のときはパネルも非表示にする
                    If blnVisible = False Then
                        ' A panel with no children, or none visible, is hidden as well.
                        ctlPanel.Visible = False
                    Else
                        ' A panel hidden on an earlier call is shown again once any of its
                        ' children is visible.
                        ctlPanel.Visible = True
                    End If
                End If
            Next

            '入力パネルの一番下にあるパネルの下端をチェックする
            For Each ctlPanel In pnlHd.Controls
                ' Hidden panels are left out, so their space can be taken back.
                If ctlPanel.GetType.Name = "Panel" And ctlPanel.Visible = True Then
                    With ctlPanel
                        ' Keeps the largest Top plus Height. For example, visible panels ending at
                        ' 30 and 58 give intTopMax 58, and grpHd becomes 95 high.
                        If .Top + .Height > intTopMax Then
                            intTopMax = .Top + .Height
                        End If
                    End With
                End If
            Next
            '入力エリアの高さをセットする
            grpHd.Height = intTopMax + 37

            ' The header group is resized only; moving the panels is not done here.
            ShrinkHeaderPanel = 0

        Catch ex As Exception
            ' Uses the same error format as the other routines: exception text, then this class
            ' and method name.
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

    End Function
End Class
End Namespace
