''' <summary>
''' Shows a FarPoint Spread sheet with one row per record returned by FncRead_C01_TANMATU, plus two
''' labels for the total row count and the count of rows whose ACTKBN is 1. Whenever the sheet is
''' loaded or a row is entered, lstPg is refilled from FncRead_C14_ACTIVE_PG using columns 0 and 3
''' of that row. Three panels share one area, and only one is shown at a time: the list view, a bulk
''' clear panel that calls FncClear_C01_TANMATU_All, and a single clear panel that calls
''' FncClear_C14_ACTIVE_PG. After a successful clear, the list is reloaded. The constructor reports
''' setup failure only by setting DialogResult to Abort.
''' </summary>
Public Class frmTanmatuState

#Region "列挙体"
    ''' <summary>
    ''' Column positions in spdMain used by ShowTanmatuState. Other handlers use the literals 0 and
    ''' 3, which match LicenceID and Kaisya, so renumbering these would break the lstPg lookups.
    ''' </summary>
    Enum enmCol
        LicenceID = 0
        KadoState = 1
        PcNm = 2
        Kaisya = 3
        Tanto = 4
        KidoDate = 5
    End Enum
#End Region

#Region "定数"
    ''' <summary>
    ''' The style is registered under this name in SetSpdDefine and applied by name to every data
    ''' cell in ShowTanmatuState, so both uses must stay the same.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"
#End Region

#Region "メソッド"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim rtn As Integer
        Dim msg As String = ""

        Try
            ' SetSpdDefine shows its own error message, so on a nonzero result this only sets
            ' Abort, because a constructor cannot return a status.
            rtn = SetSpdDefine()
            If rtn <> 0 Then
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Return
            End If

            pnlLicence.Visible = True
            pnlKaiho.Visible = False
            pnlKobetuClear.Visible = False
            Me.ActiveControl = spdMain
            With spdMain.ActiveSheet
                ' Runs after SetSpdDefine has loaded the sheet, so row 0 holds the first record.
                Dim strPg() As String = FncRead_C14_ACTIVE_PG(Trim(.Cells(0, 0).Text), Trim(.Cells(0, 3).Text))
                lstPg.Items.Clear()
                ' Index 0 of the returned array is skipped. For example, an array with upper bound
                ' 2 adds only items 1 and 2, and an array holding only index 0 leaves the list
                ' empty.
                For i As Integer = 1 To UBound(strPg)
                    lstPg.Items.Add(strPg(i))
                Next
            End With

        Catch ex As Exception
            ' Frame 0 is the method that caught the error, so the message ends with that method's
            ' class and name after a blank line.
            Dim st As New StackTrace(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
    ''' <summary>
    ''' SPREAD初期ｾｯﾃｨﾝｸﾞ
    ''' </summary>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function SetSpdDefine() As Integer
        Dim rtn As Integer
        Dim msg As String = ""

        ' Preset to -255 so any early Exit Function or exception leaves a nonzero result, and only
        ' reaching the end returns 0.
        SetSpdDefine = -255

        Try
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            SetFocusIndicator(spdMain)
            ChangeInputmap(spdMain)

            ''選択単位の設定
            spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            With spdMain.ActiveSheet
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                With .Models.Selection
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            End With

            'Spreadの名前付きスタイルの設定      
            rtn = AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' On failure msg may already be filled by AddNamedStyle_Text, and the Finally block
            ' shows it.
            If rtn <> 0 Then Exit Function

            ' The first data load happens here, as part of setup.
            ShowTanmatuState()

            SetSpdDefine = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ShowTanmatuState()
    End Sub
    Private Sub ShowTanmatuState()
        Dim rtn As Integer
        Dim msg As String = ""
        Dim ds As DataSet = Nothing
        Dim intRowCnt As Integer
        Dim intcnt As Long
        Dim strPg() As String

        Try
            ds = New DataSet
            rtn = FncRead_C01_TANMATU(ds, msg)
            ' A negative result stops before the sheet is touched, and msg from the read is shown
            ' in Finally. A positive result still continues.
            If rtn < 0 Then Return

            intcnt = 0
            ' Counts rows whose ACTKBN converts to 1. For example, 5 rows with two set to 1 give
            ' labels ending in 5 and 2.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                If CInt(ds.Tables(0).Rows(i)("ACTKBN")) = 1 Then
                    intcnt += 1
                End If
            Next i
            lblYukoCL.Text = "利用可能クライアント数：" & CStr(ds.Tables(0).Rows.Count)
            lblActiveCL.Text = "稼働中のクライアント数：" & CStr(intcnt)
            With spdMain.ActiveSheet
                ' Setting the row count to 0 first drops every old row before the sheet is resized
                ' to the new result.
                .RowCount = 0

                'データ件数取得
                intRowCnt = ds.Tables(0).Rows.Count

                '行数の設定
                .RowCount = intRowCnt

                'データ項目列のスタイル設定
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                SetCellState(spdMain.ActiveSheet, 0, 0, .RowCount - 1, .ColumnCount - 1, genmCellState.UnEditable_Skip)
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    .Cells(i, enmCol.LicenceID).Text = CStr(ds.Tables(0).Rows(i)("RISID"))
                    .Cells(i, enmCol.KadoState).Text = CStr(ds.Tables(0).Rows(i)("ACTKBN"))
                    .Cells(i, enmCol.PcNm).Text = CStr(ds.Tables(0).Rows(i)("NETBIOS"))
                    .Cells(i, enmCol.Kaisya).Text = CStr(ds.Tables(0).Rows(i)("KAISYA_CD"))
                    .Cells(i, enmCol.Tanto).Text = CStr(ds.Tables(0).Rows(i)("INPMAN"))
                    .Cells(i, enmCol.KidoDate).Text = CStr(ds.Tables(0).Rows(i)("MNT_YMD"))
                Next i
            End With
            With spdMain.ActiveSheet
                ' Reloads lstPg for whichever row is active after the reload.
                strPg = FncRead_C14_ACTIVE_PG(Trim(.Cells(.ActiveRowIndex, 0).Text), Trim(.Cells(.ActiveRowIndex, 3).Text))
                lstPg.Items.Clear()
                For i As Integer = 1 To UBound(strPg)
                    lstPg.Items.Add(strPg(i))
                Next
            End With
            ' Kaihou is disabled when no row has ACTKBN 1, or when exactly one does and
            ' gstrTanmatu is not empty. For example, intcnt = 1 with gstrTanmatu set disables it,
            ' and intcnt = 2 enables it.
            If intcnt = 0 Or (intcnt = 1 And gstrTanmatu <> "") Then
                btnKaihou.Enabled = False
            Else
                btnKaihou.Enabled = True
            End If
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Dispose has its own Try so that a failure there cannot stop the message from being
            ' shown.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
            If msg <> "" Then
                MessageBox.Show(msg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Private Sub spdMain_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell
        Dim strPg() As String
        With spdMain.ActiveSheet
            ' Uses the entered row from the event args, again reading columns 0 and 3.
            strPg = FncRead_C14_ACTIVE_PG(Trim(.Cells(e.Row, 0).Text), Trim(.Cells(e.Row, 3).Text))
            lstPg.Items.Clear()
            For i As Integer = 1 To UBound(strPg)
                lstPg.Items.Add(strPg(i))
            Next
        End With
    End Sub
    Private Sub btnKaihou_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKaihou.Click
        pnlLicence.Visible = False
        pnlKaiho.Visible = True
        txtPassword.Text = ""
        ' The password box is cleared each time the panel opens.
        Me.ActiveControl = txtPassword
    End Sub
    Private Sub btnKaihoCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKaihoCancel.Click
        pnlLicence.Visible = True
        pnlKaiho.Visible = False
        txtPassword.Text = ""
    End Sub
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim rtn As Integer
        Dim msg As String = ""

        Try
            'エラーチェック
            If UCase(Trim(txtPassword.Text)) <> "@MAGIC@" Then
                Me.ActiveControl = txtPassword
                msg = "パスワードが違います"
                Return
            End If

            ' The form stays disabled with a wait cursor during the clear, and Finally restores
            ' both on every path, including early returns.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'クリア
            rtn = FncClear_C01_TANMATU_All(gstrTanmatu, msg)
            ' On a nonzero result the panel stays open and msg from the clear call is shown.
            If rtn <> 0 Then Return

            ' Reuses the cancel handler to restore the list panel before reloading.
            btnKaihoCancel_Click(Nothing, Nothing)
            ShowTanmatuState()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If msg <> "" Then
                MessageBox.Show(msg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub btnKobetuClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKobetuClear.Click
        pnlLicence.Visible = False
        pnlKobetuClear.Visible = True
        ' Places this panel in the same spot as pnlKaiho.
        pnlKobetuClear.Location = pnlKaiho.Location
        ' Pre-fills the ID from column 0 of the active row, if any.
        If spdMain_Sheet1.ActiveRowIndex >= 0 Then
            txtTanmatuID.Text = spdMain_Sheet1.Cells(spdMain_Sheet1.ActiveRowIndex, 0).Text
        Else
            txtTanmatuID.Text = ""
        End If
        If lstPg.SelectedIndex >= 0 Then

            Dim tempID As String = lstPg.SelectedItem.ToString
            ' Takes the text from the last "(" and strips the parentheses, so "ABC (P001)" gives
            ' "P001". With no "(", txtPgId is left unchanged.
            Dim Pstn As Integer = tempID.LastIndexOf("(")
            If Pstn >= 0 Then
                txtPgId.Text = tempID.Substring(Pstn).Replace(")", "").Replace("(", "")
            End If
        Else
            txtPgId.Text = ""
        End If
        txtKobetuPassword.Text = ""
        Me.ActiveControl = txtTanmatuID
    End Sub
    Private Sub btnKobetuStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKobetuStart.Click
        Dim rtn As Integer
        Dim msg As String = ""

        Try
            'エラーチェック
            If txtTanmatuID.Text = "" Then
                Me.ActiveControl = txtTanmatuID
                msg = "端末IDを入力してください"
                Return
            End If
            If txtPgId.Text = "" Then
                Me.ActiveControl = txtPgId
                msg = "プログラムIDを入力してください"
                Return
            End If
            If UCase(Trim(txtKobetuPassword.Text)) <> "@MAGIC@" Then
                Me.ActiveControl = txtKobetuPassword
                msg = "パスワードが違います"
                Return
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'クリア
            rtn = FncClear_C14_ACTIVE_PG(txtTanmatuID.Text, txtPgId.Text, msg)
            If rtn <> 0 Then
                ' Result 15 replaces msg with a fixed text, while other nonzero codes keep the
                ' message set by the clear call.
                If rtn = 15 Then
                    msg = "指定したデータがありませんでした"
                End If
                Return
            End If

            MessageBox.Show("クリアしました", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Closes the panel and reloads the list only after the success message is dismissed.
            btnKobetuCancel_Click(Nothing, Nothing)
            ShowTanmatuState()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If msg <> "" Then
                MessageBox.Show(msg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The text fields are left as they are, because btnKobetuClear_Click refills them when the
    ''' panel reopens.
    ''' </summary>
    Private Sub btnKobetuCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKobetuCancel.Click
        pnlLicence.Visible = True
        pnlKobetuClear.Visible = False
    End Sub

#End Region

End Class
