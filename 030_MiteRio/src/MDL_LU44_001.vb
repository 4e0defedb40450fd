''' <summary>
''' Builds and runs the queries behind a daily transaction summary and loads up to six result sets
''' into one DataSet, one for each enmDataType value before ListEnd. GetData calls the four private
''' builders in a fixed order. After each one it ticks the shared progress form m_frmSyori and stops
''' if its cancel flag is set. Every builder reads the filter held in the shared m_Joken and the
''' company code gstrKaiCd, doubles single quotes in string values, and passes the SQL text with its
''' data type to gcnnMain.ExecuteAdapter. Each function returns 0 on success and -255 on failure or
''' cancel, leaving the reason in PO_ErrMsg.
''' </summary>
Module MDL_LU44_001

    ''' <summary>
    ''' Filter conditions shared through m_Joken. An empty DenYmdFr, DenYmdTo or JigyouCd drops that
    ''' condition from every query, and Torihiki All adds no transaction-type condition.
    ''' </summary>
    Public Structure Joken
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        Dim Torihiki As enmJokenTorihiki
        Dim JigyouNm As String
        Dim JigyouCd As String
        Dim GyoZei As Boolean                '「行税計算方式」→True:行地方消費税
        ''' <summary>
        ''' Resets every field. JigyouCd starts from gstrInpJigyou only when gunyKNSK_INIT_JIGYOU
        ''' equals genmKnskInitJigyou.LoginJigyou; otherwise it is empty, so the queries do not
        ''' filter on JIGYOU_CD.
        ''' </summary>
        Public Sub Initialize()
            Me.DenYmdFr = ""
            Me.DenYmdTo = ""
            Me.Torihiki = enmJokenTorihiki.All
            Me.JigyouNm = ""
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
            Me.GyoZei = False
        End Sub
    End Structure

    '取引
    Public Enum enmJokenTorihiki
        ''' <summary>
        ''' Values follow the default numbering, All 0 through Mae 3. GetData_UriSir writes Kake (1)
        ''' and Cash (2) into SQL as GENKAKE_FL values, so reordering these members changes which
        ''' tax row code is produced.
        ''' </summary>
        All
        Kake
        Cash
        Mae
    End Enum

    ''' <summary>
    ''' GetData runs Uri through Prd once each, in declaration order. Each value is passed to
    ''' ExecuteAdapter together with the shared DataSet.
    ''' </summary>
    Public Enum enmDataType
        Uri      '売掛売上
        Sir      '売掛仕入
        Nyk      '入金
        Sih      '支払
        Nsk      '入出庫
        Prd      '生産
        ListEnd
    End Enum

    '********************************************************************************
    '**　処理内容：　データを取得する
    '********************************************************************************
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        ' Starting at -255 means every early exit, whether through GoTo Exit_Function or the
        ' Catch, reports failure. Only the assignment after the last step sets 0.
        GetData = -255
        Try
            PO_ErrMsg = ""
            ' Prepares the progress form before the six steps, each of which then calls CountUp(0)
            ' once.
            m_frmSyori.SetBarValue(5, 0, 0)

            '売掛売上
            If GetData_UriSir(enmDataType.Uri, PO_ds, PO_ErrMsg) < 0 Then GoTo Exit_Function
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle a pending click so that CancelClicked can
            ' change. Cancellation is checked only between steps.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '売掛仕入
            If GetData_UriSir(enmDataType.Sir, PO_ds, PO_ErrMsg) < 0 Then GoTo Exit_Function
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '入金
            If GetData_NknSha(enmDataType.Nyk, PO_ds, PO_ErrMsg) < 0 Then GoTo Exit_Function
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '支払
            If GetData_NknSha(enmDataType.Sih, PO_ds, PO_ErrMsg) < 0 Then GoTo Exit_Function
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '入出庫
            If GetData_Nsk(enmDataType.Nsk, PO_ds, PO_ErrMsg) < 0 Then GoTo Exit_Function
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '生産
            If GetData_Prd(enmDataType.Prd, PO_ds, PO_ErrMsg) < 0 Then GoTo Exit_Function
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            GetData = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message adds GetData's
            ' declaring type and name after the exception text. Failures inside the step functions
            ' arrive here as return codes, not exceptions.
            Dim objFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
        End Try
Exit_Function:
    End Function

    ''' <summary>
    ''' Returns one row per DENKU_CD with summed ZEIOFF and ZEI. It reads the D11/D12 tables when
    ''' PI_Type is Uri and D31/D32 otherwise. A UNION ALL of two subqueries with identical filters
    ''' feeds the outer GROUP BY: the first keeps each detail row's own code and ZEIOFF with ZEI 0,
    ''' and the second adds tax under a code chosen from H.GENKAKE_FL with ZEIOFF 0. For example,
    ''' with GyoZei True, a GENKAKE_FL 1 Uri header with details coded X of ZEIOFF 100 and 200 and
    ''' ZEI 8 and 16 yields X 300/0 and '510' 0/24.
    ''' </summary>
    Private Function GetData_UriSir(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Com01Err
        Dim strSQL As New System.Text.StringBuilder

        GetData_UriSir = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' Opens a derived table that the "))  AS A" after the loop closes; the inner ")" there
            ' ends the last subquery.
            strSQL.AppendLine("SELECT DENKU_CD, SUM(ZEIOFF) AS ZEIOFF, SUM(ZEI) AS ZEI FROM (")
            For i As Integer = 0 To 1

                ' Closes the first subquery before the second opens, giving "( SELECT ... ) UNION
                ' ALL ( SELECT ...".
                If i <> 0 Then strSQL.AppendLine(") UNION ALL ")
                strSQL.AppendLine("( SELECT ")

                If i = 0 Then     'i:0
                    strSQL.AppendLine("  B.DENKU_CD, ")
                    strSQL.AppendLine("  B.ZEIOFF, ")
                    strSQL.AppendLine("  0 AS ZEI ")
                Else
                    If PI_Type = enmDataType.Uri Then
                        ' The enum values are written as numbers, so this becomes WHEN 1 THEN
                        ' '510' WHEN 2 THEN '520'. Any other GENKAKE_FL value falls to '530'.
                        strSQL.AppendLine("  (CASE H.GENKAKE_FL  WHEN " & enmJokenTorihiki.Kake & " THEN '510' " & _
                                                             " WHEN " & enmJokenTorihiki.Cash & " THEN '520' " & _
                                                             " ELSE '530' END) AS DENKU_CD, ")
                    Else
                        ' Uses the same mapping for the non-Uri tables, with the codes '110',
                        ' '120' and '130'.
                        strSQL.AppendLine("  (CASE H.GENKAKE_FL  WHEN " & enmJokenTorihiki.Kake & " THEN '110' " & _
                                                             " WHEN " & enmJokenTorihiki.Cash & " THEN '120' " & _
                                                             " ELSE '130' END) AS DENKU_CD, ")
                    End If
                    strSQL.AppendLine("  0 AS ZEIOFF, ")
                    ' Only the second half reads a tax column, so this choice changes the ZEI
                    ' totals and never ZEIOFF.
                    If m_Joken.GyoZei = True Then
                        '行税計算方式　行地方消費
                        strSQL.AppendLine(" B.ZEI ")
                    Else
                        '行税計算方式  伝票(一括計算)
                        strSQL.AppendLine(" B.IKKATUZEI ")
                    End If
                End If

                strSQL.AppendLine(" FROM ")
                If PI_Type = enmDataType.Uri Then
                    strSQL.AppendLine(" D11_URI_HD AS H ")
                    ' The company code is tested on the detail inside the join and on the header
                    ' in WHERE, so both sides must belong to gstrKaiCd.
                    strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
                Else
                    strSQL.AppendLine(" D31_SIR_HD AS H ")
                    strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
                End If
                strSQL.AppendLine("WHERE ")
                ' Each condition appended below ends in AND. The unconditional KAISYA_CD test
                ' therefore has to stay last to complete the WHERE clause.
                strSQL.AppendLine(" H.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
                ' All adds no condition. Mae selects the Mae flag value.
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        strSQL.AppendLine(" H.GENKAKE_FL = " & genmGenKakeFl.Kake & " AND ")
                    Case enmJokenTorihiki.Cash
                        strSQL.AppendLine(" H.GENKAKE_FL = " & genmGenKakeFl.Cash & " AND ")
                    Case enmJokenTorihiki.Mae
                        strSQL.AppendLine(" H.GENKAKE_FL = " & genmGenKakeFl.Mae & " AND ")
                End Select
                ' Dates are compared as quoted strings, and both ends are inclusive. DenYmdFr and
                ' DenYmdTo must use the same text format as DEN_YMD for the range to order
                ' correctly.
                If m_Joken.DenYmdFr <> "" Then
                    strSQL.AppendLine(" H.DEN_YMD >='" & Replace(m_Joken.DenYmdFr, "'", "''") & "' AND ")
                End If
                If m_Joken.DenYmdTo <> "" Then
                    strSQL.AppendLine(" H.DEN_YMD <='" & Replace(m_Joken.DenYmdTo, "'", "''") & "' AND ")
                End If
                If m_Joken.JigyouCd <> "" Then
                    strSQL.AppendLine(" H.JIGYOU_CD = '" & Replace(m_Joken.JigyouCd, "'", "''") & "' AND ")
                End If
                strSQL.AppendLine(" H.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            Next
            strSQL.AppendLine(")) AS A  ")
            strSQL.AppendLine("GROUP BY DENKU_CD ")

            iRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, PI_Type)
            ' Any negative Com01Err counts as failure. Only a fixed message is passed on, not the
            ' code itself.
            If iRet < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（売上、仕入）"
                GoTo Exit_Function
            End If

            GetData_UriSir = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
        End Try
Exit_Function:
    End Function

    ''' <summary>
    ''' Returns one row per detail DENKU_CD with summed KIN, from D71/D72 for Nyk and D81/D82
    ''' otherwise. There is no tax split and no union.
    ''' </summary>
    Private Function GetData_NknSha(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Com01Err
        Dim strSQL As New System.Text.StringBuilder

        GetData_NknSha = -255

        Try
            PO_ErrMsg = ""

            ' With the Cash filter no query runs and 0 is returned, so this call adds nothing to
            ' the DataSet for this type.
            If m_Joken.Torihiki = enmJokenTorihiki.Cash Then
                GetData_NknSha = 0
                GoTo Exit_Function
            End If
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" SUM(KIN) AS KIN ")
            strSQL.AppendLine("FROM ")
            If PI_Type = enmDataType.Nyk Then
                strSQL.AppendLine(" D71_NYUKN_HD AS H ")
                strSQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            Else
                strSQL.AppendLine(" D81_SHA_HD AS H ")
                strSQL.AppendLine(" INNER JOIN D82_SHA_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            End If
            strSQL.AppendLine("WHERE ")
            ' Kake keeps the Kakekin and Genkinkake kinds. Mae keeps Tegata (Tegatadasi for the
            ' D81 header) and Azuke. All adds no condition.
            Select Case m_Joken.Torihiki
                Case enmJokenTorihiki.Kake
                    If PI_Type = enmDataType.Nyk Then
                        strSQL.AppendLine(" (H.NYUDEN_SYU_FL = " & enmTorihiki_Nyusyu.Kakekin & " OR " & " H.NYUDEN_SYU_FL = " & enmTorihiki_Nyusyu.Genkinkake & ") AND ")
                    Else
                        strSQL.AppendLine(" (H.SHADEN_SYU_FL = " & enmTorihiki_Shasyu.Kakekin & " OR " & " H.SHADEN_SYU_FL = " & enmTorihiki_Shasyu.Genkinkake & ") AND ")
                    End If
                Case enmJokenTorihiki.Mae
                    If PI_Type = enmDataType.Nyk Then
                        strSQL.AppendLine(" (H.NYUDEN_SYU_FL = " & enmTorihiki_Nyusyu.Tegata & " OR " & " H.NYUDEN_SYU_FL = " & enmTorihiki_Nyusyu.Azuke & ") AND ")
                    Else
                        strSQL.AppendLine(" (H.SHADEN_SYU_FL = " & enmTorihiki_Shasyu.Tegatadasi & " OR " & " H.SHADEN_SYU_FL = " & enmTorihiki_Shasyu.Azuke & ") AND ")
                    End If
            End Select
            If m_Joken.DenYmdFr <> "" Then
                strSQL.AppendLine(" H.DEN_YMD >='" & Replace(m_Joken.DenYmdFr, "'", "''") & "' AND ")
            End If
            If m_Joken.DenYmdTo <> "" Then
                strSQL.AppendLine(" H.DEN_YMD <='" & Replace(m_Joken.DenYmdTo, "'", "''") & "' AND ")
            End If
            If m_Joken.JigyouCd <> "" Then
                strSQL.AppendLine(" H.JIGYOU_CD = '" & Replace(m_Joken.JigyouCd, "'", "''") & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            strSQL.AppendLine("GROUP BY B.DENKU_CD ")

            iRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, PI_Type)
            If iRet < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（入金、支払）"
                GoTo Exit_Function
            End If

            GetData_NknSha = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
        End Try
Exit_Function:
    End Function

    ''' <summary>
    ''' Returns four rows from D41/D42 in this order: '713_IN', '711', '713_OUT' and '712'. Each
    ''' subquery is an aggregate with no GROUP BY, so it yields one row even when nothing matches,
    ''' and IsNull turns the empty sum into 0. The Torihiki filter is not applied here.
    ''' </summary>
    Private Function GetData_Nsk(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Com01Err
        Dim strSQL As New System.Text.StringBuilder

        GetData_Nsk = -255

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0

            ' Every pass after the first begins by closing the previous " (SELECT" with ") UNION
            ' ALL ". The ")" after the loop closes the fourth.
            For i As Integer = 0 To 3
                If i <> 0 Then strSQL.AppendLine(") UNION ALL ")
                strSQL.AppendLine(" (SELECT ")

                Select Case i
                    Case 0
                        strSQL.AppendLine("  '713_IN' AS DENKU_CD, ")
                        strSQL.AppendLine("  IsNull(SUM(KIN), 0) AS KIN ")
                    Case 1
                        strSQL.AppendLine("  '711' AS DENKU_CD, ")
                        strSQL.AppendLine("  IsNull(SUM(KIN), 0) AS KIN ")
                    Case 2
                        strSQL.AppendLine("  '713_OUT' AS DENKU_CD, ")
                        ' The last two rows are negated, so a KIN sum of 500 comes out as -500.
                        strSQL.AppendLine("  (IsNull(SUM(KIN), 0) * -1) AS KIN ")
                    Case 3
                        strSQL.AppendLine("  '712' AS DENKU_CD, ")
                        strSQL.AppendLine("  (IsNull(SUM(KIN), 0) * -1) AS KIN ")
                End Select

                strSQL.AppendLine(" FROM ")
                strSQL.AppendLine("  D41_NYUSYU_HD AS H ")
                strSQL.AppendLine("  INNER JOIN D42_NYUSYU_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine(" WHERE ")

                If m_Joken.DenYmdFr <> "" Then
                    strSQL.AppendLine("  H.DEN_YMD >='" & Replace(m_Joken.DenYmdFr, "'", "''") & "' AND ")
                End If
                If m_Joken.DenYmdTo <> "" Then
                    strSQL.AppendLine("  H.DEN_YMD <='" & Replace(m_Joken.DenYmdTo, "'", "''") & "' AND ")
                End If
                If m_Joken.JigyouCd <> "" Then
                    strSQL.AppendLine("  H.JIGYOU_CD = '" & Replace(m_Joken.JigyouCd, "'", "''") & "' AND ")
                End If

                ' Header code '713' rows are split by the sign of B.SUR: negative quantities feed
                ' '713_IN', and zero or positive feed '713_OUT'. Detail code '710' matches both
                ' pass 1 and pass 3, so a 710 line with KIN 500 adds 500 to '711' and -500 to
                ' '712'.
                Select Case i
                    Case 0
                        strSQL.AppendLine("  H.DENKU_CD = '713' AND ")
                        strSQL.AppendLine("  B.SUR < 0 AND ")
                    Case 1
                        strSQL.AppendLine("  (B.DENKU_CD = '711' OR " & " B.DENKU_CD = '710') AND ")
                    Case 2
                        strSQL.AppendLine("  H.DENKU_CD = '713' AND ")
                        strSQL.AppendLine("  B.SUR >= 0 AND ")
                    Case Else
                        strSQL.AppendLine("  (B.DENKU_CD = '712' OR " & " B.DENKU_CD = '710') AND ")
                End Select

                strSQL.AppendLine("  H.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            Next

            strSQL.AppendLine(")")

            iRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, PI_Type)
            If iRet < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（入出庫）"
                GoTo Exit_Function
            End If

            GetData_Nsk = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
        End Try
Exit_Function:

    End Function

    ''' <summary>
    ''' Returns a single 'A10' row summing header KIN in D61_PRD_HD for rows with PRD_STATE 2.
    ''' IsNull gives 0 when nothing matches, and the Torihiki filter is not used.
    ''' </summary>
    Private Function GetData_Prd(ByVal PI_Type As enmDataType, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Com01Err
        Dim strSQL As New System.Text.StringBuilder

        GetData_Prd = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" 'A10' AS DENKU_CD, ")
            strSQL.AppendLine(" IsNull(SUM(H.KIN), 0) AS KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D61_PRD_HD AS H ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" H.PRD_STATE = " & 2 & " AND ")
            ' Unlike the other queries, the date range is applied to END_YMD rather than DEN_YMD.
            If m_Joken.DenYmdFr <> "" Then
                strSQL.AppendLine(" H.END_YMD >='" & Replace(m_Joken.DenYmdFr, "'", "''") & "' AND ")
            End If
            If m_Joken.DenYmdTo <> "" Then
                strSQL.AppendLine(" H.END_YMD <='" & Replace(m_Joken.DenYmdTo, "'", "''") & "' AND ")
            End If
            If m_Joken.JigyouCd <> "" Then
                strSQL.AppendLine(" H.JIGYOU_CD = '" & Replace(m_Joken.JigyouCd, "'", "''") & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            iRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, PI_Type)
            If iRet < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（生産）"
                GoTo Exit_Function
            End If

            GetData_Prd = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
        End Try
Exit_Function:
    End Function


End Module
