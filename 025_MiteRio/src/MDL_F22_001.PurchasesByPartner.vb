' Reads posted purchase journal work rows, sums them per partner, tax handling, department and
' voucher type, and appends them as journal records to the shared g_SirSiwake array. A SQL query
' does the aggregation, joins each voucher type to its C82_BUGYO posting settings for
' partner-group posting, and sorts the rows so that each group's rows arrive together. The loop
' then walks those rows in order and starts a new voucher group whenever the key changes. Each
' record takes its sub-code and department either from the group key or from the fixed C82
' settings. Reverse-entry handling and progress reporting are done record by record.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win

Imports MiteRio.FKClass
Imports MiteRio.FKDef
Imports MiteRio.FKTools
Imports MiteRio.FkComDef
Imports MiteRio.GlobalConst
Imports MiteRio.TaisyakuKanri
Imports MiteRio.StatusKanri
Imports System
Imports GrapeCity.Win.Editors.FpUtility
Imports GrapeCity.Win.Editors.Design
Imports MiteRio.C01Common

Partial Module MDL_F22_001

#Region "ワークから仕訳テーブル作成"
    ''' <summary>
    ''' Returns 0 on success, 15 when the adapter reports Inv, -100 when the user cancels, and -255
    ''' for a failed read or an exception, with PO_ErrMsg set. PI_IsAkaTenki selects the red-posting
    ''' mode, which sums the non-real rows with their signs flipped.
    ''' </summary>
    Private Function ReadWkData_Sir_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                                ByVal PI_IsAkaTenki As Boolean, _
                                                ByRef PO_ErrMsg As String) As Integer

        Dim sSQL As String
        Dim ds As DataSet = Nothing
        Dim intI As Integer
        Dim typCurrGrpKey As typGrpKey
        Dim drSW As DataRow
        Dim intSiwakeRecCnt As Integer
        Dim intGrpSiwakeRecCnt As Integer
        Dim blnNeedSplitFL As Boolean
        Dim blnGyakuSiwakeFlg As Boolean

        Try
            ' Any exit before the final assignment keeps this failure code, including the Catch
            ' path.
            ReadWkData_Sir_3_ToriskGrp = -255 '初期値

            PO_ErrMsg = ""

            sSQL = ""
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " WK.* "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " ("
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " SW.SIRSK_CD, "
            sSQL = sSQL & " SW.TAX_PROC_FL, "
            sSQL = sSQL & " SW.M42_BUGYO_HJO, "

            ' With departments off, a 4-space constant fills the column and it is left out of
            ' GROUP BY, so all departments fold into one row. After Trim it becomes an empty
            ' string in the group key.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_BUGYO_BMN, "
            Else
                sSQL = sSQL & " SPACE(4) AS M28_BUGYO_BMN, "
            End If

            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.ZEIDEN_FL, "
            sSQL = sSQL & " SW.GENKAKE_FL, "
            sSQL = sSQL & " SW.SUR_FUGO, "
            sSQL = sSQL & " SW.TANKA_FUGO, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            sSQL = sSQL & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            sSQL = sSQL & " BSM.KARI_HJO AS C82_KARI_HJO, "
            sSQL = sSQL & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            sSQL = sSQL & " BSM.KARI_BMN AS C82_KARI_BMN, "
            sSQL = sSQL & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            sSQL = sSQL & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            sSQL = sSQL & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            sSQL = sSQL & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            sSQL = sSQL & " BSM.KASI_HJO AS C82_KASI_HJO, "
            sSQL = sSQL & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            sSQL = sSQL & " BSM.KASI_BMN AS C82_KASI_BMN, "
            sSQL = sSQL & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            sSQL = sSQL & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            sSQL = sSQL & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            sSQL = sSQL & " BSM.TEKIYOU AS C82_TEKIYOU, "

            ' In red-posting mode every summed amount is negated. The all-zero filter further down
            ' is unaffected, because a negated zero is still zero.
            If PI_IsAkaTenki = True Then
                sSQL = sSQL & " SUM(SW.KIN) * -1 AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                sSQL = sSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sSQL = sSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sSQL = sSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sSQL = sSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sSQL = sSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                sSQL = sSQL & " SUM(SW.KIN) AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) AS ZEI, "
                sSQL = sSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                sSQL = sSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                sSQL = sSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                sSQL = sSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                sSQL = sSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If

            sSQL = sSQL & "FROM "
            sSQL = sSQL & " WF22_SIWAKE_SIR AS SW "
            sSQL = sSQL & " INNER JOIN C82_BUGYO AS BSM ON "
            sSQL = sSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so that it fits inside the SQL string
            ' literal.
            sSQL = sSQL & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSQL = sSQL & "   BSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "
            sSQL = sSQL & "WHERE "
            sSQL = sSQL & " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ' Rows whose tax is handled per tax voucher are skipped when TAX_PROC_FL is DenSoto or
            ' DenMeisaiSoto.
            sSQL = sSQL & " NOT (SW.TAX_PROC_FL IN ( " & genmTaxProcFl.DenSoto & ", " & genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & genmZeidenFl.ZeiLine & ") AND "

            ' Real rows go into the normal run. Every other DATA_KBN value goes into the
            ' red-posting run, so one call never mixes the two kinds of row.
            If PI_IsAkaTenki = True Then
                sSQL = sSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSQL = sSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            sSQL = sSQL & "GROUP BY "
            sSQL = sSQL & " SW.SIRSK_CD, "
            sSQL = sSQL & " SW.TAX_PROC_FL, "
            sSQL = sSQL & " SW.M42_BUGYO_HJO, "

            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_BUGYO_BMN, "
            End If

            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.ZEIDEN_FL, "
            sSQL = sSQL & " SW.GENKAKE_FL, "
            sSQL = sSQL & " SW.SUR_FUGO, "
            sSQL = sSQL & " SW.TANKA_FUGO, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " BSM.KESSAN_FL, "
            sSQL = sSQL & " BSM.KARI_HJO_FL, "
            sSQL = sSQL & " BSM.KARI_HJO, "
            sSQL = sSQL & " BSM.KARI_BMN_FL, "
            sSQL = sSQL & " BSM.KARI_BMN, "
            sSQL = sSQL & " BSM.KARI_ZEIKEISAN, "
            sSQL = sSQL & " BSM.KARI_ZEIKBN, "
            sSQL = sSQL & " BSM.KARI_JIGYO, "
            sSQL = sSQL & " BSM.KASI_HJO_FL, "
            sSQL = sSQL & " BSM.KASI_HJO, "
            sSQL = sSQL & " BSM.KASI_BMN_FL, "
            sSQL = sSQL & " BSM.KASI_BMN, "
            sSQL = sSQL & " BSM.KASI_ZEIKEISAN, "
            sSQL = sSQL & " BSM.KASI_ZEIKBN, "
            sSQL = sSQL & " BSM.KASI_JIGYO, "
            sSQL = sSQL & " BSM.TEKIYOU "

            sSQL = sSQL & ") AS WK "
            sSQL = sSQL & "WHERE "
            ' Groups whose four debit/credit amounts all sum to zero yield no journal record.
            sSQL = sSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            ' The leading sort keys match the group key checked in the loop. Rows of one partner,
            ' tax handling and department must be contiguous, or the same group would be split
            ' into several vouchers.
            sSQL = sSQL & "ORDER BY "

            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSQL = sSQL & " WK.SIRSK_CD, WK.TAX_PROC_FL, WK.KASI_KMK, WK.DENKU_CD "
            End If

            ds = New DataSet
            ' Inv is kept apart from other failures: it returns 15 and leaves PO_ErrMsg empty.
            Select Case gcnnMain.ExecuteAdapter(sSQL, ds, "")
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK
                Case Com01Def.Com01Err.Inv
                    ReadWkData_Sir_3_ToriskGrp = 15
                    GoTo PROC_EXIT
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                    GoTo PROC_EXIT
            End Select

            '仕訳レコード配列を拡張
            intSiwakeRecCnt = UBound(g_SirSiwake)
            ' New records are written after the array's current last index. For example, with
            ' UBound 10 and 3 rows, they fill slots 11 to 13.
            ReDim Preserve g_SirSiwake(intSiwakeRecCnt + ds.Tables(0).Rows.Count)

            ' These placeholder key values cannot match a trimmed partner code or a tax flag, so
            ' the first row always opens a new group.
            typCurrGrpKey.TORISK_CD = "*---Dummy---*"
            typCurrGrpKey.TAX_PROC_FL = -1
            typCurrGrpKey.BUKA_BUGYO_BMN = "*---Dummy---*"
            intGrpSiwakeRecCnt = 0
            blnNeedSplitFL = False
            For intI = 0 To ds.Tables(0).Rows.Count - 1
                drSW = ds.Tables(0).Rows(intI)

                ' A new group starts when the partner code, tax handling flag or trimmed
                ' department differs from the previous row's.
                If (Not (CStr(drSW("SIRSK_CD")).Trim() = typCurrGrpKey.TORISK_CD)) OrElse _
                   (Not CInt(drSW("TAX_PROC_FL")) = typCurrGrpKey.TAX_PROC_FL) OrElse _
                   (Not (CStr(drSW("M28_BUGYO_BMN")).Trim() = typCurrGrpKey.BUKA_BUGYO_BMN)) Then
                    'キーする項目が異なっている場合には伝票数のカウントをmismatch判定する。
                    blnNeedSplitFL = True

                    ' Every record in a group shares data number 0, the total voucher number and
                    ' the trimmed end date of the period.
                    typCurrGrpKey.DATA_NO = 0
                    typCurrGrpKey.DEN_NO = C_DEN_NO_TOTAL
                    typCurrGrpKey.DEN_YMD = g_sDenYmdTo.Trim()
                    typCurrGrpKey.TORISK_CD = CStr(drSW("SIRSK_CD")).Trim()
                    typCurrGrpKey.TAX_PROC_FL = drSW("TAX_PROC_FL")
                    typCurrGrpKey.TORISK_BUGYO_HJO = CStr(drSW("M42_BUGYO_HJO")).Trim()
                    typCurrGrpKey.BUKA_BUGYO_BMN = CStr(drSW("M28_BUGYO_BMN")).Trim()

                    ' Before the counter is reset, the previous group's last record is marked: "*"
                    ' when it was the only record in its group, blank otherwise.
                    If intGrpSiwakeRecCnt > 0 Then
                        If intGrpSiwakeRecCnt = 1 Then
                            g_SirSiwake(intSiwakeRecCnt).DENPYO_FL = "*"
                        Else
                            g_SirSiwake(intSiwakeRecCnt).DENPYO_FL = " "
                        End If
                    End If

                    intGrpSiwakeRecCnt = 0
                End If

                '数量×単価＜０　or　科目金額＜０の場合に逆仕訳とする。
                If ((CInt(drSW("SUR_FUGO")) * CInt(drSW("TANKA_FUGO"))) = -1) Then
                    ' A reverse entry applies when quantity sign times unit-price sign is -1, for
                    ' example -1 × 1. It also applies when both signs are 0 and the amount sign is
                    ' -1. With signs 1, 1 and -1, the product is 1, so no reverse entry is made.
                    blnGyakuSiwakeFlg = True
                ElseIf (CInt(drSW("SUR_FUGO")) = 0) AndAlso (CInt(drSW("TANKA_FUGO")) = 0) AndAlso (CInt(drSW("KNG_FUGO")) = -1) Then
                    blnGyakuSiwakeFlg = True
                Else
                    blnGyakuSiwakeFlg = False
                End If

                ' The global index moves forward before the write, which is why the first record
                ' lands one past the old UBound.
                intSiwakeRecCnt += 1
                intGrpSiwakeRecCnt += 1
                With g_SirSiwake(intSiwakeRecCnt)
                    ' Only the first record of each group gets "*", marking the start of a
                    ' voucher. Later records in the group get a blank.
                    If blnNeedSplitFL = True Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .KESSAN_FL = drSW("C82_KESSAN_FL")
                    .DATA_NO = typCurrGrpKey.DATA_NO
                    .DENPYO_YMD = typCurrGrpKey.DEN_YMD
                    .DENPYO_NO = typCurrGrpKey.DEN_NO
                    .KARI_KMK = drSW("KARI_KMK")
                    ' A flag value of 1 takes the partner's own sub-code from the group key,
                    ' right-aligned to 4 characters. Any other value uses the fixed sub-code from
                    ' the C82 settings.
                    If CInt(drSW("C82_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = typCurrGrpKey.TORISK_BUGYO_HJO.Trim().PadLeft(4)
                    Else
                        .KARI_HJO = drSW("C82_KARI_HJO")
                    End If
                    ' The same flag rule applies to departments, but only when department journals
                    ' are enabled. Otherwise the field is 4 spaces.
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drSW("C82_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = typCurrGrpKey.BUKA_BUGYO_BMN.Trim().PadLeft(4)
                        Else
                            .KARI_BMN = drSW("C82_KARI_BMN")
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If
                    .KARI_GAK = drSW("KARI_GAK")
                    .KARI_ZEI = drSW("KARI_ZEI")
                    ' Only the debit side gets a computed tax-calculation code. It depends on the
                    ' posting type, the tax handling flag, the tax-line flag and the reverse-entry
                    ' decision. The credit side is left blank.
                    .KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, typCurrGrpKey.TAX_PROC_FL, drSW("ZEIDEN_FL"), blnGyakuSiwakeFlg)
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)
                    .KASI_KMK = drSW("KASI_KMK")

                    If CInt(drSW("C82_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = typCurrGrpKey.TORISK_BUGYO_HJO.Trim().PadLeft(4)
                    Else
                        .KASI_HJO = drSW("C82_KASI_HJO")
                    End If
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drSW("C82_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = typCurrGrpKey.BUKA_BUGYO_BMN.Trim().PadLeft(4)
                        Else
                            .KASI_BMN = drSW("C82_KASI_BMN")
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If

                    .KASI_GAK = drSW("KASI_GAK")
                    .KASI_ZEI = drSW("KASI_ZEI")
                    .KASI_ZEIKEISAN = " "
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)

                    .TEKIYOU = CStr(drSW("C82_TEKIYOU")).Trim()
                    ' When the C82 settings give no description, one is built from the last four
                    ' characters of the period's start and end values, the partner code and the
                    ' partner sub-code.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & _
                                  Trim(typCurrGrpKey.TORISK_CD) & " " & _
                                  Trim(typCurrGrpKey.TORISK_BUGYO_HJO)
                    End If

                    .GyakuSiwakeFlg = blnGyakuSiwakeFlg
                End With

                ' GyakuSiwake runs only after every field of the record has been filled, so it
                ' works on the finished record.
                If g_SirSiwake(intSiwakeRecCnt).GyakuSiwakeFlg = True Then
                    Call GyakuSiwake(g_SirSiwake(intSiwakeRecCnt))
                End If

                ' Resetting the flag here means only the row that opened a group receives the
                ' start-of-voucher mark.
                blnNeedSplitFL = False

                ' Progress inside this step grows in proportion to the rows done. With 4 rows,
                ' after the second row (intI = 1) it shows PbrVal + 50.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((intI + 1) * 100) / ds.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                Application.DoEvents()
                ' Records already added to g_SirSiwake stay there when the user cancels.
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Sir_3_ToriskGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            ' The loop only tidies a group when the next one begins, so the final group's last
            ' record is marked here.
            If intGrpSiwakeRecCnt > 0 Then
                If intGrpSiwakeRecCnt = 1 Then
                    g_SirSiwake(intSiwakeRecCnt).DENPYO_FL = "*"
                Else
                    g_SirSiwake(intSiwakeRecCnt).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Sir_3_ToriskGrp = 0
        Catch exExce As Exception
            ' The message names the method from frame 0 of the current stack trace, so the user
            ' can see where the exception came from.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = exExce.Message & vbCrLf & vbCrLf & _
                            .GetMethod.ReflectedType.ToString & vbCrLf & _
                            .GetMethod.Name
            End With
            GoTo PROC_EXIT
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch exExce As Exception
                '今は何もしない
            End Try

            ' Finally runs on every exit path, including cancel and errors. It moves the step's
            ' base forward by the full 100 so the next step starts after this one's range.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
PROC_EXIT:
    End Function

#End Region

End Module
