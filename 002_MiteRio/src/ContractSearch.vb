''' <summary>
''' Lets a caller pick contract records through a reusable modal dialog, and reads contract rows,
''' optionally merged with their log rows, from the database. ShowSansyo builds the dialog once,
''' shows it and then copies the selection out of the module-level m_SansyoInfo; EndSansyo closes
''' and drops the dialog so the next call builds a new one. MakeSqlRead_FK03Kyk turns the
''' module-level condition structure m_JokenFk03Kyk into one SQL text, so that structure must be
''' filled before each call. GetDenpyoLstWithLog fills it for a single contract number, runs the
''' query and maps each row with SetToStruct. Conditions, dialog and results all live in shared
''' module fields, so every caller reads and overwrites the same state.
''' </summary>
Public Module ContractSearch
    ''' <summary>
    ''' Used as the caption of the message box that ShowSansyo shows when an exception occurs.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Kyk"

    ''' <summary>
    ''' Held across calls so the dialog is hidden and reshown rather than rebuilt; it is set back to
    ''' Nothing on failure and by EndSansyo.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_KYK
    ''' <summary>
    ''' Result slot for the dialog: ShowSansyo resets it before showing the form and reads
    ''' IsSelected and SelectedList from it after ShowDialog returns, so anything that fills it must
    ''' do so before the dialog closes.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03KykInfo
    ''' <summary>
    ''' Shared search conditions read by MakeSqlRead_FK03Kyk; GetDenpyoLstWithLog overwrites every
    ''' field here, so any condition set elsewhere beforehand is lost after that call.
    ''' </summary>
    Public m_JokenFk03Kyk As gtypFK03Kyk_Joken

    ''' <summary>
    ''' Returns 0 when a selection was made (PO_SelLst then holds it), 100 when the dialog closed
    ''' without one, and -255 when the form aborted during construction or an exception was raised.
    ''' </summary>
    Public Function ShowSansyo( _
                                ByRef PI_OwnerForm As System.Windows.Forms.Form, _
                                ByRef PO_SelLst As List(Of ContractRecord), _
                                Optional ByVal PI_InitialCond_KykUriTypeFl As genmFK03KykInitialCond_KykUriTypeFl = genmFK03KykInitialCond_KykUriTypeFl.OutOfUse, _
                                Optional ByVal PI_InitialCond_KykSumi As genmFK03KykInitialCond_KykSumi = genmFK03KykInitialCond_KykSumi.OutOfUse, _
                                Optional ByVal PI_InitialCond_LogData As genmFK03KykInitialCond_LogData = genmFK03KykInitialCond_LogData.OutOfUse _
                               ) As Integer
        Dim strErrMsg As String = ""
        ' Stays -255 unless a result is reached; the Finally block treats any negative value as
        ' failure and discards the form.
        Dim Sts As Integer = -255
        Dim FrmIni As gtypFK03KykInitialCond

        Try
            strErrMsg = ""
            ' Throws if the caller passes Nothing; that exception is caught below and the call
            ' returns -255 with a message box.
            PO_SelLst.Clear()
            ' Allocates a fresh result list and clears the flags, so a list handed to an earlier
            ' caller is not refilled by this search.
            m_SansyoInfo.Initialize()

            ' The form is created once and reused. The initial choices are passed only when
            ' the form is created; later calls do not pass them.
            If m_SansyoForm Is Nothing Then
                FrmIni.Default_KykUriTypeFl = PI_InitialCond_KykUriTypeFl
                FrmIni.Default_KykSumi = PI_InitialCond_KykSumi
                FrmIni.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_KYK(FrmIni)

                ' The constructor can mark the form as aborted; jumping to PROC_EXIT still runs
                ' the Finally block, which disposes the form because Sts is still -255, and no
                ' message is shown because strErrMsg is empty.
                If m_SansyoForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    GoTo PROC_EXIT
                End If
            End If

            ' Blocks until the dialog is hidden or closed; on later calls this reshows the same
            ' instance with whatever conditions it kept.
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            '閉じずに隠した参照画面から戻ったら呼出し元を使えるようにする（mono は隠しただけのモーダル画面の呼出し元を使用不可のまま残す）
            If PI_OwnerForm IsNot Nothing Then PI_OwnerForm.Enabled = True

            If m_SansyoInfo.IsSelected Then
                ' PO_SelLst is ByRef, so the caller's variable now refers to the shared
                ' SelectedList itself instead of receiving a copy of its items.
                PO_SelLst = m_SansyoInfo.SelectedList
                Sts = 0
            Else
                Sts = 100
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this module and
            ' ShowSansyo rather than the place the exception came from.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message() & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                        & sf.GetMethod.Name

        Finally
            ' On any failure the cached form is thrown away so the next call builds it again with
            ' fresh initial conditions.
            If Sts < 0 Then
                Try
                    ' If construction itself failed, m_SansyoForm is Nothing and Dispose throws;
                    ' the empty Catch swallows it and the field is already Nothing.
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If

            ' Only the exception path fills strErrMsg, so the abort path and normal returns show
            ' nothing.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:
        Return Sts

    End Function

    ''' <summary>
    ''' Closes the cached dialog for good and does nothing when none exists; any exception during
    ''' closing is swallowed.
    ''' </summary>
    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                ' Set before Close so the form can tell this real close apart from being hidden
                ' after a normal selection.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                ' Dropping the reference makes the next ShowSansyo build a new form, which is the
                ' only time initial conditions are applied.
                m_SansyoForm = Nothing
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads every current and log row for one contract number into PO_DataList. Returns 0 on
    ''' success, 15 when the adapter reports Com01Err.Inv (with PO_ErrMsg left empty), and -255 with
    ''' PO_ErrMsg set for a Nothing list, a SQL build failure, another adapter error or an
    ''' exception.
    ''' </summary>
    Public Function GetDenpyoLstWithLog(ByVal PI_KykNo As String, _
                                        ByRef PO_DataList As List(Of ContractRecord), _
                                        ByRef PO_ErrMsg As String _
                                       ) As Integer
        Dim Sts As Integer = -255
        Dim Com01_Sts As Com01Def.Com01Err
        Dim SQL As String

        Dim DataSet1 As DataSet = Nothing

        ' One scratch structure is refilled for each row; ContractRecord is a structure, so Add
        ' stores a separate copy each time.
        Dim TmpStruct As New ContractRecord

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "契約データを設定するリストがNothingです"
                GoTo PROC_EXIT
            End If

            ' Cleared before anything can fail, so on any error return the caller gets an empty
            ' list rather than stale rows.
            PO_DataList.Clear()
            ' Resets every shared condition so leftovers from the dialog or earlier calls cannot
            ' narrow this search.
            With m_JokenFk03Kyk
                .Initialize()
                ' From and to are the same number, giving an exact match on the padded contract
                ' number (for example "123" becomes six spaces then "123" on both sides).
                .KYK_NO_from = PI_KykNo
                .KYK_NO_to = PI_KykNo
                ' Makes MakeSqlRead_FK03Kyk add the log-table pass and merge it with UNION ALL.
                .LogData_Include = True
                ' No TOP limit, so every matching row is returned.
                .topN = False
            End With

            SQL = ""
            If MakeSqlRead_FK03Kyk(SQL, PO_ErrMsg) <> 0 Then
                GoTo PROC_EXIT
            End If

            DataSet1 = New DataSet
            Com01_Sts = gcnnMain.ExecuteAdapter(SQL, DataSet1, "")

            ' Com01Err.Inv is reported as a separate status, 15, without a message; any other
            ' non-zero status is treated as a read failure.
            If Com01_Sts <> 0 Then
                If Com01_Sts = Com01Def.Com01Err.Inv Then
                    Sts = 15
                    GoTo PROC_EXIT
                End If

                PO_ErrMsg = "契約データ、契約履歴データの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            With DataSet1.Tables(0)
                For iRow As Integer = 0 To .Rows.Count - 1
                    ' SetToStruct relies on the column aliases built by MakeSqlRead_FK03Kyk; a
                    ' missing column or a DBNull value throws and lands in the Catch below.
                    SetToStruct(.Rows(iRow), TmpStruct)
                    PO_DataList.Add(TmpStruct)
                Next
            End With

            Sts = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                            & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                            & sf.GetMethod.Name

        Finally
            Try
                ' Released on every path, including the early exits after the DataSet was created.
                If DataSet1 IsNot Nothing Then
                    DataSet1.Dispose()
                    DataSet1 = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

PROC_EXIT:
        Return Sts

    End Function

    ''' <summary>
    ''' Builds one SELECT from m_JokenFk03Kyk and returns 0 with the text in PO_Sql, or -255 with
    ''' PO_ErrMsg when an exception is raised. The WHERE clauses are produced twice, once over the
    ''' current tables and once over the log tables, and each condition is written only when its
    ''' field is non-blank.
    ''' </summary>
    Public Function MakeSqlRead_FK03Kyk(ByRef PO_Sql As String, _
                                        ByRef PO_ErrMsg As String
                                       ) As Integer

        Dim strSelectSql As New System.Text.StringBuilder
        Dim Sts As Integer = -255
        Dim strHenkoSql As String = ""
        Dim strLogSql As String = ""
        Dim strLogFrom As New System.Text.StringBuilder

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            ' Column names come from the colIdx_FK03Kyk member names, so that enum defines which
            ' header columns are read.
            Dim D45_colmnNm_Lst As New List(Of String)

            ' ListEnd and ColCnt are markers, not columns, and are skipped; every other name is
            ' kept, including the ones without the D45_ prefix, which the column loop below then
            ' ignores.
            For Each ColNm As String In [Enum].GetNames(GetType(colIdx_FK03Kyk))
                Select Case ColNm
                    Case "ListEnd", "ColCnt"
                    Case Else
                        D45_colmnNm_Lst.Add(ColNm)
                End Select
            Next

            ' Pass 0 reads the current tables into strHenkoSql; pass 1 reads the log tables into
            ' strLogSql and runs only when log data is included.
            For SelectType As Integer = 0 To 1

                Dim TekiDetailNm_Kh As String = ""
                Dim TekiDetailNm_Kd As String = ""

                If SelectType = 0 Then
                    TekiDetailNm_Kh = "D45_KYK_HD"
                    TekiDetailNm_Kd = "D46_KYK_BD"
                Else
                    TekiDetailNm_Kh = "DR45_KYK_HD_LOG"
                    TekiDetailNm_Kd = "DR46_KYK_BD_LOG"
                    ' The builder still holds pass 0's text, already copied out, so it is emptied
                    ' before pass 1 starts.
                    If m_JokenFk03Kyk.LogData_Include Then
                        strSelectSql.Length = 0
                    Else
                        ' With logs excluded, strLogSql stays empty and the final step uses only
                        ' pass 0.
                        strLogSql = ""
                        Exit For
                    End If
                End If

                ' gunyDEN_SEARCH_TOP is inserted as is; when topN is False no row limit is
                ' written.
                If m_JokenFk03Kyk.topN Then
                    strSelectSql.AppendLine("SELECT TOP " & gunyDEN_SEARCH_TOP & " HIT2.*,  ")
                Else
                    strSelectSql.AppendLine("SELECT HIT2.*,  ")
                End If
                ' The line above ends with a comma, so this constant column is what keeps the
                ' select list valid.
                strSelectSql.AppendLine("0 AS DUMMY ")

                strSelectSql.AppendLine("FROM ")

                strSelectSql.AppendLine("(")

                strSelectSql.AppendLine("SELECT ")
                strSelectSql.AppendLine(" HIT.* ")
                strSelectSql.AppendLine("FROM ")
                strSelectSql.AppendLine(" ( ")

                strSelectSql.AppendLine("SELECT DISTINCT ")
                For i As Integer = 0 To D45_colmnNm_Lst.Count - 1
                    Dim ArraNm As String = ""
                    ' Strips the prefix to get the real column name, for example D45_KYK_NO
                    ' becomes KH.KYK_NO; LOG_FL, TAN_RM, INPMAN_RM and MIT_LINE_NO are written by
                    ' hand below instead.
                    ArraNm = D45_colmnNm_Lst(i).Replace("D45_", "")

                    If D45_colmnNm_Lst(i).StartsWith("D45_") Then
                        strSelectSql.AppendLine(" KH." & ArraNm & ",")
                    End If
                Next

                ' Current rows are always labelled LOG_FL 0, while log rows keep their stored
                ' LOG_FL, so callers can tell the two sources apart in the merged result.
                If SelectType = 0 Then
                    strSelectSql.AppendLine(" 0 AS LOG_FL, ")
                Else
                    strSelectSql.AppendLine(" KH.LOG_FL AS LOG_FL, ")
                End If
                ' The left joins can find no match; ISNULL supplies 0 or an empty string so
                ' SetToStruct never reads DBNull for these three columns.
                strSelectSql.AppendLine(" ISNULL(MB.LINE_NO, 0) AS MIT_LINE_NO, ")
                strSelectSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                strSelectSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

                strSelectSql.AppendLine("FROM ")
                strSelectSql.AppendLine(" " & TekiDetailNm_Kh & " AS KH ")

                ' The detail table is joined only when a condition refers to KB; the BIKOU filter
                ' below uses KB, so IsNeedBdJoin must stay in step with any condition that does.
                If m_JokenFk03Kyk.IsNeedBdJoin() Then
                    strSelectSql.AppendLine(" INNER JOIN " & TekiDetailNm_Kd & " AS KB ON ")
                    strSelectSql.AppendLine("   KB.DATA_NO = KH.DATA_NO AND ")
                    ' Log detail rows are matched on the header's MNT_YMD as well as DATA_NO, so a
                    ' log header pairs only with detail rows from the same maintenance date.
                    If SelectType <> 0 Then
                        strSelectSql.AppendLine(" KB.MNT_YMD = KH.MNT_YMD AND ")
                    End If
                    strSelectSql.AppendLine("   KB.KAISYA_CD = '" & gstrKaiCd & "'")

                End If

                strSelectSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                strSelectSql.AppendLine("   TK.TOKSK_CD = KH.TOKSK_CD AND ")
                strSelectSql.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "'")

                strSelectSql.AppendLine(" LEFT JOIN D02_MIT_BD AS MB ON")
                strSelectSql.AppendLine("   KH.MDATA_NO = MB.MDATA_NO AND ")
                strSelectSql.AppendLine("   KH.MMEI_SEQ = MB.MMEI_SEQ AND ")
                strSelectSql.AppendLine("   MB.KAISYA_CD = '" & gstrKaiCd & "'")

                strSelectSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                strSelectSql.AppendLine("   TN1.TAN_CD = KH.TAN_CD AND ")
                strSelectSql.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "'")

                strSelectSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                strSelectSql.AppendLine("   JG.JIGYOU_CD = KH.JIGYOU_CD AND ")
                strSelectSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "'")

                strSelectSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                strSelectSql.AppendLine("   TN2.TAN_CD = KH.INPMAN AND ")
                strSelectSql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "'")


                ' Every condition below ends with AND, and the company filter written last closes
                ' the chain; a new condition must follow the same pattern and come before that
                ' final line.
                strSelectSql.AppendLine("WHERE ")
                If SelectType <> 0 Then
                    ' Only log rows with LOG_FL 4 are read in the log pass.
                    strSelectSql.AppendLine(" KH.LOG_FL = 4 AND ")
                End If

                If m_JokenFk03Kyk.KYK_NO_from.Trim <> "" Then
                    ' Numbers are compared as text right-aligned to nine characters, so the input
                    ' is padded the same way before the range comparison; quotes are doubled.
                    strSelectSql.AppendLine(" KH.KYK_NO >= '" & m_JokenFk03Kyk.KYK_NO_from.Trim.PadLeft(9).Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.KYK_NO_to.Trim <> "" Then
                    ' A blank KYK_NO would compare below any padded upper bound, so blank numbers
                    ' are excluded whenever an upper bound is given.
                    strSelectSql.AppendLine(" LTRIM(KH.KYK_NO) <> '' AND ")
                    strSelectSql.AppendLine(" KH.KYK_NO <= '" & m_JokenFk03Kyk.KYK_NO_to.Trim.PadLeft(9).Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.TOKSK_CD.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.TOKSK_CD = '" & m_JokenFk03Kyk.TOKSK_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.TOKSK_NM_like.Trim <> "" Then
                    strSelectSql.AppendLine(" (LOWER(KH.TOKSK_NM1) LIKE LOWER(N'%" & Com06_ForSql(Trim(m_JokenFk03Kyk.TOKSK_NM_like), False) & "%') " & _
                                            " OR LOWER(KH.TOKSK_NM2) LIKE LOWER(N'%" & Com06_ForSql(Trim(m_JokenFk03Kyk.TOKSK_NM_like), False) & "%')) AND ")
                End If

                If m_JokenFk03Kyk.MIT_NO_from.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.MIT_NO >= '" & Com06_ForSql(m_JokenFk03Kyk.MIT_NO_from.Trim.PadLeft(9), False) & "' AND ")
                End If

                If m_JokenFk03Kyk.MIT_NO_to.Trim <> "" Then
                    ' As with KYK_NO, blank MIT_NO values are excluded when only an upper bound
                    ' would otherwise let them through.
                    strSelectSql.AppendLine(" LTRIM(KH.MIT_NO) <> '' AND ")
                    strSelectSql.AppendLine(" KH.MIT_NO <= '" & Com06_ForSql(m_JokenFk03Kyk.MIT_NO_to.Trim.PadLeft(9), False) & "' AND ")
                End If

                If m_JokenFk03Kyk.KYK_YMD_from.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.KYK_YMD >= '" & m_JokenFk03Kyk.KYK_YMD_from.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.KYK_YMD_to.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.KYK_YMD <= '" & m_JokenFk03Kyk.KYK_YMD_to.Trim.Replace("'", "''") & "' AND ")
                End If

                ' Both flags True means no filter, and only one True filters to 0 or 1; with both
                ' False, neither Case matches, so no filter is written and all types are returned.
                If Not (m_JokenFk03Kyk.KYK_URI_TYPE_teikiUri AndAlso m_JokenFk03Kyk.KYK_URI_TYPE_maeSeiq) Then
                    Select Case True
                        Case m_JokenFk03Kyk.KYK_URI_TYPE_teikiUri
                            strSelectSql.AppendLine(" KH.KYK_URI_TYPE_FL = 0 AND ")
                        Case m_JokenFk03Kyk.KYK_URI_TYPE_maeSeiq
                            strSelectSql.AppendLine(" KH.KYK_URI_TYPE_FL = 1 AND ")
                    End Select
                End If

                ' Same pairing as above: only Sumi requires a non-empty KYK_YMD, only Mi requires
                ' an empty one, and both True or both False add nothing.
                If Not (m_JokenFk03Kyk.KYK_YMD_Sumi AndAlso m_JokenFk03Kyk.KYK_YMD_Mi) Then
                    Select Case True
                        Case m_JokenFk03Kyk.KYK_YMD_Sumi
                            strSelectSql.AppendLine(" KH.KYK_YMD <> '' AND ")
                        Case m_JokenFk03Kyk.KYK_YMD_Mi
                            strSelectSql.AppendLine(" KH.KYK_YMD = '' AND ")
                    End Select
                End If

                If m_JokenFk03Kyk.NOUNYU_CD.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.NOUNYU_CD = '" & m_JokenFk03Kyk.NOUNYU_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.GOTANTOU_like.Trim <> "" Then
                    strSelectSql.AppendLine(" (LOWER(KH.GOTANTOU) LIKE LOWER(N'%" & Com06_ForSql(Trim(m_JokenFk03Kyk.GOTANTOU_like), False) & "%')) AND ")
                End If

                ' The date is formatted by Com06_DayFmt and given a midnight time, so changes from
                ' the whole of that day onward match.
                If m_JokenFk03Kyk.LastChgYmd_from.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.CHG_YMD >= '" & Com06_DayFmt(m_JokenFk03Kyk.LastChgYmd_from.Trim) & " 00:00:00' AND ")
                End If

                If m_JokenFk03Kyk.JIGYOU_CD.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.JIGYOU_CD = '" & m_JokenFk03Kyk.JIGYOU_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.BUKA_CD.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.BUKA_CD = '" & m_JokenFk03Kyk.BUKA_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.TAN_CD.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.TAN_CD = '" & m_JokenFk03Kyk.TAN_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.TEKI_NM_like.Trim <> "" Then
                    strSelectSql.AppendLine(" (LOWER(KH.TEKI_NM1) LIKE LOWER(N'%" & Com06_ForSql(Trim(m_JokenFk03Kyk.TEKI_NM_like), False) & "%') OR LOWER(KH.TEKI_NM2) LIKE LOWER(N'%" & Com06_ForSql(Trim(m_JokenFk03Kyk.TEKI_NM_like), False) & "%')) AND ")
                End If

                If m_JokenFk03Kyk.TOKSK_TNO.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.TOKSK_TNO = N'" & m_JokenFk03Kyk.TOKSK_TNO.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.HIN_CD.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.HIN_CD = '" & m_JokenFk03Kyk.HIN_CD.Trim.Replace("'", "''") & "' AND ")
                End If

                If m_JokenFk03Kyk.KENMEI_like.Trim <> "" Then
                    strSelectSql.AppendLine(" (KH.KENMEI LIKE N'%" & m_JokenFk03Kyk.KENMEI_like.Trim.Replace("'", "''") & "%') AND ")
                End If

                If m_JokenFk03Kyk.HIN_NM1_like.Trim <> "" Then
                    ' The given wide character is turned into an ASCII space before splitting, and
                    ' empty pieces from repeated spaces are skipped; each remaining word adds its
                    ' own AND clause, so every word must appear in HIN_NM1 or KIKAKU. For example,
                    ' "ab  cd" yields the two words ab and cd.
                    Dim strs = Trim(m_JokenFk03Kyk.HIN_NM1_like.Replace(Chr(&H8140S), " "c)).Split(" "c)
                    For Each Str As String In strs
                        If Trim(Str) <> "" Then
                            strSelectSql.AppendLine(" ((LOWER(KH.HIN_NM1) LIKE LOWER(N'%" & Com06_ForSql(Trim(Str), False) & "%') COLLATE Japanese_CI_AI ) " & _
                                                            " OR (LOWER(KH.KIKAKU) LIKE LOWER(N'%" & Com06_ForSql(Trim(Str), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If

                If m_JokenFk03Kyk.BUSYO_NM_like.Trim <> "" Then
                    strSelectSql.AppendLine(" (LOWER(KH.BUSYO_NM) LIKE LOWER(N'%" & Com06_ForSql(Trim(m_JokenFk03Kyk.BUSYO_NM_like), False) & "%')) AND ")
                End If

                If m_JokenFk03Kyk.KIN_from.Trim <> "" Then
                    ' Commas are removed and Val reads the leading number, so "1,200" gives 1200
                    ' and text with no leading digits gives 0; invariant culture keeps a dot as
                    ' the decimal point in the SQL.
                    strSelectSql.AppendLine(" KH.KIN >= " & Val(m_JokenFk03Kyk.KIN_from.Replace(",", "")).ToString(System.Globalization.CultureInfo.InvariantCulture) & "  AND ")
                End If

                If m_JokenFk03Kyk.KIN_to.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.KIN <= " & Val(m_JokenFk03Kyk.KIN_to.Replace(",", "")).ToString(System.Globalization.CultureInfo.InvariantCulture) & "  AND ")
                End If

                If m_JokenFk03Kyk.BIKOU_like.Trim <> "" Then
                    ' Refers to the KB alias, which exists only because IsNeedBdJoin returns True
                    ' whenever this field is non-blank.
                    strSelectSql.AppendLine(" (KB.BIKOU LIKE N'%" & m_JokenFk03Kyk.BIKOU_like.Trim.Replace("'", "''") & "%') AND ")
                End If

                If m_JokenFk03Kyk.INPMAN.Trim <> "" Then
                    strSelectSql.AppendLine(" KH.INPMAN = '" & m_JokenFk03Kyk.INPMAN.Trim.Replace("'", "''") & "' AND ")
                End If

                ' Always written last and without a trailing AND, so it ends the WHERE chain for
                ' both passes.
                strSelectSql.AppendLine(" KH.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSelectSql.AppendLine(" ) AS HIT ")

                strSelectSql.AppendLine(") AS HIT2 ")
                ' In the merged case, each half is ordered so that its own TOP keeps rows by the
                ' same sort the outer query uses; without topN no inner ORDER BY is written.
                If m_JokenFk03Kyk.topN AndAlso m_JokenFk03Kyk.LogData_Include Then
                    strSelectSql.AppendLine("ORDER BY ")
                    Select Case m_JokenFk03Kyk.SortField
                        Case genmFK03KykSort.KYK_YMD
                            If Not m_JokenFk03Kyk.SortAsc Then
                                strSelectSql.AppendLine(" HIT2.KYK_YMD DESC, HIT2.KYK_NO DESC, HIT2.DATA_NO DESC ")
                            Else
                                strSelectSql.AppendLine(" HIT2.KYK_YMD ASC, HIT2.KYK_NO ASC, HIT2.DATA_NO ASC ")
                            End If
                        Case genmFK03KykSort.CHG_YMD
                            If Not m_JokenFk03Kyk.SortAsc Then
                                strSelectSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.DATA_NO DESC ")
                            Else
                                strSelectSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.DATA_NO ASC ")
                            End If
                        Case Else
                            If Not m_JokenFk03Kyk.SortAsc Then
                                strSelectSql.AppendLine(" HIT2.KYK_NO DESC, HIT2.DATA_NO DESC ")
                            Else
                                strSelectSql.AppendLine(" HIT2.KYK_NO ASC, HIT2.DATA_NO ASC ")
                            End If
                    End Select
                End If


                ' Saves this pass's text before the builder is reused by the next pass or the
                ' final assembly.
                If SelectType = 0 Then
                    strHenkoSql = strSelectSql.ToString
                Else
                    strLogSql = strSelectSql.ToString
                End If

            Next

            ' Merges current and log rows with UNION ALL, applies TOP again to the combined set
            ' and sorts it by the UHA alias.
            If m_JokenFk03Kyk.LogData_Include Then
                strSelectSql.Length = 0
                strSelectSql.AppendLine("SELECT " & If(m_JokenFk03Kyk.topN, "TOP " & gunyDEN_SEARCH_TOP & " ", ""))
                strSelectSql.AppendLine(" UHA.* ")
                strSelectSql.AppendLine("FROM ")
                strSelectSql.AppendLine(" (")
                strSelectSql.AppendLine("(" & strHenkoSql & ")")
                strSelectSql.AppendLine(" UNION ALL ")
                strSelectSql.AppendLine("(" & strLogSql & ")")
                strSelectSql.AppendLine(" ) AS UHA ")

                ' DATA_NO is the last key in every sort, so rows with equal dates or numbers still
                ' come back in a fixed order; any SortField other than KYK_YMD or CHG_YMD sorts by
                ' KYK_NO.
                strSelectSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Kyk.SortField
                    Case genmFK03KykSort.KYK_YMD
                        If Not m_JokenFk03Kyk.SortAsc Then
                            strSelectSql.AppendLine(" UHA.KYK_YMD DESC, UHA.KYK_NO DESC, UHA.DATA_NO DESC ")
                        Else
                            strSelectSql.AppendLine(" UHA.KYK_YMD ASC, UHA.KYK_NO ASC, UHA.DATA_NO ASC ")
                        End If
                    Case genmFK03KykSort.CHG_YMD
                        If Not m_JokenFk03Kyk.SortAsc Then
                            strSelectSql.AppendLine(" UHA.CHG_YMD DESC, UHA.DATA_NO DESC ")
                        Else
                            strSelectSql.AppendLine(" UHA.CHG_YMD ASC, UHA.DATA_NO ASC ")
                        End If
                    Case Else
                        If Not m_JokenFk03Kyk.SortAsc Then
                            strSelectSql.AppendLine(" UHA.KYK_NO DESC, UHA.DATA_NO DESC ")
                        Else
                            strSelectSql.AppendLine(" UHA.KYK_NO ASC, UHA.DATA_NO ASC ")
                        End If
                End Select

            Else
                ' Without logs, the ORDER BY is appended straight to pass 0's query and uses its
                ' HIT2 alias, so its TOP keeps rows in this order.
                strSelectSql.Length = 0
                strSelectSql.AppendLine(strHenkoSql)

                strSelectSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Kyk.SortField
                    Case genmFK03KykSort.KYK_YMD
                        If Not m_JokenFk03Kyk.SortAsc Then
                            strSelectSql.AppendLine(" HIT2.KYK_YMD DESC, HIT2.KYK_NO DESC, HIT2.DATA_NO DESC ")
                        Else
                            strSelectSql.AppendLine(" HIT2.KYK_YMD ASC, HIT2.KYK_NO ASC, HIT2.DATA_NO ASC ")
                        End If
                    Case genmFK03KykSort.CHG_YMD
                        If Not m_JokenFk03Kyk.SortAsc Then
                            strSelectSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.DATA_NO DESC ")
                        Else
                            strSelectSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.DATA_NO ASC ")
                        End If
                    Case Else
                        If Not m_JokenFk03Kyk.SortAsc Then
                            strSelectSql.AppendLine(" HIT2.KYK_NO DESC, HIT2.DATA_NO DESC ")
                        Else
                            strSelectSql.AppendLine(" HIT2.KYK_NO ASC, HIT2.DATA_NO ASC ")
                        End If
                End Select
            End If

            PO_Sql = strSelectSql.ToString()

            Sts = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                        & sf.GetMethod.Name

        End Try

        Return Sts

    End Function

    ''' <summary>
    ''' Copies one result row into PO_Struct by column name after resetting it; CInt and CStr throw
    ''' on DBNull, leaving error handling to the caller.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, _
                           ByRef PO_Struct As ContractRecord _
                          )
        PO_Struct.Initialize()
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        ' Unlike the other text columns, KYK_NO is not trimmed, so it keeps the nine-character
        ' right-aligned form used in the query comparisons.
        PO_Struct.KYK_NO = CStr(PI_dr("KYK_NO"))
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim()
        PO_Struct.KYK_YMD = CStr(PI_dr("KYK_YMD")).Trim()
        PO_Struct.MDATA_NO = CInt(PI_dr("MDATA_NO"))
        PO_Struct.MIT_NO = CStr(PI_dr("MIT_NO")).Trim()
        PO_Struct.MMEI_SEQ = CInt(PI_dr("MMEI_SEQ"))
        PO_Struct.MIT_LINE_NO = CInt(PI_dr("MIT_LINE_NO"))
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim()
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim()
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim()
        PO_Struct.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim()
        ' The stored integer codes are cast straight to their enums, with no check that the value
        ' is a defined member.
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr("TAX_PROC_FL")), genmTaxProcFl)
        PO_Struct.KYK_URI_TYPE_FL = CType(CInt(PI_dr("KYK_URI_TYPE_FL")), genmKykUriTypeFl)
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim()
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim()
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim()
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim()
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), genmLogKbn)

    End Sub

    ''' <summary>
    ''' Member names decide the query's columns: each D45_ name selects that header column without
    ''' its prefix in both the current and the log pass, so a new D45_ member must name a column
    ''' that exists in both header tables. ColCnt and ListEnd are skipped by name, and names without
    ''' the prefix are written by hand in the query.
    ''' </summary>
    Public Enum colIdx_FK03Kyk As Integer
        LOG_FL
        D45_KYK_NO
        D45_KYK_YMD
        D45_TOKSK_CD
        D45_TOKSK_NM1
        D45_HIN_CD
        D45_HIN_NM1
        D45_KIKAN_YM_FROM
        D45_KIKAN_YM_TO
        D45_MIT_NO
        D45_SIME_YMD
        D45_KIN
        TAN_RM
        D45_LINE_CNT
        INPMAN_RM
        D45_CHG_YMD
        ColCnt
        D45_DATA_NO
        D45_DEN_YMD
        D45_TOKSK_NM2
        D45_SEQSK_CD
        D45_TAX_PROC_FL
        D45_KYK_URI_TYPE_FL
        D45_MDATA_NO
        D45_MMEI_SEQ
        MIT_LINE_NO
        D45_MEMO
        D45_MNT_YMD
        ListEnd
    End Enum

    ''' <summary>
    ''' OutOfUse is the default for every initial choice ShowSansyo passes to the form on its first
    ''' creation.
    ''' </summary>
    Public Enum genmFK03KykInitialCond_KykUriTypeFl As Integer
        OutOfUse
        TeikiUri
        MaeSeiq
    End Enum

    Public Enum genmFK03KykInitialCond_KykSumi As Integer
        OutOfUse
        Sumi
        Mi
    End Enum

    Public Enum genmFK03KykInitialCond_LogData As Integer
        OutOfUse
        Include
        Declude
    End Enum

    ''' <summary>
    ''' Selects the ORDER BY keys in MakeSqlRead_FK03Kyk; KYK_NO is also what any value other than
    ''' the first two falls back to.
    ''' </summary>
    Public Enum genmFK03KykSort As Integer
        KYK_YMD
        CHG_YMD
        KYK_NO
    End Enum

    ''' <summary>
    ''' Carries the three initial choices into the form constructor; it is built only when
    ''' ShowSansyo creates a new form.
    ''' </summary>
    Public Structure gtypFK03KykInitialCond
        Dim Default_KykUriTypeFl As genmFK03KykInitialCond_KykUriTypeFl
        Dim Default_KykSumi As genmFK03KykInitialCond_KykSumi
        Dim Default_LogData As genmFK03KykInitialCond_LogData
    End Structure

    ''' <summary>
    ''' One contract row as read by SetToStruct; it is a structure, so list entries and assignments
    ''' hold independent copies.
    ''' </summary>
    Public Structure ContractRecord
        Public DATA_NO As Integer
        Public KYK_NO As String
        Public DEN_YMD As String
        Public KYK_YMD As String
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public MMEI_SEQ As Integer
        Public MIT_LINE_NO As Integer
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public SEQSK_CD As String
        Public TAX_PROC_FL As genmTaxProcFl
        Public KYK_URI_TYPE_FL As genmKykUriTypeFl
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public TAN_RM As String
        Public MEMO As String
        Public LOG_FL As genmLogKbn

        ''' <summary>
        ''' Gives every field a known value so a reused instance carries nothing over from the
        ''' previous row.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0
            KYK_NO = ""
            DEN_YMD = ""
            KYK_YMD = ""
            MDATA_NO = 0
            MIT_NO = ""
            MMEI_SEQ = 0
            MIT_LINE_NO = 0
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            SEQSK_CD = ""
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            KYK_URI_TYPE_FL = genmKykUriTypeFl.TeikiUri
            HIN_CD = ""
            HIN_NM1 = ""
            TAN_RM = ""
            MEMO = ""
            LOG_FL = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Shared between ShowSansyo and the form: LetFormClose is set by EndSansyo before closing, and
    ''' IsSelected with SelectedList is read back after the dialog returns.
    ''' </summary>
    Public Structure gtypFK03KykInfo
        Dim SelectedList As List(Of ContractRecord)
        Dim IsSelected As Boolean
        Dim LetFormClose As Boolean

        ''' <summary>
        ''' Allocates a new list instead of clearing the old one, so a list already handed to a
        ''' caller is left untouched.
        ''' </summary>
        Public Sub Initialize()
            SelectedList = New List(Of ContractRecord)
            SelectedList.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    ''' <summary>
    ''' Search conditions for MakeSqlRead_FK03Kyk: a blank text field adds no condition, _from/_to
    ''' pairs give inclusive bounds, and _like fields are matched as substrings.
    ''' </summary>
    Public Structure gtypFK03Kyk_Joken
        Public DATA_NO_from As String
        Public DATA_NO_to As String
        Public KYK_NO_from As String
        Public KYK_NO_to As String
        Public MIT_NO_from As String
        Public MIT_NO_to As String
        Public KYK_YMD_from As String
        Public KYK_YMD_to As String
        Public TOKSK_CD As String
        Public TOKSK_NM_like As String
        Public KYK_URI_TYPE_teikiUri As Boolean
        Public KYK_URI_TYPE_maeSeiq As Boolean
        Public KYK_YMD_Sumi As Boolean
        Public KYK_YMD_Mi As Boolean
        Public LastChgYmd_from As String
        Public NOUNYU_CD As String
        Public GOTANTOU_like As String
        Public JIGYOU_CD As String
        Public BUKA_CD As String
        Public TAN_CD As String
        Public TEKI_NM_like As String
        Public TOKSK_TNO As String
        Public KENMEI_like As String
        Public BUSYO_NM_like As String
        Public HIN_CD As String
        Public HIN_NM1_like As String
        Public KIN_from As String
        Public KIN_to As String
        Public INPMAN As String
        Public BIKOU_like As String
        Public topN As Boolean
        Public LogData_Include As Boolean
        Public SortField As genmFK03KykSort
        Public SortAsc As Boolean

        Public Sub Initialize()
            DATA_NO_from = ""
            DATA_NO_to = ""
            KYK_NO_from = ""
            KYK_NO_to = ""
            MIT_NO_from = ""
            MIT_NO_to = ""
            KYK_YMD_from = ""
            KYK_YMD_to = ""
            TOKSK_CD = ""
            TOKSK_NM_like = ""
            ' Both members of each Boolean pair start True, which the query builder treats as no
            ' filter on contract type or on whether KYK_YMD is set.
            KYK_URI_TYPE_teikiUri = True
            KYK_URI_TYPE_maeSeiq = True
            KYK_YMD_Sumi = True
            KYK_YMD_Mi = True
            LastChgYmd_from = ""
            NOUNYU_CD = ""
            GOTANTOU_like = ""
            JIGYOU_CD = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            TOKSK_TNO = ""
            KENMEI_like = ""
            BUSYO_NM_like = ""
            HIN_CD = ""
            HIN_NM1_like = ""
            KIN_from = ""
            KIN_to = ""
            INPMAN = ""
            BIKOU_like = ""
            ' By default results are limited to gunyDEN_SEARCH_TOP rows, exclude log tables, and
            ' are sorted by contract number ascending.
            topN = True
            LogData_Include = False
            SortField = genmFK03KykSort.KYK_NO
            SortAsc = True

        End Sub

        ''' <summary>
        ''' Only a BIKOU condition needs the detail table; when it is blank, the function's default
        ''' return value, False, is returned.
        ''' </summary>
        Public Function IsNeedBdJoin() As Boolean
            If BIKOU_like.Trim <> "" Then
                IsNeedBdJoin = True
            End If
        End Function
    End Structure

End Module
