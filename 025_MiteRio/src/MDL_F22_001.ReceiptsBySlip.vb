' Reads summed deposit journal work rows from WF22_SIWAKE_NYK, joined to the current company's
' C82_BUGYO settings for slip transfer. It appends one journal entry per row to the shared array
' g_NykSiwake. The function builds the SQL, runs it through gcnnMain, then walks the rows grouped
' by DATA_NO, filling debit and credit fields from the row itself or from the group header, as the
' C82 flags choose. It reports progress to the passed form and stops when cancel is clicked. It
' returns 0 on success, 15 when there is no data, -100 on cancel, or -255 with PO_ErrMsg set on
' failure.
Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports CARI = MiteRio.MDL_F22_002
Imports BANK = MiteRio.MDL_F22_003
Imports FURI = MiteRio.MDL_F22_004
Imports KARI = MiteRio.MDL_F22_005


Partial Module MDL_F22_001

    ''' <summary>
    ''' マスタデータ一覧表ワーク読み込み(4/7項目入金READ)
    ''' </summary>
    Private Function ReadWkData_Nyk_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, _
            ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure code; it stays as the result when the query fails or an exception is
        ' caught.
        ReadWkData_Nyk_1_Denpyo = -255

        Dim cnSoubi As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim strSql As String
        Dim i As Integer

        Try
            Dim CurGrpKey As New typGrpKey

            PO_ErrMsg = ""

            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & " WK.* "

            strSql = strSql & "FROM "
            strSql = strSql & " ("
            strSql = strSql & "SELECT "
            strSql = strSql & " SW.DATA_NO, "
            strSql = strSql & " SW.DEN_YMD, "
            strSql = strSql & " SW.TEKI_NM1, "
            strSql = strSql & " SW.TEKI_NM2, "
            strSql = strSql & " SW.DEN_NO, "
            strSql = strSql & " SW.TOKSK_CD, "
            strSql = strSql & " SW.M32_BUGYO_HJO, "
            strSql = strSql & " SW.M28_BUGYO_BMN, "
            strSql = strSql & " SW.DENKU_CD, "
            strSql = strSql & " SW.DENKU_RM, "
            strSql = strSql & " SW.KNG_FUGO, "
            strSql = strSql & " SW.M24_BUGYO_HJO, "

            ' TEG_NO and TEG_YMD are taken with MAX so they stay out of the GROUP BY and do not
            ' split the summed amounts.
            strSql = strSql & " MAX(SW.TEG_NO) AS TEG_NO, "
            strSql = strSql & " MAX(SW.TEG_YMD) AS TEG_YMD, "

            strSql = strSql & " SW.KARI_KMK, "
            strSql = strSql & " SW.KASI_KMK, "
            strSql = strSql & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            strSql = strSql & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            strSql = strSql & " BSM.KARI_HJO AS C82_KARI_HJO, "
            strSql = strSql & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            strSql = strSql & " BSM.KARI_BMN AS C82_KARI_BMN, "
            strSql = strSql & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            strSql = strSql & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            strSql = strSql & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            strSql = strSql & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            strSql = strSql & " BSM.KASI_HJO AS C82_KASI_HJO, "
            strSql = strSql & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            strSql = strSql & " BSM.KASI_BMN AS C82_KASI_BMN, "
            strSql = strSql & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            strSql = strSql & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            strSql = strSql & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            strSql = strSql & " BSM.TEKIYOU AS C82_TEKIYOU, "

            ' In red-entry mode the sums are negated, so each amount enters the entry with the
            ' opposite sign.
            If PI_IsAkaTenki = True Then    'チェックON:赤字を含める
                strSql = strSql & " SUM(SW.KIN) * -1 AS KIN, "
                strSql = strSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSql = strSql & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                strSql = strSql & " SUM(SW.KIN) AS KIN, "
                strSql = strSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSql = strSql & " SUM(SW.ZEI) AS ZEI "
            End If

            strSql = strSql & "FROM "
            strSql = strSql & " WF22_SIWAKE_NYK AS SW "

            strSql = strSql & " INNER JOIN C82_BUGYO AS BSM ON "
            strSql = strSql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside its SQL
            ' string literal.
            strSql = strSql & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   BSM.TENKI_KBN = " & genmTenkiKbn.Denpyo & ") "

            strSql = strSql & "WHERE "
            ' Red-entry mode reads every row whose DATA_KBN is not Real; normal mode reads only
            ' Real rows.
            If PI_IsAkaTenki = True Then    'チェックON:赤字を含める
                strSql = strSql & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            strSql = strSql & "GROUP BY "
            strSql = strSql & " SW.DATA_NO, "
            strSql = strSql & " SW.DEN_YMD, "
            strSql = strSql & " SW.TEKI_NM1, "
            strSql = strSql & " SW.TEKI_NM2, "
            strSql = strSql & " SW.DEN_NO, "
            strSql = strSql & " SW.TOKSK_CD, "
            strSql = strSql & " SW.M32_BUGYO_HJO, "
            strSql = strSql & " SW.M28_BUGYO_BMN, "
            strSql = strSql & " SW.DENKU_CD, "
            strSql = strSql & " SW.DENKU_RM, "
            strSql = strSql & " SW.KNG_FUGO, "
            strSql = strSql & " SW.M24_BUGYO_HJO, "

            strSql = strSql & " SW.KARI_KMK, "
            strSql = strSql & " SW.KASI_KMK, "
            strSql = strSql & " BSM.KESSAN_FL, "
            strSql = strSql & " BSM.KARI_HJO_FL, "
            strSql = strSql & " BSM.KARI_HJO, "
            strSql = strSql & " BSM.KARI_BMN_FL, "
            strSql = strSql & " BSM.KARI_BMN, "
            strSql = strSql & " BSM.KARI_ZEIKEISAN, "
            strSql = strSql & " BSM.KARI_ZEIKBN, "
            strSql = strSql & " BSM.KARI_JIGYO, "
            strSql = strSql & " BSM.KASI_HJO_FL, "
            strSql = strSql & " BSM.KASI_HJO, "
            strSql = strSql & " BSM.KASI_BMN_FL, "
            strSql = strSql & " BSM.KASI_BMN, "
            strSql = strSql & " BSM.KASI_ZEIKEISAN, "
            strSql = strSql & " BSM.KASI_ZEIKBN, "
            strSql = strSql & " BSM.KASI_JIGYO, "
            strSql = strSql & " BSM.TEKIYOU "
            strSql = strSql & ") AS WK "

            strSql = strSql & "WHERE "
            ' Groups whose amount, tax-exclusive amount and tax all sum to zero are dropped.
            ' ZEIOFF is used only by this filter.
            strSql = strSql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            strSql = strSql & "ORDER BY "
            ' The group-break logic below needs each DATA_NO's rows to arrive together. This
            ' ordering gives that when a DATA_NO has only one slip date.
            strSql = strSql & " WK.DEN_YMD, WK.DATA_NO, WK.KASI_KMK, WK.DENKU_CD "


            ds = New DataSet

            ' ExecuteAdapter fills ds. Inv means no rows, and this function returns 15. Any other
            ' non-Ok code leaves -255.
            cnSoubi = gcnnMain.ExecuteAdapter(strSql, ds, "")
            Select Case cnSoubi
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    '対象データなし
                    ReadWkData_Nyk_1_Denpyo = 15
                    Exit Try
                Case Else
                    '異常終了
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                    Exit Try
            End Select


            'ワーク格納配列定義
            Dim v_Cnt As Integer
            With g_NykSiwake
                v_Cnt = .Length - 1
                ' New entries are appended after the existing ones: with 3 existing entries (bound
                ' 2) and 5 rows, the bound becomes 7, and v_Cnt starts at 2, the last old entry.
                ReDim Preserve g_NykSiwake(v_Cnt + ds.Tables(0).Rows.Count)
            End With

            'ワークデータ格納
            Dim i_Row As DataRow
            ' Short.MinValue works as a sentinel, so the first row read opens a new group.
            CurGrpKey.DATA_NO = Short.MinValue
            Dim intCurDtlCnt As Integer = 0
            Dim blnDenNoBreak As Boolean = False
            Dim blnGyakuSiwake As Boolean

            For i = 0 To ds.Tables(0).Rows.Count - 1

                i_Row = ds.Tables(0).Rows(i)

                If CInt(i_Row("DATA_NO")) <> CurGrpKey.DATA_NO Then

                    blnDenNoBreak = True

                    CurGrpKey.DATA_NO = CInt(i_Row("DATA_NO"))
                    ' The slip number is right-aligned in six characters, e.g. "45" becomes "
                    ' 45". It is used untrimmed in the description below.
                    CurGrpKey.DEN_NO = CStr(i_Row("DEN_NO")).PadLeft(6)
                    CurGrpKey.DEN_YMD = CStr(i_Row("DEN_YMD")).Trim
                    CurGrpKey.TEKI_NM1 = CStr(i_Row("TEKI_NM1")).Trim
                    CurGrpKey.TEKI_NM2 = CStr(i_Row("TEKI_NM2")).Trim
                    CurGrpKey.TORISK_CD = CStr(i_Row("TOKSK_CD")).Trim
                    CurGrpKey.TORISK_BUGYO_HJO = CStr(i_Row("M32_BUGYO_HJO")).Trim
                    CurGrpKey.BUKA_BUGYO_BMN = CStr(i_Row("M28_BUGYO_BMN")).Trim

                    ' This closes the previous group. v_Cnt still points at that group's last
                    ' entry. When the count is 0 (first group), that entry belongs to an earlier
                    ' read, so it is left alone.
                    If intCurDtlCnt > 0 Then

                        'ヘッダーの伝票行フラグの設定
                        If intCurDtlCnt = 1 Then
                            g_NykSiwake(v_Cnt).DENPYO_FL = "*"
                        Else
                            g_NykSiwake(v_Cnt).DENPYO_FL = " "
                        End If

                    End If

                    intCurDtlCnt = 0

                End If

                ' A sign of -1 marks the row for reversal once its fields are filled.
                If CInt(i_Row("KNG_FUGO")) = -1 Then
                    '借方です　from2014.02.12
                    '貸方に振り替えます
                    blnGyakuSiwake = True
                Else
                    blnGyakuSiwake = False
                End If

                v_Cnt = v_Cnt + 1
                intCurDtlCnt = intCurDtlCnt + 1

                With g_NykSiwake(v_Cnt)

                    If blnDenNoBreak = True Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    ' Each entry copies the slip number, date and data number from the group
                    ' header, not from the row.
                    .KESSAN_FL = CStr(i_Row("C82_KESSAN_FL"))

                    .DATA_NO = CurGrpKey.DATA_NO
                    .DENPYO_YMD = CurGrpKey.DEN_YMD
                    .DENPYO_NO = CurGrpKey.DEN_NO

                    .KARI_KMK = CStr(i_Row("KARI_KMK"))

                    '借方補助
                    If CInt(i_Row("C82_KARI_HJO_FL")) = 1 Then
                        '取引先

                        Select Case CStr(i_Row("DENKU_CD")).Trim
                            ' For these slip codes, the debit subaccount comes from the row's M24
                            ' value rather than the customer's. Both are left-padded to four
                            ' characters, e.g. "12" becomes "  12".
                            Case "613", "610", "611", "614", "683", "680", "681", "684"

                                .KARI_HJO = CStr(i_Row("M24_BUGYO_HJO")).Trim.PadLeft(4)

                            Case Else

                                .KARI_HJO = CurGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                        End Select
                    Else
                        .KARI_HJO = CStr(i_Row("C82_KARI_HJO"))
                    End If

                    '借方部門
                    If CInt(i_Row("C82_KARI_BMN_FL")) = 1 Then
                        '部門登録NO
                        .KARI_BMN = CurGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                    Else
                        .KARI_BMN = CStr(i_Row("C82_KARI_BMN"))
                    End If

                    ' The debit and credit amounts are both the summed KIN of the row.
                    .KARI_GAK = CDec(i_Row("KIN"))

                    Select Case CStr(i_Row("DENKU_CD")).Trim

                        ' Only these slip codes carry the summed tax on the debit side and set the
                        ' tax-calculation flag to "1". The credit-side tax is always 0.
                        Case "611", "617", "618", "681", "687"
                            '消費税です
                            .KARI_ZEI = CDec(i_Row("ZEI"))
                            .KARI_ZEIKEISAN = "1"
                        Case Else
                            .KARI_ZEI = 0
                            .KARI_ZEIKEISAN = " "
                    End Select

                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)

                    .KASI_KMK = CStr(i_Row("KASI_KMK"))

                    '貸方補助
                    If CInt(i_Row("C82_KASI_HJO_FL")) = 1 Then
                        '取引先
                        .KASI_HJO = CurGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                    Else
                        .KASI_HJO = CStr(i_Row("C82_KASI_HJO"))
                    End If

                    '貸方部門
                    If CInt(i_Row("C82_KASI_BMN_FL")) = 1 Then
                        '部門登録NO
                        .KASI_BMN = CurGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                    Else
                        .KASI_BMN = CStr(i_Row("C82_KASI_BMN"))
                    End If
                    .KASI_GAK = CDec(i_Row("KIN"))

                    .KASI_ZEI = 0
                    .KASI_ZEIKEISAN = " "
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)

                    '摘要

                    .TEKIYOU = CStr(i_Row("C82_TEKIYOU")).Trim

                    ' The description falls back by g_nNykTekiyou only when C82 gives none. With
                    ' customer "A01", subaccount "12", slip "    45" and data number 7, DataNo
                    ' gives "A01 12     45(7)".
                    If .TEKIYOU = "" Then

                        Select Case g_nNykTekiyou
                            Case genmTekiyou.DataNo
                                .TEKIYOU = _
                                    Trim(CurGrpKey.TORISK_CD) + " " + _
                                    Trim(CurGrpKey.TORISK_BUGYO_HJO) + " " + _
                                    CurGrpKey.DEN_NO + _
                                    "(" & CStr(CurGrpKey.DATA_NO) & ")"

                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(CurGrpKey.TEKI_NM1) & Trim(CurGrpKey.TEKI_NM2)

                            Case Else
                                .TEKIYOU = ""
                        End Select

                    End If

                    .GyakuSiwakeFlg = blnGyakuSiwake

                    ' GyakuSiwake gets the entry only after all of its fields are set, including
                    ' the fallback description.
                    If g_NykSiwake(v_Cnt).GyakuSiwakeFlg = True Then

                        GyakuSiwake(g_NykSiwake(v_Cnt))

                    End If
                    ' Only the first entry of a group is flagged "*". Later rows of the same
                    ' DATA_NO get a blank flag.
                    blnDenNoBreak = False


                End With


                '進捗状況
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / ds.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)
                ' The bar moves from the step's base value by up to 100 across the rows. With 4
                ' rows it reaches base+25 after the first row and base+100 after the last.
                ' DoEvents lets the form process the cancel click.
                System.Windows.Forms.Application.DoEvents()

                ' On cancel, the entries already written stay in g_NykSiwake, the array keeps its
                ' grown size, and the final group flag step below is skipped.
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Nyk_1_Denpyo = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next i

            'ヘッダーの伝票行フラグの設定
            If intCurDtlCnt > 0 Then
                ' This applies the same flag rule to the last group, which no DATA_NO change
                ' closes inside the loop.
                If intCurDtlCnt = 1 Then
                    g_NykSiwake(v_Cnt).DENPYO_FL = "*"
                Else
                    g_NykSiwake(v_Cnt).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Nyk_1_Denpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the module and
            ' function where the error was caught.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Dim ex2 As Exception
            Try
                ' Errors while disposing are swallowed, so cleanup cannot replace the result or
                ' the message.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex2
            End Try
            ' The step base advances by a full 100 on every exit, including no data, error and
            ' cancel, so later steps start from the same place.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

    End Function


End Module
