''' <summary>
''' Builds a read-only dialog listing journal-creation update history for the current company. The
''' constructor runs MyInitialize, which configures the spread grid, shows the company code and name
''' from FK01, and calls SpdDataSetting. SpdDataSetting reads the company's C33_KOUSIN rows newest
''' first and writes each row as display text into eight fixed columns. Failures travel back as an
''' error string plus an integer code (0 success, -255 default failure, 15 when the query reports
''' Inv). The constructor shows any collected message and sets DialogResult to Abort. Escape or the
''' close button closes the form.
''' </summary>
Public Class FRM_F22_002

#Region "定数"

    ''' <summary>
    ''' この画面の名前
    ''' </summary>
    ''' <remarks></remarks>
    Private Const C_GAMEN_NAME As String = "仕訳作成履歴参照"

    ''' <summary>
    ''' スプレッドのカラム位置
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum colIdx
        ''' <summary>
        ''' Member order fixes the grid column indexes 0 to 7, so ColCnt evaluates to 8 and
        ''' MyInitialize uses it as the column count; a column inserted above ColCnt shifts every
        ''' later index and raises the count.
        ''' </summary>
        UPDATE_YMD
        OUT_KBN
        KIKAN_FRM
        KIKAN_TO
        TENKIKBN_URI
        TENKIKBN_NYK
        TENKIKBN_SIR
        TENKIKBN_SHA
        ColCnt
    End Enum

#End Region

#Region "コンストラクタ"


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。

        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErrMsg As String = ""

        ' Exit Sub inside this Try still runs Finally, so an error string returned by MyInitialize
        ' is shown there just like one from an exception.
        Try

            'デザイナーでの設定項目以外の初期化
            If MyInitialize(strErrMsg) <> 0 Then
                Exit Sub
            End If

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this constructor itself, so the message names this
            ' class and New, not the method that threw.
            Dim errStack As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        errStack.GetMethod().ReflectedType.ToString & vbNewLine & _
                        errStack.GetMethod().Name

        Finally
            ' An empty message means success or the silent Inv path; only a non-empty message
            ' triggers the dialog and the Abort result.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

#Region "画面初期化処理"

    ''' <summary>
    ''' 画面初期化処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常, 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 so any path that leaves the Try before the final assignment reports
        ' failure.
        Dim intRtn As Integer = -255
        Dim intWORK As Integer
        Try

            PO_ErrMsg = ""

            'スプレッドのシートタブ非表示
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

            '選択フォーカスを灰色にする。
            SpdComm.SetFocusIndicator(spd1)

            '数値入力時のキーマップ処理
            SpdComm.ChangeInputmap(spd1)

            ' Rows and columns are made fixed-size and the sheet read-only, so the grid is
            ' display-only.
            With spd1_Main

                'サイズ変更無し
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False

                '行の高さ
                .Rows.Default.Height = 20

                '行サイズ変更無し
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                'セル選択時に行選択+列選択されないようにする
                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                '入力保護
                .OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly

                '自動カラム生成なし、自動サイズ調整なし
                .AutoGenerateColumns = False
                ' With auto-generation off and no data source, the sheet keeps exactly
                ' colIdx.ColCnt columns and starts with no rows; SpdDataSetting fills cells by
                ' hand.
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .ColumnCount = colIdx.ColCnt
                .DataSource = Nothing
                .RowCount = 0

            End With

            '会社情報
            lblKaisyaCd.Text = FK01.gstrKaiCd
            ' The company code shown here is the same FK01 value that filters the history query.
            lblKaisyaNm.Text = FK01.gstrKaiMei

            '一覧データ表示
            intWORK = SpdDataSetting(PO_ErrMsg)
            ' Only a negative result aborts. The 15 returned for Inv passes this test, so the form
            ' opens with an empty grid and no message.
            If intWORK < 0 Then
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception

            Dim errStack As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        errStack.GetMethod().ReflectedType.ToString & vbNewLine & _
                        errStack.GetMethod().Name
        End Try

        Return intRtn

    End Function

#End Region

#Region "フォームキーダウン"

    ''' <summary>
    ''' フォームキーダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_F22_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape
                ' Escape does nothing while the close button is disabled; Handled stops further
                ' processing of the key before the form closes.
                If btnClose.Enabled = True Then
                    e.Handled = True
                    btnClose.Focus()
                    Me.Close()
                End If
        End Select

    End Sub

#End Region

#Region "クローズボタン押下処理"

    ''' <summary>
    ''' クローズボタンクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object,
                               ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

#End Region

#Region "スプレッドデータ表示"

    ''' <summary>
    ''' スプレッドデータ表示
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常, 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer

        ' Local state covers one load: the dataset is disposed in Finally and the grid rows are
        ' rebuilt from scratch.
        Dim cErr As Com01Def.Com01Err
        Dim intRtn As Integer = -255
        Dim ds1 As DataSet = Nothing
        Dim strOUTKBN As String
        Dim strWORK As String
        Dim strTENKIKBN As String
        Dim drLog As DataRow
        Dim intRec As Integer

        Try

            PO_ErrMsg = ""

            'クリア
            spd1_Main.RowCount = 0

            '履歴情報取得
            strWORK = ""
            strWORK += "SELECT "
            strWORK += " SKR.* "
            strWORK += "FROM "
            strWORK += " C33_KOUSIN AS SKR "
            strWORK += "WHERE "
            ' Single quotes in the company code are doubled so they cannot end the SQL literal;
            ' for example, A'B becomes 'A''B'.
            strWORK += " SKR.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            strWORK += "ORDER BY"
            ' Descending order puts the most recent update in grid row 0.
            strWORK += " SKR.UPDATE_YMD DESC "

            ds1 = New DataSet
            cErr = FK01.gcnnMain.ExecuteAdapter(strWORK, ds1, "")
            ' Ok continues. Inv returns 15 with an empty message. Any other result returns -255
            ' with a read-failure message.
            Select Case cErr

                Case Com01Def.Com01Err.Ok
                    '何もしない

                Case Com01Def.Com01Err.Inv
                    intRtn = 15
                    Exit Try

                Case Else
                    PO_ErrMsg = "仕訳作成更新履歴の読み込みに失敗しました。"
                    Exit Try

            End Select

            '該当データがあった場合、一覧へデータ表示処理
            spd1_Main.RowCount = ds1.Tables(0).Rows.Count

            For intRec = 0 To ds1.Tables(0).Rows.Count - 1

                drLog = ds1.Tables(0).Rows.Item(intRec)

                '日時
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.UPDATE_YMD, CDate(drLog("UPDATE_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo), False)

                '出力区分
                If CType(drLog("OUTKBN"), Integer) = 1 Then
                    strOUTKBN = "転記済分"
                Else
                    strOUTKBN = "未転記分"
                End If
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.OUT_KBN, strOUTKBN, False)

                '期間From
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.KIKAN_FRM, Com06.ToYMDFormat(drLog("KIKAN_FROM"), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)

                '期間To
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.KIKAN_TO, Com06.ToYMDFormat(drLog("KIKAN_TO"), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)

                '売上転記
                Select Case CType(drLog("TENKIKBN_URI"), Integer)
                    Case 1
                        strTENKIKBN = "伝票転記"
                    Case 2
                        strTENKIKBN = "日別転記"
                    Case 3
                        strTENKIKBN = "得意先別"
                    Case 4
                        strTENKIKBN = "合計転記"
                    Case Else
                        strTENKIKBN = "出力なし"

                End Select
                ' Each of the four posting columns reads its own FUKUGOU_ flag, paired by suffix
                ' with its TENKIKBN_ field.
                If CType(drLog("FUKUGOU_URI"), Integer) = 1 Then
                    strTENKIKBN &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.TENKIKBN_URI, strTENKIKBN, False)

                '入金転記
                Select Case CType(drLog("TENKIKBN_NYK"), Integer)
                    Case 1
                        strTENKIKBN = "伝票転記"
                    Case 2
                        strTENKIKBN = "日別転記"
                    Case 3
                        strTENKIKBN = "得意先別"
                    Case 4
                        strTENKIKBN = "合計転記"
                    Case Else
                        strTENKIKBN = "出力なし"
                End Select
                If CType(drLog("FUKUGOU_NYK"), Integer) = 1 Then
                    strTENKIKBN &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.TENKIKBN_NYK, strTENKIKBN, False)

                '仕入転記
                Select Case CType(drLog("TENKIKBN_SIR"), Integer)
                    Case 1
                        strTENKIKBN = "伝票転記"
                    Case 2
                        strTENKIKBN = "日別転記"
                    Case 3
                        strTENKIKBN = "仕入先別"
                    Case 4
                        strTENKIKBN = "合計転記"
                    Case Else
                        strTENKIKBN = "出力なし"
                End Select
                If CType(drLog("FUKUGOU_SIR"), Integer) = 1 Then
                    strTENKIKBN &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.TENKIKBN_SIR, strTENKIKBN, False)

                '支払転記
                Select Case CType(drLog("TENKIKBN_SHA"), Integer)
                    Case 1
                        strTENKIKBN = "伝票転記"
                    Case 2
                        strTENKIKBN = "日別転記"
                    Case 3
                        strTENKIKBN = "仕入先別"
                    Case 4
                        strTENKIKBN = "合計転記"
                    Case Else
                        strTENKIKBN = "出力なし"
                End Select
                If CType(drLog("FUKUGOU_SHA"), Integer) = 1 Then
                    strTENKIKBN &= "(複)"
                End If
                SpdComm.SetCellValue_String(spd1_Main, intRec, colIdx.TENKIKBN_SHA, strTENKIKBN, False)

            Next

            ' Reached only after every row has been written; an exception on any row leaves -255
            ' plus the exception message, with earlier rows already in the grid.
            intRtn = 0

        Catch ex As Exception

            ' As in the constructor, frame 0 here is SpdDataSetting itself.
            Dim errStack As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        errStack.GetMethod().ReflectedType.ToString & vbNewLine & _
                        errStack.GetMethod().Name

        Finally

            ' Disposal errors are swallowed so cleanup can never replace the result or message
            ' already set.
            Try
                If ds1 IsNot Nothing Then
                    ds1.Dispose()
                    ds1 = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        ' Returns 0, 15 or -255; callers treat only negative values as failure.
        Return intRtn

    End Function

#End Region

End Class
