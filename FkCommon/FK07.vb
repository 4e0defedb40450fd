Option Explicit On

'********************************************************************************
'*  モジュール名 : FK07
'*  処理         : 伝票入力で使うマスタの一覧（伝区・単位・課税区分）を配列とコンボに読み込む
'*  備考         : 戻り値 0:正常 15:該当データなし 負:エラー
'********************************************************************************
Public Module FK07

    ''' <summary>伝区（C06_DENKU）</summary>
    Public Structure gtypFK07Denku
        ''' <summary>
        ''' Loads master lists for slip entry. Each FK07_Set*Lst builds a SELECT, runs it through
        ''' ReadList, and copies the trimmed rows into the caller's array. If a combo is given, it
        ''' is filled through FillCombo with the name as text and the code as Tag. Every loader
        ''' returns ReadList's code: 0 with rows, 15 when the master has no data, -255 on any other
        ''' database result, with PO_ErrMsg set to match. The FK07_Get*Idx functions map a code back
        ''' to its array position. None of these functions catches exceptions, so conversion or
        ''' combo errors reach the caller.
        ''' </summary>
        Dim DENKU_CD As String          '伝区コード
        Dim DENKU_RM As String          '伝区略称
        ''' <summary>
        ''' Read with CInt, so a DBNull in this column makes the load throw.
        ''' </summary>
        Dim TANKA_FUGO As Integer       '単価符号
    End Structure

    ''' <summary>単位（M21_TANI）</summary>
    Public Structure gtypFK07Tani
        Dim TANI_CD As String
        Dim TANI_NM As String
    End Structure

    ''' <summary>課税区分（M01_KAZEI_HD）。MinSEKOU は税率の最も古い施行日</summary>
    Public Structure gtypFK07Kazei
        Dim KAZEI As String
        Dim KAZEI_RM As String
        ''' <summary>
        ''' Empty when the class has no rows in M01_KAZEI_BD, because the query wraps MIN in ISNULL.
        ''' </summary>
        Dim MinSEKOU As String
        ''' <summary>
        ''' The Kazei loader keeps both used and unused classes, so this value is the only way to
        ''' tell them apart.
        ''' </summary>
        Dim SIYO_KBN As FKDef.genmSiyoKbn
    End Structure

    ''' <summary>品種（M62_HIN_SYU）</summary>
    Public Structure gtypFK07Hinsyu
        Dim HIN_SYU_CD As String
        Dim HIN_SYU_RM As String
        Dim HIN_SYU_BNR As Integer
    End Structure

    '********************************************************************************
    '*  機能   : 伝票分類の伝区を読み込む
    '*  ref    : PI_DenBnrCd....伝票分類（C06_DENKU.DEN_BNR_CD）
    '*           PO_Cbo.........伝区コンボ（Nothing なら配列だけ）
    '*           PI_SiyoKbn.....FK02.FK02Siyokbn の値（1:使用中のみ 2:使用しないのみ 他:全て）
    '*           PI_Joken.......追加の条件（C06 を別名にした SQL 条件式）
    '*           PI_FirstBlank..コンボの先頭に空行を入れる
    '********************************************************************************
    Public Function FK07_SetDenkuLst(ByVal PI_DenBnrCd As String, ByRef PO_Denku() As gtypFK07Denku, ByRef PO_Cbo As Ctl_GcColorCombo,
                                     ByRef PO_ErrMsg As String, ByVal PI_SiyoKbn As Integer,
                                     Optional ByVal PI_Joken As String = "", Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        ' ReadList binds its values in order, so @p0 is FK01.gstrKaiCd and @p1 is the trimmed slip
        ' class.
        Dim strSql As String = "SELECT C06.DENKU_CD, C06.DENKU_RM, C06.TANKA_FUGO FROM C06_DENKU AS C06 WHERE C06.KAISYA_CD = @p0 AND C06.DEN_BNR_CD = @p1"
        ' A PI_SiyoKbn other than SiyoOn or SiyoOff adds no SIYO_KBN condition, so every row of
        ' the class is returned.
        If PI_SiyoKbn = FK02.FK02Siyokbn.SiyoOn Then strSql &= " AND C06.SIYO_KBN = 1"
        If PI_SiyoKbn = FK02.FK02Siyokbn.SiyoOff Then strSql &= " AND C06.SIYO_KBN = 0"
        ' PI_Joken is appended verbatim after AND, so it must refer to the table as C06. Blank or
        ' whitespace-only text adds nothing.
        If Trim(PI_Joken) <> "" Then strSql &= " AND " & PI_Joken
        ' Sorting by code fixes the order shared by the array and the combo. With PI_FirstBlank,
        ' array index i is combo index i+1.
        strSql &= " ORDER BY C06.DENKU_CD"

        Dim dt As DataTable = Nothing
        FK07_SetDenkuLst = ReadList(strSql, "伝区マスタ", PO_ErrMsg, dt, FK01.gstrKaiCd, Trim(PI_DenBnrCd))
        ' On 15 or -255 the function returns that code without touching PO_Denku or the combo, so
        ' their earlier contents remain.
        If FK07_SetDenkuLst <> 0 Then Exit Function

        ' ReDim without Preserve replaces the caller's array. A count of n rows gives indices 0 to
        ' n-1.
        ReDim PO_Denku(dt.Rows.Count - 1)
        For i As Integer = 0 To dt.Rows.Count - 1
            PO_Denku(i).DENKU_CD = CStr(dt.Rows(i)("DENKU_CD")).Trim
            PO_Denku(i).DENKU_RM = CStr(dt.Rows(i)("DENKU_RM")).Trim
            PO_Denku(i).TANKA_FUGO = CInt(dt.Rows(i)("TANKA_FUGO"))
        Next
        ' A Nothing combo makes FillCombo return at once, leaving only the array.
        FillCombo(PO_Cbo, dt, "DENKU_RM", "DENKU_CD", PI_FirstBlank)
    End Function

    '********************************************************************************
    '*  機能   : 単位を読み込む（PI_Joken は M21 を別名にした追加の条件）
    '********************************************************************************
    Public Function FK07_SetTaniLst(ByRef PO_Tani() As gtypFK07Tani, ByRef PO_Cbo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String,
                                    ByVal PI_Joken As String, ByVal PI_FirstBlank As Boolean) As Integer
        ' Only the company code is bound, and unlike the slip class loader there is no SIYO_KBN
        ' filter.
        Dim strSql As String = "SELECT M21.TANI_CD, M21.TANI_NM FROM M21_TANI AS M21 WHERE M21.KAISYA_CD = @p0"
        ' Follows the same rule as the slip class loader, except that the extra condition must use
        ' the M21 alias.
        If Trim(PI_Joken) <> "" Then strSql &= " AND " & PI_Joken
        strSql &= " ORDER BY M21.TANI_CD"

        Dim dt As DataTable = Nothing
        FK07_SetTaniLst = ReadList(strSql, "単位マスタ", PO_ErrMsg, dt, FK01.gstrKaiCd)
        If FK07_SetTaniLst <> 0 Then Exit Function

        ReDim PO_Tani(dt.Rows.Count - 1)
        For i As Integer = 0 To dt.Rows.Count - 1
            PO_Tani(i).TANI_CD = CStr(dt.Rows(i)("TANI_CD")).Trim
            PO_Tani(i).TANI_NM = CStr(dt.Rows(i)("TANI_NM")).Trim
        Next
        FillCombo(PO_Cbo, dt, "TANI_NM", "TANI_CD", PI_FirstBlank)
    End Function

    '********************************************************************************
    '*  機能   : 売上用または仕入用の課税区分を読み込む（M01_KAZEI_HD.ZEIBUN 1:売上 2:仕入）
    '********************************************************************************
    Public Function FK07_SetKazeiLst(ByVal PI_Zeibun As FKDef.genmZeibun, ByRef PO_Kazei() As gtypFK07Kazei, ByRef PO_Cbo As Ctl_GcColorCombo,
                                     ByRef PO_ErrMsg As String, ByVal PI_FirstBlank As Boolean) As Integer
        ' The correlated subquery takes the earliest SEKOU among the class's M01_KAZEI_BD rows.
        ' ISNULL turns "no rows" into an empty string, so CStr never sees DBNull in that column.
        Dim strSql As String = "SELECT M01.KAZEI, M01.KAZEI_RM, M01.SIYO_KBN," &
                               " ISNULL((SELECT MIN(BD.SEKOU) FROM M01_KAZEI_BD AS BD WHERE BD.KAZEI = M01.KAZEI), '') AS MIN_SEKOU" &
                               " FROM M01_KAZEI_HD AS M01 WHERE M01.ZEIBUN = @p0 ORDER BY M01.KAZEI"

        Dim dt As DataTable = Nothing
        ' The enum value plus one is bound to @p0, so enum value 0 queries ZEIBUN 1 and enum value
        ' 1 queries ZEIBUN 2. This query binds no company code.
        FK07_SetKazeiLst = ReadList(strSql, "課税区分マスタ", PO_ErrMsg, dt, CInt(PI_Zeibun) + 1)
        If FK07_SetKazeiLst <> 0 Then Exit Function

        ReDim PO_Kazei(dt.Rows.Count - 1)
        For i As Integer = 0 To dt.Rows.Count - 1
            PO_Kazei(i).KAZEI = CStr(dt.Rows(i)("KAZEI")).Trim
            PO_Kazei(i).KAZEI_RM = CStr(dt.Rows(i)("KAZEI_RM")).Trim
            PO_Kazei(i).MinSEKOU = CStr(dt.Rows(i)("MIN_SEKOU")).Trim
            PO_Kazei(i).SIYO_KBN = CType(CInt(dt.Rows(i)("SIYO_KBN")), FKDef.genmSiyoKbn)
        Next
        ' The combo shows KAZEI_RM with KAZEI as Tag. MinSEKOU and SIYO_KBN are kept only in the
        ' array.
        FillCombo(PO_Cbo, dt, "KAZEI_RM", "KAZEI", PI_FirstBlank)
    End Function

    '********************************************************************************
    '*  機能   : コードの配列位置（無ければ -1）
    '********************************************************************************
    Public Function FK07_GetDenkuIdx(ByRef PI_Denku() As gtypFK07Denku, ByVal PI_DenkuCd As String) As Integer
        ' Returning -1 for Nothing avoids FindIndex, which throws on a null array. Otherwise the
        ' result is the first matching index, or -1.
        If PI_Denku Is Nothing Then Return -1
        ' The stored codes were trimmed when loaded, so the argument is trimmed too. Trim of
        ' Nothing gives an empty string, and Trim runs again for each element.
        Return Array.FindIndex(PI_Denku, Function(d) d.DENKU_CD = Trim(PI_DenkuCd))
    End Function

    Public Function FK07_GetHinsyuIdx(ByRef PI_Hinsyu() As gtypFK07Hinsyu, ByVal PI_HinSyuCd As String) As Integer
        If PI_Hinsyu Is Nothing Then Return -1
        ' Uses the same lookup rule as FK07_GetDenkuIdx, applied to the product-type code.
        Return Array.FindIndex(PI_Hinsyu, Function(d) d.HIN_SYU_CD = Trim(PI_HinSyuCd))
    End Function

    Public Function FK07_GetKazeiIdx(ByRef PI_Kazei() As gtypFK07Kazei, ByVal PI_KazeiCd As String) As Integer
        If PI_Kazei Is Nothing Then Return -1
        ' Uses the same lookup rule, applied to the KAZEI code.
        Return Array.FindIndex(PI_Kazei, Function(d) d.KAZEI = Trim(PI_KazeiCd))
    End Function

    '一覧の読込（PI_Values を @p0, @p1… に渡す）
    Private Function ReadList(ByVal PI_Sql As String, ByVal PI_MstNm As String, ByRef PO_ErrMsg As String, ByRef PO_Dt As DataTable,
                              ByVal ParamArray PI_Values() As Object) As Integer
        ' Cleared first, so a successful read leaves no message from an earlier call.
        PO_ErrMsg = ""
        Dim ds As New DataSet
        Select Case FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "", PI_Values)
            Case Com01Def.Com01Err.Ok
                ' Only the first table is used, and PO_Dt is left untouched on the 15 and -255
                ' paths.
                PO_Dt = ds.Tables(0)
                Return 0
            ' Inv is reported as a master with no data: code 15 and a not-registered message.
            Case Com01Def.Com01Err.Inv
                PO_ErrMsg = PI_MstNm & "にデータが登録されていません。"
                Return 15
            ' Every other adapter result maps to -255 with a read-failure message.
            Case Else
                PO_ErrMsg = PI_MstNm & "の読み込みに失敗しました。"
                Return -255
        End Select
    End Function

    'コンボに 名称(表示)・コード(Tag) を入れて先頭を選ぶ
    Private Sub FillCombo(ByVal PO_Cbo As Ctl_GcColorCombo, ByVal PI_Dt As DataTable, ByVal PI_TextCol As String, ByVal PI_TagCol As String, ByVal PI_FirstBlank As Boolean)
        If PO_Cbo Is Nothing Then Exit Sub
        PO_Cbo.Items.Clear()
        ' The blank item has empty text and an empty Tag, and it shifts every row down one index.
        If PI_FirstBlank Then PO_Cbo.AddList("", "")
        For Each dr As DataRow In PI_Dt.Rows
            PO_Cbo.AddList(CStr(dr(PI_TextCol)).Trim, CStr(dr(PI_TagCol)).Trim)
        Next
        ' Selects the blank item when PI_FirstBlank is set, otherwise the first row.
        PO_Cbo.SelectedIndex = 0
    End Sub

End Module
