' Adds the handlers behind this sales-schedule form's grid, function keys and contract-number
' boxes. Double-clicking a grid row launches the contract-entry program for that row's plan
' number, then polls C14_ACTIVE_PG through ReadPgHandle until the new program registers a window
' handle. F10 picks a printer and calls PrintCommon, which calls PrintData; PrintData fills the
' XlsxReport1 template page by page through MakeNewPage and PrintKeisen, and F10 then previews or
' prints the result. The printing code shares the m_frmSyori progress form, the m_prtJoken
' condition text and the m_Design_* layout fields, so PrintCommon must set these before PrintData
' runs. F11 exports the grid to Excel directly.
Partial Public Class RegularSalesScheduleForm
    Inherits FRM_COM01_001


#Region "定数"

#End Region

    '必要に応じて中身を変更


    ''' <summary>
    ''' [メイン]-[契約入力]-[詳細]･･･契約入力の画面を開く
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles SalesPlanSpread.CellDoubleClick
        Dim PI_KaiCd As String                                      ' 会社コード
        Dim PO_Hwnd As IntPtr                                       ' 起動済みの場合：ウィンドウハンドル
        Dim PO_ErrMsg As String = ""                                ' 戻り：エラーメッセージ
        Dim iRET As Integer                                         ' 関数戻り値
        Dim PG_NM As String                                         ' PG名称
        Dim ordCheck As Boolean                                     '排他チェック制御
        Dim strValue As String = ""
        Dim SP_YOTEI_NO As String

        ' Every early Exit Sub below still passes through Finally, which re-enables the form,
        ' restores the cursor and shows any message left in PO_ErrMsg.
        Try
            'アクセス権（許可もしくは照会）編集できない場合は行わない
            If Not (FK01_Kengen_CanEdit(_kykInpPermissionKind) Or FK01_Kengen_CanSyokai(_kykInpPermissionKind)) Then
                Exit Sub
            End If

            '詳細データ選択値
            SP_YOTEI_NO = Trim(SalesPlanSpread.ActiveSheet.Cells(e.Row, 0).Text)

            If SP_YOTEI_NO = "" Then
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'パラメータ：起動パラメータの作成
            strValue = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0" & " " & "即時修正 " & SP_YOTEI_NO

            ' A negative result exits, and any message the callee wrote into PO_ErrMsg is shown by
            ' Finally. The C_DSN_COLS result means the contract screen is already open, and the
            ' user is told to close it first.
            iRET = FK01_FncCheckHyojiPG(C_KYKINP_PGID, PO_Hwnd, PO_ErrMsg)
            If iRET < 0 Then
                Exit Sub
            End If
            If iRET = C_DSN_COLS Then '表示されている
                MessageBox.Show("契約入力画面は表示中です。先に契約入力画面を閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '画面はそのままでOK
                Exit Sub
            End If

            'PGの起動権を取得する
            PI_KaiCd = ""    'Dummy
            PG_NM = ""       'Dummy
            ordCheck = False 'Dummy
            iRET = FK01_FncEntry_PGID(C_KYKINP_PGID, PI_KaiCd, PG_NM, PO_ErrMsg, ordCheck)
            ' A negative result keeps whatever error text the callee wrote. A positive one
            ' replaces it with the other-terminal message. Either way the program is not started.
            If iRET <> 0 Then
                If iRET > 0 Then '起動中の場合
                    PO_ErrMsg = "他の端末で 『" & PG_NM & "』 が起動されているため、" & vbNewLine & _
                                "この端末で 『契約入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            'パラメータあり実行
            If Process.Start(m_exePath_KykInp, strValue) Is Nothing = False Then

                'Winプロセスが表示されるまで少しウェイト入れる
                Dim i As Integer = 0
                ' Polls up to 51 times at 100 ms, about 5.1 seconds in all. A result of 0 means a
                ' handle row was found, so waiting stops. C_DSN_COLS means nothing was found yet,
                ' so the loop keeps waiting. Any other result clears PO_ErrMsg, because
                ' ReadPgHandle has already shown its own message and Finally would otherwise show
                ' it a second time.
                For i = 0 To 50 Step 1

                    Threading.Thread.Sleep(100)
                    iRET = ReadPgHandle(C_KYKINP_PGID, PO_ErrMsg)

                    Select Case iRET
                        Case 0
                            Exit For
                        Case C_DSN_COLS

                        Case Else
                            PO_ErrMsg = ""
                            Exit Sub

                    End Select

                Next i

            Else
                PO_ErrMsg = "プログラムの起動に失敗しました。" & vbNewLine & PO_ErrMsg

            End If

        Catch Ex As Exception
            ' The message carries the exception text plus the type and name of the method that
            ' builds the stack trace.
            Dim st As New StackTrace
            PO_ErrMsg = Ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'ルーチンの最後でエラーメッセージが取得された場合表示
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' PGの起動を確認
    ''' </summary>
    ''' <param name="PI_PgId"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim ds As DataSet = Nothing
        Dim strSQL As String
        Dim ComErr As Com01Def.Com01Err

        ' -255 stays the result for every path that exits before the final assignment, including
        ' the empty-ID and read-failure exits.
        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            '----------------------------------------------------------------
            '起動PGテーブル読込
            '----------------------------------------------------------------
            strSQL = ""
            ' Single quotes in each value are doubled so that the value stays inside its SQL
            ' string literal.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            ' Negative codes are read failures; Com01Err.Inv is mapped to C_DSN_COLS, which the
            ' launch loop treats as "keep waiting".
            ComErr = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If ComErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            ElseIf ComErr = Com01Def.Com01Err.Inv Then
                ReadPgHandle = C_DSN_COLS
                Exit Function
            End If

            ReadPgHandle = 0

        Catch Ex As Exception
            Dim st As New StackTrace
            PO_ErrMsg = Ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name

        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' F5, F6, F8 and F9 are overridden with empty bodies, so these keys do nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub


    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' [F10]印刷
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Dim strZenkaiPrinterNm As String
        Dim strPrinterNm As String
        Dim wanPrinterNm As String
        Dim bolWanPrinterCanPrint As Boolean
        Dim iRtn As Integer

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '帳票テンプレートファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            'ログ書込み
            FK01_WriteOpeLog("印刷", "予定年月: " & txtUriYmFr.Text & " ～ " & txtUriYmTo.Text & ", 得意先コード: " & txtTokskCd.Text & ", 商品コード: " & txtHinCd.Text)

            '印刷可能なプリンタのチェック
            strZenkaiPrinterNm = ""
            bolWanPrinterCanPrint = False
            wanPrinterNm = ""

            '前回のプリンタ名（詳細設定 FRM_LU25_002 が書く節）
            Com05_IniGet(gstrMyPgIniFullPath, "FRM_LU25_001", "ZenkaiPrinterName", strZenkaiPrinterNm)

            strPrinterNm = ""
            ' When the check returns no name, the printer reported through wanPrinterNm is used
            ' instead. Only when that is also empty and preview is off does printing stop; with
            ' preview on, an empty printer name is allowed.
            strPrinterNm = Com02_CheckWanPrinter(strZenkaiPrinterNm, wanPrinterNm, bolWanPrinterCanPrint)
            If strPrinterNm = "" Then
                strPrinterNm = wanPrinterNm
                'プレビューモードでない かつ 印刷可能なプリンタなし
                If Not chkPreview.Checked And
                        strPrinterNm = "" Then
                    ' This path shows its own message and leaves strMsg empty, so Finally adds no
                    ' second warning.
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'デフォルトプリンタを指定したプリンタに切り替え
            FK01_SetDefaultPrinter(strPrinterNm)

            ' Passing False selects printing. A negative result means strMsg already holds the
            ' error or the run was cancelled, and Finally closes the progress form.
            iRtn = PrintCommon(False, strMsg)
            If iRtn < 0 Then
                Exit Sub
            End If

            Dim frmPreview As New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\定期売上予定表", strPrinterNm)
            Try
                ' The preview form receives the sheet that PrintData has just filled in
                ' XlsxReport1.
                frmPreview.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                If chkPreview.Checked Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
            Finally
                ' Dispose runs whether the preview or the direct print succeeded or threw.
                frmPreview.Dispose()
                frmPreview = Nothing
            End Try

        Catch ex As System.Exception
            Dim st As New StackTrace
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            'デフォルトプリンタを元に戻す
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' Errors while closing the progress form are swallowed so that the form is always
                ' re-enabled below.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' [F11]エクセル
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        ' Exports the grid rows straight to Excel with the current search conditions as a heading;
        ' an empty grid produces only a warning.
        Dim strMsg As String = ""
        Try
            If Me.SalesPlanSpread.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ログ書込み
            FK01_WriteOpeLog("エクセル", "予定年月: " & txtUriYmFr.Text & " ～ " & txtUriYmTo.Text & ", 得意先コード: " & txtTokskCd.Text & ", 商品コード: " & txtHinCd.Text)

            ' Unlike PrintCommon, which uses Append for one line, this builds the condition text
            ' as two lines with AppendLine.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(PrintTargetComboBox.SelectedItem.Text & "予定売上日順 ")

            Dim strKaisiYmd = ""
            Dim strShuryoYmd = ""

            ' A blank date box gives an empty bound in the heading; otherwise its DisplayText, the
            ' formatted value, is used.
            If txtUriYmFr.Text.Trim = "" Then
                strKaisiYmd = ""
            Else
                strKaisiYmd = txtUriYmFr.DisplayText
            End If

            If txtUriYmTo.Text.Trim = "" Then
                strShuryoYmd = ""
            Else
                strShuryoYmd = txtUriYmTo.DisplayText
            End If

            m_prtJoken.AppendLine("予定売上日: " & strKaisiYmd & " ～ " & strShuryoYmd & " 得意先コード: " & txtTokskCd.Text & ",商品コード: " & txtHinCd.Text)
            ' strMsg is passed in, so any text it holds afterwards is shown by Finally.
            SetExceDirectOut(Me, C_XLS_SHEET_NM, SalesPlanSpread, m_prtJoken, strMsg)

        Catch ex As System.Exception
            Dim st As New StackTrace
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally

            Try
                ' Closes a progress form if one is still open on this form, for example one left
                ' by an earlier failed print, before the form is re-enabled.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Excel/印刷、予定報の印刷共通関数
    ''' </summary>
    ''' <param name="PI_ForExcel">[READ]T:Excel F:印刷</param>
    ''' <param name="PO_ErrMsg">[WRITE]エラーメッセージ</param>
    ''' <returns>0:印刷成功　-1:印刷中止</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            '帳票テンプレートファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Function
            End If

            ' The progress form must exist before PrintData, which resets and advances its bar and
            ' reads its CancelClicked flag.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            m_prtJoken.Length = 0
            ' m_prtJoken is reset and rebuilt here, because MakeNewPage writes it into the header
            ' cell of every page.
            m_prtJoken.Append(PrintTargetComboBox.SelectedItem.Text & "予定売上日順 ")

            Dim strKaisiYmd = ""
            Dim strShuryoYmd = ""

            If txtUriYmFr.Text.Trim = "" Then
                strKaisiYmd = ""
            Else
                strKaisiYmd = txtUriYmFr.DisplayText
            End If

            If txtUriYmTo.Text.Trim = "" Then
                strShuryoYmd = ""
            Else
                strShuryoYmd = txtUriYmTo.DisplayText
            End If

            m_prtJoken.Append("予定売上日: " & strKaisiYmd & " ～ " & strShuryoYmd & " 得意先コード: " & txtTokskCd.Text & ",商品コード: " & txtHinCd.Text)

            ' The first detail row is 9 in the design sheet; PrintData and PrintKeisen compute
            ' sheet rows from this value.
            m_Design_StartRow = 9

            ' The report type in m_Joken.Tyohyo chooses the design sheet (contract, customer or
            ' item order); any other value falls back to C_XLS_SHEET_NM.
            Select Case m_Joken.Tyohyo
                Case PrintTarget.KykNoUriYmd
                    m_Design_ShtNm = C_XLS_SHEET_NM_KYKNO
                Case PrintTarget.TokskUriYmd
                    m_Design_ShtNm = C_XLS_SHEET_NM_TOKSK
                Case PrintTarget.HinUriYmd
                    m_Design_ShtNm = C_XLS_SHEET_NM_HIN
                Case Else
                    m_Design_ShtNm = C_XLS_SHEET_NM
            End Select

            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT

            If PrintData(PI_ForExcel) < 0 Then
                Exit Function
            End If

            'プレビュー画面を最前面に
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As System.Exception
            Dim st As New StackTrace
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Excel/印刷関数
    ''' </summary>
    ''' <param name="PI_ForExcel">[READ]T:Excel F:印刷</param>
    ''' <returns>0:印刷成功　-1:印刷中止</returns>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strMsg As String = ""
        Dim dt As DataTable        '抽出データテーブル
        Dim dr As DataRow
        Dim intRow As Integer
        Dim iIDX As Integer
        Dim intPageNo As Integer

        PrintData = -255

        Try
            With XlsxReport1
                dt = m_ds.Tables(0)

                'バーの初期化
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, C_XLS_SHEET_NM)
                .Report.File()

                intPageNo = 1
                ' The first page is built from Rows(0), so an empty table raises an exception
                ' here; Catch turns it into a message and the result stays -255.
                MakeNewPage(intPageNo, m_ds.Tables(0).Rows(0), m_ds.Tables(0).TableName, PI_ForExcel)
                m_xlsOutRowCount = 0 '今のシートで何行書いたかを入れる

                ' intRow counts detail rows on the current page and starts at VB's default 0.
                ' Example with m_Design_MeiCnt = 3: rows 0–2 fill page 1, and at iIDX 3 intRow is
                ' 3, so page 2 starts and intRow resets to 0.
                For iIDX = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(iIDX)
                    If iIDX <> 0 Then
                        If intRow >= m_Design_MeiCnt Then                 '行数から決定する場合
                            intPageNo = intPageNo + 1
                            MakeNewPage(intPageNo, dt.Rows(iIDX), dt.TableName, PI_ForExcel)
                            intRow = 0
                            m_xlsOutRowCount = 0        '新しいシートが入ったので０行目からカウント
                        End If
                    End If

                    '書式
                    '数値はCellにより書式を設定しないとおかしくなる
                    .Cell("**予定数量", 0, intRow).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**予定単価", 0, intRow).Attr.Format = gstrFmtTankaSyosuDisp
                    .Cell("**予定原単価", 0, intRow).Attr.Format = gstrFmtTankaSyosuDisp
                    .Cell("**予定金額", 0, intRow).Attr.Format = "#,##0"
                    .Cell("**予定原価", 0, intRow).Attr.Format = "#,##0"

                    ' GOKEI_ROW 0 is a detail row with every column filled; a nonzero value is a
                    ' total row that fills only the name and the quantity, amount and cost.
                    If CInt(dr("GOKEI_ROW")) = 0 Then
                        .Cell("**予定売上日", 0, intRow).Value = Com06_DayFmt(CStr(dr("URI_YMD")))
                        .Cell("**契約No", 0, intRow).Value = CStr(dr("KYK_NO"))
                        .Cell("**得意先コード", 0, intRow).Value = CStr(dr("TOKSK_CD"))
                        .Cell("**得意先略名", 0, intRow).Value = CStr(dr("TOKSK_RM"))
                        .Cell("**商品コード", 0, intRow).Value = CStr(dr("HIN_CD"))
                        .Cell("**品名", 0, intRow).Value = CStr(dr("HIN_NM1"))
                        .Cell("**規格・型番", 0, intRow).Value = CStr(dr("KIKAKU"))
                        .Cell("**予定数量", 0, intRow).Value = CDec(dr("YOTEI_SUR"))
                        .Cell("**予定単価", 0, intRow).Value = CDec(dr("YOTEI_TANKA"))
                        .Cell("**予定金額", 0, intRow).Value = CDec(dr("YOTEI_KIN"))
                        .Cell("**予定原単価", 0, intRow).Value = CDec(dr("YOTEI_GENTANKA"))
                        .Cell("**予定原価", 0, intRow).Value = CDec(dr("YOTEI_GEN_ZEIOFF"))
                        .Cell("**備考", 0, intRow).Value = CStr(dr("BIKOU"))
                        ' Any nonzero STOP_FL prints a filled square; 0 leaves the cell blank.
                        .Cell("**停止", 0, intRow).Value = If(CInt(dr("STOP_FL")) = 0, "", "■")
                        .Cell("**売上No", 0, intRow).Value = CStr(dr("URI_DEN_NO"))

                    Else
                        .Cell("**品名", 0, intRow).Value = CStr(dr("HIN_NM1"))
                        .Cell("**予定数量", 0, intRow).Value = CDec(dr("YOTEI_SUR"))
                        .Cell("**予定金額", 0, intRow).Value = CDec(dr("YOTEI_KIN"))
                        .Cell("**予定原価", 0, intRow).Value = CDec(dr("YOTEI_GEN_ZEIOFF"))

                    End If

                    '合計行なら太字
                    If CInt(dr("GOKEI_ROW")) <> 0 Then
                        ' m_xlsOutRowCount is not yet incremented, so the row is StartRow + count
                        ' − 1: the first row on a page gives 9 + 0 − 1 = 8, the third gives 10.
                        ' PrintKeisen uses the same formula, so the bold and the borders hit the
                        ' same sheet row.
                        Dim idx = m_Design_StartRow + m_xlsOutRowCount - 1
                        .Pos(1, idx, m_Design_Cols, idx).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If

                    '罫線を引く
                    If PrintKeisen() < 0 Then
                        ' A border failure has already shown its message, so this exits with -255
                        ' and Finally ends the page and report.
                        Exit Function
                    End If

                    intRow = intRow + 1             '行のインクリメント
                    m_xlsOutRowCount += 1           '今のシートで何行書いたかを入れる

                    'プログレスバーカウントアップ
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form process its Cancel click between rows.
                    Application.DoEvents()

                    '処理を中止した場合
                    If m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        ' Cancelling stops output, returns -255 and shows the cancel notice from
                        ' Finally.
                        Exit Function
                    End If

                Next

                '最後の少しの部分をVBレポートから出力命令
                .Page.End()
                .Report.End()

            End With

            PrintData = 0

        Catch Ex As Exception
            Dim st As New StackTrace
            strMsg = Ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' Ends page and report on every path, including after errors or cancel; on success
                ' they are called a second time, and any exception from that is swallowed.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 新しいページの作成
    ''' </summary>
    ''' <param name="PI_PageNo"></param>
    ''' <param name="PI_dr"></param>
    ''' <param name="PI_GroupRm"></param>
    ''' <param name="PI_ReplaceKaiSheetNm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, _
                                ByVal PI_dr As DataRow, _
                                ByVal PI_GroupRm As String, _
                                ByVal PI_ReplaceKaiSheetNm As Boolean _
                                ) As Boolean

        MakeNewPage = False

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        'タイトル部分
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        With Me.XlsxReport1
            '改ぺージ
            If PI_PageNo = 1 Then
                .Page.Start(m_Design_ShtNm, "1")
            Else
                ' Page.Repeat runs after Start or Next, so each new page gets a fresh copy of the
                ' template rows before values are written.
                .Page.Next(True)
            End If

            '複写（項目の出力前に）
            .Page.Repeat(1, m_Design_PageRow)

            '固定
            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
            .Cell("**条件", 0, 0).Value = m_prtJoken
            ' Invariant formatting keeps the slashes in the date whatever the PC's regional date
            ' separator is.
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            .Cell("**規格・型番タイトル", 0, 0).Value = gstrKIKAKU_TITLE

        End With

    End Function

    ''' <summary>
    ''' 罫線を引く
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer

        Dim strMsg As String = ""

        PrintKeisen = -255

        Try

            With Me.XlsxReport1

                Dim Style As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim nCol1, nCol2, nNo1, nNo2 As Integer

                ' Both bounds are the same sheet row, so the box encloses one row. The offset −1
                ' matches the bold-row formula in PrintData because the row counter is incremented
                ' only after this call.
                nNo1 = m_Design_StartRow + m_xlsOutRowCount - 1
                nNo2 = m_Design_StartRow + m_xlsOutRowCount - 1

                nCol1 = 1
                nCol2 = nCol1 + m_Design_Cols - 1

                ' Applies a right-edge line across the whole column range of the row before the
                ' top, bottom, left and outer right edges are drawn.
                .Pos(nCol1, nNo1, nCol2, nNo2).Attr.LineRight(Style, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(nCol1, nNo1, nCol2, nNo1).Attr.LineTop(Style, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(nCol1, nNo2, nCol2, nNo2).Attr.LineBottom(Style, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(nCol1, nNo1, nCol1, nNo2).Attr.LineLeft(Style, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(nCol2, nNo1, nCol2, nNo2).Attr.LineRight(Style, AdvanceSoftware.VBReport.xlColor.Black)

            End With

            PrintKeisen = 0

        Catch ex As System.Exception
            Dim st As New StackTrace
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function


    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by XlsxReport1 are handed to the shared judging routine.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub


    Private Sub txtDenNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles ContractNoToBox.DropDownOpening, ContractNoFromBox.DropDownOpening
        ' Cancels the drop-down and sends a synthetic F4 to the key handler, so the arrow opens
        ' the contract search instead.
        e.Cancel = True
        txtDenNo_KeyDown(sender, (New KeyEventArgs(Keys.F4)))
    End Sub

    ''' <summary>
    ''' F4 or Space in either contract-number box opens the contract search and writes the selected
    ''' contract number into the box that raised the event; read-only boxes are ignored.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ContractNoToBox.KeyDown, ContractNoFromBox.KeyDown
        Dim strMsg As String = ""

        Try

            Dim SEND_TEXT_BOX As Ctl_GcColorText = sender

            If SEND_TEXT_BOX.ReadOnly Then
                Return
            End If

            Dim typKeyList As New List(Of ContractSearch.ContractRecord)

            '一応「契約入力画面から伝票№照会を行う」ことと同じ挙動としておくが、
            '「すでに契約入力で採番されている伝票№＝１～９８９９」なので検索する必要ないと思う。
            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    ' Handled stops the key from also being processed by the box, such as a Space
                    ' being typed as text.
                    e.Handled = True

                    '（「契約入力」画面から照会起動）
                    If ContractSearch.ShowSansyo(Me, typKeyList,
                                          ContractSearch.genmFK03KykInitialCond_KykUriTypeFl.OutOfUse,
                                          ContractSearch.genmFK03KykInitialCond_KykSumi.OutOfUse,
                                          ContractSearch.genmFK03KykInitialCond_LogData.OutOfUse) = 0 Then
                        ' A result of 0 means a choice was made, and only the first record in the
                        ' returned list is used.
                        SEND_TEXT_BOX.Text = typKeyList(0).KYK_NO

                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles ContractNoFromBox.Validated
        ' Trims, then right-aligns to 9 characters, e.g. "123" becomes six spaces plus "123", so
        ' contract numbers of equal width compare correctly as text.
        ContractNoFromBox.Text = Trim(ContractNoFromBox.Text)
        ContractNoFromBox.Text = String.Format("{0, " & 9 & "}", ContractNoFromBox.Text)

        ' With both boxes padded, "        3" sorts below "        5", so a To value below From is
        ' raised to From and the range never runs backwards.
        If ContractNoToBox.Text < ContractNoFromBox.Text Then
            ContractNoToBox.Text = ContractNoFromBox.Text
        End If

    End Sub

    Private Sub txtKykNoTo_Validated(sender As Object, e As EventArgs) Handles ContractNoToBox.Validated
        ' The To box gets the same 9-character padding, but it does not push the From box down.
        ContractNoToBox.Text = Trim(ContractNoToBox.Text)
        ContractNoToBox.Text = String.Format("{0, " & 9 & "}", ContractNoToBox.Text)
    End Sub

    ''' <summary>
    ''' INIファイル読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""

        ReadIni = -255

        Try
            ' No INI values are read here; the function simply returns 0.
            ReadIni = 0

        Catch ex As System.Exception
            Dim st As New StackTrace
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function
End Class
