' Reads the search conditions from the form, loads the base slip lines and the related slip lines
' the user asked for into the shared dataset m_ds, and lays them out in the spdMain grid.
' GetDenData must run first, because it fills m_Joken and replaces m_ds. ShowData_Meisai then
' reads m_Joken.Tyohyo and the TAISYO table of that dataset. For each TAISYO record,
' ShowData_Meisai adds a grid row, fills the base columns through ShowData_MeisaiJyu, and calls
' ShowData_MeisaiRelay once for each checked kind. Both outer functions poll the m_frmSyori
' progress form for cancel, return 0 on success and keep -255 on any failure or cancel, while
' ShowData_MeisaiJyu returns its match count.
Imports MiteRio.MDL_LU54_Main
Imports MiteRio.MDL_LU54_001

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------
    '   クラス変数宣言
    '------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------
    '   処理名  : データ取得（起準伝票明細取得処理）
    '------------------------------------------------------------------------------------------------------
    Private Function GetDenData() As Integer
        Dim strErrMsg As String = ""
        Dim strSQL As String = ""
        Dim intRtn As Integer = C_FUNCTION_UNDEFINE
        Dim tblRelay As DataTable

        ' Preset to -255 so that every Exit Try path (exception, cancel, non-zero or negative
        ' helper result) leaves the failure value. Only the end of the Try sets 0.
        GetDenData = -255

        Try
            ' Select Case True picks the first checked radio button in the order written. If none
            ' is checked, Tyohyo and the slip number range keep whatever m_Joken held before.
            Select Case True
                Case radJyu.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Jyu
                    ' For Jyu and Htu the slip numbers are right-aligned in a 9-character field
                    ' instead of trimmed, so "123" becomes six spaces followed by "123". Input
                    ' longer than 9 characters is not cut. The Uri and Sir branches use the
                    ' trimmed text instead.
                    m_Joken.DenNoFr = String.Format("{0, " & 9 & "}", txtDenNoFr.Text)
                    m_Joken.DenNoTo = String.Format("{0, " & 9 & "}", txtDenNoTo.Text)
                Case radUri.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Uri
                    m_Joken.DenNoFr = txtDenNoFr.Text.Trim
                    m_Joken.DenNoTo = txtDenNoTo.Text.Trim
                Case radHtu.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Htu
                    m_Joken.DenNoFr = String.Format("{0, " & 9 & "}", txtDenNoFr.Text)
                    m_Joken.DenNoTo = String.Format("{0, " & 9 & "}", txtDenNoTo.Text)
                Case radSir.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Sir
                    m_Joken.DenNoFr = txtDenNoFr.Text.Trim
                    m_Joken.DenNoTo = txtDenNoTo.Text.Trim
            End Select

            ' Dates are trimmed, but the customer, supplier and item codes are passed exactly as
            ' typed.
            m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim
            m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim
            m_Joken.TokskCd = txtTokskCd.Text
            m_Joken.SirskCd = txtSirskCd.Text
            m_Joken.HinCd = txtHinCd.Text
            ' SelectedItem is used late-bound. If nothing is selected this throws, and the Catch
            ' turns it into the message box.
            m_Joken.DenJigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            ' The dataset from the previous search is disposed and replaced, so no table from an
            ' earlier run can leak into the RELAY merge or the grid.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' The base table is built first, and any non-zero result abandons the load. A message
            ' appears only if the helper put text into strErrMsg.
            intRtn = FncMakeKijunDenTbl(m_ds, strErrMsg)

            If intRtn <> 0 Then Exit Try

            ' Advances the progress form, then lets it process pending events with DoEvents so
            ' that a click on its cancel button is seen. If cancel was pressed, it stops with a
            ' message. The same check follows each later stage.
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Which related kinds are fetched depends on the base type. Each branch calls only the
            ' GetData_ helpers whose check box is on, in the order written, and stops at the first
            ' negative result; zero or positive results continue.
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    If chkUri.Checked = True Then
                        intRtn = GetData_Uri(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkHtu.Checked = True Then
                        intRtn = GetData_Htu(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkSir.Checked = True Then
                        intRtn = GetData_Sir(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkSyukko.Checked = True Then
                        intRtn = GetData_Syukko(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkPrd.Checked = True Then
                        intRtn = GetData_Prd(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                Case TaisyoSyu.Uri
                    If chkJyu.Checked = True Then
                        intRtn = GetData_Jyu(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If

                    ' Kyk data is fetched only for the Uri base type, and only when the FK01
                    ' option equals Ari and its check box is on.
                    If FK01.gunyTEIKI_URI_OPTION = FKDef.genmTeikiUriOption.Ari And chkKyk.Checked = True Then
                        intRtn = GetData_Kyk(m_ds, strErrMsg)

                        If intRtn < 0 Then Exit Try
                    End If
                    If chkSir.Checked = True Then
                        intRtn = GetData_Sir(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                Case TaisyoSyu.Htu
                    If chkPrd.Checked = True Then
                        intRtn = GetData_Prd(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkJyu.Checked = True Then
                        intRtn = GetData_Jyu(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkSir.Checked = True Then
                        intRtn = GetData_Sir(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                Case TaisyoSyu.Sir
                    If chkJyu.Checked = True Then
                        intRtn = GetData_Jyu(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkUri.Checked = True Then
                        intRtn = GetData_Uri(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
                    If chkHtu.Checked = True Then
                        intRtn = GetData_Htu(m_ds, strErrMsg)
                        If intRtn < 0 Then Exit Try
                    End If
            End Select

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' RELAY gathers the rows of every related table into one fixed schema.
            tblRelay = New DataTable
            tblRelay.TableName = "RELAY"
            ' These column names must match those of the source tables, because ImportRow copies
            ' values by column name. A source column missing here is dropped, and a column here
            ' that the source lacks gets no value from that row.
            tblRelay.Columns.Add("Kijun_DATA_NO", GetType(Decimal))
            tblRelay.Columns.Add("Kijun_DEN_NO", GetType(String))
            tblRelay.Columns.Add("Kijun_MEI_SEQ", GetType(Decimal))
            tblRelay.Columns.Add("Kijun_LINE_NO", GetType(Decimal))
            tblRelay.Columns.Add("DEN_BNR_CD", GetType(String))
            tblRelay.Columns.Add("Relay_DATA_NO", GetType(Decimal))
            tblRelay.Columns.Add("Relay_DEN_NO", GetType(String))
            tblRelay.Columns.Add("Relay_LINE_NO", GetType(Decimal))
            tblRelay.Columns.Add("Relay_DEN_YMD", GetType(String))
            tblRelay.Columns.Add("Relay_TOKSIR_RM", GetType(String))
            tblRelay.Columns.Add("Relay_HIN_NM1", GetType(String))
            tblRelay.Columns.Add("Relay_TANKA", GetType(Decimal))
            tblRelay.Columns.Add("Relay_KIN", GetType(Decimal))
            tblRelay.Columns.Add("Relay_SUR", GetType(Decimal))

            ' A table that the fetch step did not create is skipped, so kinds that were not
            ' fetched add nothing.
            If Not m_ds.Tables("JYU") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("JYU").Rows.Count - 1
                    tblRelay.ImportRow(m_ds.Tables("JYU").Rows(i))
                Next
            End If
            If Not m_ds.Tables("URI") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("URI").Rows.Count - 1
                    tblRelay.ImportRow(m_ds.Tables("URI").Rows(i))
                Next
            End If
            If Not m_ds.Tables("KYK") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("KYK").Rows.Count - 1
                    tblRelay.ImportRow(m_ds.Tables("KYK").Rows(i))
                Next
            End If
            If Not m_ds.Tables("HTU") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("HTU").Rows.Count - 1
                    tblRelay.ImportRow(m_ds.Tables("HTU").Rows(i))
                Next
            End If
            If Not m_ds.Tables("SIR") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("SIR").Rows.Count - 1
                    tblRelay.ImportRow(m_ds.Tables("SIR").Rows(i))
                Next
            End If
            If Not m_ds.Tables("SYUKKO") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("SYUKKO").Rows.Count - 1
                    tblRelay.ImportRow(m_ds.Tables("SYUKKO").Rows(i))
                Next
            End If
            If Not m_ds.Tables("PRD") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("PRD").Rows.Count - 1
                    tblRelay.ImportRow(m_ds.Tables("PRD").Rows(i))
                Next
            End If

            ' RELAY joins m_ds only after all copies are done, so its rows run JYU, URI, KYK, HTU,
            ' SIR, SYUKKO, then PRD.
            m_ds.Tables.Add(tblRelay)

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' 0 is set only after RELAY is in m_ds and the last cancel check has passed.
            GetDenData = 0
            Exit Function
        Catch ex As Exception
            ' A new StackTrace taken here has this function as frame 0, so the message adds this
            ' class and method name after the exception text.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            ' Finally runs on every exit, including Exit Function after success. The message box
            ' titled C_XLS_SHEET_NM_MEI appears only when an error or cancel text was set.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------
    '   処理名  : 伝票一覧表示処理（明細）
    '------------------------------------------------------------------------------------------------------
    Private Function ShowData_Meisai() As Integer
        Dim strErrMsg As String = ""
        Dim strSQL As String = ""
        Dim intRtn As Integer = C_FUNCTION_UNDEFINE
        Dim intRelayRowCount As Integer = 0
        Dim tblMeisai As DataTable
        Dim intJDataNo As Integer
        Dim intLineNo As Integer
        Dim strYmd As String
        Dim i As Integer
        Dim intRet1 As Integer
        Dim intRet2 As Integer
        Dim intRet3 As Integer
        Dim intRet4 As Integer
        Dim intRet5 As Integer
        Dim intRet6 As Integer
        Dim intRet7 As Integer
        Dim intRet8 As Integer

        ' Stays -255 unless the whole grid is built. Any failing helper or cancel exits with this
        ' value.
        ShowData_Meisai = -255

        Try
            '　フォームの伝票一覧表示に関するコントロールの初期化
            spdMain.Sheets(0).Visible = True
            spdMain.ActiveSheetIndex = 0
            ' Clears the previous result's rows. Column headers and visibility are reset below on
            ' every call.
            spdMain.ActiveSheet.Rows.Clear()

            With spdMain.ActiveSheet

                ' Headers and the visibility of columns 5 and 8 follow the base type stored by
                ' GetDenData. Uri and Sir hide both columns and leave the column 8 header as last
                ' set.
                Select Case m_Joken.Tyohyo
                    Case TaisyoSyu.Jyu
                        .ColumnHeader.Cells(0, 6).Text = "得意先略名"
                        .ColumnHeader.Cells(0, 8).Text = "受注残数"
                        .Columns(5).Visible = True
                        .Columns(8).Visible = True
                    Case TaisyoSyu.Uri
                        .ColumnHeader.Cells(0, 6).Text = "得意先略名"
                        .Columns(5).Visible = False
                        .Columns(8).Visible = False
                    Case TaisyoSyu.Htu
                        .ColumnHeader.Cells(0, 6).Text = "仕入先略名"
                        .ColumnHeader.Cells(0, 8).Text = "発注残数"
                        .Columns(5).Visible = True
                        .Columns(8).Visible = True
                    Case TaisyoSyu.Sir
                        .ColumnHeader.Cells(0, 6).Text = "仕入先略名"
                        .Columns(5).Visible = False
                        .Columns(8).Visible = False
                End Select

                ' Hides all related-slip columns 10 to 72 first. Each checked kind then re-shows
                ' its own block of positions: Jyu from 11, Uri from 20, Htu from 29, Sir from 38,
                ' Kyk from 47, Syukko from 56 and Prd from 65. Columns 10, 19, 28, 37, 46, 55 and
                ' 64 stay hidden.
                For i = 10 To 72
                    .Columns(i).Visible = False
                Next

                If chkJyu.Checked Then
                    ' The loop shows offsets 0 to 2 of the block, then the line number check box
                    ' overrides offset 1, so only offsets 0 and 2 are always shown. Offsets 3 to 7
                    ' follow the display check boxes, with the unit-price option governing two
                    ' columns. Every block below uses the same offsets; Uri at 20, for example,
                    ' gives 21 for the line number and 25 for quantity.
                    For i = 11 To 13
                        .Columns(i).Visible = True
                    Next
                    .Columns(12).Visible = chkHyoji_LineNo.Checked
                    .Columns(16).Visible = chkHyoji_Sur.Checked
                    .Columns(15).Visible = chkHyoji_HinNm.Checked
                    .Columns(14).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(17).Visible = chkHyoji_TankaKin.Checked
                    .Columns(18).Visible = chkHyoji_TankaKin.Checked
                End If

                If chkUri.Checked Then
                    For i = 20 To 22
                        .Columns(i).Visible = True
                    Next
                    .Columns(21).Visible = chkHyoji_LineNo.Checked
                    .Columns(25).Visible = chkHyoji_Sur.Checked
                    .Columns(24).Visible = chkHyoji_HinNm.Checked
                    .Columns(23).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(26).Visible = chkHyoji_TankaKin.Checked
                    .Columns(27).Visible = chkHyoji_TankaKin.Checked
                End If

                If chkHtu.Checked Then
                    For i = 29 To 31
                        .Columns(i).Visible = True
                    Next
                    .Columns(30).Visible = chkHyoji_LineNo.Checked
                    .Columns(34).Visible = chkHyoji_Sur.Checked
                    .Columns(33).Visible = chkHyoji_HinNm.Checked
                    .Columns(32).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(35).Visible = chkHyoji_TankaKin.Checked
                    .Columns(36).Visible = chkHyoji_TankaKin.Checked
                End If

                If chkSir.Checked Then
                    For i = 38 To 40
                        .Columns(i).Visible = True
                    Next
                    .Columns(39).Visible = chkHyoji_LineNo.Checked
                    .Columns(43).Visible = chkHyoji_Sur.Checked
                    .Columns(42).Visible = chkHyoji_HinNm.Checked
                    .Columns(41).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(44).Visible = chkHyoji_TankaKin.Checked
                    .Columns(45).Visible = chkHyoji_TankaKin.Checked
                End If

                ' Here the Kyk block depends only on its check box, not on the FK01 option tested
                ' in GetDenData.
                If chkKyk.Checked Then
                    For i = 47 To 49
                        .Columns(i).Visible = True
                    Next
                    .Columns(48).Visible = chkHyoji_LineNo.Checked
                    .Columns(52).Visible = chkHyoji_Sur.Checked
                    .Columns(51).Visible = chkHyoji_HinNm.Checked
                    .Columns(50).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(53).Visible = chkHyoji_TankaKin.Checked
                    .Columns(54).Visible = chkHyoji_TankaKin.Checked
                End If

                If chkSyukko.Checked Then
                    For i = 56 To 58
                        .Columns(i).Visible = True
                    Next
                    .Columns(57).Visible = chkHyoji_LineNo.Checked
                    .Columns(61).Visible = chkHyoji_Sur.Checked
                    .Columns(60).Visible = chkHyoji_HinNm.Checked
                    .Columns(59).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(62).Visible = chkHyoji_TankaKin.Checked
                    .Columns(63).Visible = chkHyoji_TankaKin.Checked
                End If

                If chkPrd.Checked Then
                    For i = 65 To 67
                        .Columns(i).Visible = True
                    Next
                    .Columns(66).Visible = chkHyoji_LineNo.Checked
                    .Columns(70).Visible = chkHyoji_Sur.Checked
                    .Columns(69).Visible = chkHyoji_HinNm.Checked
                    .Columns(68).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(71).Visible = chkHyoji_TankaKin.Checked
                    .Columns(72).Visible = chkHyoji_TankaKin.Checked
                End If

            End With

            ' TAISYO is the base list. Its row count sizes the progress bar, and each record then
            ' advances the bar by 2.
            tblMeisai = m_ds.Tables("TAISYO")

            m_frmSyori.SetBarValue(tblMeisai.Rows.Count, 0, 0)

            '   明細分ループ
            For intRowIndex As Integer = 0 To tblMeisai.Rows.Count - 1
                ' strYmd and intLineNo are reset at the start of each record.
                strYmd = ""
                intLineNo = 0

                '　データNo.
                intJDataNo = CInt(tblMeisai.Rows(intRowIndex)("DATA_NO"))
                '　行番号
                intLineNo = CInt(tblMeisai.Rows(intRowIndex)("LINE_NO"))

                '　行追加
                spdMain.ActiveSheet.AddRows(spdMain.ActiveSheet.RowCount, 1)
                ' intRelayRowCount is the zero-based index of the row just added, which is the
                ' first grid row for this record. With 4 rows before the add, it is 4.
                intRelayRowCount = spdMain.ActiveSheet.RowCount - 1

                '　罫線を引く行からその残りの行
                With spdMain.ActiveSheet
                    ' Styles are applied to the new row first. ShowData_MeisaiJyu reapplies them
                    ' over any rows it appends.
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(.RowCount - 1, 2, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 11, .RowCount - 1, 12).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 20, .RowCount - 1, 21).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 29, .RowCount - 1, 30).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 38, .RowCount - 1, 39).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 47, .RowCount - 1, 48).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 56, .RowCount - 1, 57).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 65, .RowCount - 1, 66).StyleName = C_STYLENAME_TEXT_RIGHT
                End With

                '   受注
                intRet1 = ShowData_MeisaiJyu(intJDataNo, intLineNo, intRelayRowCount, strYmd)
                ' ShowData_MeisaiJyu fills base columns 0 to 9 starting at that row and returns
                ' its match count: 0 when no TAISYO row matches, negative on error.
                If intRet1 < 0 Then Exit Try

                '　受注
                If chkJyu.Checked Then
                    ' Each checked kind calls ShowData_MeisaiRelay with the same record key and
                    ' start row, plus the one-character code passed here. A negative result aborts
                    ' the whole display.
                    intRet2 = ShowData_MeisaiRelay(intJDataNo, intLineNo, intRelayRowCount, "4")
                    If intRet2 < 0 Then Exit Try
                End If

                '　売上
                If chkUri.Checked Then
                    intRet3 = ShowData_MeisaiRelay(intJDataNo, intLineNo, intRelayRowCount, "5")
                    If intRet3 < 0 Then Exit Try
                End If

                '　発注
                If chkHtu.Checked Then
                    intRet4 = ShowData_MeisaiRelay(intJDataNo, intLineNo, intRelayRowCount, "0")
                    If intRet4 < 0 Then Exit Try
                End If

                '　仕入
                If chkSir.Checked Then
                    intRet5 = ShowData_MeisaiRelay(intJDataNo, intLineNo, intRelayRowCount, "1")
                    If intRet5 < 0 Then Exit Try
                End If

                '   契約
                If chkKyk.Checked Then
                    intRet8 = ShowData_MeisaiRelay(intJDataNo, intLineNo, intRelayRowCount, "H")
                    If intRet8 < 0 Then Exit Try
                End If

                '　出庫
                If chkSyukko.Checked Then
                    intRet6 = ShowData_MeisaiRelay(intJDataNo, intLineNo, intRelayRowCount, "7")
                    If intRet6 < 0 Then Exit Try
                End If

                '　生産
                If chkPrd.Checked Then
                    intRet7 = ShowData_MeisaiRelay(intJDataNo, intLineNo, intRelayRowCount, "A")
                    If intRet7 < 0 Then Exit Try
                End If

                '　明細が無い場合
                If intRet1 = 0 And intRet2 = 0 And intRet3 = 0 And intRet4 = 0 And intRet5 = 0 And intRet6 = 0 And intRet7 = 0 And intRet8 = 0 Then
                    ' When every counter is 0, the row added for this record is removed again.
                    spdMain.ActiveSheet.RemoveRows(spdMain.ActiveSheet.RowCount - 1, 1)
                Else
                    ' Otherwise SpdWriteKeisen gets this record's first row and the number of rows
                    ' it now spans. For example, start 4 with RowCount 6 after two base matches
                    ' gives 6 - 4 = 2.
                    intRtn = SpdWriteKeisen(intRelayRowCount, spdMain.ActiveSheet.RowCount - intRelayRowCount)
                    If intRtn < 0 Then
                        Exit Try
                    End If
                End If

                ' Cancel is checked once per record, after all of its rows are complete.
                m_frmSyori.CountUp(2)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' After the loop, SpdWriteKeisen is called once more on the last grid row alone.
            intRtn = SpdWriteKeisen(spdMain.ActiveSheet.RowCount - 1, 1)
            If intRtn < 0 Then
                Exit Try
            End If

            '　画面の編集モード制御を行う
            SubChangeMode(MyMode.Hyoji)

            ' Reached only after every record is shown and the form has been switched to
            ' MyMode.Hyoji.
            ShowData_Meisai = 0

            Exit Function
        Catch ex As Exception
            ' Frame 0 of this fresh trace is ShowData_Meisai itself, so the message carries this
            ' method's name. It is shown by the Finally block.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------
    '   処理名  : 明細データ表示処理
    '------------------------------------------------------------------------------------------------------
    Private Function ShowData_MeisaiJyu(ByVal PI_JDataNo As Integer, ByVal PI_LineNo As Integer, ByVal PI_firstSpdRow As Integer, ByRef PO_DenYmd As String) As Integer
        Dim strErrMsg As String = ""
        Dim strSQL As String = ""
        Dim intRtn As Integer = C_FUNCTION_UNDEFINE
        Dim rstMeisai As DataRow()
        Dim intSpdRow As Integer = 0

        ' Result is the number of TAISYO rows for the key, 0 when there are none, or -255 on an
        ' exception.
        ShowData_MeisaiJyu = -255

        Try

            ' Cleared first, so a caller gets an empty string when nothing matches.
            PO_DenYmd = ""
            With spdMain.ActiveSheet
                '   明細データ取得
                rstMeisai = m_ds.Tables("TAISYO").Select("DATA_NO = '" & PI_JDataNo & "' AND LINE_NO = '" & PI_LineNo & "'")

                ' The filter puts the numbers in quotes, as in DATA_NO = '12' AND LINE_NO = '3',
                ' and DataTable.Select converts the literal to the column type. With no match, the
                ' method returns 0 without touching the grid.
                If rstMeisai.Length = 0 Then
                    ShowData_MeisaiJyu = 0
                    Exit Try
                End If

                ' The first match uses the row the caller already added at PI_firstSpdRow, and
                ' each later match appends one row at the end. This relies on PI_firstSpdRow being
                ' the last grid row on entry. For example, start 4, RowCount 5 and three matches
                ' fill rows 4, 5 and 6 and leave RowCount 7.
                For intRowIndex As Integer = 0 To rstMeisai.Length - 1

                    If intRowIndex <> 0 Then
                        .AddRows(.RowCount, 1)
                    End If

                    ' Styles are applied from PI_firstSpdRow to the current last row on every
                    ' pass, so each newly appended row is covered and earlier rows are simply
                    ' styled again.
                    intSpdRow = PI_firstSpdRow

                    '　罫線を引く行からその残りの行
                    .Cells(intSpdRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(intSpdRow, 2, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRow, 11, .RowCount - 1, 12).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRow, 20, .RowCount - 1, 21).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRow, 29, .RowCount - 1, 30).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRow, 38, .RowCount - 1, 39).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRow, 47, .RowCount - 1, 48).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRow, 56, .RowCount - 1, 57).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdRow, 65, .RowCount - 1, 66).StyleName = C_STYLENAME_TEXT_RIGHT

                    ' The quantity, unit-price and amount styles cover base columns 8 and 9 plus
                    ' the matching offsets of every related block, whether those columns are
                    ' visible or not.
                    .Cells(intSpdRow, 8, .RowCount - 1, 9).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdRow, 16, .RowCount - 1, 16).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdRow, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdRow, 34, .RowCount - 1, 34).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdRow, 43, .RowCount - 1, 43).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdRow, 52, .RowCount - 1, 52).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdRow, 61, .RowCount - 1, 61).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdRow, 70, .RowCount - 1, 70).StyleName = C_STYLENAME_SUR

                    .Cells(intSpdRow, 17, .RowCount - 1, 17).StyleName = C_STYLENAME_TANKA
                    .Cells(intSpdRow, 26, .RowCount - 1, 26).StyleName = C_STYLENAME_TANKA
                    .Cells(intSpdRow, 35, .RowCount - 1, 35).StyleName = C_STYLENAME_TANKA
                    .Cells(intSpdRow, 44, .RowCount - 1, 44).StyleName = C_STYLENAME_TANKA
                    .Cells(intSpdRow, 53, .RowCount - 1, 53).StyleName = C_STYLENAME_TANKA
                    .Cells(intSpdRow, 62, .RowCount - 1, 62).StyleName = C_STYLENAME_TANKA
                    .Cells(intSpdRow, 71, .RowCount - 1, 71).StyleName = C_STYLENAME_TANKA

                    .Cells(intSpdRow, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_KIN
                    .Cells(intSpdRow, 27, .RowCount - 1, 27).StyleName = C_STYLENAME_KIN
                    .Cells(intSpdRow, 36, .RowCount - 1, 36).StyleName = C_STYLENAME_KIN
                    .Cells(intSpdRow, 45, .RowCount - 1, 45).StyleName = C_STYLENAME_KIN
                    .Cells(intSpdRow, 54, .RowCount - 1, 54).StyleName = C_STYLENAME_KIN
                    .Cells(intSpdRow, 63, .RowCount - 1, 63).StyleName = C_STYLENAME_KIN
                    .Cells(intSpdRow, 72, .RowCount - 1, 72).StyleName = C_STYLENAME_KIN

                    ' Only now does intSpdRow move to the row for this match.
                    intSpdRow = PI_firstSpdRow + intRowIndex

                    ' Column 0 holds the data number as a value. The slip and line numbers are
                    ' trimmed text, and both dates pass through Com06_DayFmt.
                    .Cells(intSpdRow, 0).Value = CStr(rstMeisai(intRowIndex)("DATA_NO"))
                    .Cells(intSpdRow, 2).Text = CStr(rstMeisai(intRowIndex)("DEN_NO")).Trim
                    .Cells(intSpdRow, 3).Text = CStr(rstMeisai(intRowIndex)("LINE_NO")).Trim
                    .Cells(intSpdRow, 4).Text = Com06.Com06_DayFmt(CStr(rstMeisai(intRowIndex)("DEN_YMD")))
                    .Cells(intSpdRow, 5).Text = Com06.Com06_DayFmt(CStr(rstMeisai(intRowIndex)("NOUKI_YMD")))
                    .Cells(intSpdRow, 6).Text = CStr(rstMeisai(intRowIndex)("TOKSIR_RM"))
                    .Cells(intSpdRow, 7).Text = CStr(rstMeisai(intRowIndex)("HIN_NM1"))
                    ' CDec throws if the remaining or total quantity is DBNull, which ends in the
                    ' Catch message.
                    .Cells(intSpdRow, 8).Value = CDec(rstMeisai(intRowIndex)("ZAN_SUR"))
                    .Cells(intSpdRow, 9).Value = CDec(rstMeisai(intRowIndex)("SUR"))

                    ' Overwritten on each pass, so the caller receives the date of the last match.
                    PO_DenYmd = CStr(rstMeisai(intRowIndex)("DEN_YMD"))

                Next

            End With

            ' ShowData_Meisai compares this count with 0 to decide whether to keep the record's
            ' grid row.
            ShowData_MeisaiJyu = rstMeisai.Length

            Exit Function
        Catch ex As Exception
            ' The stack frame taken here names ShowData_MeisaiJyu. On an exception the result
            ' stays -255, which makes the caller abort its loop.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
