' Groups the sales, receipt, purchase and shipment journal entries held in module arrays by the
' closing date derived from each slip date, and gives each group its own output file path. It also
' issues set-based UPDATE statements that change TENSO_FL and increment CNTER on header and log
' tables, selecting rows by joining them to the WF22_SIWAKE work tables. MakeSiwakeByKessan
' rebuilds the shared g_SiwakeByKessan array and calls GetKessanIdx for each entry to find or
' append that entry's group. Every function returns 0 on success and -255 on failure, with the
' reason left in PO_ErrMsg. Each update function also advances the shared m_Step_UpdateDb progress
' counter by 100.
Option Strict Off
Option Explicit On

Imports MiteRio.FK01
Imports Com = MiteRio.Com01Def
Imports Com01Def
Imports Com01
Imports Com05
Imports Com11_Hb

Partial Module MDL_F22_001

    ''' <summary>
    ''' Rebuilds g_SiwakeByKessan from scratch. Each of the four source arrays is read only when its
    ''' TenkiKbn is not None, and slot 0 of each source array is skipped. The first error stops the
    ''' whole run, leaving whatever groups were built up to that point in g_SiwakeByKessan.
    ''' </summary>
    Private Function MakeSiwakeByKessan( _
        ByRef PO_ErrMsg As String _
    ) As Integer

        ' Preset to the failure code so every Exit Function below returns -255 unless the run
        ' reaches the end.
        MakeSiwakeByKessan = -255

        Dim lRet As Integer

        Dim lngKessanIdx As Integer
        Dim lngSiwakeIdx As Integer

        Dim strKessanYmd As String
        strKessanYmd = ""

        Try

            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' Leaves a single empty slot 0. Groups therefore start at index 1, which matches
            ' GetKessanIdx searching from 1 and appending the first new group at index 1.
            ReDim g_SiwakeByKessan(0)

            Dim i As Integer

            '売上仕訳データ
            If (g_nUriTenkiKbn = genmTenkiKbn.None) = False Then

                ' Starts at 1, so a source array of length 1 (only slot 0) adds nothing.
                For i = 1 To g_UriSiwake.Length - 1

                    ' A nonzero return means no closing date could be derived from this slip date,
                    ' and the whole grouping is abandoned.
                    lRet = FK01_CalcKessanYmd(g_UriSiwake(i).DENPYO_YMD, strKessanYmd)
                    If lRet <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。" _
                                    & "（伝票日付＝" & g_UriSiwake(i).DENPYO_YMD & "）"
                        Exit Function
                    End If

                    ' GetKessanIdx fills PO_ErrMsg itself on failure, so no message is composed
                    ' here.
                    lRet = MDL_F22_001.GetKessanIdx(strKessanYmd, lngKessanIdx, PO_ErrMsg)
                    If lRet <> 0 Then
                        Exit Function
                    End If

                    With g_SiwakeByKessan(lngKessanIdx)
                        ' Because each group's Siwake array keeps an empty slot 0, Length is the
                        ' next free index. For example, a group holding slot 0 plus two entries
                        ' has Length 3, is grown to upper bound 3, and receives the new entry at
                        ' index 3.
                        lngSiwakeIdx = .Siwake.Length
                        ReDim Preserve .Siwake(lngSiwakeIdx)
                        ' Entries are appended in source order. Within any group, sales entries
                        ' therefore come before receipt, purchase and shipment entries.
                        .Siwake(lngSiwakeIdx) = g_UriSiwake(i)
                    End With

                Next

            End If

            '入金仕訳データ
            If (g_nNykTenkiKbn = genmTenkiKbn.None) = False Then

                ' Receipt entries go through the same date derivation and grouping as the sales
                ' entries, into the same groups.
                For i = 1 To g_NykSiwake.Length - 1

                    lRet = FK01_CalcKessanYmd(g_NykSiwake(i).DENPYO_YMD, strKessanYmd)
                    If lRet <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。" _
                                    & "（伝票日付＝" & g_NykSiwake(i).DENPYO_YMD & "）"
                        Exit Function
                    End If

                    lRet = MDL_F22_001.GetKessanIdx(strKessanYmd, lngKessanIdx, PO_ErrMsg)
                    If lRet <> 0 Then
                        Exit Function
                    End If

                    With g_SiwakeByKessan(lngKessanIdx)
                        lngSiwakeIdx = .Siwake.Length
                        ReDim Preserve .Siwake(lngSiwakeIdx)
                        .Siwake(lngSiwakeIdx) = g_NykSiwake(i)
                    End With

                Next

            End If

            '仕入仕訳データ
            If (g_nSirTenkiKbn = genmTenkiKbn.None) = False Then

                ' Purchase entries use the same steps, appended after any sales and receipt
                ' entries already in each group.
                For i = 1 To g_SirSiwake.Length - 1

                    lRet = FK01_CalcKessanYmd(g_SirSiwake(i).DENPYO_YMD, strKessanYmd)
                    If lRet <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。" _
                                    & "（伝票日付＝" & g_SirSiwake(i).DENPYO_YMD & "）"
                        Exit Function
                    End If

                    lRet = MDL_F22_001.GetKessanIdx(strKessanYmd, lngKessanIdx, PO_ErrMsg)
                    If lRet <> 0 Then
                        Exit Function
                    End If

                    With g_SiwakeByKessan(lngKessanIdx)
                        lngSiwakeIdx = .Siwake.Length
                        ReDim Preserve .Siwake(lngSiwakeIdx)
                        .Siwake(lngSiwakeIdx) = g_SirSiwake(i)
                    End With

                Next

            End If

            '出荷仕訳データ
            If (g_nShaTenkiKbn = genmTenkiKbn.None) = False Then

                ' Shipment entries come last, so they follow the other three kinds within each
                ' group.
                For i = 1 To g_ShaSiwake.Length - 1

                    lRet = FK01_CalcKessanYmd(g_ShaSiwake(i).DENPYO_YMD, strKessanYmd)
                    If lRet <> 0 Then
                        PO_ErrMsg = "決算年月日を算出できませんでした。" _
                                    & "（伝票日付＝" & g_ShaSiwake(i).DENPYO_YMD & "）"
                        Exit Function
                    End If

                    lRet = MDL_F22_001.GetKessanIdx(strKessanYmd, lngKessanIdx, PO_ErrMsg)
                    If lRet <> 0 Then
                        Exit Function
                    End If

                    With g_SiwakeByKessan(lngKessanIdx)
                        lngSiwakeIdx = .Siwake.Length
                        ReDim Preserve .Siwake(lngSiwakeIdx)
                        .Siwake(lngSiwakeIdx) = g_ShaSiwake(i)
                    End With

                Next

            End If

            '終了
            MakeSiwakeByKessan = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method itself. The message therefore carries the
            ' exception text plus the declaring type and the method name.
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Looks up the group for a closing date by a linear scan and appends a new group when none
    ''' matches. The first group created keeps g_sSiwakeTxt_FullPath as its file path, and each
    ''' later group gets "_" plus its index inserted before the file extension, e.g. group 2 of
    ''' "siwake.txt" becomes "siwake_2.txt".
    ''' </summary>
    Private Function GetKessanIdx( _
        ByVal PI_KessanYmd As String, _
        ByRef PO_KessanIdx As Integer, _
        ByRef PO_ErrMsg As String _
    ) As Integer

        GetKessanIdx = -255

        Dim lngIdx As Integer

        Try

            ' Resets to 0 so that "not found" can be detected by the check below, since real
            ' groups start at 1.
            PO_KessanIdx = 0

            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' Matching is exact string equality on KessanYmd. Dates must therefore come back from
            ' FK01_CalcKessanYmd in a consistent format to land in the same group.
            For lngIdx = 1 To g_SiwakeByKessan.Length - 1
                If g_SiwakeByKessan(lngIdx).KessanYmd = PI_KessanYmd Then
                    PO_KessanIdx = lngIdx
                    Exit For
                End If
            Next lngIdx

            If PO_KessanIdx < 1 Then

                ' The current length is one past the upper bound, so the new group becomes the
                ' last element.
                PO_KessanIdx = g_SiwakeByKessan.Length

                ReDim Preserve g_SiwakeByKessan(PO_KessanIdx)

                With g_SiwakeByKessan(PO_KessanIdx)

                    .KessanYmd = PI_KessanYmd

                    ' Gives the new group an empty slot 0, which the Length-based append in
                    ' MakeSiwakeByKessan relies on.
                    ReDim .Siwake(0)

                    ' Default path for the group. Index 1 keeps it as is, and later indexes
                    ' overwrite it below.
                    .FullPath = g_sSiwakeTxt_FullPath

                    If PO_KessanIdx > 1 Then

                        Dim strDirName As String
                        Dim strFileName As String

                        strDirName = ""
                        strFileName = ""
                        Dim lngExtP As Integer
                        lngExtP = 0

                        ' If splitting fails, the function exits, but the new group stays appended
                        ' with the unsuffixed path set just above.
                        If Com05_PathSeparate(g_sSiwakeTxt_FullPath, strDirName, strFileName) <> 0 Then
                            PO_ErrMsg = "フルパス文字列の分割に失敗しました。" & vbCrLf _
                                        & "（フルパス＝" & g_sSiwakeTxt_FullPath & "）"
                            Exit Function
                        End If

                        ' Only the file name part is searched, so dots in the directory are
                        ' ignored. InStrRev finds the last dot, so "a.b.txt" as group 3 becomes
                        ' "a.b_3.txt".
                        lngExtP = InStrRev(strFileName, ".")

                        If lngExtP = 0 Then
                            ' With no extension the suffix goes on the end of the whole path, e.g.
                            ' "siwake" as group 2 becomes "siwake_2".
                            g_SiwakeByKessan(PO_KessanIdx).FullPath = g_sSiwakeTxt_FullPath & "_" & PO_KessanIdx
                        Else
                            ' Left keeps the text before the dot, and Right keeps the dot and
                            ' extension (Length - pos + 1 characters). For "siwake.txt" (length
                            ' 10, dot at 7) that gives "siwake" and ".txt", rebuilt as
                            ' "siwake_2.txt" for group 2.
                            Com05_PathBuild(strDirName, Left(strFileName, lngExtP - 1) & "_" & PO_KessanIdx & Right(strFileName, strFileName.Length - lngExtP + 1), g_SiwakeByKessan(PO_KessanIdx).FullPath)
                        End If

                    End If

                End With

            End If

            '終了
            GetKessanIdx = 0

        Catch ex As Exception

            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Sets TENSO_FL to 1 and increments CNTER on every D11_URI_HD row whose DATA_NO and MNT_YMD
    ''' match a WF22_SIWAKE_URI row for the company gstrKaiCd. The work row must have DATA_KBN Real,
    ''' TENSO_FL 0 or 2, and KEIJO_FL 1. The whole change is one UPDATE … FROM statement, not a loop
    ''' over rows.
    ''' </summary>
    Private Function Update_D11_URI_HD_All( _
                    ByRef PI_frmSyori As FRM_COM09_001, _
                    ByRef PO_ErrMsg As String _
                ) As Integer

        Update_D11_URI_HD_All = -255

        Dim strSql As String
        Dim lRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '売上データヘッダ(事後連携OFF)
            'UPDATE文生成
            strSql = ""
            strSql += "UPDATE D11_URI_HD "
            strSql += "SET "
            ' The numeric literals are concatenated as text, so this produces " TENSO_FL = 1, ".
            strSql += " TENSO_FL = " & 1 & ", "
            strSql += " CNTER = CNTER + 1 "
            strSql += "FROM "
            strSql += " D11_URI_HD AS UH "
            strSql += " INNER JOIN WF22_SIWAKE_URI AS SW ON "
            ' Single quotes in the company code are doubled so the code stays inside its SQL
            ' string literal. The same escaping is repeated in the WHERE clause.
            strSql += "  (UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql += "   UH.DATA_NO = SW.DATA_NO AND "
            strSql += "   UH.MNT_YMD = SW.MNT_YMD) "
            strSql += "WHERE"
            ' The filters test the work table's columns, not the header's. Which rows are touched
            ' therefore depends on what was loaded into WF22_SIWAKE_URI.
            strSql += " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            strSql += " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            strSql += " SW.KEIJO_FL = " & 1 & " AND "
            strSql += " UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' The result is mapped to a message below. Ok falls through to the success return.
            lRet = gcnnMain.RunSql(strSql)

            Select Case lRet
                Case Com.Com01Err.Ok
                ' Lock conflicts get their own message, naming the table in parentheses, so the
                ' user can tell them from other update failures.
                Case Com.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(売上データヘッダ)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D11_URI_HD_All = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally
            ' Finally also runs after Exit Function and after exceptions. The progress bar
            ' therefore advances 100 on every call, whether the update succeeded or not.
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    ''' <summary>
    ''' Log-table form of the sales header update. It joins on DATA_NO alone, without MNT_YMD, and
    ''' has no DATA_KBN filter. Every log row sharing a selected DATA_NO for the company is
    ''' therefore updated.
    ''' </summary>
    Private Function Update_DR11_URI_HD_LOG_All( _
                    ByRef PI_frmSyori As FRM_COM09_001, _
                    ByRef PO_ErrMsg As String _
                ) As Integer

        Update_DR11_URI_HD_LOG_All = -255

        Dim strSql As String
        Dim lRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '売上履歴データヘッダ(事後連携OFF)
            'UPDATE文生成
            strSql = ""
            strSql += "UPDATE DR11_URI_HD_LOG "
            strSql += "SET "
            strSql += " TENSO_FL = " & 1 & ", "
            strSql += " CNTER = CNTER + 1 "
            strSql += "FROM "
            strSql += " DR11_URI_HD_LOG AS UHL "
            strSql += " INNER JOIN WF22_SIWAKE_URI AS SW ON "
            strSql += "  (UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql += "   UHL.DATA_NO = SW.DATA_NO) "
            strSql += "WHERE "
            ' The same TENSO_FL and KEIJO_FL conditions as the header update select the work rows
            ' here.
            strSql += " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            strSql += " SW.KEIJO_FL = " & 1 & " AND "
            strSql += " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            lRet = gcnnMain.RunSql(strSql)

            Select Case lRet
                Case Com.Com01Err.Ok
                Case Com.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(売上履歴データヘッダ)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "売上履歴データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_DR11_URI_HD_LOG_All = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    ''' <summary>
    ''' Sets TENSO_FL back to 0 on sales headers whose work row has TENSO_FL 2 and KEIJO_FL 0.
    ''' Because it requires KEIJO_FL 0, it picks different work rows from Update_D11_URI_HD_All,
    ''' which requires KEIJO_FL 1.
    ''' </summary>
    Private Function Update_D11_URI_HD_All_Off( _
                    ByRef PI_frmSyori As FRM_COM09_001, _
                    ByRef PO_ErrMsg As String _
                ) As Integer

        Update_D11_URI_HD_All_Off = -255

        Dim strSql As String
        Dim lRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '売上データヘッダ(事後連携OFF)
            'UPDATE文生成
            strSql = ""
            strSql += "UPDATE D11_URI_HD "
            strSql += "SET "
            ' Writes 0, where the other update functions write 1.
            strSql += " TENSO_FL = " & 0 & ", "
            strSql += " CNTER = CNTER + 1 "
            strSql += "FROM "
            strSql += " D11_URI_HD AS UH "
            strSql += " INNER JOIN WF22_SIWAKE_URI AS SW ON "
            strSql += "  (UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql += "   UH.DATA_NO = SW.DATA_NO AND "
            strSql += "   UH.MNT_YMD = SW.MNT_YMD) "
            strSql += "WHERE"
            strSql += " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            ' Only work rows with TENSO_FL exactly 2 qualify here, not 0 or 2 as in the other
            ' updates.
            strSql += " SW.TENSO_FL = " & 2 & " AND "
            strSql += " SW.KEIJO_FL = " & 0 & " AND "
            strSql += " UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            lRet = gcnnMain.RunSql(strSql)

            Select Case lRet
                Case Com.Com01Err.Ok
                Case Com.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(売上データヘッダ)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D11_URI_HD_All_Off = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    ''' <summary>
    ''' Receipt header form of the update, joined to WF22_SIWAKE_NYK on DATA_NO and MNT_YMD. Unlike
    ''' the sales and purchase updates, it has no KEIJO_FL condition: any Real work row with
    ''' TENSO_FL 0 or 2 selects its header.
    ''' </summary>
    Private Function Update_D71_NYUKN_HD_All( _
                    ByRef PI_frmSyori As FRM_COM09_001, _
                    ByRef PO_ErrMsg As String _
                ) As Integer

        Update_D71_NYUKN_HD_All = -255

        Dim strSql As String
        Dim lRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '入金データヘッダ(事後連携OFF)
            'UPDATE文生成
            strSql = ""
            strSql += "UPDATE D71_NYUKN_HD "
            strSql += "SET "
            strSql += " TENSO_FL = " & 1 & ", "
            strSql += " CNTER = CNTER + 1 "
            strSql += "FROM "
            strSql += " D71_NYUKN_HD AS NH "
            strSql += " INNER JOIN WF22_SIWAKE_NYK AS SW ON "
            strSql += "  (NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql += "   NH.DATA_NO = SW.DATA_NO AND "
            strSql += "   NH.MNT_YMD = SW.MNT_YMD) "
            strSql += "WHERE"
            strSql += " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            strSql += " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            ' With no KEIJO_FL filter, the WHERE clause ends with the company restriction straight
            ' after the TENSO_FL test.
            strSql += " NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            lRet = gcnnMain.RunSql(strSql)

            Select Case lRet
                Case Com.Com01Err.Ok
                Case Com.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(入金データヘッダ)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D71_NYUKN_HD_All = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally
            ' Adds the same 100 per call as the other update functions.
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    ''' <summary>
    ''' Receipt log form. It joins on DATA_NO only and has neither a DATA_KBN nor a KEIJO_FL filter,
    ''' so the work row's TENSO_FL and the company code are the only conditions.
    ''' </summary>
    Private Function Update_DR71_NYUKN_HD_LOG_All( _
                    ByRef PI_frmSyori As FRM_COM09_001, _
                    ByRef PO_ErrMsg As String _
                ) As Integer

        Update_DR71_NYUKN_HD_LOG_All = -255

        Dim strSql As String
        Dim lRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '入金履歴データヘッダ(事後連携OFF)
            'UPDATE文生成
            strSql = ""
            strSql += "UPDATE DR71_NYUKN_HD_LOG "
            strSql += "SET "
            strSql += " TENSO_FL = " & 1 & ", "
            strSql += " CNTER = CNTER + 1 "
            strSql += "FROM "
            strSql += " DR71_NYUKN_HD_LOG AS NHL "
            strSql += " INNER JOIN WF22_SIWAKE_NYK AS SW ON "
            strSql += "  (NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql += "   NHL.DATA_NO = SW.DATA_NO) "
            strSql += "WHERE "
            ' TENSO_FL 0 or 2 on the work row is the only work-table condition here.
            strSql += " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            strSql += " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            lRet = gcnnMain.RunSql(strSql)

            Select Case lRet
                Case Com.Com01Err.Ok
                Case Com.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(入金履歴データヘッダ)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "入金履歴データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_DR71_NYUKN_HD_LOG_All = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

    ''' <summary>
    ''' Purchase header form. It uses the same filters as the sales header update (DATA_KBN Real,
    ''' TENSO_FL 0 or 2, KEIJO_FL 1), applied to WF22_SIWAKE_SIR and joined on DATA_NO and MNT_YMD.
    ''' </summary>
    Private Function Update_D31_SIR_HD_All( _
                    ByRef PI_frmSyori As FRM_COM09_001, _
                    ByRef PO_ErrMsg As String _
                ) As Integer

        Update_D31_SIR_HD_All = -255

        Dim strSql As String
        Dim lRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            '仕入データヘッダ(事後連携OFF)
            'UPDATE文生成
            strSql = ""
            strSql += "UPDATE D31_SIR_HD "
            strSql += "SET "
            strSql += " TENSO_FL = " & 1 & ", "
            strSql += " CNTER = CNTER + 1 "
            strSql += "FROM "
            strSql += " D31_SIR_HD AS SH "
            strSql += " INNER JOIN WF22_SIWAKE_SIR AS SW ON "
            strSql += "  (SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSql += "   SH.DATA_NO = SW.DATA_NO AND "
            strSql += "   SH.MNT_YMD = SW.MNT_YMD) "
            strSql += "WHERE"
            strSql += " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            strSql += " SW.TENSO_FL IN (" & 0 & ", " & 2 & ") AND "
            strSql += " SW.KEIJO_FL = " & 1 & " AND "
            strSql += " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Ok falls through to return 0. LockErr and any other result set PO_ErrMsg and return
            ' -255.
            lRet = gcnnMain.RunSql(strSql)

            Select Case lRet
                Case Com.Com01Err.Ok
                Case Com.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(仕入データヘッダ)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                    Exit Function
            End Select

            Update_D31_SIR_HD_All = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame
            objFrame = objTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objFrame.GetMethod.Name

        Finally
            ' The counter is advanced here in Finally, so it moves even when the update fails.
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)
        End Try

    End Function

End Module
