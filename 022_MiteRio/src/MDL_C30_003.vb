' Purges old slips of one business category for the current company, using WC30_DEL_DENPYO as a
' list of slip numbers to remove. DelDenpyo takes a category label, empties the work table for
' every label except sales, and calls one Del*Data routine. That routine first calls its
' InsertDelWK_* routine, which inserts qualifying header numbers into the work table tagged with a
' one-character category code. It then runs one join-based DELETE per related table, removing only
' rows that match a work entry with that code. Every routine returns 0 on success or -255 on
' failure, and puts the user-facing text in the ByRef message argument.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Collections.Generic
Imports MiteRio.Com01Def

Module MDL_C30_003
    '========================================================================================
    'Module      : FK30伝票削除
    '
    '
    'Histroy     : 2010.XX.XX
    '              YYYY.MM.DD
    '========================================================================================

#Region "宣言関連"
    Private m_dsDenpyo As DataSet
    ''' <summary>
    ''' Each Del*Data routine assigns a new instance built over gcnnMain to one of these fields on
    ''' every call, replacing the previous one; they are module-level, so they keep their last value
    ''' between calls.
    ''' </summary>
    Private m_clsMit As CLS_D01_Mit
    Private m_clsJyu As CLS_D06_Jyu
    Private m_clsUri As CLS_D11_Uri
    Private m_clsHtu As CLS_D21_Htu
    Private m_clsSir As CLS_D31_Sir
    Private m_clsNsk As CLS_D41_Nsk
    Private m_clsPrd As CLS_D61_Prd
    Private m_clsKyk As CLS_D45_Kyk
    ''' <summary>
    ''' DelNykData also uses this instance after its table loop: it fills the m_Joken conditions and
    ''' calls GetDenpyoLst and DeleteOneDenpyo for each parent number it found.
    ''' </summary>
    Private m_clsNyk As CLS_D71_Nyk
    Private m_clsSha As CLS_D81_Sha
#End Region

    '----------------------------------------------------------------------------------------
    'Summary     : 伝票削除処理()
    '
    'Argument    : 
    '
    '
    'Returns     : 0:削除成功, -255:削除失敗
    'Histroy     : 
    '----------------------------------------------------------------------------------------
    Public Function DelDenpyo(ByVal PI_DelDenpyo As String, ByRef PO_ErrMsg As String) As Integer
        ' RT starts at -255 so that every Exit Try, which jumps past RT = 0 straight to Return,
        ' reports failure. Only a complete pass through the Select reaches the success value.
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim DelKsys As Integer

        ' The command timeout in Com01Def is raised to 1800 inside this block and is not put back
        ' here, so later statements on that setting keep the larger value.
        Try

            ' Cleared first so a successful call always returns an empty message; every failure
            ' path below overwrites it.
            PO_ErrMsg = ""

            'SQLタイムアウト設定
            Com01Def.C_sqlTimeout = 1800

            ' For the sales label the work table is left alone. InsertDelWK_Uri removes only this
            ' company's '5' rows and then reads contract rows tagged 'H', so 'H' entries left by
            ' an earlier contract run decide which contract-linked sales slips qualify. Every
            ' other label empties the whole table first, for all companies and codes, because the
            ' DELETE has no WHERE.
            If PI_DelDenpyo = "売上" Then
            Else
                '削除ワークのクリア
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE FROM WC30_DEL_DENPYO ")


                ' DelKsys receives the affected-row count from RunSql, but only the return code is
                ' checked; any nonzero value aborts with the work-table message.
                If gcnnMain.RunSql(sw_sql.ToString, DelKsys) <> 0 Then
                    PO_ErrMsg = "削除ワークの更新に失敗しました"
                    ' Exit Try jumps to the statement after End Try, so RT stays at -255 and the
                    ' message set just above reaches the caller.
                    Exit Try
                End If
            End If

            '伝票削除処理タブによって削除処理を変更

            Select Case PI_DelDenpyo

                ' Each case delegates to one Del*Data routine, which writes its own failure text
                ' into PO_ErrMsg; a nonzero return only leaves the Try with RT still at -255.
                Case "見積"
                    If DelMitData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If


                Case "受注"
                    If DelJyuData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If


                Case "売上"
                    If DelUriData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                Case "入金"
                    If DelNykData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                Case "発注"
                    If DelHtuData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                Case "仕入"
                    If DelSirData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                Case "支払"
                    If DelShaData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                Case "入出庫"
                    If DelNskData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                Case "生産"
                    If DelPrdData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

                Case "契約"
                    If DelKykData(PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If

            End Select

            ' This line is also reached when PI_DelDenpyo matches no label. In that case the work
            ' table has been emptied, nothing else has been deleted, and the call still reports
            ' success.
            RT = 0

        Catch ex As System.Exception

            ' The StackTrace is created inside the Catch, so frame 0 is this method itself, not
            ' the place where the exception started. The message therefore ends with this module's
            ' type name and this method's name after the exception text. Every routine below uses
            ' the same pattern.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes sales slips and their linked rows. InsertDelWK_Uri lists qualifying sales headers
    ''' under code '5', then the ten tables below are purged in array order. The loop stops at the
    ''' first table whose DELETE fails and adds that table name to the message.
    ''' </summary>
    Private Function DelUriData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        ' Each DELETE matches against the work table, not the header table, so removing D11_URI_HD
        ' first does not hide the rows of the later tables. The array order only decides where a
        ' failure stops the run.
        Dim strTable() As String = {"D11_URI_HD", _
                                    "D12_URI_BD", _
                                    "DR11_URI_HD_LOG", _
                                    "DR12_URI_BD_LOG", _
                                    "R11_URINYUKN", _
                                    "R12_SEIQ", _
                                    "R31_SOUKO_HIN", _
                                    "R14_URINYUKNMAE", _
                                    "D16_URI_KESI", _
                                    "R13_KAISYU_YOTEI"} '入金ﾃｰﾌﾞﾙ追加


        Try

            '初期処理
            m_clsUri = New CLS_D11_Uri(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Uri(PO_ErrMsg) <> 0 Then
                ' Without fresh work rows the DELETEs below would match nothing or match stale
                ' entries, so a failed fill stops here and keeps the message that routine wrote.
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                ' Setting Length to 0 empties the reused builder, so each table gets a fresh
                ' statement instead of being appended to the previous one.
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE URI ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS URI ")
                ' The LEFT JOIN, combined with WK.DATA_NO IS NOT NULL in the WHERE, keeps only
                ' target rows that found a work entry. A row is deleted only when its number is
                ' listed under code '5' for this company; rows without a match get NULL and
                ' survive.
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='5' AND  ")


                If strTable(ii) = "D08_JYU_SYUKKA" Then
                    '受注出荷ﾃﾞｰﾀだけは別項目参照
                    sw_sql.AppendLine("WK.DATA_NO = URI.URI_DATA_NO AND  ")
                Else
                    sw_sql.AppendLine("WK.DATA_NO = URI.DATA_NO AND  ")
                End If

                ' These tables also hold rows of other slip kinds. Because the kind test sits in
                ' the ON clause, a row of another kind finds no work entry and is kept. For
                ' example, an R12_SEIQ row of kind '6' whose DATA_NO happens to be listed stays.
                ' R11_URINYUKN, R12_SEIQ and R14_URINYUKNMAE accept kind '5' or '9'; R31_SOUKO_HIN
                ' and D16_URI_KESI accept only '5'.
                Select Case strTable(ii)
                    Case "R11_URINYUKN", "R12_SEIQ"
                        sw_sql.AppendLine("(URI.DEN_BNR_CD ='5' OR URI.DEN_BNR_CD ='9') AND  ")
                    Case "R31_SOUKO_HIN"
                        sw_sql.AppendLine("URI.DEN_BNR_CD ='5' AND  ")
                    Case "D16_URI_KESI"
                        sw_sql.AppendLine("URI.DEN_BNR_CD ='5' AND  ")
                    Case "R14_URINYUKNMAE"
                        sw_sql.AppendLine("(URI.DEN_BNR_CD ='5' OR URI.DEN_BNR_CD ='9') AND  ")
                End Select

                ' The company code ends the ON clause. The WHERE repeats it on the target alias,
                ' so rows of other companies are not deleted even when their numbers coincide with
                ' listed ones.
                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")

                sw_sql.AppendLine("URI.KAISYA_CD ='" & gstrKaiCd & "' ")



                '実行（売上データの削除）
                Dim intSu As Integer = 0
                ' intSu receives the row count from RunSql, which is not used; only a nonzero
                ' return ends the loop.
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "売上ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes orders listed under code '4'. All five tables, including D08_JYU_SYUKKA, are matched
    ''' on JDATA_NO with no slip-kind test, so every row carrying a listed order number goes.
    ''' </summary>
    Private Function DelJyuData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D06_JYU_HD", _
                                    "D07_JYU_BD", _
                                    "DR06_JYU_HD_LOG", _
                                    "DR07_JYU_BD_LOG", _
                                    "D08_JYU_SYUKKA"}

        Try

            '初期処理
            m_clsJyu = New CLS_D06_Jyu(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Jyu(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE JYU ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS JYU ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='4' AND  ")
                ' The join uses JDATA_NO, the column InsertDelWK_Jyu stores in the work table,
                ' rather than the DATA_NO used for sales.
                sw_sql.AppendLine("WK.DATA_NO = JYU.JDATA_NO AND  ")

                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("JYU.KAISYA_CD ='" & gstrKaiCd & "' ")




                '実行（受注データの削除）
                Dim intSu As Integer = 0
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "受注ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes quotations listed under code 'C' from the four quotation tables, matching on
    ''' MDATA_NO. The statement pattern and failure handling are the same as in DelUriData.
    ''' </summary>
    Private Function DelMitData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D01_MIT_HD", _
                                    "D02_MIT_BD", _
                                    "DR01_MIT_HD_LOG", _
                                    "DR02_MIT_BD_LOG"}

        Try

            '初期処理
            m_clsMit = New CLS_D01_Mit(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Mit(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE MIT ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS MIT ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='C' AND  ")
                sw_sql.AppendLine("WK.DATA_NO = MIT.MDATA_NO AND  ")

                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("MIT.KAISYA_CD ='" & gstrKaiCd & "' ")




                '実行（見積データの削除）
                Dim intSu As Integer = 0
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "見積ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes purchase slips listed under code '1' from nine tables. R21_SIRSHA and R22_SIHA
    ''' accept kind '1' or '9' and R31_SOUKO_HIN only '1'. D36_SIR_KESI and R23_KESAI_YOTEI have no
    ''' kind test, so any of their rows whose DATA_NO is listed is removed.
    ''' </summary>
    Private Function DelSirData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D31_SIR_HD", _
                                    "D32_SIR_BD", _
                                    "DR31_SIR_HD_LOG", _
                                    "DR32_SIR_BD_LOG", _
                                    "R21_SIRSHA", _
                                    "R22_SIHA", _
                                    "R31_SOUKO_HIN", _
                                    "D36_SIR_KESI", _
                                    "R23_KESAI_YOTEI"} '支払ﾃｰﾌﾞﾙ追加


        Try

            '初期処理
            m_clsSir = New CLS_D31_Sir(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Sir(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE SIR ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS SIR ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='1' AND  ")


                If strTable(ii) = "D23_HTU_NYUUKA" Then
                    '発注入荷ﾃﾞｰﾀだけは別項目参照
                    sw_sql.AppendLine("WK.DATA_NO = SIR.SIR_DATA_NO AND  ")
                Else
                    sw_sql.AppendLine("WK.DATA_NO = SIR.DATA_NO AND  ")
                End If

                ' As in DelUriData, the kind test sits in the ON clause, so a row of another kind
                ' finds no work entry and remains.
                Select Case strTable(ii)
                    Case "R21_SIRSHA", "R22_SIHA"
                        sw_sql.AppendLine("(SIR.DEN_BNR_CD ='1' OR SIR.DEN_BNR_CD ='9') AND  ")
                    Case "R31_SOUKO_HIN"
                        sw_sql.AppendLine("SIR.DEN_BNR_CD ='1' AND  ")
                End Select

                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")

                sw_sql.AppendLine("SIR.KAISYA_CD ='" & gstrKaiCd & "' ")


                '実行（仕入データの削除）
                Dim intSu As Integer = 0
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "仕入ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If

            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes purchase orders listed under code '0' from five tables, all matched on HDATA_NO. The
    ''' receipt table D23_HTU_NYUUKA is purged here as part of the order.
    ''' </summary>
    Private Function DelHtuData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D21_HTU_HD", _
                                    "D22_HTU_BD", _
                                    "DR21_HTU_HD_LOG", _
                                    "DR22_HTU_BD_LOG", _
                                    "D23_HTU_NYUUKA"}

        Try

            '初期処理
            m_clsHtu = New CLS_D21_Htu(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Htu(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE HTU ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS HTU ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='0' AND  ")
                sw_sql.AppendLine("WK.DATA_NO = HTU.HDATA_NO AND  ")

                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("HTU.KAISYA_CD ='" & gstrKaiCd & "' ")




                '実行（発注データの削除）
                Dim intSu As Integer = 0
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "発注ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes stock-movement slips listed under code '7' from five tables. Only R31_SOUKO_HIN gets
    ''' a kind test, in the ON clause, because the sales and purchase runs also delete from that
    ''' table using their own codes '5' and '1'.
    ''' </summary>
    Private Function DelNskData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D41_NYUSYU_HD", _
                                    "D42_NYUSYU_BD", _
                                    "DR41_NYUSYU_HD_LOG", _
                                    "DR42_NYUSYU_BD_LOG", _
                                    "R31_SOUKO_HIN"}

        Try

            '初期処理
            m_clsNsk = New CLS_D41_Nsk(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Nsk(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE NSK ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS NSK ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='7' AND  ")
                sw_sql.AppendLine("WK.DATA_NO = NSK.DATA_NO AND  ")
                Select Case strTable(ii)
                    Case "R31_SOUKO_HIN"
                        sw_sql.AppendLine("NSK.DEN_BNR_CD ='7' AND  ")
                End Select
                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("NSK.KAISYA_CD ='" & gstrKaiCd & "' ")

                '実行（入出庫データの削除）
                Dim intSu As Integer = 0

                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "入出庫ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes production slips listed under code 'A' from five tables, all matched on DATA_NO. No
    ''' kind test is added for R31_SOUKO_HIN here, so any stock row whose DATA_NO is listed under
    ''' 'A' is removed, whatever its kind.
    ''' </summary>
    Private Function DelPrdData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D61_PRD_HD", _
                                    "D62_PRD_BD", _
                                    "DR61_PRD_HD_LOG", _
                                    "DR62_PRD_BD_LOG", _
                                    "R31_SOUKO_HIN"}

        Try

            '初期処理
            m_clsPrd = New CLS_D61_Prd(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Prd(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE PRD ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS PRD ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='A' AND  ")
                sw_sql.AppendLine("WK.DATA_NO = PRD.DATA_NO AND  ")

                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("PRD.KAISYA_CD ='" & gstrKaiCd & "' ")



                '実行（生産データの削除）
                Dim intSu As Integer = 0
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "生産ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function


    ''' <summary>
    ''' Deletes contracts listed under code 'H' from six tables. InsertDelWK_Kyk first replaces this
    ''' company's 'H' rows. Those rows stay in the work table afterwards, where a later sales run
    ''' reads them.
    ''' </summary>
    Private Function DelKykData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D45_KYK_HD", _
                            "D46_KYK_BD", _
                            "DR45_KYK_HD_LOG", _
                            "DR46_KYK_BD_LOG", _
                            "R12_SEIQ", _
                            "D16_URI_KESI"}

        Try

            '初期処理
            m_clsUri = New CLS_D11_Uri(gcnnMain)


            '削除対象ワーク更新
            If InsertDelWK_Kyk(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE KYK ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS KYK ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='H' AND  ")
                sw_sql.AppendLine("WK.DATA_NO = KYK.DATA_NO AND  ")

                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")

                ' For R12_SEIQ and D16_URI_KESI the kind test is placed after WHERE instead of in
                ' the ON clause. It filters target rows directly, which removes the same rows as
                ' the ON form used elsewhere. The trailing AND joins it to the IS NOT NULL line
                ' that follows.
                Select Case strTable(ii)

                    Case "R12_SEIQ"
                        sw_sql.AppendLine("　KYK.DEN_BNR_CD ='H' AND  ")
                    Case "D16_URI_KESI"
                        sw_sql.AppendLine("　KYK.DEN_BNR_CD ='H' AND  ")

                End Select


                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("KYK.KAISYA_CD ='" & gstrKaiCd & "' ")


                '実行（契約データの削除）
                Dim intSu As Integer = 0
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "契約ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes receipts in two passes. The first pass runs the work-table deletes under code '6'
    ''' over eight tables. The second takes every header still in D71_NYUKN_HD dated on or before
    ''' m_DelSetlYmd as a parent number and deletes the entries found under it one at a time through
    ''' m_clsNyk. RT becomes 0 only after the second pass completes.
    ''' </summary>
    Private Function DelNykData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        ' iRet is typed Com01Err but also receives the RunSql result. Option Strict Off lets that
        ' implicit conversion compile, and the value is then compared with 0.
        Dim iRet As Com01Err

        ' This is a local variable despite its m_ prefix; the Finally block disposes it on every
        ' path.
        Dim m_dsCommon As DataSet = Nothing

        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D71_NYUKN_HD", _
                            "D72_NYUKN_BD", _
                            "DR71_NYUKN_HD_LOG", _
                            "DR72_NYUKN_BD_LOG", _
                            "R11_URINYUKN", _
                            "R12_SEIQ", _
                            "R14_URINYUKNMAE", _
                            "D16_URI_KESI"}

        Try

            '初期処理
            m_clsNyk = New CLS_D71_Nyk(gcnnMain)


            '削除対象ワーク更新
            If InsertDelWK_Nyk(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE NYK ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS NYK ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='6' AND  ")

                ' D16_URI_KESI refers to a receipt through NYUKN_DATA_NO, so it is matched on that
                ' column; every other table uses DATA_NO.
                Select Case strTable(ii)
                    Case "D16_URI_KESI"
                        sw_sql.AppendLine("WK.DATA_NO = NYK.NYUKN_DATA_NO AND  ")
                    Case Else
                        sw_sql.AppendLine("WK.DATA_NO = NYK.DATA_NO AND  ")
                End Select


                ' R11_URINYUKN, R12_SEIQ and R14_URINYUKNMAE hold rows of several kinds, and only
                ' kind '6' rows can match. D16_URI_KESI has no kind test, since its match is
                ' already made through NYUKN_DATA_NO.
                Select Case strTable(ii)
                    Case "R11_URINYUKN", "R12_SEIQ"
                        sw_sql.AppendLine("NYK.DEN_BNR_CD ='6' AND  ")
                    Case "R14_URINYUKNMAE"
                        sw_sql.AppendLine("NYK.DEN_BNR_CD ='6' AND  ")

                End Select


                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")

                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("NYK.KAISYA_CD ='" & gstrKaiCd & "' ")


                '実行（入金データの削除）
                Dim intSu As Integer = 0
                iRet = gcnnMain.RunSql(sw_sql.ToString, intSu)
                If iRet <> 0 Then
                    PO_ErrMsg = "入金ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            '仮入金ﾃﾞｰﾀの処理
            sw_sql.Length = 0
            ' This query runs after the header table was purged in the first pass, so it sees only
            ' headers that pass kept, such as those whose SIME_YMD failed the closing-date tests.
            ' Here the cutoff is DEN_YMD against the raw m_DelSetlYmd, not the Com06_DDto99 value
            ' used for the work table.
            sw_sql.AppendLine("SELECT DISTINCT ")
            sw_sql.AppendLine("DATA_NO ")
            sw_sql.AppendLine("FROM D71_NYUKN_HD  ")
            sw_sql.AppendLine("WHERE DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            sw_sql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "'  ")


            m_dsCommon = New DataSet
            ' The DISTINCT DATA_NO values of the remaining headers are loaded into m_dsCommon; the
            ' loop below reads them from its first table.
            iRet = gcnnMain.ExecuteAdapter(sw_sql.ToString, m_dsCommon, "")

            ' Both Com01Err.Ok and Com01Err.Inv go on to the loop; any other result fails with the
            ' fetch message.
            Select Case iRet
                Case Com01Err.Ok, Com01Err.Inv

                    For row As Integer = 0 To m_dsCommon.Tables(0).Rows.Count - 1

                        ' Initialize resets the condition object for each parent row, so a value
                        ' from the previous row does not carry over. Only FuriOyaDataNo is set
                        ' afterwards.
                        m_clsNyk.m_Joken.Initialize()

                        m_clsNyk.m_Joken.FuriOyaDataNo = m_dsCommon.Tables(0).Rows(row)("DATA_NO")

                        Dim denList As New List(Of CLS_D71_Nyk.gtypNykHd)
                        ' A new denList is built for each parent row. A negative return from
                        ' GetDenpyoLst aborts with the message it filled. Otherwise the entries
                        ' are deleted in list order, and the first nonzero return from
                        ' DeleteOneDenpyo stops the whole run with RT still at -255.
                        If m_clsNyk.GetDenpyoLst(denList, PO_ErrMsg, True) < 0 Then
                            Exit Try
                        Else
                            '取得した入金データを削除する
                            For i As Integer = 0 To denList.Count - 1

                                If m_clsNyk.DeleteOneDenpyo(denList(i), "", False, PO_ErrMsg) <> 0 Then
                                    Exit Try
                                End If

                            Next
                        End If

                    Next

                    ' Reached only after every parent row has been handled. This includes the case
                    ' where the query returned no rows, which counts as success.
                    RT = 0
                Case Else
                    PO_ErrMsg = "入金ﾃﾞｰﾀの取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            '保持していたデータセットの解放
            Try
                ' The inner Try swallows any error from Dispose, so cleanup cannot replace the
                ' result or the message already set.
                If m_dsCommon IsNot Nothing Then
                    m_dsCommon.Dispose()
                    m_dsCommon = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Deletes payment slips listed under code '3' from seven tables. As in the other routines, the
    ''' loop stops at the first failing table and names it in the message.
    ''' </summary>
    Private Function DelShaData(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder
        Dim strTable() As String = {"D81_SHA_HD", _
                                    "D82_SHA_BD", _
                                    "DR81_SHA_HD_LOG", _
                                    "DR82_SHA_BD_LOG", _
                                    "R21_SIRSHA", _
                                    "R22_SIHA", _
                                    "D36_SIR_KESI"}

        Try

            '初期処理
            m_clsSha = New CLS_D81_Sha(gcnnMain)

            '削除対象ワーク更新
            If InsertDelWK_Sha(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            For ii As Integer = 0 To strTable.Length - 1
                sw_sql.Length = 0
                sw_sql.AppendLine("DELETE SHA ")
                sw_sql.AppendLine("FROM " & strTable(ii) & " AS SHA ")
                sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                sw_sql.AppendLine("WK.DEN_BNR_CD ='3' AND  ")
                ' D36_SIR_KESI refers to a payment through SHA_DATA_NO, so it is matched on that
                ' column; the other tables use DATA_NO. D36_SIR_KESI gets no kind test.
                Select Case strTable(ii)
                    Case "D36_SIR_KESI"
                        sw_sql.AppendLine("WK.DATA_NO = SHA.SHA_DATA_NO AND  ")
                    Case Else
                        sw_sql.AppendLine("WK.DATA_NO = SHA.DATA_NO AND  ")
                End Select

                Select Case strTable(ii)
                    Case "R21_SIRSHA", "R22_SIHA"
                        '明細に没入金伝票区分の検索があり、全部削除されてしまうので変更
                        sw_sql.AppendLine("SHA.DEN_BNR_CD ='3' AND  ")
                End Select

                sw_sql.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")


                sw_sql.AppendLine("WHERE  ")
                sw_sql.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                sw_sql.AppendLine("SHA.KAISYA_CD ='" & gstrKaiCd & "' ")


                '実行（支払データの削除）
                Dim intSu As Integer = 0
                If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                    PO_ErrMsg = "支払ﾃﾞｰﾀの削除に失敗しました" & strTable(ii)
                    Exit Try
                End If
            Next

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function
    ''' <summary>
    ''' Builds the sales list. It first removes only this company's '5' rows, because DelDenpyo does
    ''' not empty the table for sales. It then inserts one (company, '5', DATA_NO) row for each
    ''' sales header that passes every test below.
    ''' </summary>
    Private Function InsertDelWK_Uri(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークのクリア
            sw_sql.Length = 0
            sw_sql.AppendLine("DELETE FROM WC30_DEL_DENPYO ")
            sw_sql.AppendLine("WHERE ")
            sw_sql.AppendLine(" DEN_BNR_CD = '5' AND ")
            sw_sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "'")


            Dim intSu As Integer
            ' If this clear fails, the insert never runs, so new sales entries are not added on
            ' top of the old ones.
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除ワークのクリアに失敗しました（売上データ）"
                Exit Try
            End If


            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'5',  ")
            sw_sql.AppendLine("HD.DATA_NO  ")
            sw_sql.AppendLine("FROM D11_URI_HD AS HD  ")
            ' The customer balance row is joined by SEQSK_CD. Because the WHERE then compares
            ' HD.SIME_YMD with ZAN.ST_SEZN_YMD, a header whose customer has no such row compares
            ' with NULL and is left out.
            sw_sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            sw_sql.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            sw_sql.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            '2017/05/01 伝票削除で受注残明細から関連のない売上データが取得されて削除される不具合修正　ここから --------------------

            sw_sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK_KYK ON ")
            ' The contract entries read here are the 'H' rows written by InsertDelWK_Kyk; this
            ' routine reads them but never writes them.
            sw_sql.AppendLine("WK_KYK.DEN_BNR_CD = 'H' AND ")
            sw_sql.AppendLine("WK_KYK.DATA_NO = HD.KYK_DATA_NO AND ")
            sw_sql.AppendLine("WK_KYK.KAISYA_CD = HD.KAISYA_CD ")

            '-------------------------------------------------



            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            ' A header qualifies only if its closing date is on or before the customer's
            ' ST_SEZN_YMD and its cutoff date, chosen below, is on or before the value
            ' Com06_DDto99 returns for m_DelSetlYmd.
            sw_sql.AppendLine("HD.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")


            ' gunyZAIKO_KJN chooses which header date is compared with the cutoff: HAIT_YMD when
            ' it equals genmZaikoKjn.HaitYmd, and DEN_YMD for any other setting. InsertDelWK_Sir
            ' uses the same switch.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                sw_sql.AppendLine("HD.HAIT_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            Else
                sw_sql.AppendLine("HD.DEN_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")

            End If

            '2017/05/01 伝票削除で受注残明細から関連のない売上データが取得されて削除される不具合修正　ここから --------------------

            sw_sql.AppendLine("AND (HD.KYK_DATA_NO =0 OR　WK_KYK.DATA_NO IS NOT NULL) ")

            Dim intSu2 As Integer
            ' The clause appended just above keeps headers whose KYK_DATA_NO is 0, and
            ' contract-linked headers only if their contract is listed under 'H'. For example, a
            ' slip with KYK_DATA_NO 12 is taken only when 12 is in the work table with code 'H'
            ' for the same company.
            If gcnnMain.RunSql(sw_sql.ToString, intSu2) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（売上）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function
    ''' <summary>
    ''' Inserts without clearing first, because DelDenpyo has already emptied the work table for
    ''' this label. It lists every quotation header of this company with DEN_YMD on or before the
    ''' raw m_DelSetlYmd; Com06_DDto99 is not applied here.
    ''' </summary>
    Private Function InsertDelWK_Mit(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークにINSERT（見積データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            ' The join to D02_MIT_BD repeats a header once per body line, and DISTINCT folds those
            ' copies back to one work row per MDATA_NO. For example, three lines give three joined
            ' rows but one insert. No body column is tested, so headers without lines are still
            ' listed.
            sw_sql.AppendLine("SELECT DISTINCT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'C',  ")
            sw_sql.AppendLine("HD.MDATA_NO  ")
            sw_sql.AppendLine("FROM  ")
            sw_sql.AppendLine("D01_MIT_HD AS HD ")
            sw_sql.AppendLine("LEFT JOIN D02_MIT_BD AS BD ON ")
            sw_sql.AppendLine("BD.MDATA_NO = HD.MDATA_NO AND ")
            sw_sql.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            sw_sql.AppendLine("WHERE  ")

            sw_sql.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")

            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' ")


            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（見積）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Lists orders dated on or before the raw m_DelSetlYmd that meet two further tests: none of
    ''' their counted lines is still waiting for shipment, and their linked sales have closed within
    ''' the customer's balance period.
    ''' </summary>
    Private Function InsertDelWK_Jyu(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークにINSERT（受注データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'4',  ")
            sw_sql.AppendLine("HD.JDATA_NO ")
            sw_sql.AppendLine("FROM D06_JYU_HD AS HD ")
            sw_sql.AppendLine("LEFT JOIN ")

            sw_sql.AppendLine("( ")
            sw_sql.AppendLine("SELECT DISTINCT JDATA_NO FROM D07_JYU_BD ")
            sw_sql.AppendLine("WHERE  ")

            sw_sql.AppendLine("SYUKKA_FL <>" & 1 & " AND ")

            sw_sql.AppendLine("LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND ")
            sw_sql.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
            sw_sql.AppendLine(") AS BD ON  ")
            sw_sql.AppendLine("HD.JDATA_NO =BD.JDATA_NO and ")
            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' ")


            ' D11 gives the latest SIME_YMD for each SEQSK_CD and JDATA_NO pair among sales
            ' headers with a nonzero JDATA_NO. Each pair is then checked against that customer's
            ' M63 row.
            sw_sql.AppendLine("LEFT JOIN( ")
            sw_sql.AppendLine("SELECT ")
            sw_sql.AppendLine("SEQSK_CD, ")
            sw_sql.AppendLine("JDATA_NO, ")
            sw_sql.AppendLine("MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            sw_sql.AppendLine("FROM D11_URI_HD ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("JDATA_NO <>0 AND ")
            sw_sql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            sw_sql.AppendLine("GROUP BY  ")
            sw_sql.AppendLine("SEQSK_CD,JDATA_NO ")
            sw_sql.AppendLine(") AS D11 ON ")
            sw_sql.AppendLine("D11.JDATA_NO = HD.JDATA_NO AND  ")
            sw_sql.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' ")

            sw_sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON  ")
            sw_sql.AppendLine("M63.SEQSK_CD = D11.SEQSK_CD AND  ")
            sw_sql.AppendLine("M63.KAISYA_CD = '" & gstrKaiCd & "'  ")

            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND ")
            sw_sql.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' AND ")
            ' An order with no linked sales, or whose customer has no M63 row, compares NULL here
            ' and is not listed. So every listed order has at least one linked sales header.
            sw_sql.AppendLine("D11.MAX_SIME_YMD<= M63.ST_SEZN_YMD AND ")
            sw_sql.AppendLine("BD.JDATA_NO IS NULL ")

            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（受注）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Applies the sales test to purchase headers, using the supplier balance row in M64_SIHSK_ZAN
    ''' and its ST_SHZN_YMD. There is no contract condition and no clearing step, since DelDenpyo
    ''' has already emptied the table.
    ''' </summary>
    Private Function InsertDelWK_Sir(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークにINSERT（仕入データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'1',  ")
            sw_sql.AppendLine("HD.DATA_NO  ")
            sw_sql.AppendLine("FROM D31_SIR_HD AS HD  ")
            sw_sql.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            sw_sql.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            sw_sql.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            ' A purchase header whose supplier has no M64 row compares with NULL and is left out.
            ' The date switch below works the same way as for sales.
            sw_sql.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                sw_sql.AppendLine("HD.HAIT_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            Else
                sw_sql.AppendLine("HD.DEN_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            End If


            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（仕入）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Mirrors InsertDelWK_Jyu for purchase orders. It uses the receipt flag NYUUKA_FL in place of
    ''' the shipment flag, takes the latest closing date from D31_SIR_HD per SIHSK_CD and HDATA_NO,
    ''' and compares it with ST_SHZN_YMD in M64_SIHSK_ZAN.
    ''' </summary>
    Private Function InsertDelWK_Htu(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークにINSERT（発注データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'0',  ")
            sw_sql.AppendLine("HD.HDATA_NO ")
            sw_sql.AppendLine("FROM D21_HTU_HD AS HD ")
            sw_sql.AppendLine("LEFT JOIN ")

            sw_sql.AppendLine("( ")
            sw_sql.AppendLine("SELECT DISTINCT HDATA_NO FROM D22_HTU_BD ")
            sw_sql.AppendLine("WHERE  ")

            ' Any counted line whose NYUUKA_FL is not 1 puts the order in BD, and such orders are
            ' then excluded. Lines at or above gunyTAX_LAST_LINE_NO do not count.
            sw_sql.AppendLine("NYUUKA_FL <>" & 1 & " AND ")


            sw_sql.AppendLine("LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND ")
            sw_sql.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
            sw_sql.AppendLine(") AS BD ON  ")
            sw_sql.AppendLine("HD.HDATA_NO =BD.HDATA_NO and ")
            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' ")
            sw_sql.AppendLine("LEFT JOIN( ")
            sw_sql.AppendLine("SELECT ")
            sw_sql.AppendLine("SIHSK_CD, ")
            sw_sql.AppendLine("HDATA_NO, ")
            sw_sql.AppendLine("MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            sw_sql.AppendLine("FROM D31_SIR_HD ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("HDATA_NO <>0 AND ")
            sw_sql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            sw_sql.AppendLine("GROUP BY  ")
            sw_sql.AppendLine("SIHSK_CD,HDATA_NO ")
            sw_sql.AppendLine(") AS D31 ON ")
            sw_sql.AppendLine("D31.HDATA_NO = HD.HDATA_NO AND  ")
            sw_sql.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' ")

            sw_sql.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON  ")
            sw_sql.AppendLine("M64.SIHSK_CD = D31.SIHSK_CD AND  ")
            sw_sql.AppendLine("M64.KAISYA_CD = '" & gstrKaiCd & "'  ")

            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND ")
            sw_sql.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' AND ")
            ' An order with no linked purchase headers gets NULL for MAX_SIME_YMD and is not
            ' listed.
            sw_sql.AppendLine("D31.MAX_SIME_YMD<= M64.ST_SHZN_YMD AND ")
            sw_sql.AppendLine("BD.HDATA_NO IS NULL ")

            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（発注）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function
    ''' <summary>
    ''' Lists stock-movement headers dated on or before the raw m_DelSetlYmd. The join to
    ''' D42_NYUSYU_BD repeats a header per line, and DISTINCT reduces that to one work row per
    ''' DATA_NO.
    ''' </summary>
    Private Function InsertDelWK_Nsk(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークにINSERT（入出庫データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT DISTINCT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'7',  ")
            sw_sql.AppendLine("HD.DATA_NO  ")
            sw_sql.AppendLine("FROM  ")

            sw_sql.AppendLine("D41_NYUSYU_HD AS HD ")
            sw_sql.AppendLine("LEFT JOIN D42_NYUSYU_BD AS BD ON ")
            sw_sql.AppendLine("BD.DATA_NO = HD.DATA_NO AND ")
            sw_sql.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")

            sw_sql.AppendLine("WHERE  ")

            sw_sql.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")

            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' ")


            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入出庫）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Lists production headers, using a different date for the cutoff depending on PRD_STATE.
    ''' </summary>
    Private Function InsertDelWK_Prd(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークにINSERT（生産データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT DISTINCT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'A',  ")
            sw_sql.AppendLine("HD.DATA_NO  ")
            sw_sql.AppendLine("FROM  ")
            ' The three SELECTs cover disjoint PRD_STATE values: state 0 uses DEN_YMD, 1 uses
            ' START_YMD, and 2 uses END_YMD, each against the raw m_DelSetlYmd. A header with any
            ' other state is never listed. For example, a state-1 header started before the cutoff
            ' but ending after it still qualifies.
            sw_sql.AppendLine("( ")
            sw_sql.AppendLine("SELECT * FROM D61_PRD_HD  ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("PRD_STATE = " & 0 & " AND ")
            sw_sql.AppendLine("DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            sw_sql.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
            sw_sql.AppendLine("UNION ALL ")
            sw_sql.AppendLine("SELECT * FROM D61_PRD_HD  ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("PRD_STATE = " & 1 & " AND ")
            sw_sql.AppendLine("START_YMD <= '" & m_DelSetlYmd & "' AND  ")
            sw_sql.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
            sw_sql.AppendLine("UNION ALL ")
            sw_sql.AppendLine("SELECT * FROM D61_PRD_HD  ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("PRD_STATE = " & 2 & " AND ")
            sw_sql.AppendLine("END_YMD <= '" & m_DelSetlYmd & "' AND  ")
            sw_sql.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
            sw_sql.AppendLine(") AS HD ")
            sw_sql.AppendLine("LEFT JOIN D62_PRD_BD AS BD ON  ")
            sw_sql.AppendLine("BD.DATA_NO = HD.DATA_NO AND  ")
            sw_sql.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            ' The body join can repeat a header, so DISTINCT keeps one row per DATA_NO. The ORDER
            ' BY only sets the order in which rows are inserted.
            sw_sql.AppendLine("ORDER BY  ")
            sw_sql.AppendLine("HD.DATA_NO ")

            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（生産）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function
    ''' <summary>
    ''' Builds the contract list. It replaces only this company's 'H' rows, then inserts contract
    ''' headers that pass the period and billing tests below. This is the only Public routine here
    ''' besides DelDenpyo.
    ''' </summary>
    Public Function InsertDelWK_Kyk(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークのクリア
            sw_sql.Length = 0
            sw_sql.AppendLine("DELETE FROM WC30_DEL_DENPYO ")
            sw_sql.AppendLine("WHERE ")
            sw_sql.AppendLine(" DEN_BNR_CD = 'H' AND ")
            sw_sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "'")


            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除ワークのクリアに失敗しました（契約データ）"
                Exit Try
            End If


            '削除ワークにINSERT（契約データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'H',  ")
            sw_sql.AppendLine("HD.DATA_NO  ")
            sw_sql.AppendLine("FROM D45_KYK_HD AS HD  ")

            '売上のため追加
            sw_sql.AppendLine("---------------------------------- 売上H.請求締日")

            ' The dashed lines appended around this block are T-SQL line comments. They are
            ' harmless only because AppendLine ends each with a line break; if they were joined
            ' onto a line of SQL, the rest of that line would be commented out.
            sw_sql.AppendLine("LEFT JOIN( ")
            sw_sql.AppendLine("SELECT ")
            sw_sql.AppendLine(" KYK_DATA_NO, ")
            sw_sql.AppendLine(" MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            ' D11 holds the latest non-empty SIME_YMD for each KYK_DATA_NO among sales headers
            ' linked to a contract. A contract with no such sales gets NULL through the LEFT JOIN.
            sw_sql.AppendLine("FROM D11_URI_HD ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine(" KYK_DATA_NO <> 0 AND ")
            sw_sql.AppendLine(" SIME_YMD <> '' AND ")
            sw_sql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")
            sw_sql.AppendLine("GROUP BY  ")
            sw_sql.AppendLine(" KYK_DATA_NO ")
            sw_sql.AppendLine(") AS D11 ON ")
            sw_sql.AppendLine("D11.KYK_DATA_NO = HD.DATA_NO AND  ")
            sw_sql.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' ")
            sw_sql.AppendLine("---------------------------------- ")


            ' The customer balance row is joined by the contract's own SEQSK_CD. Its ST_SEZN_YMD
            ' is the bound for both billing tests in the second branch.
            sw_sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            sw_sql.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            sw_sql.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            sw_sql.AppendLine("WHERE  ")

            ' 削除時の条件
            '　契約データ全てに置いて
            '　　契約期間の終了が翌期（削除期間の対象年月より大きい値の場合　→ 削除されない）
            '　契約データ未売上の物の場合は上記の条件で（契約期間がその年月以下を対象としているため）
            '　　削除対象になる
            '　契約データ売上済の場合
            '　　〇社売締日があり、削除期間の締日を超えている　＝　削除されない
            '　　〇売上の締日が入っていない　＝　削除されない

            '未売上
            sw_sql.AppendLine("((HD.KYK_YMD = '' ")
            ' Substring(0, 6) takes the first six characters of m_DelSetlYmd for comparison with
            ' KIKAN_YM_TO. If the string is shorter than six characters, it throws, and the Catch
            ' returns -255 with the exception text.
            sw_sql.AppendLine(" AND HD.KIKAN_YM_TO <= '" & m_DelSetlYmd.Substring(0, 6) & "'  ")
            sw_sql.AppendLine(" ) OR ")
            sw_sql.AppendLine("")
            ' Second branch: contracts with a non-empty KYK_YMD must pass the same period test and
            ' one of the two billing tests chosen by KYK_URI_TYPE_FL. Contracts with any other
            ' flag value are not listed under this branch.
            sw_sql.AppendLine("(")
            sw_sql.AppendLine("　--契約期間終了の契約済み分ここから")
            sw_sql.AppendLine("  HD.KYK_YMD <> ''  ")
            sw_sql.AppendLine("  AND HD.KIKAN_YM_TO <= '" & m_DelSetlYmd.Substring(0, 6) & "'  ")

            '連動売上していて、
            sw_sql.AppendLine(" AND (")
            sw_sql.AppendLine(" --前受請求or定期売上の条件ここから")

            '[定期売上or前受請求] & [売締日有]&[売上の〇締日が削除期間内]
            sw_sql.AppendLine("  (HD.KYK_URI_TYPE_FL = " & 1 & "  ")
            sw_sql.AppendLine("   AND  HD.SIME_YMD <> '' AND HD.SIME_YMD <= ZAN.ST_SEZN_YMD  ) OR  ")

            '[受注売上] & [契約売上としている全ての売上データの締日(売上締日データなしの場合''として比較）]が削除期間内
            sw_sql.AppendLine("  (HD.KYK_URI_TYPE_FL = " & 0 & "  ")
            sw_sql.AppendLine("   AND IsNull(D11.MAX_SIME_YMD, '') <= ZAN.ST_SEZN_YMD ) ")
            sw_sql.AppendLine(" --前受請求or定期売上の条件ここまで")

            sw_sql.AppendLine("　 ) ")

            sw_sql.AppendLine(" --契約期間終了の契約済み分ここまで")
            sw_sql.AppendLine(")) ")
            sw_sql.AppendLine("")

            ' The company filter is ANDed after the outer parentheses, so it applies to both
            ' branches of the OR.
            sw_sql.AppendLine(" AND HD.KAISYA_CD = '" & gstrKaiCd & "'  ")


            Dim intSu2 As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu2) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（契約）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Lists receipts under code '6' without clearing first. A header needs a customer balance row
    ''' whose ST_SEZN_YMD is on or after its SIME_YMD, and a SIME_YMD on or before the Com06_DDto99
    ''' value of m_DelSetlYmd. A header without a balance row compares with NULL and is left out.
    ''' </summary>
    Private Function InsertDelWK_Nyk(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255

        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークにINSERT（入金データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            sw_sql.AppendLine("SELECT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'6',  ")
            sw_sql.AppendLine("HD.DATA_NO  ")
            sw_sql.AppendLine("FROM D71_NYUKN_HD AS HD  ")
            sw_sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            sw_sql.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            sw_sql.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            sw_sql.AppendLine("HD.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")
            sw_sql.AppendLine("HD.SIME_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")

            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入金）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function

    ''' <summary>
    ''' Lists payments under code '3' in the same way, using the supplier balance row in
    ''' M64_SIHSK_ZAN with ST_SHZN_YMD, and the same SIME_YMD cutoff through Com06_DDto99.
    ''' </summary>
    Private Function InsertDelWK_Sha(ByRef PO_ErrMsg As String) As Integer
        Dim RT As Integer = -255
        Dim sw_sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '削除ワークにINSERT（支払データ）
            sw_sql.Length = 0
            sw_sql.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            sw_sql.AppendLine("SELECT  ")
            sw_sql.AppendLine("'" & gstrKaiCd & "',  ")
            sw_sql.AppendLine("'3',  ")
            sw_sql.AppendLine("HD.DATA_NO  ")
            sw_sql.AppendLine("FROM D81_SHA_HD AS HD  ")
            sw_sql.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            sw_sql.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            sw_sql.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            sw_sql.AppendLine("WHERE  ")
            sw_sql.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            sw_sql.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")
            sw_sql.AppendLine("HD.SIME_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")

            Dim intSu As Integer
            If gcnnMain.RunSql(sw_sql.ToString, intSu) <> 0 Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（支払）"
                Exit Try
            End If

            RT = 0

        Catch ex As System.Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            '通常、ここを通過
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RT

    End Function
End Module
