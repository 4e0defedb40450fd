' Reads the payment journal work table, grouped and summed per voucher and joined to the C82_BUGYO
' settings for the company, and appends one entry per result row to the shared g_ShaSiwake array.
' When PI_IsAkaTenki is set it reads rows with nonzero DATA_KBN and negates the sums; otherwise it
' reads rows with DATA_KBN 0. Consecutive rows sharing a DATA_NO form one group, and DENPYO_FL
' marks where groups start. Progress is reported through m_Step_ReadWk and the passed form, which
' can also cancel the loop. The result is 0 on success, 15 when the adapter reports Inv, -100 on
' cancel and -255 on other failures, with PO_ErrMsg set for the last two.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions

Partial Module MDL_F22_001

#Region "処理段階(中断時のプログレスバー表示用)"
    Private Function ReadWkData_Sha_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, _
                                     ByVal PI_IsAkaTenki As Boolean, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' IntRtn starts at -255, so an exception or any exit that never reaches the success
        ' assignment returns -255.
        Dim IntRtn As Integer = -255
        Dim SQL As String
        Dim ADORs As DataSet = Nothing
        Dim objRow As DataRow

        Dim i As Integer
        Dim Read_Rec_Key As typGrpKey = Nothing
        Dim LastIdx As Integer
        Dim DenpyoSu As Integer
        Dim IsNewGroup As Boolean
        Dim IsGyakuType As Boolean

        Dim strDenkuCd As String

        Try
            'エラーを初期化
            PO_ErrMsg = ""

            SQL = ""
            SQL += "SELECT "
            ' The outer SELECT wraps the grouped query so that the zero-amount filter below can
            ' test the summed values.
            SQL += " WK.* "
            SQL += "FROM "
            SQL += " ("

            SQL += "SELECT "
            SQL += " SW.DATA_NO, "
            SQL += " SW.DEN_YMD, "
            SQL += " SW.TEKI_NM1, "
            SQL += " SW.TEKI_NM2, "
            SQL += " SW.DEN_NO, "
            SQL += " SW.SIRSK_CD, "
            SQL += " SW.M42_BUGYO_HJO, "
            SQL += " SW.M28_BUGYO_BMN, "
            SQL += " SW.DENKU_CD, "
            SQL += " SW.DENKU_RM, "
            SQL += " SW.KNG_FUGO, "
            SQL += " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are not in GROUP BY, so taking MAX keeps them from splitting a
            ' group.
            SQL += " MAX(SW.TEG_NO) AS TEG_NO, "
            SQL += " MAX(SW.TEG_YMD) AS TEG_YMD, "
            '2012/09/04 追加区分（科目のみか枝番付か）　START　-----------------------------------------------------------------
            SQL += " SW.KARI_KMK, "
            SQL += " SW.KASI_KMK, "
            '2012/09/04 追加区分（科目のみか枝番付か）　END　-------------------------------------------------------------------
            SQL += " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            SQL += " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            SQL += " BSM.KARI_HJO AS C82_KARI_HJO, "
            SQL += " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            SQL += " BSM.KARI_BMN AS C82_KARI_BMN, "
            SQL += " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            SQL += " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            SQL += " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            SQL += " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            SQL += " BSM.KASI_HJO AS C82_KASI_HJO, "
            SQL += " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            SQL += " BSM.KASI_BMN AS C82_KASI_BMN, "
            SQL += " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            SQL += " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            SQL += " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            SQL += " BSM.TEKIYOU AS C82_TEKIYOU, "
            ' Sums are negated for PI_IsAkaTenki, so two rows of KIN 1000 and 500 give KIN -1500.
            If PI_IsAkaTenki Then
                SQL += " SUM(SW.KIN) * -1 AS KIN, "
                SQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQL += " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                SQL += " SUM(SW.KIN) AS KIN, "
                SQL += " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQL += " SUM(SW.ZEI) AS ZEI "
            End If
            SQL += "FROM "
            SQL += " WF22_SIWAKE_SHA AS SW "

            ' The inner join drops any work row whose DENKU_CD has no C82_BUGYO row for gstrKaiCd
            ' with TENKI_KBN 1.
            SQL += " INNER JOIN C82_BUGYO AS BSM ON "
            SQL += "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            SQL += "   BSM.KAISYA_CD = '" & gstrKaiCd & "' AND "
            SQL += "   BSM.TENKI_KBN = 1) "
            SQL += "WHERE "
            If PI_IsAkaTenki Then
                SQL += " SW.DATA_KBN <> 0 "
            Else
                SQL += " SW.DATA_KBN = 0 "
            End If

            SQL += "GROUP BY "
            SQL += " SW.DATA_NO, "
            SQL += " SW.DEN_YMD, "
            SQL += " SW.TEKI_NM1, "
            SQL += " SW.TEKI_NM2, "
            SQL += " SW.DEN_NO, "
            SQL += " SW.SIRSK_CD, "
            SQL += " SW.M42_BUGYO_HJO, "
            SQL += " SW.M28_BUGYO_BMN, "
            SQL += " SW.DENKU_CD, "
            SQL += " SW.DENKU_RM, "
            SQL += " SW.KNG_FUGO, "
            SQL += " SW.M24_BUGYO_HJO, "
            '2012/09/04 追加区分（科目のみか枝番付か）　START　-----------------------------------------------------------------
            SQL += " SW.KARI_KMK, "
            SQL += " SW.KASI_KMK, "
            '2012/09/04 追加区分（科目のみか枝番付か）　END　-------------------------------------------------------------------

            SQL += " BSM.KESSAN_FL, "
            SQL += " BSM.KARI_HJO_FL, "
            SQL += " BSM.KARI_HJO, "
            SQL += " BSM.KARI_BMN_FL, "
            SQL += " BSM.KARI_BMN, "
            SQL += " BSM.KARI_ZEIKEISAN, "
            SQL += " BSM.KARI_ZEIKBN, "
            SQL += " BSM.KARI_JIGYO, "
            SQL += " BSM.KASI_HJO_FL, "
            SQL += " BSM.KASI_HJO, "
            SQL += " BSM.KASI_BMN_FL, "
            SQL += " BSM.KASI_BMN, "
            SQL += " BSM.KASI_ZEIKEISAN, "
            SQL += " BSM.KASI_ZEIKBN, "
            SQL += " BSM.KASI_JIGYO, "
            SQL += " BSM.TEKIYOU "


            SQL += ") AS WK "
            SQL += "WHERE "
            ' Groups whose KIN, ZEIOFF and ZEI all sum to zero are left out, for example rows of
            ' +1000 and -1000 with no tax.
            SQL += " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            SQL += "ORDER BY "
            ' The grouping loop below only starts a new group when DATA_NO changes from the
            ' previous row.
            SQL += " WK.DEN_YMD, WK.DATA_NO, WK.KARI_KMK, WK.DENKU_CD "


            ADORs = New DataSet()
            ' A Return here still runs the Finally block, so progress advances by 100 even on the
            ' Inv and error paths.
            Select Case gcnnMain.ExecuteAdapter(SQL, ADORs, "")
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                    Return IntRtn
            End Select
            'データがない場合でもデータチェック等を行うため一行はカウントする
            LastIdx = g_ShaSiwake.Length - 1
            ' LastIdx is the last index already in use, so new rows are appended after earlier
            ' entries; an array of length 3 with 5 result rows grows to upper bound 7.
            ReDim Preserve g_ShaSiwake(LastIdx + ADORs.Tables(0).Rows.Count)
            'Initialize Read_Rec_Key
            Read_Rec_Key.DATA_NO = Short.MinValue

            DenpyoSu = 0
            IsNewGroup = False
            For i = 0 To ADORs.Tables(0).Rows.Count - 1
                objRow = ADORs.Tables(0).Rows(i)
                'Detect End of Group
                If (CInt(objRow("DATA_NO")) <> Read_Rec_Key.DATA_NO) Then
                    IsNewGroup = True

                    'Save the key of the new group
                    Read_Rec_Key.DATA_NO = CInt(objRow("DATA_NO"))
                    ' DEN_NO is padded on the left to 6 characters, so "345" becomes "   345".
                    Read_Rec_Key.DEN_NO = CStr(objRow("DEN_NO")).PadLeft(6)
                    Read_Rec_Key.DEN_YMD = CStr(objRow("DEN_YMD")).Trim()
                    Read_Rec_Key.TEKI_NM1 = CStr(objRow("TEKI_NM1")).Trim()
                    Read_Rec_Key.TEKI_NM2 = CStr(objRow("TEKI_NM2")).Trim()
                    Read_Rec_Key.TORISK_CD = CStr(objRow("SIRSK_CD")).Trim()
                    Read_Rec_Key.TORISK_BUGYO_HJO = CStr(objRow("M42_BUGYO_HJO")).Trim()
                    Read_Rec_Key.BUKA_BUGYO_BMN = CStr(objRow("M28_BUGYO_BMN")).Trim()
                    ' Before the new group starts, the last row of the previous group is
                    ' rewritten: "*" if that group had one row, " " otherwise, so a three-row
                    ' group ends up "*", " ", " ".
                    If (DenpyoSu > 0) Then
                        If (DenpyoSu = 1) Then
                            g_ShaSiwake(LastIdx).DENPYO_FL = "*"
                        Else
                            g_ShaSiwake(LastIdx).DENPYO_FL = " "
                        End If
                    End If
                    DenpyoSu = 0
                End If

                '奉行専用逆仕訳フラグ
                If CInt(objRow("KNG_FUGO")) = -1 Then
                    IsGyakuType = True
                Else
                    IsGyakuType = False
                End If

                LastIdx = LastIdx + 1
                DenpyoSu = DenpyoSu + 1
                With g_ShaSiwake(LastIdx)
                    If IsNewGroup Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    .KESSAN_FL = CStr(objRow("C82_KESSAN_FL"))
                    .DATA_NO = Read_Rec_Key.DATA_NO
                    .DENPYO_YMD = Read_Rec_Key.DEN_YMD
                    .DENPYO_NO = Read_Rec_Key.DEN_NO
                    .KARI_KMK = CStr(objRow("KARI_KMK")) '2012/09/08 仕訳ワーク変更
                    ' When the C82 flag is 1, the debit sub code comes from the data:
                    ' M24_BUGYO_HJO for DENKU_CD 311 or 381, otherwise the group's M42 value,
                    ' padded left to 4, so "7" becomes "   7"; otherwise the fixed C82 value is
                    ' used.
                    If CInt(objRow("C82_KARI_HJO_FL")) = 1 Then
                        strDenkuCd = CStr(objRow("DENKU_CD")).Trim
                        If strDenkuCd = "311" OrElse strDenkuCd = "381" Then
                            .KARI_HJO = CStr(objRow("M24_BUGYO_HJO")).Trim.PadLeft(4)
                        Else
                            .KARI_HJO = Read_Rec_Key.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                        End If
                    Else
                        .KARI_HJO = CStr(objRow("C82_KARI_HJO"))
                    End If

                    ' The department code follows the same rule, taken from the group's M28 value
                    ' when the flag is 1.
                    If CInt(objRow("C82_KARI_BMN_FL")) = 1 Then
                        .KARI_BMN = Read_Rec_Key.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                    Else
                        .KARI_BMN = CStr(objRow("C82_KARI_BMN"))
                    End If
                    ' Debit and credit amounts both take KIN, while the debit tax fields are
                    ' always zero or blank.
                    .KARI_GAK = CDec(objRow("KIN"))
                    .KARI_ZEI = 0
                    .KARI_ZEIKEISAN = " "
                    .KARI_ZEIKBN = Space(2) '2015/09/09 空欄化
                    .KARI_JIGYO = Space(1)

                    .KASI_KMK = CStr(objRow("KASI_KMK")) '2012/09/08 仕訳ワーク変更
                    If CInt(objRow("C82_KASI_HJO_FL")) = 1 Then
                        strDenkuCd = CStr(objRow("DENKU_CD")).Trim
                        Select Case strDenkuCd
                            ' For these six DENKU_CD values, the credit sub code comes from
                            ' M24_BUGYO_HJO instead of the group's M42 value.
                            Case "313", "310", "314", _
                                 "383", "380", "384"
                                .KASI_HJO = CStr(objRow("M24_BUGYO_HJO")).Trim.PadLeft(4)
                            Case Else
                                .KASI_HJO = Read_Rec_Key.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                        End Select
                    Else
                        .KASI_HJO = CStr(objRow("C82_KASI_HJO"))
                    End If

                    If CInt(objRow("C82_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = Read_Rec_Key.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                    Else
                        .KASI_BMN = CStr(objRow("C82_KASI_BMN"))
                    End If
                    .KASI_GAK = CDec(objRow("KIN"))
                    strDenkuCd = CStr(objRow("DENKU_CD")).Trim
                    ' Only DENKU_CD 311, 317, 318, 381 and 387 carry ZEI onto the credit side with
                    ' KASI_ZEIKEISAN "1"; every other code gets zero tax.
                    Select Case strDenkuCd
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = CDec(objRow("ZEI"))
                            .KASI_ZEIKEISAN = "1"
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEIKEISAN = " "
                    End Select
                    .KASI_ZEIKBN = Space(2) '2015/09/09
                    .KASI_JIGYO = Space(1)
                    .TEKIYOU = CStr(objRow("C82_TEKIYOU")).Trim
                    ' An empty C82 text is filled according to g_nShaTekiyou; with DataNo,
                    ' TORISK_CD "A1", HJO "12", DEN_NO "   345" and DATA_NO 7 give "A1 12
                    ' 345(7)".
                    If .TEKIYOU = "" Then
                        Select Case g_nShaTekiyou
                            Case genmTekiyou.DataNo
                                .TEKIYOU = Trim(Read_Rec_Key.TORISK_CD) & " " & Trim(Read_Rec_Key.TORISK_BUGYO_HJO) & " " & Read_Rec_Key.DEN_NO & "(" & CStr(Read_Rec_Key.DATA_NO) & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(Read_Rec_Key.TEKI_NM1) & Trim(Read_Rec_Key.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If
                    .GyakuSiwakeFlg = IsGyakuType
                End With
                ' GyakuSiwake is called after the With block, so it receives the entry with every
                ' field already set.
                If g_ShaSiwake(LastIdx).GyakuSiwakeFlg Then
                    Call GyakuSiwake(g_ShaSiwake(LastIdx))
                End If
                IsNewGroup = False

                '%%%%％表示 （一応処理時間のかかる書込み、読込みの後にする）
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / ADORs.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                System.Windows.Forms.Application.DoEvents()
                '処理中止
                If PI_frmSyori.CancelClicked Then
                    IntRtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next i

            'Flag the last group
            If (DenpyoSu > 0) Then
                If (DenpyoSu = 1) Then
                    g_ShaSiwake(LastIdx).DENPYO_FL = "*"
                Else
                    g_ShaSiwake(LastIdx).DENPYO_FL = " "
                End If
            End If

            IntRtn = 0

        Catch ex As Exception
            ' The message adds the type and method name from the current stack frame; IntRtn keeps
            ' -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            '後始末
            Try
                If (ADORs IsNot Nothing) Then
                    ADORs.Dispose()
                    ADORs = Nothing
                End If

            Catch ex As Exception
            End Try
            ' PbrVal advances by 100 on every exit path, so the next step starts from a fixed base
            ' however this one ended.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        Return IntRtn
    End Function
#End Region


End Module
