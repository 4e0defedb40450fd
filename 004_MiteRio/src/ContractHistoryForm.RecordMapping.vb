' Turns database rows into contract header and body structures, compares two filled headers field
' by field, formats numeric and tax-class labels, and builds the list shown in the contract
' history lookup. A header is filled by SetToStructHd, which also zeroes its totals and gives it
' an empty Bd list. Body rows filled by SetToStructBd are then meant to be appended to that list.
' CompareDataList works on two headers prepared this way and matches their Bd lists by position.
' The functions return 0 on success and -255 when an exception is caught; CompareDataList uses 50
' for "different".
Partial Public Class ContractHistoryForm
    Inherits MiteRio.FRM_COM01_001

    '********************************************************************************
    '```仕様  :ヘッダー部データをPO_Structに設定
    '********************************************************************************
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As ContractHeader)

        'データ存在するのでデータをセットする
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
        ' DataRow.Item throws if a column is missing. CStr, CInt and CDec throw
        ' InvalidCastException on DBNull, and no column here is checked for DBNull, so every
        ' mapped column must be present and non-null.
        PO_Struct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        ' Trimming strings means trailing padding in the stored values cannot make CompareDataList
        ' report two otherwise equal records as different.
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_Struct.KYK_YMD = CStr(PI_dr.Item("KYK_YMD")).Trim
        PO_Struct.MIT_NO = CStr(PI_dr.Item("MIT_NO")).Trim
        PO_Struct.MIT_LINE_NO = CInt(PI_dr.Item("MIT_LINE_NO"))
        PO_Struct.SEQSK_CD = CStr(PI_dr.Item("SEQSK_CD")).Trim
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim
        PO_Struct.TAX_PROC_FL = CInt(PI_dr.Item("TAX_PROC_FL"))            '課税区分（FKDef.genmTaxProcFl）
        PO_Struct.KIKAN_YM_FROM = CStr(PI_dr.Item("KIKAN_YM_FROM")).Trim
        PO_Struct.KIKAN_YM_TO = CStr(PI_dr.Item("KIKAN_YM_TO")).Trim
        PO_Struct.KAISU = CInt(PI_dr.Item("KAISU"))
        PO_Struct.KEIJO_DD = CStr(PI_dr.Item("KEIJO_DD")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr.Item("SIME_YMD")).Trim
        PO_Struct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_Struct.HIN_NM1 = CStr(PI_dr.Item("HIN_NM1")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
        PO_Struct.SUR = CDec(PI_dr.Item("SUR"))
        PO_Struct.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim
        PO_Struct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_Struct.KIN = CDec(PI_dr.Item("KIN"))
        PO_Struct.ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
        PO_Struct.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim
        PO_Struct.KAZEI_RM = CStr(PI_dr.Item("KAZEI_RM")).Trim
        PO_Struct.IKKATUZEI = CDec(PI_dr.Item("IKKATUZEI"))
        PO_Struct.GENTANKA = CDec(PI_dr.Item("GENTANKA"))
        PO_Struct.GEN_ZEIOFF = CDec(PI_dr.Item("GEN_ZEIOFF"))
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim
        PO_Struct.NOUNYU_CD = CStr(PI_dr.Item("NOUNYU_CD")).Trim
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr.Item("NOUNYU_NM1")).Trim
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr.Item("NOUNYU_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim
        PO_Struct.FAXNO = CStr(PI_dr.Item("FAXNO")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim
        PO_Struct.TOKSK_TNO = CStr(PI_dr.Item("TOKSK_TNO")).Trim
        PO_Struct.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim
        PO_Struct.BUSYO_CD = CStr(PI_dr.Item("BUSYO_CD")).Trim
        PO_Struct.BUSYO_NM = CStr(PI_dr.Item("BUSYO_NM")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr.Item("TIKU_CD")).Trim
        PO_Struct.TIKU_NM = CStr(PI_dr.Item("TIKU_NM")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim
        PO_Struct.LOG_FL = CInt(PI_dr.Item("LOG_FL"))           'ログ区分



        PO_Struct.MNT_PG_ID = CStr(PI_dr.Item("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr.Item("MNT_PC_NM")).Trim
        ' "/" and ":" in a custom format are culture-dependent separators, and the invariant info
        ' keeps them fixed on any PC. Milliseconds follow a colon, not a dot, so a time of
        ' 09:05:03.007 becomes "09:05:03:007".
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))

        'その他初期項目をセット
        PO_Struct.GokeiKin = 0
        PO_Struct.GokeiGenka = 0

        'PO_Structのコレクションを初期化
        PO_Struct.Bd = New List(Of ContractBody)
        PO_Struct.Bd.Clear()

    End Sub

    '********************************************************************************
    '```仕様  :明細部データをPO_Structに設定
    '********************************************************************************
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As ContractBody)

        'データ存在するのでデータをセットする
        PO_Struct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        ' Fills one body line, which the caller then adds to the header's Bd; the same non-null
        ' column rule as the header applies. SOUKO_RM and URI_DEN_NO are loaded but
        ' CompareDataList does not compare them.
        PO_Struct.URI_YMD = CStr(PI_dr.Item("URI_YMD")).Trim
        PO_Struct.YOTEI_SUR = CDec(PI_dr.Item("YOTEI_SUR"))
        PO_Struct.YOTEI_TANKA = CDec(PI_dr.Item("YOTEI_TANKA"))
        PO_Struct.YOTEI_KIN = CDec(PI_dr.Item("YOTEI_KIN"))
        PO_Struct.YOTEI_GENTANKA = CDec(PI_dr.Item("YOTEI_GENTANKA"))
        PO_Struct.YOTEI_GEN_ZEIOFF = CDec(PI_dr.Item("YOTEI_GEN_ZEIOFF"))
        PO_Struct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_Struct.SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim
        PO_Struct.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
        PO_Struct.STOP_FL = CInt(PI_dr.Item("STOP_FL"))
        PO_Struct.URI_DEN_NO = CStr(PI_dr.Item("URI_DEN_NO")).Trim

    End Sub

    '********************************************************************************
    '機能      :データの指定キーが重複した場合の条件を記載する処理
    '********************************************************************************
    Private Function CompareDataList(ByRef PI_OneHd1 As ContractHeader, ByRef PI_OneHd2 As ContractHeader, ByRef PO_ErrMsg As String) As Integer

        ' 50 is the "records differ" result. Each Exit Try jumps past the assignment of 0, so the
        ' first mismatch decides the result; a KAISU of 12 against 6, for example, returns 50
        ' without checking later fields.
        CompareDataList = 50
        Try
            PO_ErrMsg = ""
            ' The comparison skips identity and bookkeeping fields: KAISYA_CD, DATA_NO, MIT_NO,
            ' MIT_LINE_NO, SEQSK_CD, TOKSK_CD, TOKSK_NM1/2, TAX_PROC_FL, LOG_FL, the MNT_ and
            ' INPMAN fields, CNTER, and the remark and name fields KAZEI_RM, TAN_RM, JIGYOU_RM and
            ' TIKU_NM. Two records that differ only in these count as equal.
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
            If PI_OneHd1.KYK_YMD <> PI_OneHd2.KYK_YMD Then Exit Try
            If PI_OneHd1.KIKAN_YM_FROM <> PI_OneHd2.KIKAN_YM_FROM Then Exit Try
            If PI_OneHd1.KIKAN_YM_TO <> PI_OneHd2.KIKAN_YM_TO Then Exit Try
            If PI_OneHd1.KAISU <> PI_OneHd2.KAISU Then Exit Try
            If PI_OneHd1.KEIJO_DD <> PI_OneHd2.KEIJO_DD Then Exit Try
            If PI_OneHd1.SIME_YMD <> PI_OneHd2.SIME_YMD Then Exit Try
            If PI_OneHd1.HIN_CD <> PI_OneHd2.HIN_CD Then Exit Try
            If PI_OneHd1.HIN_NM1 <> PI_OneHd2.HIN_NM1 Then Exit Try
            If PI_OneHd1.KIKAKU <> PI_OneHd2.KIKAKU Then Exit Try
            If PI_OneHd1.SUR <> PI_OneHd2.SUR Then Exit Try
            If PI_OneHd1.TANI_NM <> PI_OneHd2.TANI_NM Then Exit Try
            If PI_OneHd1.TANKA <> PI_OneHd2.TANKA Then Exit Try
            If PI_OneHd1.KIN <> PI_OneHd2.KIN Then Exit Try
            If PI_OneHd1.ZEIOFF <> PI_OneHd2.ZEIOFF Then Exit Try
            If PI_OneHd1.KAZEI_CD <> PI_OneHd2.KAZEI_CD Then Exit Try
            If PI_OneHd1.IKKATUZEI <> PI_OneHd2.IKKATUZEI Then Exit Try
            If PI_OneHd1.GENTANKA <> PI_OneHd2.GENTANKA Then Exit Try
            If PI_OneHd1.GEN_ZEIOFF <> PI_OneHd2.GEN_ZEIOFF Then Exit Try
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
            If PI_OneHd1.NOUNYU_CD <> PI_OneHd2.NOUNYU_CD Then Exit Try
            If PI_OneHd1.NOUNYU_NM1 <> PI_OneHd2.NOUNYU_NM1 Then Exit Try
            If PI_OneHd1.NOUNYU_NM2 <> PI_OneHd2.NOUNYU_NM2 Then Exit Try
            If PI_OneHd1.POST_NO <> PI_OneHd2.POST_NO Then Exit Try
            If PI_OneHd1.ADR1 <> PI_OneHd2.ADR1 Then Exit Try
            If PI_OneHd1.ADR2 <> PI_OneHd2.ADR2 Then Exit Try
            If PI_OneHd1.TELNO <> PI_OneHd2.TELNO Then Exit Try
            If PI_OneHd1.FAXNO <> PI_OneHd2.FAXNO Then Exit Try
            If PI_OneHd1.GOTANTOU <> PI_OneHd2.GOTANTOU Then Exit Try
            If PI_OneHd1.TOKSK_TNO <> PI_OneHd2.TOKSK_TNO Then Exit Try
            If PI_OneHd1.KENMEI <> PI_OneHd2.KENMEI Then Exit Try
            If PI_OneHd1.BUSYO_CD <> PI_OneHd2.BUSYO_CD Then Exit Try
            If PI_OneHd1.BUSYO_NM <> PI_OneHd2.BUSYO_NM Then Exit Try
            If PI_OneHd1.TIKU_CD <> PI_OneHd2.TIKU_CD Then Exit Try
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then Exit Try
            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try
            If PI_OneHd1.GokeiGenka <> PI_OneHd2.GokeiGenka Then Exit Try

            ' The counts are checked first so that Bd(ii) on the second header can never go past
            ' its end. Lines are matched by position, so identical lines in a different order
            ' count as different. If either Bd is Nothing, the resulting exception makes the
            ' function return -255.
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try
            For ii As Integer = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd(ii).LINE_NO <> PI_OneHd2.Bd(ii).LINE_NO Then Exit Try
                If PI_OneHd1.Bd(ii).URI_YMD <> PI_OneHd2.Bd(ii).URI_YMD Then Exit Try
                If PI_OneHd1.Bd(ii).YOTEI_SUR <> PI_OneHd2.Bd(ii).YOTEI_SUR Then Exit Try
                If PI_OneHd1.Bd(ii).YOTEI_TANKA <> PI_OneHd2.Bd(ii).YOTEI_TANKA Then Exit Try
                If PI_OneHd1.Bd(ii).YOTEI_KIN <> PI_OneHd2.Bd(ii).YOTEI_KIN Then Exit Try
                If PI_OneHd1.Bd(ii).YOTEI_GENTANKA <> PI_OneHd2.Bd(ii).YOTEI_GENTANKA Then Exit Try
                If PI_OneHd1.Bd(ii).YOTEI_GEN_ZEIOFF <> PI_OneHd2.Bd(ii).YOTEI_GEN_ZEIOFF Then Exit Try
                If PI_OneHd1.Bd(ii).SOUKO_CD <> PI_OneHd2.Bd(ii).SOUKO_CD Then Exit Try
                If PI_OneHd1.Bd(ii).BIKOU <> PI_OneHd2.Bd(ii).BIKOU Then Exit Try
                If PI_OneHd1.Bd(ii).STOP_FL <> PI_OneHd2.Bd(ii).STOP_FL Then Exit Try
            Next ii

            ' Reached only when every header field and every body line matched.
            CompareDataList = 0
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and CompareDataList.
            Dim St As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & St.GetMethod.ReflectedType.ToString & ControlChars.CrLf & St.GetMethod.Name
            CompareDataList = -255
        End Try
    End Function

    ''' <summary>
    ''' Ignores a missing label. Any value that IsNumeric rejects, such as Nothing, DBNull or text,
    ''' leaves a blank label in black. For example, -1234.6 shows as red "-1,235" and 0 shows as
    ''' black "0".
    ''' </summary>
    Private Sub SetNumericLabelText(PI_Label As Label, PI_Value As Object)

        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            'マイナス値の場合、赤
            .ForeColor = If(IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0, Color.Red, Color.Black)

            'ラベルに設定
            .Text = ""
            ' The text is cleared first so that a non-numeric value blanks any number left over
            ' from an earlier call.
            If IsNumeric(PI_Value) Then
                Dim sLabelName As String = PI_Label.Name
                .Text = Format(CDec(PI_Value), "#,##0")
            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes to TaxClassLabel directly rather than returning the text. Case Else covers every
    ''' other enum value, not only a defined non-taxable one, so any unlisted value is shown as
    ''' non-taxable.
    ''' </summary>
    Private Sub SetZeiKbnText(PI_TaxProcFl As FKDef.genmTaxProcFl)
        Dim sText As String = ""
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                sText = sText & "請求時－外税"
            Case FKDef.genmTaxProcFl.DenSoto
                sText = sText & "伝票毎－外税"
            Case FKDef.genmTaxProcFl.DenUti
                sText = sText & "伝票毎－内税"
            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                sText = sText & "明細毎－外税"
            Case Else
                sText = sText & "不課税"
        End Select

        TaxClassLabel.Text = sText

    End Sub

    '********************************************************************************
    '機能      :テーブルデータを照会・参照表示する
    '********************************************************************************
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of ContractSearch.ContractRecord), ByRef PO_SelIdx As Integer) As Integer

        ' Starts at -255 so that both a cancelled lookup and a caught exception return -255. Only
        ' a confirmed selection reaches the assignment of 0.
        ShowSansyoForDenNo = -255

        Dim sErrMsg As String = ""
        Dim objColStyles As New FK05.gtypFK05ColStyles
        Dim objDataLst As New List(Of FK05.gtypFK05Data)
        Dim objData As New FK05.gtypFK05Data
        Try

            ' PO_SelIdx is reset before anything can fail. On cancel, its value is whatever
            ' FK05.ShowSansyo left in it.
            PO_SelIdx = 0

            'ﾃﾞｰﾀ初期設定
            objColStyles.Initialize()
            ' Five is the count of columns from データNo through 得意先名１ (Col_0 to Col_4).
            objColStyles.FrozenColCnt = 5

            '列スタイル設定

            With objColStyles.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                ' Width 0 with Visible set to True keeps DATA_NO in each row's data while giving
                ' it no display width.
                .Width = 0
                .Visible = True
            End With

            With objColStyles.Col_1
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With objColStyles.Col_2
                .Title = "契約No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 75
                .Visible = True
            End With
            With objColStyles.Col_3
                .Title = "契約日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 90
                .Visible = True
            End With
            With objColStyles.Col_4
                .Title = "得意先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 50
                .Visible = True
            End With
            With objColStyles.Col_5
                .Title = "商品ｺｰﾄﾞ"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With objColStyles.Col_6
                .Title = "品名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With objColStyles.Col_7
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With


            '明細部ﾃﾞｰﾀ作成
            With objDataLst
                .Clear()

                For ii As Integer = 0 To PI_DataLst.Count - 1
                    ' objData is declared once outside the loop, so Initialize clears the previous
                    ' row's fields before this row is written.
                    objData.Initialize()

                    objData.Fld_0 = CStr(PI_DataLst(ii).DATA_NO)
                    ' Rows whose LOG_FL equals genmLogKbn.Delete get a filled mark in the 削除
                    ' column; every other value gets an empty mark.
                    If PI_DataLst(ii).LOG_FL = FKDef.genmLogKbn.Delete Then
                        objData.Fld_1 = "■"
                    Else
                        objData.Fld_1 = "□"
                    End If
                    objData.Fld_2 = PI_DataLst(ii).KYK_NO
                    objData.Fld_3 = PI_DataLst(ii).KYK_YMD
                    ' Only 8-character dates are converted to slash form by Com06.ToYMDFormat. Any
                    ' other length, including an empty string, is shown unchanged.
                    If objData.Fld_3.Length = 8 Then
                        objData.Fld_3 = Com06.ToYMDFormat(objData.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    objData.Fld_4 = PI_DataLst(ii).TOKSK_NM1
                    objData.Fld_5 = PI_DataLst(ii).HIN_CD
                    objData.Fld_6 = PI_DataLst(ii).HIN_NM1
                    objData.Fld_7 = PI_DataLst(ii).TAN_RM

                    ' Rows are added in PI_DataLst order, so a position in objDataLst is the same
                    ' position in PI_DataLst.
                    .Add(objData)
                Next
            End With

            '更新履歴照会
            If FK05.ShowSansyo(Me, "契約No", objColStyles, objDataLst, PO_SelIdx) <> 0 Then
                'キャンセル時(エラーではないが)
                Exit Try
            End If

            ' A nonzero result from FK05.ShowSansyo skips this line, leaving -255 without any
            ' message, since sErrMsg stays empty.
            ShowSansyoForDenNo = 0

        Catch ex As Exception
            Dim St As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & St.GetMethod.ReflectedType.ToString & ControlChars.CrLf & St.GetMethod.Name
        Finally
            ' A message is shown only when an exception set sErrMsg; a cancel returns quietly.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ShowSansyoForDenNo

    End Function

End Class
