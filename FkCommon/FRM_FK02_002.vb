Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_FK02_002
'*  処理     : マスタ一覧検索（担当者・部課・事業所・倉庫・地区・分類・回収方法・通貨・見積摘要）
'*             FK02 から gstrFK02_Sql（SELECT 文）、genmFK02_Mode、gblnFK02_initCd を受け取り、一覧を表示する
'*             選択した行を gusrFK02_<マスタ> に格納して gblnFK02_Select = True で閉じる。Esc はキャンセル
'********************************************************************************
Public Class FRM_FK02_002
    Inherits Form

    Private Const C_GAMEN_NAME As String = "マスタ検索"
    ''' <summary>
    ''' Only the first three query columns are shown and searched, so the SELECT must list code,
    ''' name and abbreviation first. Later columns stay hidden but are still copied into the result
    ''' record by SelectRow.
    ''' </summary>
    Private Const C_DISP_COLS As Integer = 3        '一覧に出す列数（コード・名称・略称の順に並ぶ）

    Private WithEvents txtAimai As New TextBox
    Private WithEvents spdMain As New FarPoint.Win.Spread.FpSpread
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button
    ''' <summary>
    ''' View over the loaded table. Its RowFilter combines m_BaseFilter with the typed text, and its
    ''' row order is what the grid shows, so grid row indices index into this view.
    ''' </summary>
    Private m_dv As DataView
    ''' <summary>
    ''' Name of the shared FK02 field, read and written through reflection, that receives the chosen
    ''' row.
    ''' </summary>
    Private m_RecNm As String               '結果を入れる FK02 のフィールド名
    ''' <summary>
    ''' Kept separately so each text change can rebuild RowFilter without losing the caller's
    ''' restriction.
    ''' </summary>
    Private m_BaseFilter As String = ""     '呼出し元が指定した絞込み

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(520, 420)
        Me.MinimizeBox = False
        Dim lbl As New Label With {.Text = "コード／名称", .AutoSize = True, .Location = New Point(10, 13)}
        txtAimai.SetBounds(100, 10, 200, 22)
        spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {New FarPoint.Win.Spread.SheetView})
        spdMain.SetBounds(10, 40, 500, 330)
        spdMain.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        btnOk.Text = "選択"
        btnOk.SetBounds(310, 380, 95, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(415, 380, 95, 30)
        btnOk.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Controls.AddRange(New Control() {lbl, txtAimai, spdMain, btnOk, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Loads the query, applies the caller's restriction, binds the grid and selects the initial
    ''' code. Any failure is shown in a message, and the close is posted with BeginInvoke so it runs
    ''' after Load returns.
    ''' </summary>
    Private Sub FRM_FK02_002_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim ds As New DataSet
        Dim strErr As String = ""
        Try
            '結果のフィールド名は検索モード名（分類の番号を除く）から決まる
            m_RecNm = "gusrFK02_" & FK02.genmFK02_Mode.ToString.TrimEnd("0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c)
            Dim ret As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(FK02.gstrFK02_Sql, ds, "")
            ' Inv is accepted along with Ok; any other result ends the load with a message.
            If ret <> Com01Def.Com01Err.Ok AndAlso ret <> Com01Def.Com01Err.Inv Then
                strErr = "マスタの読み込みに失敗しました。"
                Exit Try
            End If
            Dim dt As DataTable = ds.Tables(0)
            m_dv = New DataView(dt)
            ' Sorting by the first column, the code, makes both the list and the SelectCode scan
            ' run in code order.
            m_dv.Sort = dt.Columns(0).ColumnName

            '呼出し元が事業所・部課を指定していれば、その行だけにする
            Dim strFilter As String = ""
            ' The result record's current contents supply the restriction. A JIGYOU_CD or BUKA_CD
            ' field that is non-empty, and also exists as a result column, limits rows to that
            ' value. Example: values 01 and 5 give JIGYOU_CD = '01' AND BUKA_CD = '5'; single
            ' quotes inside a value are doubled.
            Dim objRec As Object = GetType(FK02).GetField(m_RecNm).GetValue(Nothing)
            For Each strCol As String In New String() {"JIGYOU_CD", "BUKA_CD"}
                Dim fld As Reflection.FieldInfo = objRec.GetType.GetField(strCol)
                If fld IsNot Nothing AndAlso dt.Columns.Contains(strCol) AndAlso CStr(fld.GetValue(objRec)) <> "" Then
                    strFilter &= If(strFilter = "", "", " AND ") & strCol & " = '" & CStr(fld.GetValue(objRec)).Replace("'", "''") & "'"
                End If
            Next
            m_BaseFilter = strFilter
            m_dv.RowFilter = strFilter

            With spdMain.ActiveSheet
                .OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                .AutoGenerateColumns = True
                .DataSource = m_dv
                ' Columns are generated from the view, so their order follows the query; column 1,
                ' the name, is widened to 240.
                For ii As Integer = 0 To .ColumnCount - 1
                    .Columns(ii).Visible = (ii < C_DISP_COLS)
                    .Columns(ii).Width = If(ii = 1, 240, 110)
                    .ColumnHeader.Cells(0, ii).Text = HeaderText(dt.Columns(ii).ColumnName)
                Next
            End With
            SelectCode(FK02.gblnFK02_initCd)
            Me.ActiveControl = txtAimai
        Catch ex As Exception
            strErr = ex.Message
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Picks the header by column-name suffix: _CD, _NM and _RM map to code, name and abbreviation,
    ''' and any other column keeps its own name.
    ''' </summary>
    Private Shared Function HeaderText(ByVal PI_Col As String) As String
        If PI_Col.EndsWith("_CD") Then Return "コード"
        If PI_Col.EndsWith("_NM") Then Return "名称"
        If PI_Col.EndsWith("_RM") Then Return "略称"
        Return PI_Col
    End Function

    '指定されたコードの行を選択する
    Private Sub SelectCode(ByVal PI_Cd As String)
        If m_dv Is Nothing OrElse m_dv.Count = 0 Then Exit Sub
        Dim intRow As Integer = 0
        For ii As Integer = 0 To m_dv.Count - 1
            ' Compares the trimmed first-column text with the trimmed code, where Nothing counts
            ' as empty. With no match, intRow stays 0 and the first row is selected.
            If CStr(m_dv(ii)(0)).Trim = If(PI_Cd, "").Trim Then intRow = ii : Exit For
        Next
        spdMain.ActiveSheet.SetActiveCell(intRow, 0)
    End Sub

    'コード・名称・略称のいずれかに入力した文字を含む行に絞る
    Private Sub txtAimai_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtAimai.TextChanged
        If m_dv Is Nothing Then Exit Sub
        ' Escapes the text for a DataView LIKE pattern: quotes are doubled, and [, % and * are
        ' wrapped in brackets so they match literally. Example: 50% becomes 50[%], giving <column>
        ' LIKE '%50[%]%' for each of the first three columns, joined with OR.
        Dim strText As String = txtAimai.Text.Trim.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
        Dim strLike As String = ""
        If strText <> "" Then
            Dim lst As New List(Of String)
            For ii As Integer = 0 To Math.Min(C_DISP_COLS, m_dv.Table.Columns.Count) - 1
                lst.Add(m_dv.Table.Columns(ii).ColumnName & " LIKE '%" & strText & "%'")
            Next
            strLike = "(" & String.Join(" OR ", lst) & ")"
        End If
        ' Empty text removes only the text condition; the caller's base filter is always kept.
        m_dv.RowFilter = If(m_BaseFilter = "", strLike, If(strLike = "", m_BaseFilter, m_BaseFilter & " AND " & strLike))
        ' Moves the cursor to the first matching row so that Enter picks it.
        If m_dv.Count > 0 Then spdMain.ActiveSheet.SetActiveCell(0, 0)
    End Sub

    '選択した行を結果に格納して閉じる
    Private Sub SelectRow()
        Dim intRow As Integer = spdMain.ActiveSheet.ActiveRowIndex
        If m_dv Is Nothing OrElse intRow < 0 OrElse intRow >= m_dv.Count Then Exit Sub
        Dim fldRec As Reflection.FieldInfo = GetType(FK02).GetField(m_RecNm)
        ' GetValue returns a boxed copy of the structure. Fields are set on that box, and the box
        ' is written back to the shared field at the end so the changes reach it. Fields with no
        ' matching column, or with DBNull, keep their previous values.
        Dim objRec As ValueType = CType(fldRec.GetValue(Nothing), ValueType)     '構造体の箱をそのまま書き換える
        For Each col As DataColumn In m_dv.Table.Columns
            Dim fld As Reflection.FieldInfo = objRec.GetType.GetField(col.ColumnName)
            Dim objVal As Object = m_dv(intRow)(col.ColumnName)
            If fld Is Nothing OrElse objVal Is DBNull.Value Then Continue For
            ' Strings are trimmed, enums are rebuilt from their underlying value, and other types
            ' go through Convert.ChangeType.
            If fld.FieldType Is GetType(String) Then
                fld.SetValue(objRec, CStr(objVal).Trim)
            ElseIf fld.FieldType.IsEnum Then
                fld.SetValue(objRec, [Enum].ToObject(fld.FieldType, objVal))
            Else
                fld.SetValue(objRec, Convert.ChangeType(objVal, fld.FieldType))
            End If
        Next
        fldRec.SetValue(Nothing, objRec)
        ' Callers read gblnFK02_Select to tell a choice from a cancel; the cancel button, which
        ' Esc also triggers, sets it False.
        FK02.gblnFK02_Select = True
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        SelectRow()
    End Sub

    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        If Not e.ColumnHeader Then SelectRow()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        FK02.gblnFK02_Select = False
        Me.Close()
    End Sub

    'Enter で選択、上下キーは一覧の行を移る
    Private Sub FRM_FK02_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' KeyPreview routes keys here first, so Enter selects whether the text box or the
                ' grid has focus. Handled keeps the key from reaching the focused control.
                e.Handled = True
                SelectRow()
            Case Keys.Up, Keys.Down
                ' While the filter box has focus, Up and Down move the grid cursor, clamped to the
                ' first and last rows, so the user can filter and pick without leaving the
                ' keyboard.
                If Me.ActiveControl Is txtAimai AndAlso m_dv IsNot Nothing AndAlso m_dv.Count > 0 Then
                    e.Handled = True
                    With spdMain.ActiveSheet
                        .SetActiveCell(Math.Min(m_dv.Count - 1, Math.Max(0, .ActiveRowIndex + If(e.KeyCode = Keys.Up, -1, 1))), 0)
                    End With
                End If
        End Select
    End Sub

End Class
