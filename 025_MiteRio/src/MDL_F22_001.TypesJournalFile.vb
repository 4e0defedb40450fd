' Finishes a journal export run: it marks or resets transfer flags on purchase and payment header
' tables, records the run in C33_KOUSIN, and writes each fiscal period's journal records to a
' comma-separated text file. Each database step builds SQL limited to company gstrKaiCd and runs
' it through gcnnMain.RunSql. On success it returns 0; on a lock error, another result code or an
' exception it puts a message in PO_ErrMsg and returns -255. In its Finally block it adds 100 to
' the shared m_Step_UpdateDb progress and redraws the form. MakeSiwakeTxt walks g_SiwakeByKessan
' and builds each line with MakeLineString_For_SiwakeTxt, which calls ConvDate8to6_Bugyo for the
' date. Element 0 of the period array and of every record array is never read, so callers must
' fill both from index 1.
Option Strict Off
Option Explicit On

Imports FKCom
Partial Module MDL_F22_001

    ' 以下の3つに関する情報を記憶する領域
    '  変数名         内容
    ' SiwakeByKessan(x).KessanYmd   会計年月(YYYYMM)。(x）は会計年度数を意味する
    ' SiwakeByKessan(x).Siwake(y)   SiwakeByKessan(x)に該当する仕訳レコード。レコード数は動的に拡張される。
    ' SiwakeByKessan(x).FullPath    仕訳データ作成パス
    Public Structure gtypSiwakeByKessan
        Public KessanYmd As String
        ''' <summary>
        ''' MakeSiwakeTxt reads only indices 1 to Length-1 and adds Length-1 to the progress
        ''' maximum, so this array must be allocated before the text is written; an array of Length
        ''' 4 holds three records.
        ''' </summary>
        Public Siwake() As gtypSiwakeRec
        ''' <summary>
        ''' The file is opened with append set to False, so an existing file at this path is
        ''' overwritten.
        ''' </summary>
        Public FullPath As String
    End Structure

    ''' <summary>
    ''' MakeLineString_For_SiwakeTxt writes every field below except DATA_NO and GyakuSiwakeFlg.
    ''' </summary>
    Public Structure gtypSiwakeRec

        Public DENPYO_FL As String

        Public KESSAN_FL As String

        Public DATA_NO As Integer

        ''' <summary>
        ''' Converted to six characters by ConvDate8to6_Bugyo; a value that does not parse as a date
        ''' is written as six spaces.
        ''' </summary>
        Public DENPYO_YMD As String

        ''' <summary>
        ''' Trimmed and passed through Com06.Com06_StrCut with length 6 before output.
        ''' </summary>
        Public DENPYO_NO As String

        Public KARI_BMN As String

        Public KARI_KMK As String

        Public KARI_HJO As String

        ''' <summary>
        ''' Written right-aligned to width C_KIN_KETA with PadLeft, which pads but never truncates a
        ''' longer value.
        ''' </summary>
        Public KARI_GAK As Decimal

        ''' <summary>
        ''' Written right-aligned to width C_ZEI_KETA, the same way as the amount.
        ''' </summary>
        Public KARI_ZEI As Decimal

        Public KARI_ZEIKEISAN As String

        Public KARI_ZEIKBN As String

        Public KARI_JIGYO As String

        Public KASI_BMN As String

        Public KASI_KMK As String

        Public KASI_HJO As String

        Public KASI_GAK As Decimal

        Public KASI_ZEI As Decimal

        Public KASI_ZEIKEISAN As String

        Public KASI_ZEIKBN As String

        Public KASI_JIGYO As String

        Public TEKIYOU As String

        Public GyakuSiwakeFlg As Boolean '2014.04.04
    End Structure

    Private Structure typGrpKey
        Dim DATA_NO As Integer
        Dim DEN_YMD As String
        Dim DEN_NO As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim TORISK_CD As String
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TORISK_BUGYO_HJO As String
        Dim BUKA_BUGYO_BMN As String
    End Structure

    ''' <summary>
    ''' Progress state for one step: StepNo is passed to ShowProgress to pick the step, and PbrVal
    ''' is shown against PbrMax.
    ''' </summary>
    Private Structure typStepInfo
        Dim StepNo As Integer
        Dim PbrVal As Integer
        Dim PbrMax As Integer
    End Structure

    ''' <summary>
    ''' The queries here compare DATA_KBN only with Real (0), which limits header updates to work
    ''' rows of that kind.
    ''' </summary>
    Private Enum enmDataKbn
        Real = 0
        Rireki_NotDel = 1
        Rireki_Del = 2
    End Enum
    Public Enum genmOutKbn
        Mi
        Sumi
    End Enum
    ''' <summary>
    ''' Implicit numbering makes None 0 and Gokei 4, so reordering the members changes their integer
    ''' values.
    ''' </summary>
    Public Enum genmTenkiKbn
        None
        Denpyo
        DayGrp
        ToriskGrp
        Gokei

    End Enum
    Public Enum genmTekiyou
        DataNo = 1
        TekiNm = 2

    End Enum
    ''' <summary>
    ''' Sets TENSO_FL to 1 and increments CNTER on purchase history headers whose DATA_NO matches a
    ''' qualifying WF22_SIWAKE_SIR row. The join uses DATA_NO only, not MNT_YMD, so every history
    ''' row with that data number is marked.
    ''' </summary>
    Private Function Update_DR31_SIR_HD_LOG_All( _
            ByRef PI_frmSyori As FRM_COM09_001, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Dim strSQL As String
        Dim nRet As Com01Def.Com01Err
        Dim nReturn As Integer = -255
        Dim CNT_TENSO As Integer

        Try
            PO_ErrMsg = ""
            CNT_TENSO = 1

            strSQL = ""
            strSQL = strSQL & "UPDATE DR31_SIR_HD_LOG "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & CNT_TENSO & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR31_SIR_HD_LOG AS SHL "
            strSQL = strSQL & " INNER JOIN WF22_SIWAKE_SIR AS SW ON "
            ' Single quotes in the company code are doubled so an apostrophe cannot end the SQL
            ' literal; every query in this module does the same.
            strSQL = strSQL & "  (SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SHL.DATA_NO = SW.DATA_NO) "
            strSQL = strSQL & "WHERE "
            ' Only work rows not yet transferred or with TENSO_FL 2, and whose KEIJO_FL is
            ' Sumi, mark their history.
            strSQL = strSQL & " SW.TENSO_FL IN (" & FKDef.genmTensoFl.Mi & ", " & 2 & ") AND "
            strSQL = strSQL & " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'SQLを実行
            nRet = gcnnMain.RunSql(strSQL, 0)

            ' Ok falls through to Return 0. A lock error and any other result get different
            ' messages, and both return -255.
            Select Case nRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(仕入履歴データヘッダ)"
                    Return nReturn
                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの更新に失敗しました。"
                    Return nReturn
            End Select

            Return 0

        Catch ex As Exception
            Dim TrcInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        TrcInfo.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        TrcInfo.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

        Return nReturn

    End Function
    ''' <summary>
    ''' Resets TENSO_FL to Mi on live purchase headers. The join also matches MNT_YMD,
    ''' so only the exact version in the work table is touched.
    ''' </summary>
    Private Function Update_D31_SIR_HD_All_Off( _
            ByRef PI_frmSyori As FRM_COM09_001, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Dim strSQL As String
        Dim nRet As Com01Def.Com01Err
        Dim nReturn As Integer = -255
        Dim CNT_TENSO As Integer

        Try
            PO_ErrMsg = ""
            ' Unlike the other header updates, this one sets the flag back to Mi instead of 1.
            CNT_TENSO = FKDef.genmTensoFl.Mi

            strSQL = ""
            strSQL = strSQL & "UPDATE D31_SIR_HD "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & CNT_TENSO & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D31_SIR_HD AS SH "
            strSQL = strSQL & " INNER JOIN WF22_SIWAKE_SIR AS SW ON "
            strSQL = strSQL & "  (SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SH.DATA_NO = SW.DATA_NO AND "
            strSQL = strSQL & "   SH.MNT_YMD = SW.MNT_YMD) "
            strSQL = strSQL & "WHERE"
            ' Restricted to live data (DATA_KBN 0), to TENSO_FL 2, and to KEIJO_FL
            ' Mi.
            strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            strSQL = strSQL & " SW.TENSO_FL = " & 2 & " AND "
            strSQL = strSQL & " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Mi & " AND "
            strSQL = strSQL & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'SQLを実行
            nRet = gcnnMain.RunSql(strSQL, 0)

            Select Case nRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(仕入データヘッダ)"
                    Return nReturn
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。"
                    Return nReturn
            End Select

            Return 0

        Catch ex As Exception
            Dim TrcInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        TrcInfo.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        TrcInfo.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

        Return nReturn

    End Function
    ''' <summary>
    ''' Marks live payment headers with TENSO_FL 1. The join matches both DATA_NO and MNT_YMD, so
    ''' only the exact version in WF22_SIWAKE_SHA is touched. Work rows must be DATA_KBN Real with
    ''' TENSO_FL Mi or 2; no KEIJO_FL condition applies, unlike the purchase updates.
    ''' </summary>
    Private Function Update_D81_SHA_HD_All( _
            ByRef PI_frmSyori As FRM_COM09_001, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Dim strSQL As String
        Dim nRet As Com01Def.Com01Err
        Dim nReturn As Integer = -255
        Dim CNT_TENSO As Integer

        Try
            PO_ErrMsg = ""
            CNT_TENSO = 1

            strSQL = ""
            strSQL = strSQL & "UPDATE D81_SHA_HD "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & CNT_TENSO & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D81_SHA_HD AS SH "
            strSQL = strSQL & " INNER JOIN WF22_SIWAKE_SHA AS SW ON "
            strSQL = strSQL & "  (SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SH.DATA_NO = SW.DATA_NO AND "
            strSQL = strSQL & "   SH.MNT_YMD = SW.MNT_YMD) "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
            strSQL = strSQL & " SW.TENSO_FL IN (" & FKDef.genmTensoFl.Mi & ", " & 2 & ") AND "
            strSQL = strSQL & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'SQLを実行
            nRet = gcnnMain.RunSql(strSQL, 0)

            Select Case nRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(支払データヘッダ)"
                    Return nReturn
                Case Else
                    PO_ErrMsg = "支払データヘッダの更新に失敗しました。"
                    Return nReturn
            End Select

            Return 0

        Catch ex As Exception
            Dim TrcInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        TrcInfo.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        TrcInfo.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

        Return nReturn

    End Function
    ''' <summary>
    ''' Marks payment history headers with TENSO_FL 1, joined by DATA_NO alone. No DATA_KBN or
    ''' KEIJO_FL filter applies, so a qualifying work row of any kind marks every history row with
    ''' its data number.
    ''' </summary>
    Private Function Update_DR81_SHA_HD_LOG_All( _
            ByRef PI_frmSyori As FRM_COM09_001, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Dim strSQL As String
        Dim nRet As Com01Def.Com01Err
        Dim nReturn As Integer = -255
        Dim CNT_TENSO As Integer

        Try
            PO_ErrMsg = ""
            CNT_TENSO = 1

            strSQL = ""
            strSQL = strSQL & "UPDATE DR81_SHA_HD_LOG "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " TENSO_FL = " & CNT_TENSO & ", "
            strSQL = strSQL & " CNTER = CNTER + 1 "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " DR81_SHA_HD_LOG AS SHL "
            strSQL = strSQL & " INNER JOIN WF22_SIWAKE_SHA AS SW ON "
            strSQL = strSQL & "  (SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   SHL.DATA_NO = SW.DATA_NO) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SW.TENSO_FL IN (" & FKDef.genmTensoFl.Mi & ", " & 2 & ") AND "
            strSQL = strSQL & " SHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'SQLを実行
            nRet = gcnnMain.RunSql(strSQL, 0)

            Select Case nRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(支払履歴データヘッダ)"
                    Return nReturn
                Case Else
                    PO_ErrMsg = "支払履歴データヘッダの更新に失敗しました。"
                    Return nReturn
            End Select

            Return 0

        Catch ex As Exception
            Dim TrcInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        TrcInfo.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        TrcInfo.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

        Return nReturn

    End Function
    ''' <summary>
    ''' Inserts one row per run keyed by company and PI_UpdateYmd. The remaining values come from
    ''' the global output settings of this run.
    ''' </summary>
    Public Function Insert_C33_KOUSIN(ByRef PI_frmSyori As FRM_COM09_001, _
           ByVal PI_UpdateYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim nRet As Com01Def.Com01Err
        Dim nReturn As Integer = -255

        Try
            PO_ErrMsg = ""

            strSql = ""
            strSql = strSql & "INSERT INTO C33_KOUSIN ("
            strSql = strSql & " KAISYA_CD, "
            strSql = strSql & " UPDATE_YMD, "
            strSql = strSql & " OUTKBN, "
            strSql = strSql & " KIKAN_FROM, "
            strSql = strSql & " KIKAN_TO, "
            strSql = strSql & " TENKIKBN_URI, "
            strSql = strSql & " TENKIKBN_NYK, "
            strSql = strSql & " TENKIKBN_SIR, "
            strSql = strSql & " TENKIKBN_SHA, "
            strSql = strSql & " FUKUGOU_URI, "
            strSql = strSql & " FUKUGOU_NYK, "
            strSql = strSql & " FUKUGOU_SIR, "
            strSql = strSql & " FUKUGOU_SHA, "
            strSql = strSql & " TEKIYOU_URI, "
            strSql = strSql & " TEKIYOU_NYK, "
            strSql = strSql & " TEKIYOU_SIR, "
            strSql = strSql & " TEKIYOU_SHA "
            strSql = strSql & ") VALUES ("
            strSql = strSql & " '" & Replace(gstrKaiCd, "'", "''") & "', "
            strSql = strSql & " '" & Replace(PI_UpdateYmd, "'", "''") & "', "
            ' Enum and integer settings are written as bare numbers through CInt.
            strSql = strSql & " " & CInt(g_nOutKbn) & ", "
            strSql = strSql & " '" & Replace(g_sDenYmdFr, "'", "''") & "', "
            strSql = strSql & " '" & Replace(g_sDenYmdTo, "'", "''") & "', "
            strSql = strSql & " " & CInt(g_nUriTenkiKbn) & ", "
            strSql = strSql & " " & CInt(g_nNykTenkiKbn) & ", "
            strSql = strSql & " " & CInt(g_nSirTenkiKbn) & ", "
            strSql = strSql & " " & CInt(g_nShaTenkiKbn) & ", "
            ' In VB, CInt(True) is -1, so multiplying by -1 stores True as 1 and False as 0.
            strSql = strSql & " " & CInt(g_bUriFukugou) * -1 & ", "
            strSql = strSql & " " & CInt(g_bNykFukugou) * -1 & ", "
            strSql = strSql & " " & CInt(g_bSirFukugou) * -1 & ", "
            strSql = strSql & " " & CInt(g_bShaFukugou) * -1 & ", "
            strSql = strSql & " " & CInt(g_nUriTekiyou) & ", "
            strSql = strSql & " " & CInt(g_nNykTekiyou) & ", "
            strSql = strSql & " " & CInt(g_nSirTekiyou) & ", "
            strSql = strSql & " " & CInt(g_nShaTekiyou) & " "
            strSql = strSql & ") "

            'SQLを実行
            nRet = gcnnMain.RunSql(strSql, 0)

            Select Case nRet
                Case Com01Def.Com01Err.Ok
                ' Returned when a row with this company and PI_UpdateYmd already exists, for
                ' example if the same processing time is used twice.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(仕訳作成更新履歴　会社コード[" & gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Return nReturn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(仕訳作成更新履歴　会社コード[" & gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Return nReturn
                Case Else
                    PO_ErrMsg = "仕訳作成更新履歴の追加に失敗しました。" & vbCrLf & _
                                "(仕訳作成更新履歴　会社コード[" & gstrKaiCd & "]　処理日時[" & PI_UpdateYmd & "])"
                    Return nReturn
            End Select

            Return 0

        Catch ex As Exception
            Dim TrcInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        TrcInfo.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        TrcInfo.GetMethod.Name

        Finally
            m_Step_UpdateDb.PbrVal = m_Step_UpdateDb.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

        End Try

        Return nReturn

    End Function
    ''' <summary>
    ''' Runs two passes over g_SiwakeByKessan. The first totals the records to set PbrMax, and the
    ''' second writes one file per period, one line per record, advancing progress by 1 per line.
    ''' </summary>
    Private Function MakeSiwakeTxt( _
            ByRef PI_frmSyori As FRM_COM09_001, _
            ByVal PI_SyoriTime As String, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Dim sw As System.IO.StreamWriter = Nothing
        Dim nReturn As Integer = -255
        Dim nRet As Integer
        Dim strOneLine As String = ""
        Dim iKessanYmd As Integer
        Dim iSiwake As Integer

        Try

            PO_ErrMsg = ""

            m_Step_WriteTxt.PbrVal = 0
            m_Step_WriteTxt.PbrMax = 0
            ' Index 0 is skipped, matching the rule that periods are filled from 1.
            For iKessanYmd = 1 To g_SiwakeByKessan.Length - 1 'Bugyo89H6
                ' progressbar steping
                m_Step_WriteTxt.PbrMax += g_SiwakeByKessan(iKessanYmd).Siwake.Length - 1
            Next

            For iKessanYmd = 1 To g_SiwakeByKessan.Length - 1 'Bugyo89H6
                ' 仕訳データテキスト ファイルOpen
                sw = My.Computer.FileSystem.OpenTextFileWriter(g_SiwakeByKessan(iKessanYmd).FullPath, False, System.Text.Encoding.Default)

                ' 仕訳データテキスト ファイル出力
                With g_SiwakeByKessan(iKessanYmd)
                    For iSiwake = 1 To .Siwake.Length - 1
                        '行データ文字列生成
                        nRet = MakeLineString_For_SiwakeTxt(.Siwake(iSiwake), strOneLine, PO_ErrMsg)
                        ' A nonzero result from the line builder jumps out with nReturn still -255
                        ' and its message in PO_ErrMsg. Leaving the Try still runs Finally, which
                        ' closes the open writer. Files already written for earlier periods stay
                        ' on disk.
                        If nRet Then GoTo TAG_RTN

                        sw.WriteLine(strOneLine)

                        ' progressbar steping
                        m_Step_WriteTxt.PbrVal += 1
                        PI_frmSyori.ShowProgress(m_Step_WriteTxt.StepNo, m_Step_WriteTxt.PbrVal, m_Step_WriteTxt.PbrMax)
                        ' DoEvents lets the form handle a Cancel click, which is checked after
                        ' each line; on cancel the method returns -100.
                        System.Windows.Forms.Application.DoEvents()
                        If PI_frmSyori.CancelClicked Then
                            nReturn = -100
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo TAG_RTN
                        End If

                    Next
                End With
                ' 仕訳データテキスト ファイルClose
                sw.Close()
                sw = Nothing
            Next

            ' Reached only after every period's file has been written and closed.
            nReturn = 0

        Catch ex As Exception
            Dim TrcInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        TrcInfo.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        TrcInfo.GetMethod.Name

        Finally
            ' The inner Catch absorbs any error from Close, including the case where sw was
            ' already closed and set to Nothing in the loop.
            Try
                ' ファイルCLOSE
                sw.Close()
                sw = Nothing
            Catch ex As Exception
            End Try

        End Try
TAG_RTN:
        Return nReturn

    End Function

    ''' <summary>
    ''' Builds one line of 21 comma-separated fields in a fixed order without quoting. The order is
    ''' DENPYO_FL, KESSAN_FL, the date, the slip number, eight KARI_ fields, eight KASI_ fields and
    ''' then TEKIYOU. It returns 0 on success or -255 with a message in PO_ErrMsg.
    ''' </summary>
    Private Function MakeLineString_For_SiwakeTxt( _
            ByRef PI_SiwakeRec As gtypSiwakeRec, _
            ByRef PO_OneLine As String, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Dim nRet As Integer = -255
        Try

            PO_OneLine = ""
            PO_ErrMsg = ""
            PO_OneLine = PO_OneLine & "" & PI_SiwakeRec.DENPYO_FL & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KESSAN_FL & "" 'Bugyo89H6
            '\\\Y2K
            PO_OneLine = PO_OneLine & "," & ConvDate8to6_Bugyo(PI_SiwakeRec.DENPYO_YMD, g_nWarekiHosei) & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & Com06.Com06_StrCut(Trim(PI_SiwakeRec.DENPYO_NO), 6, "R", True) & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_BMN & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_KMK & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_HJO & "" 'Bugyo89H6
            ' CStr uses the current culture. If C_KIN_KETA were 10, an amount of 1500 would be
            ' written as six spaces followed by 1500.
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KARI_GAK).PadLeft(C_KIN_KETA) & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KARI_ZEI).PadLeft(C_ZEI_KETA) & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEIKEISAN & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEIKBN & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_JIGYO & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_BMN & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_KMK & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_HJO & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KASI_GAK).PadLeft(C_KIN_KETA) & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & CStr(PI_SiwakeRec.KASI_ZEI).PadLeft(C_ZEI_KETA) & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEIKEISAN & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEIKBN & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_JIGYO & "" 'Bugyo89H6
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.TEKIYOU & "" 'Bugyo89H6

            nRet = 0

        Catch ex As Exception
            Dim TrcInfo As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        TrcInfo.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        TrcInfo.GetMethod.Name
        End Try

        Return nRet

    End Function
    ''' <summary>
    ''' Returns a six-character date string: yyMMdd when PI_WarekiHosei is 0, otherwise a year
    ''' offset by PI_WarekiHosei followed by MMdd. An input that is not a date gives six spaces.
    ''' </summary>
    Private Function ConvDate8to6_Bugyo(ByVal PI_Ymd8 As String, ByVal PI_WarekiHosei As Integer) As String
        Dim strRet As String = Space(6)
        Dim datYmd As Date
        Dim strYMD As String

        '日付型以外の場合は空文字を返す
        strYMD = Com06.ToYMDFormat(PI_Ymd8, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
        If IsDate(strYMD) = False Then
            Return strRet
        End If


        datYmd = Com06.Com06_ToDate(strYMD, Com06.DATESTR_TYPE.SLASH_YMD)
        'DB変換の都合上、月と日を2ケタで返す　例 010101  --> 1989年01月01日　
        If PI_WarekiHosei = 0 Then
            strRet = datYmd.ToString("yyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Else
            ' For example, 2019-05-01 with an offset of 2018 gives year 1, formatted as 01, so the
            ' result is 010501. A negative difference is clamped to 0 (00), and a year over 99
            ' keeps only its last two digits through Right.
            Dim intYear As Integer = datYmd.Year - PI_WarekiHosei
            If intYear < 0 Then intYear = 0
            strRet = Microsoft.VisualBasic.Right(Format(intYear, "00"), 2) & datYmd.ToString("MMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End If

        Return strRet

    End Function

End Module
