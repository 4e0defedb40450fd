' Sets up and drives the FarPoint Spread grid on a lookup form. SetSpdDefine prepares the sheet
' once: tab strip, focus indicator, IME input map, whole-row selection, R1C1 references, the named
' text style C_STYLENAME_TEXT and zero rows. Each SetCol routine then reshapes the active sheet's
' columns for one kind of master record and assigns that style name to any rows already present.
' Keys F1, F4, Escape, Enter and F2 map to search, clear-and-search, cancel, confirm and focus
' moves. btnSearch_Click validates the product filters, locks the form, writes mode, SQL and the
' top-100 flag into shared FK02 fields, clears old results and starts bgWorker.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '変数定義

    '=========================================================================================================================================
    'クラスメソッド
    '=========================================================================================================================================
#Region "クラスメソッド"

    '*********************************************************************************
    '　機能：ｽﾌﾟﾚｯﾄﾞの初期定義を行う
    '　引数：
    '　戻値：
    '　備考：
    '*********************************************************************************
    Private Function SetSpdDefine() As Integer

        ' Receives the status from AddNamedStyle_Text; the code treats zero as success and
        ' anything else as a failure.
        Dim intRtn As Integer

        Const FUNCTION_NAME As String = "SetSpdDefine"
        ' Works as the error flag: if it holds any text when Finally runs, that text is shown in a
        ' message box. It is also passed to AddNamedStyle_Text.
        Dim strErrAdd As String = ""
        Dim objErr As Exception
        Dim objFrame As StackFrame

        '戻り値
        SetSpdDefine = -255

        ' The return value was preset to -255, so any early Exit Try or exception leaves -255.
        ' Only a run that reaches the end of the block sets 0.
        Try

            'タブストリップの表示
            spdMain.TabStripPolicy = TabStripPolicy.Always

            'フォーカスセル表示
            SpdComm.SetFocusIndicator(spdMain)

            'IMEモードの変更
            SpdComm.ChangeInputmap(spdMain)

            '選択ブロック：行単位
            spdMain.SelectionBlockOptions = SelectionBlockOptions.Rows

            'セル座標の指定方法:R1C1方式
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '***************************
            'NamedStyleの設定（styText:テキスト標準）
            '***************************
            intRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrAdd, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            ' A non-zero status skips the row reset and the success code, so the caller gets -255.
            If intRtn <> 0 Then
                Exit Try
            End If

            '行カウント
            spdMain.ActiveSheet.RowCount = 0

            ' Reached only after every setup step has run without an exception or a non-zero
            ' status.
            SetSpdDefine = 0

        Catch ex As Exception
            ' Records the exception so its message can be combined with the location where it was
            ' caught.
            objErr = ex
            ' Frame 0 of a newly built StackTrace is the method that builds it, so the text names
            ' SetSpdDefine and its declaring type.
            objFrame = New StackTrace().GetFrame(0)
            strErrAdd = objErr.Message & vbNewLine & vbNewLine & _
                                    objFrame.GetMethod.ReflectedType.ToString & vbNewLine & _
                                    objFrame.GetMethod.Name

        Finally
            ' Runs in Finally, so a message box appears for an exception and stays hidden on
            ' success, when strErrAdd is still empty.
            If strErrAdd <> "" Then
                MessageBox.Show(strErrAdd, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(得意先)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColToksk()

        ' Every change in this routine goes to whichever sheet is active on spdMain at the time of
        ' the call.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 4

        '非表示解除
        SheetView.Columns(0, 3).Visible = True

        '隠し列
        If SheetView.ColumnCount > 4 Then
            SheetView.Columns(4, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Customer layout: code and kana at width 110, and the two name columns at width 290.
        With SheetView
            '得意先ｺｰﾄﾞ
            .Columns(0).Label = "得意先ｺｰﾄﾞ"
            .Columns(0).Width = 110

            'カナ
            .Columns(1).Label = "カナ"
            .Columns(1).Width = 110

            '名称１
            .Columns(2).Label = "名称１"
            .Columns(2).Width = 290

            '名称２
            .Columns(3).Label = "名称２"
            .Columns(3).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' The range from (0,0) to (RowCount-1, ColumnCount-1) covers every data cell; with
                ' 3 rows it spans rows 0–2 and columns 0–3. The RowCount > 0 guard avoids a range
                ' whose end row would be -1 on an empty sheet.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        ' Clears only the local reference; the sheet itself stays attached to spdMain.
        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(請求先)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColSeqsk()

        ' Targets the active sheet of spdMain, the same sheet the other column setups reshape.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 4

        '非表示解除
        SheetView.Columns(0, 3).Visible = True

        '隠し列
        If SheetView.ColumnCount > 4 Then
            SheetView.Columns(4, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Billing-party layout: the same four columns and widths as the customer layout, with a
        ' different code header.
        With SheetView
            '請求先ｺｰﾄﾞ
            .Columns(0).Label = "請求先ｺｰﾄﾞ"
            .Columns(0).Width = 110

            'カナ
            .Columns(1).Label = "カナ"
            .Columns(1).Width = 110

            '名称１
            .Columns(2).Label = "名称１"
            .Columns(2).Width = 290

            '名称２
            .Columns(3).Label = "名称２"
            .Columns(3).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' Restyles existing rows only; an empty sheet skips this, so rows added later do
                ' not receive the style from this routine.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(仕入先)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColSirsk()

        ' Acts on the active sheet, so calling a different SetCol routine later replaces this
        ' layout.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 4

        '非表示解除
        SheetView.Columns(0, 3).Visible = True

        '隠し列
        If SheetView.ColumnCount > 4 Then
            SheetView.Columns(4, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Supplier layout: code 110, kana 110, name 1 290, name 2 290.
        With SheetView
            '仕入先ｺｰﾄﾞ
            .Columns(0).Label = "仕入先ｺｰﾄﾞ"
            .Columns(0).Width = 110

            'カナ
            .Columns(1).Label = "カナ"
            .Columns(1).Width = 110

            '名称１
            .Columns(2).Label = "名称１"
            .Columns(2).Width = 290

            '名称２
            .Columns(3).Label = "名称２"
            .Columns(3).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' Applies the named text style registered in SetSpdDefine to the whole data area
                ' when any rows exist.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(支払先)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColSihsk()

        ' The payee layout is written to the active sheet of spdMain.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 4

        '非表示解除
        SheetView.Columns(0, 3).Visible = True

        '隠し列
        If SheetView.ColumnCount > 4 Then
            SheetView.Columns(4, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Payee layout: the same shape as the supplier layout under a different code header.
        With SheetView
            '支払先ｺｰﾄﾞ
            .Columns(0).Label = "支払先ｺｰﾄﾞ"
            .Columns(0).Width = 110

            'カナ
            .Columns(1).Label = "カナ"
            .Columns(1).Width = 110

            '名称１
            .Columns(2).Label = "名称１"
            .Columns(2).Width = 290

            '名称２
            .Columns(3).Label = "名称２"
            .Columns(3).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' For example, 10 rows restyle rows 0–9 across columns 0–3; 0 rows leave the sheet
                ' untouched.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(納入先)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColNounyu()

        ' Delivery destinations use five columns: the record's own code and names, followed by the
        ' related customer's code and short name.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 5

        '非表示解除
        SheetView.Columns(0, 2).Visible = True

        '隠し列
        If SheetView.ColumnCount > 5 Then
            SheetView.Columns(5, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Widths are 110 for codes, 290 for names and 150 for the customer short name.
        With SheetView
            '納入先ｺｰﾄﾞ
            .Columns(0).Label = "納入先ｺｰﾄﾞ"
            .Columns(0).Width = 110

            '名称１
            .Columns(1).Label = "名称１"
            .Columns(1).Width = 290

            '名称２
            .Columns(2).Label = "名称２"
            .Columns(2).Width = 290

            '得意先ｺｰﾄﾞ
            .Columns(3).Label = "得意先ｺｰﾄﾞ"
            .Columns(3).Width = 110

            '得意先略名
            .Columns(4).Label = "得意先略名"
            .Columns(4).Width = 150

            'スタイル設定
            If .RowCount > 0 Then
                ' The range ends at column 4 here because ColumnCount was set to 5.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(直送先)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColChokuso()

        ' Direct-ship destinations mirror the delivery layout, but the two trailing columns refer
        ' to a supplier instead of a customer.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 5

        '非表示解除
        SheetView.Columns(0, 2).Visible = True

        '隠し列
        If SheetView.ColumnCount > 5 Then
            SheetView.Columns(5, SheetView.ColumnCount - 1).Visible = False
        End If

        With SheetView
            ' Columns in order: direct-ship code, name 1, name 2, supplier code and supplier short
            ' name, at widths 110, 290, 290, 110 and 150.
            .Columns(0).Label = "直送先ｺｰﾄﾞ"
            .Columns(0).Width = 110
            .Columns(1).Label = "名称１"
            .Columns(1).Width = 290
            .Columns(2).Label = "名称２"
            .Columns(2).Width = 290
            .Columns(3).Label = "仕入先ｺｰﾄﾞ"
            .Columns(3).Width = 110
            .Columns(4).Label = "仕入先略名"
            .Columns(4).Width = 150

            'スタイル設定
            If .RowCount > 0 Then
                ' Styles rows 0 to RowCount-1 across all five columns when the sheet is not empty.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If

        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(運送会社)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColUnsou()

        ' Carriers need only two columns, a code and a name.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 2

        '非表示解除
        SheetView.Columns(0, 1).Visible = True

        '隠し列
        If SheetView.ColumnCount > 2 Then
            SheetView.Columns(2, SheetView.ColumnCount - 1).Visible = False
        End If


        ' The header above the code column is 運送会社ｺｰﾄﾞ; the second column is the name at width
        ' 290.
        With SheetView
            '名称
            .Columns(0).Label = "運送会社ｺｰﾄﾞ"
            .Columns(0).Width = 110
            .Columns(1).Label = "名称"
            .Columns(1).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' With two columns, the styled range is columns 0–1 of every existing row.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If

        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(送付元)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColSoufu()

        ' Senders use three columns: a code and two names.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 3

        '非表示解除
        SheetView.Columns(0, 2).Visible = True

        '隠し列
        If SheetView.ColumnCount > 3 Then
            SheetView.Columns(3, SheetView.ColumnCount - 1).Visible = False
        End If


        ' Code at width 110 and each name at width 290.
        With SheetView
            '送付元ｺｰﾄﾞ
            .Columns(0).Label = "送付元ｺｰﾄﾞ"
            .Columns(0).Width = 110

            '名称１
            .Columns(1).Label = "名称１"
            .Columns(1).Width = 290

            '名称２
            .Columns(2).Label = "名称２"
            .Columns(2).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' Styles columns 0–2 across every existing row.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If

        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(品)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColHin()

        ' Product layout: four columns on the active sheet.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 4

        '非表示解除
        SheetView.Columns(0, 3).Visible = True

        '隠し列
        If SheetView.ColumnCount > 4 Then
            SheetView.Columns(4, SheetView.ColumnCount - 1).Visible = False
        End If

        ' The fourth header is read at run time from FK01.gstrKIKAKU_TITLE instead of a literal,
        ' so it follows whatever that shared value holds when this routine runs.
        With SheetView
            '商品ｺｰﾄﾞ
            .Columns(0).Label = "商品ｺｰﾄﾞ"
            .Columns(0).Width = 110

            'カナ
            .Columns(1).Label = "カナ"
            .Columns(1).Width = 110

            '品名
            .Columns(2).Label = "品名"
            .Columns(2).Width = 290

            '企画
            .Columns(3).Label = FK01.gstrKIKAKU_TITLE
            .Columns(3).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' Styles columns 0–3 of every existing row when the sheet has data.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(摘要)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColTekiyou()

        ' Description-text records use a code column and two text columns.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 3

        '非表示解除
        SheetView.Columns(0, 2).Visible = True

        '隠し列
        If SheetView.ColumnCount > 3 Then
            SheetView.Columns(3, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Code at width 110 and both text columns at width 290.
        With SheetView
            '摘要ｺｰﾄﾞ
            .Columns(0).Label = "摘要ｺｰﾄﾞ"
            .Columns(0).Width = 110

            '摘要名１
            .Columns(1).Label = "摘要名１"
            .Columns(1).Width = 290

            '摘要名２
            .Columns(2).Label = "摘要名２"
            .Columns(2).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' Same whole-range restyle as the other layouts, guarded against an empty sheet.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(口座)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColKoza()

        ' Account layout: four columns with widths that differ from the other layouts.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 4

        '非表示解除
        SheetView.Columns(0, 3).Visible = True

        '隠し列
        If SheetView.ColumnCount > 4 Then
            SheetView.Columns(4, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Widths are 80 for the code, 290 for the trading account, 70 for the account type and 290
        ' for the kana holder name.
        With SheetView
            '口座ｺｰﾄﾞ
            .Columns(0).Label = "口座ｺｰﾄﾞ"
            .Columns(0).Width = 80

            '取引口座
            .Columns(1).Label = "取引口座"
            .Columns(1).Width = 290

            '口座種別
            .Columns(2).Label = "口座種別"
            .Columns(2).Width = 70

            'ｶﾅ名義
            .Columns(3).Label = "カナ名義"
            .Columns(3).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' Covers columns 0–3 of every existing row.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        SheetView = Nothing
    End Sub

    '*********************************************************************************
    '　機能：スプレッドのカラム設定(部署)
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub SetColBusyo()

        ' Departments use just a code and a name.
        Dim SheetView As SheetView = spdMain.ActiveSheet

        '列数設定
        SheetView.ColumnCount = 2

        '非表示解除
        SheetView.Columns(0, 1).Visible = True

        '隠し列
        If SheetView.ColumnCount > 2 Then
            SheetView.Columns(2, SheetView.ColumnCount - 1).Visible = False
        End If

        ' Code at width 110 and department name at width 290.
        With SheetView
            '部署ｺｰﾄﾞ
            .Columns(0).Label = "部署ｺｰﾄﾞ"
            .Columns(0).Width = 110

            '部署名
            .Columns(1).Label = "部署名"
            .Columns(1).Width = 290

            'スタイル設定
            If .RowCount > 0 Then
                ' Styles columns 0–1 of existing rows only.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With

        ' Drops the local reference; spdMain keeps the reshaped sheet.
        SheetView = Nothing
    End Sub

#End Region

#Region "フォーム設定メソッド"

    '*********************************************************************************
    '　機能：キーダウンイベント
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub FRM_FK02_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1, F4 and Escape call the button handlers directly with Nothing arguments. The search
        ' handlers in this file do not read their arguments. Setting e.Handled stops further
        ' processing of the key.
        Select Case e.KeyCode
            Case Keys.F1
                '検索
                btnSearch_Click(Nothing, Nothing)
                e.Handled = True
                Exit Sub

            Case Keys.F4
                '検索（クリアして検索）
                btnSearchF4_Click(Nothing, Nothing)
                e.Handled = True
                Exit Sub

            Case Keys.Escape
                'キャンセル
                btnCancel_Click(Nothing, Nothing)
                e.Handled = True
                Exit Sub

            ' Enter moves focus in a custom order that depends on which control is active, instead
            ' of activating a default button.
            Case Keys.Enter
                Select Case Me.ActiveControl.Name

                    ' From the business combo, focus moves to the code box when it is visible and
                    ' enabled. Otherwise it goes to the first structure checkbox if the
                    ' product-target panel is shown, or to the code radio button.
                    Case Is = "cboJigyou"
                        e.Handled = True

                        '入力コード
                        If txtBassui1_Cd.Visible = True And txtBassui1_Cd.Enabled = True Then
                            Me.ActiveControl = txtBassui1_Cd

                            '絞込対象
                        Else
                            If pnlHinTaisyo.Visible = True Then
                                Me.ActiveControl = chkKousei_Nasi
                            Else
                                Me.ActiveControl = radBassuiCd
                            End If
                        End If

                    ' From the code box, focus moves to the structure checkbox when the product
                    ' panel is visible. Otherwise it moves to whichever search-type radio is
                    ' checked, falling back to radBassuiNm when neither of the other two is
                    ' checked.
                    Case Is = "txtBassui1_Cd"
                        e.Handled = True

                        '絞込対象
                        If pnlHinTaisyo.Visible = True Then
                            Me.ActiveControl = chkKousei_Nasi
                        Else
                            If radBassuiCd.Checked = True Then
                                Me.ActiveControl = radBassuiCd
                            ElseIf radBassuiKm.Checked = True Then
                                Me.ActiveControl = radBassuiKm
                            Else
                                Me.ActiveControl = radBassuiNm
                            End If
                        End If

                    ' From any product-target radio, Enter jumps to the currently checked
                    ' search-type radio, using the same fallback order.
                    Case Is = "radHinTaisyoAll", "radHinTaisyoIppan", "radHinTaisyoKousei", "radHinTaisyoSet"
                        e.Handled = True

                        If radBassuiCd.Checked = True Then
                            Me.ActiveControl = radBassuiCd
                        ElseIf radBassuiKm.Checked = True Then
                            Me.ActiveControl = radBassuiKm
                        Else
                            Me.ActiveControl = radBassuiNm
                        End If

                    ' Enter confirms the grid's active row through btnOk_Click only when
                    ' ActiveRowIndex is 0 or more. When there is no active row (-1), e.Handled
                    ' stays False and the key passes on.
                    Case Is = "spdMain"

                        '選択行で確定
                        If (spdMain.ActiveSheet.ActiveRowIndex >= 0) Then
                            btnOk_Click(Nothing, Nothing)
                            e.Handled = True
                        End If

                    ' Any other control moves forward to the next tab stop, including nested
                    ' children, and wraps from the last control back to the first.
                    Case Else
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        e.Handled = True
                End Select
        End Select

    End Sub

    '*********************************************************************************
    '　機能：F2キーで曖昧検索欄にフォーカス移動
    '　引数：　
    '　戻値：
    '　機能：
    '*********************************************************************************
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean


        ' ProcessDialogKey runs before child controls handle a key, so F2 reaches txtAimai from
        ' any focused control. Returning True consumes the key, and every other key goes to the
        ' base implementation.
        Select Case keyData
            Case Keys.F2
                Me.ActiveControl = txtAimai
                Return True
        End Select

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    '*********************************************************************************
    '　機能：検索処理（クリアして検索）
    '　引数：　sender　：イベント発生条件　（省略可）
    '　　　　　e　　　 ：発生したイベント　（省略可）
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub btnSearchF4_Click(sender As Object, e As EventArgs) Handles btnSearchF4.Click


        'コントロールの初期値設定
        cboJigyou.SelectedIndex = 0

        ' Clear-and-search resets the business combo to its first item and empties the code box
        ' and its name label before searching.
        txtBassui1_Cd.Text = ""
        lblBassui1_Rm.Text = ""

        ' Clears the six product-category code boxes and their name labels, so the new search runs
        ' with no category filters.
        txtHinBnrCd1.Text = ""
        txtHinBnrCd2.Text = ""
        txtHinBnrCd3.Text = ""
        txtHinBnrCd4.Text = ""
        txtHinBnrCd5.Text = ""
        txtHinBnrCd6.Text = ""

        lblHinBnrNm1.Text = ""
        lblHinBnrNm2.Text = ""
        lblHinBnrNm3.Text = ""
        lblHinBnrNm4.Text = ""
        lblHinBnrNm5.Text = ""
        lblHinBnrNm6.Text = ""

        '再検索
        btnSearch_Click(Nothing, Nothing)

    End Sub


    '*********************************************************************************
    '　機能：検索処理
    '　引数：　sender　：イベント発生条件　（省略可）
    '　　　　　e　　　 ：発生したイベント　（省略可）
    '　戻値：
    '　機能：
    '*********************************************************************************
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Const FUNCTION_NAME As String = "btnSearch_Click"
        ' Holds either a validation message or exception details; any non-empty value is shown in
        ' Finally.
        Dim strErrAdd As String = ""
        Dim objErr As Exception
        Dim objFrame As StackFrame

        ' The validation branches leave through Exit Try before the form is disabled, so the user
        ' can correct the inputs.
        Try

            'バックグラウンド処理動作中なら抜ける
            If bgWorker.IsBusy = True Then
                ' Re-entry guard: while bgWorker is still running, a click does nothing and shows
                ' no message. RunWorkerAsync would throw on a worker that is already busy.
                Exit Try
            End If


            '*** チェック（品時のみチェック） ***
            If m_iniFK02Mode = FK02.FK02Mode.Hin Then

                '対象　未選択
                If chkKousei_Nasi.Checked = False And chkKousei_Kansei.Checked = False And chkKousei_Set.Checked = False Then
                    ' In product mode, at least one of the three structure checkboxes must be
                    ' ticked.
                    strErrAdd = "対象は１つ以上チェックをつけてください"
                    Exit Try
                End If

                '諸経費課税区分
                If chkSyokeihiOff.Checked = False And chkSyokeihiOn.Checked = False Then
                    ' Likewise, at least one of the two overhead-tax options must be ticked.
                    strErrAdd = "諸経費には１つ以上チェックをつけてください"
                    Exit Try
                End If


            End If

            ' The form is locked, the wait cursor shown and the progress animation started. On the
            ' normal path all three stay in effect after this method returns; only the Catch block
            ' below undoes them.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            'FK02に渡す変数にセット
            FK02.genmFK02_Mode = m_iniFK02Mode
            ' Mode and SQL are passed through shared FK02 fields instead of RunWorkerAsync
            ' arguments, so they must be set before the worker starts.
            FK02.gstrFK02_Sql = m_iniSql

            ' Copies the checkbox state into FK02.gstrFK02_Top100 as True or False.
            If chkTop100.Checked = True Then
                FK02.gstrFK02_Top100 = True
            Else
                FK02.gstrFK02_Top100 = False
            End If


            '検索開始時にデータ行削除
            If FK02.genmFK02_Mode = FK02.FK02Mode.Hin Then
                '品時は条件の絞込残しの判定を行って削除する
                If chkSiborikomi.Visible = True And chkSiborikomi.Checked = True Then
                    '残す場合、行数のクリアのみ行う
                    spdMain.ActiveSheet.RowCount = 0

                Else
                    '残さない場合、データ削除
                    m_ds.Tables.Clear()
                    ' In product mode with chkSiborikomi both visible and checked, only the grid
                    ' rows are reset and the m_ds tables are kept. In every other product-mode
                    ' case, reached here, both the tables and the rows are cleared.
                    spdMain.ActiveSheet.RowCount = 0

                End If

            Else
                'データ削除
                m_ds.Tables.Clear()
                spdMain.ActiveSheet.RowCount = 0

            End If


            '曖昧検索対策
            txtAimai.Text = Trim(Replace(txtAimai.Text, "　", " "))

            'バックグラウンド処理開始
            bgWorker.RunWorkerAsync()

        Catch ex As Exception
            ' Same error pattern as SetSpdDefine: the message plus the declaring type and name of
            ' the current method.
            objErr = ex
            objFrame = New StackTrace().GetFrame(0)
            strErrAdd = objErr.Message & vbNewLine & vbNewLine & _
                                    objFrame.GetMethod.ReflectedType.ToString & vbNewLine & _
                                    objFrame.GetMethod.Name

            ' Undoes the lock, cursor and animation set before the failure, so the form stays
            ' usable after an exception.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            ' Shows the validation text or the exception details, with C_MODULE_NAME as the title
            ' rather than the C_MSGBOX_TITLE used in SetSpdDefine.
            If strErrAdd <> "" Then
                MessageBox.Show(strErrAdd, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region

End Class
