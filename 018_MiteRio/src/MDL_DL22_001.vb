' Builds and runs the SQL that lists order headers for selection and then loads the line details
' of the chosen headers, sets PURCHASE_FL on a header, and saves or restores print settings under
' the "DL22" key. The search conditions live in m_Joken. SubMakeJokenSql turns them into the
' shared m_JokenSql fragment, which GetData_Denpyo splices into its WHERE clause and uses to fill
' m_dtDenpyo. GetData_Meisai does not use m_Joken; it reads HDATA_NO values from m_dtPrintOn, so
' that table must be filled before it is called, and the result goes to m_dtMeisai. The Consignnee
' and print-flag fields travel between m_Joken and FK01 only through ReadUnyo_Kyoyu and
' WriteUnyo_Kyoyu.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient

Module MDL_DL22_001

    ''' <summary>
    ''' Holds both the header-search conditions and the print settings; an empty string in a search
    ''' field means that no condition is added for it.
    ''' </summary>
    Structure Joken

        ''' <summary>
        ''' Picks the PURCHASE_FL filter: Yet adds PURCHASE_FL = '0', Already adds '1', and All adds
        ''' nothing.
        ''' </summary>
        Dim HakkoKbn As enmHakkoKbn
        Dim HDataNo As String
        ''' <summary>
        ''' Change-date bounds go through Com06_DayFmt, and then a time of day is appended so that
        ''' the whole end day is included.
        ''' </summary>
        Dim ChgYmdFr As String
        Dim ChgYmdTo As String

        ''' <summary>
        ''' None of the Consignnee fields reach any SQL in this module; they are only loaded by
        ''' ReadUnyo_Kyoyu and saved by WriteUnyo_Kyoyu.
        ''' </summary>
        Dim Consignnee_Nm1 As String
        Dim Consignnee_Nm2 As String
        Dim Consignnee_Adr1 As String
        Dim Consignnee_Adr2 As String
        Dim Consignnee_Adr3 As String
        Dim Consignnee_Adr4 As String
        Dim Consignnee_Tel As String
        Dim Consignnee_Fax As String
        Dim UseSignGazo As Boolean
        ''' <summary>
        ''' Stored as the enum's integer value in text form, for example Zero is saved as "1".
        ''' </summary>
        Dim SurInjiDecZero As enmInjiDecimalZero
        Dim TankaInjiDecZero As enmInjiDecimalZero
        Dim InjiHinCd As Boolean
        Dim InjiHinNm2 As Boolean

        ''' <summary>
        ''' Number-range bounds are checked with Trim, so a value of only spaces adds no condition,
        ''' but a non-blank value is passed to Com06_ForSql untrimmed.
        ''' </summary>
        Dim HtuNoFr As String
        Dim HtuNoTo As String
        Dim HtuYmdFr As String
        Dim HtuYmdTo As String
        Dim JyuNoFr As String
        Dim JyuNoTo As String
        Dim SirskCd As String
        ''' <summary>
        ''' Each _Like field is wrapped as '%value%' and compared with LOWER on both sides, so it
        ''' matches any position regardless of case.
        ''' </summary>
        Dim SirskNm_Like As String
        Dim ChokusoCd As String
        Dim ChokusoNm_Like As String
        Dim JigyouCd As String
        Dim BukaCd As String
        Dim TanCd As String
        Dim Tekiyou_Like As String
        Dim HinCd As String
        Dim HinNm_Like As String
        Dim Kenmei_Like As String
        Dim Bikou_Like As String
        ''' <summary>
        ''' MarkOn filters on B.CHECK_MK = 1, MarkOff on 0, and All adds no condition.
        ''' </summary>
        Dim Mark As enmMark
        Dim Inpman As String


        Dim SortSirskCd As Boolean

        ''' <summary>
        ''' Resets the conditions to defaults: not yet issued, all marks, and both print flags on.
        ''' </summary>
        Sub Initialize()
            Me.HakkoKbn = enmHakkoKbn.Yet
            Me.HDataNo = ""
            Me.ChgYmdFr = ""
            Me.ChgYmdTo = ""

            Consignnee_Nm1 = ""
            Consignnee_Nm2 = ""
            Consignnee_Adr1 = ""
            Consignnee_Adr2 = ""
            Consignnee_Adr3 = ""
            Consignnee_Adr4 = ""
            Consignnee_Tel = ""
            Consignnee_Fax = ""
            UseSignGazo = False
            SurInjiDecZero = enmInjiDecimalZero.Nasi
            TankaInjiDecZero = enmInjiDecimalZero.Nasi
            InjiHinCd = True
            InjiHinNm2 = True
            ' ReadUnyo_Kyoyu writes into the module-level m_Joken, not into Me, so the stored
            ' settings land on this instance only when Initialize is called on m_Joken. It runs
            ' after the print defaults are set, so any stored value overrides them.
            ReadUnyo_Kyoyu()
            HtuNoFr = ""
            HtuNoTo = ""
            HtuYmdFr = ""
            HtuYmdTo = ""
            JyuNoFr = ""
            JyuNoTo = ""
            SirskCd = ""
            SirskNm_Like = ""
            ChokusoCd = ""
            ChokusoNm_Like = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            Tekiyou_Like = ""
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            Mark = enmMark.All
            Inpman = ""

            Me.SortSirskCd = False
        End Sub

    End Structure

    ''' <summary>
    ''' Every fragment that SubMakeJokenSql appends ends in " AND ", so the caller must append one
    ''' final condition to close the chain.
    ''' </summary>
    Public m_JokenSql As New Text.StringBuilder

    ''' <summary>
    ''' The integer values are not persisted here; the enum only drives the Select Case in
    ''' SubMakeJokenSql.
    ''' </summary>
    Public Enum enmHakkoKbn As Integer
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>
    ''' Saved and read back as "0" or "1" through the unyo settings.
    ''' </summary>
    Public Enum enmInjiDecimalZero As Integer
        Nasi = 0
        Zero = 1
    End Enum

    Public Enum enmMark As Integer
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    '#######################################################################################
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        '#######################################################################################

        Dim SQLtxt As New Text.StringBuilder
        ' -255 stays the result on every failure path, including exceptions; only a complete run
        ' reaches 0.
        GetData_Denpyo = -255

        Try
            PO_ErrMsg = ""

            '-- EXEC SQL --
            SQLtxt.Length = 0

            ' The DISTINCT query is wrapped as derived table A so that the ORDER BY applies to the
            ' de-duplicated rows.
            SQLtxt.AppendLine("SELECT A.* FROM ")
            SQLtxt.AppendLine("(")
            ' The inner join to D22_HTU_BD yields one row per body line, and every selected column
            ' comes from the header or staff tables, so DISTINCT folds the result back to one row
            ' per header.
            SQLtxt.AppendLine("SELECT DISTINCT ")
            SQLtxt.AppendLine(" H.DEN_YMD, ")
            SQLtxt.AppendLine(" H.HDATA_NO, ")
            SQLtxt.AppendLine(" H.HTU_NO, ")
            SQLtxt.AppendLine(" H.SIRSK_CD, ")
            SQLtxt.AppendLine(" H.SIRSK_NM1, ")
            SQLtxt.AppendLine(" H.CHOKUSO_NM1, ")
            SQLtxt.AppendLine(" H.JYU_NO, ")
            SQLtxt.AppendLine(" H.NOUKI_YMD, ")
            SQLtxt.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            SQLtxt.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")

            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" D21_HTU_HD AS H ")
            ' Each join repeats the company-code match, so rows from other companies with the same
            ' keys cannot pair up.
            SQLtxt.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQLtxt.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' Staff tables are LEFT JOINed and wrapped in IsNull, so a header with no matching
            ' staff still appears, with '' as the name.
            SQLtxt.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQLtxt.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '２．条件を設定
            SubMakeJokenSql(PO_ErrMsg)

            SQLtxt.AppendLine("WHERE ")
            SQLtxt.Append(m_JokenSql)
            ' Closes the trailing " AND " of the fragment. With only HDataNo = "123" set and Yet
            ' chosen, the clause reads: SK.GAIKOKU_FL = 1 AND B.DENKU_CD <> 091 AND H.HDATA_NO =
            ' '123' AND APPROVAL_FL = 4 AND H.PURCHASE_FL = '0' AND H.HTU_STATE = 2 AND
            ' H.KAISYA_CD = company.
            SQLtxt.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQLtxt.AppendLine(") AS A ")

            SQLtxt.AppendLine(" ORDER BY ")
            ' Newest document date first, and within one date the highest HTU_NO first.
            SQLtxt.AppendLine(" A.DEN_YMD DESC, A.HTU_NO DESC ")

            '既に読込済ならば一旦クリア
            Try
                ' DataTableCollection.Remove throws when no table with that name exists, so the
                ' empty Catch lets the first call go on while repeat calls replace the old table.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception

            End Try

            ' A negative result from ExecuteAdapter counts as failure; the function then returns
            ' -255 with a fixed message.
            If FK01.gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Function
            End If

            ' Keeps the same DataTable object that PO_ds now holds, so other code can read the
            ' listing through m_dtDenpyo.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            GetData_Denpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' function and its module after the exception text.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    '#######################################################################################
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        '#######################################################################################

        m_JokenSql.Length = 0
        Dim ds As New DataSet
        ' No path in this function fails, so it always returns 0 once it reaches the end.
        SubMakeJokenSql = -255

        With m_Joken

            '国位置パラメータコントロール	
            'WHERE	SK.GAIKOKU_FL = 1	
            m_JokenSql.AppendLine(" SK.GAIKOKU_FL = 1 AND ")

            '入力ﾌｫｰﾑ指定(0:通常入力 , 1:発注行入力) 
            'WHERE	B.DENKU_CD <> 91	
            m_JokenSql.AppendLine(" B.DENKU_CD <> 091 AND ")

            '発注番号
            'AND	H.HDATA_NO = HDATA_NO	
            If .HDataNo <> "" Then
                ' Single quotes are doubled before the value is placed inside a SQL string
                ' literal.
                m_JokenSql.AppendLine(" H.HDATA_NO = '" & .HDataNo.Replace("'", "''") & "' AND ")
            End If

            'AND	H.APPROVAL_FL = 4	
            m_JokenSql.AppendLine(" APPROVAL_FL = 4 ")

            '発行区分(0:未発行,1:発行済み)	
            m_JokenSql.AppendLine(" AND ")
            ' For All, no PURCHASE_FL text is added, and the chain still continues with the
            ' HTU_STATE fragment.
            Select Case .HakkoKbn
                Case enmHakkoKbn.Yet
                    'H.PURCHASE_FL = '0'	
                    m_JokenSql.AppendLine(" H.PURCHASE_FL = '0' AND ")
                Case enmHakkoKbn.Already
                    'H.PURCHASE_FL = '1'	
                    m_JokenSql.AppendLine(" H.PURCHASE_FL = '1' AND ")
            End Select

            '発注状態	
            'AND	H.HTU_STATE = 2	
            m_JokenSql.AppendLine(" H.HTU_STATE = 2 AND ")
            '変更日
            If .ChgYmdFr <> "" Then
                'AND	H.CHG_YMD >= CHGYMD_FR	
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & CStr(Com06_DayFmt(.ChgYmdFr)).Replace("'", "''") & " 00:00:00' AND ")
            End If
            ' For example, a ChgYmdTo value becomes Com06_DayFmt(value) followed by " 23:59:59",
            ' which covers the last day up to its final second.
            If .ChgYmdTo <> "" Then
                'AND	H.CHG_YMD <= CHGYMD_TO	
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & CStr(Com06_DayFmt(.ChgYmdTo)).Replace("'", "''") & " 23:59:59' AND ")
            End If

            '-- 発注番号
            If .HtuNoFr.Trim <> "" Then
                'AND	H.HTU_NO >= HTU_NO_FR	
                m_JokenSql.AppendLine(" H.HTU_NO >= '" & Com06_ForSql(.HtuNoFr, False) & "' AND ")
            End If
            ' Both bounds are inclusive and compared as strings; either one can be given alone.
            If .HtuNoTo.Trim <> "" Then
                'AND	H.HTU_NO <= HTU_NO_TO	
                m_JokenSql.AppendLine(" H.HTU_NO <= '" & Com06_ForSql(.HtuNoTo, False) & "' AND ")
            End If

            '-- 発注日
            If .HtuYmdFr <> "" Then
                'AND	H.DEN_YMD >= HTU_YMD_FR	
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & .HtuYmdFr.Replace("'", "''") & "' AND ")
            End If
            ' Unlike the change dates, the document-date bounds are used exactly as entered, with
            ' no Com06_DayFmt step and no time part.
            If .HtuYmdTo <> "" Then
                'AND	H.DEN_YMD <= HTU_YMD_TO	
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & .HtuYmdTo.Replace("'", "''") & "' AND ")
            End If
            '-- 受注番号
            If .JyuNoFr.Trim <> "" Then
                'AND	H.JYU_NO >= JYU_NO_FR	
                m_JokenSql.AppendLine(" H.JYU_NO >= '" & Com06_ForSql(.JyuNoFr, False) & "' AND ")
            End If
            ' Same inclusive range handling as HTU_NO, applied to JYU_NO.
            If .JyuNoTo.Trim <> "" Then
                'AND	H.JYU_NO <= JYU_NO_TO	
                m_JokenSql.AppendLine(" H.JYU_NO <= '" & Com06_ForSql(.JyuNoTo, False) & "' AND ")
            End If
            '社コード	
            If .SirskCd <> "" Then
                'AND	H.SIRSK_CD = SIRSK_CD	
                m_JokenSql.AppendLine(" H.SIRSK_CD = '" & .SirskCd.Replace("'", "''") & "' AND ")
            End If
            '-- 社名
            If .SirskNm_Like <> "" Then
                'AND	( H.SIRSK_NM1 LIKE ?? OR H.SIRSK_NM2 LIKE ?? ) 
                m_JokenSql.AppendLine(" (LOWER(H.SIRSK_NM1) LIKE LOWER('%" & Com06_ForSql(.SirskNm_Like, False) & "%') OR  LOWER(H.SIRSK_NM2) LIKE LOWER('%" & Com06_ForSql(.SirskNm_Like, False) & "%')) AND ")
            End If

            '直送先コード	
            If .ChokusoCd <> "" Then
                'AND	H.CHOKUSO_CD = CHOKUSO_CD	
                m_JokenSql.AppendLine(" H.CHOKUSO_CD = '" & .ChokusoCd.Replace("'", "''") & "' AND ")
            End If
            '-- 直送先名
            If .ChokusoNm_Like <> "" Then
                'AND	( H.CHOKUSO_NM1 LIKE ?? OR H.CHOKUSO_NM2 LIKE ?? ) 
                m_JokenSql.AppendLine(" (LOWER(H.CHOKUSO_NM1) LIKE LOWER('%" & Com06_ForSql(.ChokusoNm_Like, False) & "%') OR  LOWER(H.CHOKUSO_NM2) LIKE LOWER('%" & Com06_ForSql(.ChokusoNm_Like, False) & "%')) AND ")
            End If

            '事業ｺｰﾄﾞ	
            If .JigyouCd <> "" Then
                'AND	H.JIGYOU_CD = JIGYOU_CD	
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & .JigyouCd.Replace("'", "''") & "' AND ")
            End If
            '課コード	
            If .BukaCd <> "" Then
                'AND	H.BUKA_CD = BUKA_CD	
                m_JokenSql.AppendLine(" H.BUKA_CD = '" & .BukaCd.Replace("'", "''") & "' AND ")
            End If
            '担当ｺｰﾄﾞ	
            If .TanCd <> "" Then
                'AND	H.TAN_CD = TAN_CD	
                m_JokenSql.AppendLine(" H.TAN_CD = '" & .TanCd.Replace("'", "''") & "' AND ")
            End If
            '摘要
            If .Tekiyou_Like <> "" Then
                'AND	( H.TEKI_NM1 LIKE ?? OR H.TEKI_NM2 LIKE ?? ) 
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER('%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR  LOWER(H.TEKI_NM2) LIKE LOWER('%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            End If

            '-- 品コード
            If .HinCd <> "" Then
                'AND	B.HIN_CD = HIN_CD	
                m_JokenSql.AppendLine(" B.HIN_CD = '" & .HinCd.Replace("'", "''") & "' AND ")
            End If
            '-- 品名
            If .HinNm_Like <> "" Then
                'AND	( B.HIN_NM1 LIKE ?? OR B.KIKAKU LIKE ?? ) 
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER('%" & Com06_ForSql(.HinNm_Like, False) & "%') OR  LOWER(B.KIKAKU) LIKE LOWER('%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
            End If

            '件名	
            If .Kenmei_Like <> "" Then
                'AND	H.KENMEI LIKE ??	
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER('%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
            End If
            '-- 備考
            If .Bikou_Like <> "" Then
                'AND	B.BIKOU LIKE ??	
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER('%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If

            'マーク設定	
            'AND	B.CHECK_MK = MARKKBN	
            If .Mark = enmMark.MarkOn Then
                ' Mark All matches neither branch, so no CHECK_MK condition is added.
                m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
            ElseIf .Mark = enmMark.MarkOff Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End If

            '-- 入力者
            If .Inpman <> "" Then
                'AND	H.INPMAN = INPMAN	
                m_JokenSql.AppendLine(" H.INPMAN = '" & .Inpman.Replace("'", "''") & "' AND ")
            End If
        End With

        SubMakeJokenSql = 0

    End Function

    '#######################################################################################
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        '#######################################################################################

        Dim SQLtxt As New Text.StringBuilder
        ' Uses the same -255/0 return convention and error-message form as GetData_Denpyo.
        GetData_Meisai = -255

        Try
            PO_ErrMsg = ""

            '-- EXEC SQL --
            SQLtxt.Length = 0

            ' There is no DISTINCT here, so the result has one row per body line, with the header,
            ' supplier, currency and staff columns repeated on each row.
            SQLtxt.AppendLine("SELECT ")

            SQLtxt.AppendLine(" H.DEN_YMD, ")
            SQLtxt.AppendLine(" H.HDATA_NO, ")
            SQLtxt.AppendLine(" H.HTU_NO, ")
            SQLtxt.AppendLine(" H.SIRSK_NM1, ")
            SQLtxt.AppendLine(" H.SIRSK_NM2, ")

            ' The aliases keep the two address sets apart: the SIRSK_ columns come from master
            ' M42_SIRSK, and the CHOKUSO_ columns come from the header itself.
            SQLtxt.AppendLine(" SK.ADR1 AS SIRSK_ADR1, ")
            SQLtxt.AppendLine(" SK.ADR2 AS SIRSK_ADR2, ")
            SQLtxt.AppendLine(" SK.ADR3 AS SIRSK_ADR3, ")
            SQLtxt.AppendLine(" SK.ADR4 AS SIRSK_ADR4, ")
            SQLtxt.AppendLine(" SK.TELNO AS SIRSK_TEL, ")
            SQLtxt.AppendLine(" SK.FAXNO AS SIRSK_FAX, ")

            SQLtxt.AppendLine(" H.GOTANTOU, ")

            SQLtxt.AppendLine(" H.CHOKUSO_NM1, ")
            SQLtxt.AppendLine(" H.CHOKUSO_NM2, ")

            SQLtxt.AppendLine(" H.ADR1 AS CHOKUSO_ADR1, ")
            SQLtxt.AppendLine(" H.ADR2 AS CHOKUSO_ADR2, ")
            SQLtxt.AppendLine(" H.ADR3 AS CHOKUSO_ADR3, ")
            SQLtxt.AppendLine(" H.ADR4 AS CHOKUSO_ADR4, ")
            SQLtxt.AppendLine(" H.TELNO AS CHOKUSO_TEL, ")
            SQLtxt.AppendLine(" H.FAXNO AS CHOKUSO_FAX, ")

            SQLtxt.AppendLine(" H.NOUKI_YMD, ")
            SQLtxt.AppendLine(" H.SHIP_VIA, ")

            SQLtxt.AppendLine(" H.TEKI_NM1, ")
            SQLtxt.AppendLine(" H.TEKI_NM2, ")
            SQLtxt.AppendLine(" H.TUKA_CD, ")

            SQLtxt.AppendLine(" B.DENKU_CD, ")
            SQLtxt.AppendLine(" B.LINE_NO, ")
            SQLtxt.AppendLine(" B.SUR, ")
            SQLtxt.AppendLine(" B.TANI_NM, ")
            SQLtxt.AppendLine(" B.HIN_CD, ")
            SQLtxt.AppendLine(" B.HIN_NM1, ")
            SQLtxt.AppendLine(" B.KIKAKU, ")
            SQLtxt.AppendLine(" B.GAI_TANKA, ")
            SQLtxt.AppendLine(" B.GAI_KIN, ")
            SQLtxt.AppendLine(" B.NOUKI_YMD AS MEI_NOUKI_YMD, ")

            SQLtxt.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            SQLtxt.AppendLine(" IsNull(TN.ALPHA_NM, '') AS ALPHA_NM, ")
            ' The M10_SIRSK_HIN_INSATU join needs both the header's SIRSK_CD and the line's
            ' HIN_CD, and gives '' when no such pair exists.
            SQLtxt.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            SQLtxt.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            SQLtxt.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
            SQLtxt.AppendLine(" IsNull(TN.GAZO_FILE_NM, '') AS GAZO_FILE_NM, ")

            ' Missing currency rows give 0 for both digit counts and '' for the symbol.
            SQLtxt.AppendLine(" IsNull(TU.TANKA_KETA, 0) AS TANKA_KETA, ")
            SQLtxt.AppendLine(" IsNull(TU.KIN_KETA, 0) AS KIN_KETA, ")
            SQLtxt.AppendLine(" IsNull(TU.TUKA_KIGO, '') AS TUKA_KIGO ")

            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" D21_HTU_HD AS H ")
            SQLtxt.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQLtxt.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQLtxt.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQLtxt.AppendLine(" LEFT JOIN M65_TUKA AS TU ON TU.TUKA_CD = H.TUKA_CD AND TU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQLtxt.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS INS ON INS.SIRSK_CD = H.SIRSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQLtxt.AppendLine("WHERE ")

            ' Uses the same DENKU_CD exclusion as the listing, and also drops the line whose
            ' LINE_NO equals FK01.gunyTAX_LAST_LINE_NO.
            SQLtxt.AppendLine(" B.DENKU_CD <> 091 AND ")
            SQLtxt.AppendLine(" B.LINE_NO <> " & FK01.gunyTAX_LAST_LINE_NO & " AND ")

            Dim work As String = ""
            ' Joins the HDATA_NO values of m_dtPrintOn with commas and no quotes; for example,
            ' rows 15 and 22 give "15,22", which becomes IN (15,22). m_dtPrintOn must already hold
            ' at least one row.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    work = m_dtPrintOn.Rows(i)("HDATA_NO")
                Else
                    work = work & "," & m_dtPrintOn.Rows(i)("HDATA_NO")
                End If
            Next
            SQLtxt.AppendLine(" (H.HDATA_NO IN (" & work & ")) AND  ")


            SQLtxt.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQLtxt.AppendLine(" ORDER BY ")
            ' Groups the lines under their header in the listing's date order, with the lines of
            ' each header in ascending LINE_NO.
            SQLtxt.AppendLine(" H.DEN_YMD DESC, H.HDATA_NO DESC, B.LINE_NO ASC ")

            '既に読込済ならば一旦クリア
            Try
                ' Same drop-then-reload pattern as for "Denpyo", applied to "Meisai".
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception

            End Try

            ' A negative adapter result is reported as a failure to read the line data.
            If FK01.gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Function
            End If

            ' Published for other code through m_dtMeisai, in the same way as m_dtDenpyo.
            m_dtMeisai = PO_ds.Tables("Meisai")

            GetData_Meisai = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 on success, and -255 when RunSql returns a non-zero value or when an exception
    ''' occurs.
    ''' </summary>
    Public Function UpdateFl_PurchaseOrder(ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        '   PURCHASE ORDER発行ﾌﾗｸﾞを更新  

        Dim SQLtxt As New Text.StringBuilder
        UpdateFl_PurchaseOrder = -255

        Try
            PO_ErrMsg = ""

            '-- EXEC SQL --
            SQLtxt.Length = 0
            ' After this update the header no longer matches the Yet filter (PURCHASE_FL = '0')
            ' and is listed under Already instead.
            SQLtxt.AppendLine("UPDATE D21_HTU_HD SET PURCHASE_FL = 1 WHERE HDATA_NO = " & PI_HDataNo & " AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            If FK01.gcnnMain.RunSql(SQLtxt.ToString, 0) <> 0 Then
                PO_ErrMsg = "PURCHASE ORDER発行ﾌﾗｸﾞの更新に失敗しました"
                Exit Function
            End If

            UpdateFl_PurchaseOrder = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '#######################################################################
    Public Sub ReadUnyo_Kyoyu()
        '#######################################################################

        Dim ErrMsg As String = ""

        ' The outer Catch is empty, so a failure stops the remaining reads without any report;
        ' ErrMsg is filled by each call but never checked.
        Try
            Dim OutData As String = ""
            ' OutData is reset to "" before each read, so a read that returns nothing leaves ""
            ' rather than the previous key's value.
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_NM1", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Nm1 = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_NM2", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Nm2 = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_ADR1", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Adr1 = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_ADR2", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Adr2 = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_ADR3", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Adr3 = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_ADR4", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Adr4 = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_TEL", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Tel = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "CONSIGNNEE_FAX", OutData, ErrMsg, "", "", "")
            m_Joken.Consignnee_Fax = OutData

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "USE_SIGN_GAZO", OutData, ErrMsg, "", "", "")
            ' Only the exact text "1" turns the flag on; any other value, including "", turns it
            ' off.
            If OutData = "1" Then
                m_Joken.UseSignGazo = True
            Else
                m_Joken.UseSignGazo = False
            End If

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "SUR_INJI_DEC_ZERO", OutData, ErrMsg, "", "", "")
            ' CInt on "" or on non-numeric text throws, and the inner Catch leaves the value as it
            ' was. Option Strict Off allows the Integer to be assigned to the enum, for example
            ' "1" gives Zero.
            Try
                m_Joken.SurInjiDecZero = CInt(OutData)
            Catch ex As Exception

            End Try

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "TANKA_INJI_DEC_ZERO", OutData, ErrMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(OutData)
            Catch ex As Exception

            End Try

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "INJI_HIN_CD", OutData, ErrMsg, "", "", "")
            ' Only the exact text "0" turns the flag off, so a missing setting keeps the default
            ' of True.
            If OutData = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If

            OutData = ""
            FK01.FK01_GetUnyoInfoOne("DL22", "", "INJI_HIN_NM2", OutData, ErrMsg, "", "", "")
            If OutData = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If

        Catch ex As Exception

        End Try

    End Sub
    '#######################################################################
    Public Sub WriteUnyo_Kyoyu()
        '#######################################################################
        Dim ErrMsg As String = ""
        ' Writes the same keys that ReadUnyo_Kyoyu reads, encoding booleans as "1" or "0", so a
        ' save followed by a read gives back the same values. Errors are swallowed here as well.
        Try
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_NM1", m_Joken.Consignnee_Nm1, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_NM2", m_Joken.Consignnee_Nm2, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_ADR1", m_Joken.Consignnee_Adr1, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_ADR2", m_Joken.Consignnee_Adr2, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_ADR3", m_Joken.Consignnee_Adr3, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_ADR4", m_Joken.Consignnee_Adr4, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_TEL", m_Joken.Consignnee_Tel, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "CONSIGNNEE_FAX", m_Joken.Consignnee_Fax, ErrMsg, True, True, "", "", "")
            If m_Joken.UseSignGazo Then
                FK01.FK01_WriteUnyoInfo("DL22", "", "USE_SIGN_GAZO", "1", ErrMsg, True, True, "", "", "")
            Else
                FK01.FK01_WriteUnyoInfo("DL22", "", "USE_SIGN_GAZO", "0", ErrMsg, True, True, "", "", "")
            End If
            ' The enum is converted to its integer text, for example Zero becomes "1", which
            ' matches the CInt parse on reading.
            FK01.FK01_WriteUnyoInfo("DL22", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, ErrMsg, True, True, "", "", "")
            FK01.FK01_WriteUnyoInfo("DL22", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, ErrMsg, True, True, "", "", "")
            ' Writing "0" here is the only way the reader will turn this flag off.
            If m_Joken.InjiHinCd Then
                FK01.FK01_WriteUnyoInfo("DL22", "", "INJI_HIN_CD", "1", ErrMsg, True, True, "", "", "")
            Else
                FK01.FK01_WriteUnyoInfo("DL22", "", "INJI_HIN_CD", "0", ErrMsg, True, True, "", "", "")
            End If
            If m_Joken.InjiHinNm2 Then
                FK01.FK01_WriteUnyoInfo("DL22", "", "INJI_HIN_NM2", "1", ErrMsg, True, True, "", "", "")
            Else
                FK01.FK01_WriteUnyoInfo("DL22", "", "INJI_HIN_NM2", "0", ErrMsg, True, True, "", "", "")
            End If

        Catch ex As Exception

        End Try
    End Sub
End Module
