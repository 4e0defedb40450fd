' Reads grouped payment journal rows from the work table WF22_SIWAKE_SHA and appends them as
' journal entries to the shared array g_ShaSiwake. The SQL sums the amounts per date, department
' and slip kind, joins each group to its C82_BUGYO master settings for this company, and drops
' groups whose sums are all zero. The loop then maps each row to one entry and marks where each
' voucher begins and ends. Progress and cancellation go through the calling form, and the
' module-level m_Step_ReadWk supplies the progress offsets.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors
Imports VBReport7.Viewer
Imports Microsoft.VisualBasic

Module MDL_F22_001
    ''' <summary>
    ''' Six-space voucher number given to every entry built here, because rows are summed per date
    ''' rather than per individual slip.
    ''' </summary>
    Private Const C_DEN_NO_TOTAL As String = "      "
    ''' <summary>
    ''' Shared output array. The function appends after the entries it already holds and reads its
    ''' Length first, so the array must be allocated before the call.
    ''' </summary>
    Public g_ShaSiwake() As gtypSiwakeRec
    ''' <summary>
    ''' Progress step info: StepNo and PbrMax go straight to ShowProgress, and PbrVal is the base
    ''' offset, which rises by 100 each time the function finishes.
    ''' </summary>
    Private m_Step_ReadWk As typStepInfo

    ''' <summary>
    ''' 奉行仕訳ワークのデータを集計。仕訳データ作成(２)
    ''' </summary>
    ''' <param name="PI_frmSyori">処理メイン画面</param>
    ''' <param name="PI_IsAkaTenki">True:赤転機仕訳作成 False:赤転機仕訳作成しない</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常, -100:中止, -255:エラー, 15:対象データなし</returns>
    Private Function ReadWkData_Sha_2_DayGrp _
                (ByRef PI_frmSyori As FRM_COM09_001, _
                 ByVal PI_IsAkaTenki As Boolean, _
                 ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255. Only a normal finish (0), an empty result (15) or a cancel
        ' (-100) replaces it, so an exception or a failed read returns -255.
        ReadWkData_Sha_2_DayGrp = -255
        Dim dsBugyoWk As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '--------------------------------------------------------------------------------
            ' 2011/01/08　伝票日付単位で集計した件数で読込
            '--------------------------------------------------------------------------------
            Dim strSQL As String = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DEN_YMD, "
            ' In department mode the department column is selected and grouped on. Otherwise a
            ' four-space constant takes its place and stays out of GROUP BY, so all departments
            ' for one date merge into one group.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            Else
                strSQL = strSQL & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are not grouping keys, so MAX supplies a single value for each
            ' group.
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            strSQL = strSQL & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_HJO AS C82_KARI_HJO, "
            strSQL = strSQL & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN AS C82_KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            strSQL = strSQL & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            strSQL = strSQL & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            strSQL = strSQL & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_HJO AS C82_KASI_HJO, "
            strSQL = strSQL & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN AS C82_KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            strSQL = strSQL & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            strSQL = strSQL & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            strSQL = strSQL & " BSM.TEKIYOU AS C82_TEKIYOU, "
            ' For the reversal pass the sums are negated in SQL (for example 1000 and 50 become
            ' -1000 and -50), and rows with DATA_KBN other than 0 are selected. The normal pass
            ' takes DATA_KBN = 0 with the amounts as stored.
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI "
            End If
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF22_SIWAKE_SHA AS SW "
            strSQL = strSQL & " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so it stays one SQL literal. The join
            ' keeps only master rows for this company with transfer type DayGrp, so a slip kind
            ' with no such master row produces nothing.
            strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   BSM.TENKI_KBN = " & genmTenkiKbn.DayGrp & ") "
            strSQL = strSQL & "WHERE "
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SW.DATA_KBN <> 0 "
            Else
                strSQL = strSQL & " SW.DATA_KBN = 0 "
            End If
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DEN_YMD, "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " BSM.KESSAN_FL, "
            strSQL = strSQL & " BSM.KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_HJO, "
            strSQL = strSQL & " BSM.KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_ZEIKEISAN, "
            strSQL = strSQL & " BSM.KARI_ZEIKBN, "
            strSQL = strSQL & " BSM.KARI_JIGYO, "
            strSQL = strSQL & " BSM.KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_HJO, "
            strSQL = strSQL & " BSM.KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_ZEIKEISAN, "
            strSQL = strSQL & " BSM.KASI_ZEIKBN, "
            strSQL = strSQL & " BSM.KASI_JIGYO, "
            strSQL = strSQL & " BSM.TEKIYOU "
            strSQL = strSQL & ") AS WK "
            strSQL = strSQL & "WHERE "
            ' Groups whose three sums are all zero are dropped. For example, +500 and -500 on the
            ' same key cancel out and yield no entry.
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            strSQL = strSQL & "ORDER BY "
            ' Sorting by date, and then department, first keeps each group's rows next to each
            ' other, which the key-change check in the loop depends on.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            dsBugyoWk = New DataSet
            ' Inv counts as no data and returns 15. Any other non-Ok result keeps -255 and sets a
            ' message. Exit Try still runs Finally, so progress still advances.
            Select Case gcnnMain.ExecuteAdapter(strSQL, dsBugyoWk, "")
                Case Com01Def.Com01Err.Ok
                    ' 処理無し
                Case Com01Def.Com01Err.Inv
                    ReadWkData_Sha_2_DayGrp = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                    Exit Try
            End Select

            ' intLbound starts at the current last index and is incremented before each write. For
            ' example, with 3 existing entries (0..2) and 5 rows, ReDim sets the upper bound to 7
            ' and the rows fill 3..7.
            Dim intLbound As Integer = g_ShaSiwake.Length - 1

            ReDim Preserve g_ShaSiwake(intLbound + dsBugyoWk.Tables(0).Rows.Count)

            Dim drwMast As DataRow
            Dim typGrp As typGrpKey
            ' Marker start values make the first row register as a key change unless its trimmed
            ' values equal the marker, which opens the first voucher.
            typGrp.DEN_YMD = "*---Dummy---*"
            typGrp.BUKA_BUGYO_BMN = "*---Dummy---*"

            Dim intListCnt As Integer = 0
            Dim blnDenpyoFL As Boolean = False
            Dim i As Integer
            Dim blnGyaku As Boolean

            For i = 0 To dsBugyoWk.Tables(0).Rows.Count - 1
                drwMast = dsBugyoWk.Tables(0).Rows(i)

                ' The voucher key is the trimmed date plus the trimmed department, and any change
                ' in either starts a new voucher.
                If CType(drwMast("DEN_YMD"), String).Trim = typGrp.DEN_YMD AndAlso _
                   CType(drwMast("M28_BUGYO_BMN"), String).Trim = typGrp.BUKA_BUGYO_BMN Then
                Else
                    blnDenpyoFL = True
                    '続けて新しい伝票キーを作成
                    typGrp.DATA_NO = 0
                    typGrp.DEN_NO = C_DEN_NO_TOTAL
                    typGrp.DEN_YMD = CType(drwMast("DEN_YMD"), String).Trim
                    typGrp.TORISK_CD = ""
                    typGrp.TORISK_BUGYO_HJO = ""
                    typGrp.BUKA_BUGYO_BMN = CType(drwMast("M28_BUGYO_BMN"), String).Trim
                    'データの切れ目は伝票ヘッダの作成完了を表す
                    If intListCnt > 0 Then
                        If intListCnt = 1 Then
                            g_ShaSiwake(intLbound).DENPYO_FL = "*"
                        Else
                            g_ShaSiwake(intLbound).DENPYO_FL = " "
                        End If
                    End If
                    intListCnt = 0
                End If
                ' A KNG_FUGO of -1 marks the row for reversal, which is applied once all its
                ' fields are filled.
                If CType(drwMast("KNG_FUGO"), Integer) = -1 Then
                    blnGyaku = True
                Else
                    blnGyaku = False
                End If

                intLbound += 1
                intListCnt += 1
                With g_ShaSiwake(intLbound)
                    '新しい伝票キーをセット
                    If blnDenpyoFL Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .KESSAN_FL = CType(drwMast("C82_KESSAN_FL"), String)
                    .DATA_NO = typGrp.DATA_NO
                    .DENPYO_YMD = typGrp.DEN_YMD
                    .DENPYO_NO = typGrp.DEN_NO

                    'グループにおける仕訳項目は1組しか存在しないはず
                    '借方科目
                    .KARI_KMK = CType(drwMast("KARI_KMK"), String)
                    ' When the master flag is 1, the sub-account comes from the row's
                    ' M24_BUGYO_HJO, right-aligned to four characters ("12" becomes "  12").
                    ' Otherwise it is four spaces. The credit side below follows the same rule.
                    If CType(drwMast("C82_KARI_HJO_FL"), Integer) = 1 Then
                        .KARI_HJO = CType(drwMast("M24_BUGYO_HJO"), String).Trim.PadLeft(4)
                    Else
                        .KARI_HJO = Space(4)
                    End If
                    ' In department mode, flag 1 takes the group's department and any other value
                    ' takes the master's fixed code. Without department mode the field is blank.
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(drwMast("C82_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = typGrp.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = CType(drwMast("C82_KARI_BMN"), String)
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If
                    ' Both sides carry the group's KIN sum. The debit side never gets tax.
                    .KARI_GAK = CType(drwMast("KIN"), Decimal)
                    .KARI_ZEI = 0
                    .KARI_ZEIKEISAN = " "
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)
                    '貸方科目
                    .KASI_KMK = CType(drwMast("KASI_KMK"), String)
                    If CType(drwMast("C82_KASI_HJO_FL"), Integer) = 1 Then
                        .KASI_HJO = CType(drwMast("M24_BUGYO_HJO"), String).Trim.PadLeft(4)
                    Else
                        .KASI_HJO = Space(4)
                    End If
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(drwMast("C82_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = typGrp.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = CType(drwMast("C82_KASI_BMN"), String)
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    .KASI_GAK = CType(drwMast("KIN"), Decimal)
                    ' Only these slip codes put ZEI on the credit side, with calculation marker
                    ' "1". Every other code gets zero tax and a blank marker.
                    Select Case CType(drwMast("DENKU_CD"), String).Trim
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = CType(drwMast("ZEI"), Decimal)
                            .KASI_ZEIKEISAN = "1"
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEIKEISAN = " "
                    End Select
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)
                    .TEKIYOU = CType(drwMast("C82_TEKIYOU"), String).Trim
                    ' When the master gives no description, one is built from the slash-formatted
                    ' date and the slip-kind name.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = ToYMDFormat(typGrp.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & " " & _
                                  CType(drwMast("DENKU_RM"), String).Trim
                    End If

                    ' GyakuSiwake runs only after every field of the element is set, so it works
                    ' on the complete entry.
                    .GyakuSiwakeFlg = blnGyaku
                    If g_ShaSiwake(intLbound).GyakuSiwakeFlg Then
                        GyakuSiwake(g_ShaSiwake(intLbound))
                    End If
                    ' Clearing the flag means only the first row of each group receives "*" from
                    ' blnDenpyoFL.
                    blnDenpyoFL = False
                End With

                ' Progress is the base plus the percentage of rows done. For example, with base
                ' 200 and 4 rows, after the second row it shows 200 + 50 = 250. DoEvents lets the
                ' form process input so a Cancel click is seen.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                             m_Step_ReadWk.PbrVal + CType(((i + 1) * 100) / dsBugyoWk.Tables(0).Rows.Count, Integer), _
                                             m_Step_ReadWk.PbrMax)
                Application.DoEvents()

                ' Cancelling returns -100 and leaves the entries written so far in the array.
                If PI_frmSyori.CancelClicked Then
                    ReadWkData_Sha_2_DayGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next
            '最後の1行を判定
            If intListCnt > 0 Then
                If intListCnt = 1 Then
                    g_ShaSiwake(intLbound).DENPYO_FL = "*"
                Else
                    g_ShaSiwake(intLbound).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Sha_2_DayGrp = 0

        Catch ex As Exception
            ' The message combines the exception text with the type and name of this function,
            ' taken from the current stack frame. The result stays -255.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Errors while disposing are swallowed, so the progress update after them always runs.
            Try
                If Not (dsBugyoWk Is Nothing) Then
                    dsBugyoWk.Dispose()
                    dsBugyoWk = Nothing
                End If
            Catch ex As Exception
            Finally
            End Try

            ' Adds a full 100 whatever the outcome, so the next step starts from a consistent
            ' progress base.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                     m_Step_ReadWk.PbrVal, _
                                     m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
