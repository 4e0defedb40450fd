Option Strict On
Option Explicit On

''' <summary>
''' Reads and writes contract slips: a header row in D45_KYK_HD with body lines in D46_KYK_BD, plus
''' the linked billing totals in R12_SEIQ, clearing rows in D16_URI_KESI, a flag on the customer
''' master M32_TOKSK, and the history tables. Every statement goes through the single Com01 object
''' given to the constructor. The data methods catch their own exceptions and report through an
''' Integer return code plus PO_ErrMsg. The public write methods either open and close their own
''' transaction or, with PI_CanCommit False, run inside one the caller already began.
''' </summary>
Public Class CLS_D45_Kyk
    Private Const C_CLASS_NAME As String = "CLS_D45_Kyk"
    '//=============================================================
    '//  フィールド
    '//=============================================================
    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用
    ''' <summary>
    ''' Search filters read by MakeSqlRead. GetDenpyoLst uses it exactly as the caller left it.
    ''' GetOneDenpyo calls Initialize on it and then sets DataNo_Fr, DataNo_To and MeiSeq, so any
    ''' filters or OrderBy set before that call are gone afterwards.
    ''' </summary>
    Public m_Joken As gtypSearch                                        '検索条件

    '//=============================================================
    '//  コンストラクタ
    '//=============================================================
    Public Sub New(ByRef PI_Com01 As Com01)
        ' A Nothing argument is refused here with an exception. Every later m_Com01 call in the
        ' class can therefore assume the object exists.
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_D45_Kyk初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        ' Puts every filter at its "not used" value (0, -1 or empty). A fresh instance therefore
        ' selects all contracts of the company until the caller fills m_Joken.
        m_Joken.Initialize()
    End Sub

    '//=============================================================
    '//  契約伝票の読込
    '//=============================================================
    Public Function GetOneDenpyo(PI_DataNo As Integer, ByRef PO_Struct As gtypKykHd, ByRef PO_ErrMsg As String, _
                                     Optional PI_GetHdOnly As Boolean = False, Optional PI_meiSeq As Integer = -1) As Integer
        ' Loads one contract into PO_Struct and returns RTN_OK, RTN_INV when no header matches, or
        ' RTN_ERR with PO_ErrMsg set. The header is always loaded, and its body lines too unless
        ' PI_GetHdOnly is set. Two queries fill one DataSet: first the header/body join from
        ' MakeSqlRead, then the sales-slip rows that refer back to this contract. SetToStructBd
        ' later matches those sales rows to each body line by line sequence.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim Sql As String
        Dim L_dsRead As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            With m_Joken
                ' Initialize clears all other filters, so only the data number and optionally the
                ' line sequence restrict the query. Setting Fr and To to the same value turns the
                ' two range tests into an equality. A PI_DataNo of 0 makes MakeSqlRead skip both
                ' tests, because 0 is the "no filter" value.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
                ' With the default -1 no B.MEI_SEQ condition is added. Any other value keeps only
                ' that one body line in the join, so Bd ends up with at most that line.
                .MeiSeq = PI_meiSeq
                Sql = MakeSqlRead(PI_GetHdOnly)
            End With

            '//----------------------------------------------
            '//  SQLを実行
            '//----------------------------------------------
            L_dsRead = New DataSet
            ' The contract rows read here are what the code below reads as Tables(0). The later
            ' sales query goes into a separate table named uri in the same DataSet.
            R = m_Com01.ExecuteAdapter(Sql, L_dsRead, "")

            Select Case R
                '//----------------------------------------------
                '//  読込成功
                '//----------------------------------------------
                Case Com01Def.Com01Err.Ok
                ' Inv is treated as "no matching contract". The method returns RTN_INV and leaves
                ' PO_ErrMsg empty, so callers can tell "not found" from a failure.
                Case Com01Def.Com01Err.Inv
                    '//----------------------------------------------
                    '//  対象データなし
                    '//----------------------------------------------
                    rc = RTN_INV
                    Exit Try
                ' Any other result, lock errors included, leaves rc at RTN_ERR with a generic
                ' read-failure message.
                Case Else
                    PO_ErrMsg = "契約データの読み込みに失敗しました。"
                    Exit Try
            End Select

            '//----------------------------------------------
            '//  売上伝票から補完する項目
            '//----------------------------------------------
            Sql = "SELECT "
            ' The contract's own number is selected as a constant column. SetToStructBd filters
            ' the uri table on KYK_DATA_NO together with KYK_MEI_SEQ to find the slip for each
            ' line.
            Sql &= CStr(PI_DataNo) & " AS KYK_DATA_NO, "
            Sql &= " DEN_NO AS URI_DEN_NO, "
            Sql &= " DATA_NO AS URI_DATA_NO, "
            Sql &= " KYK_MEI_SEQ "

            Sql &= "FROM "
            Sql &= " D11_URI_HD "

            Sql &= "WHERE "
            Sql &= " KYK_DATA_NO = " & PI_DataNo & " AND "
            ' The global company code gstrKaiCd limits the sales lookup in the same way
            ' MakeSqlRead limits the header query.
            Sql &= " KAISYA_CD = '" & gstrKaiCd & "' "

            ' The sales rows land in the table named uri beside the contract rows. They are only
            ' read later through that name.
            R = m_Com01.ExecuteAdapter(Sql, L_dsRead, "uri")

            Select Case R
                '//----------------------------------------------
                '//  読込成功
                '//----------------------------------------------
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv

                    ' Inv from the sales query only means no sales slip refers to the contract
                    ' yet, so both results continue. Tables(0) is still the contract table from
                    ' the first query. Rows(0) exists because that query returned Ok.
                    Dim WK_DT As DataTable = L_dsRead.Tables(0)
                    ' In the join every row repeats the header columns, so the first row alone is
                    ' enough to fill the header.
                    Dim drRead As DataRow = WK_DT.Rows(0)

                    ' SetToStructHd calls Initialize on PO_Struct first. Anything the caller left
                    ' in the structure, its Bd list included, is replaced before the lines are
                    ' added.
                    SetToStructHd(drRead, PO_Struct)

                    If Not PI_GetHdOnly Then
                        ' One joined row per body line, and each call appends one gtypKykBd to
                        ' PO_Struct.Bd. Because m_Joken.OrderBy was reset to empty, the rows come
                        ' sorted by H.DATA_NO then B.LINE_NO, so Bd is in LINE_NO order.
                        For i As Integer = 0 To WK_DT.Rows.Count - 1
                            drRead = WK_DT.Rows(i)
                            SetToStructBd(L_dsRead, drRead, PO_Struct)
                        Next
                    End If

                    WK_DT = Nothing

                    rc = RTN_OK
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Try
            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself. The message therefore names this
            ' class and method, not the place where the exception was raised; ex.Message carries
            ' the original text.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            Try
                ' Dispose errors are swallowed so that cleanup cannot change the return code
                ' already decided above.
                If L_dsRead Is Nothing = False Then
                    L_dsRead.Dispose()
                    L_dsRead = Nothing
                End If
            Catch ex As Exception
                ' ignore
            End Try
        End Try
        '//--- 関数の戻り ---

        Return rc

    End Function

    '//=============================================================
    '//  契約伝票の一覧を取得
    '//=============================================================
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypKykHd), ByRef PO_ErrMsg As String, _
                          Optional PI_GetHdOnly As Boolean = False) As Integer
        ' Loads every contract that matches the caller's m_Joken into PO_DataList, one gtypKykHd
        ' per DATA_NO, each with its body lines unless PI_GetHdOnly is set. The list must already
        ' exist and is cleared first. On RTN_INV it stays empty; on an error it is empty, or only
        ' partly filled if an exception hits the filling loop.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim Sql As String
        Dim L_dsRead As DataSet = Nothing
        ' One working structure is reused for every contract. SetToStructHd gives it a new Bd list
        ' each time, so copies already added to the list keep their own lines.
        Dim WK_struct As New gtypKykHd
        Dim WK_strDataNos As String

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  データリストを初期化
            '//----------------------------------------------
            If PO_DataList Is Nothing Then
                ' A Nothing list is not created here. The call returns RTN_ERR with this message
                ' instead.
                PO_ErrMsg = "契約データを設定するリストがNothingです"
                Exit Try
            Else
                PO_DataList.Clear()
            End If

            '//----------------------------------------------
            '//  契約データを読み込むSQLを作成
            '//----------------------------------------------
            Sql = MakeSqlRead(PI_GetHdOnly)

            '//----------------------------------------------
            '//  SQLを実行
            '//----------------------------------------------
            L_dsRead = New DataSet
            ' Unlike GetOneDenpyo, the SQL built just before this uses m_Joken as the caller set
            ' it, including any custom OrderBy text.
            R = m_Com01.ExecuteAdapter(Sql, L_dsRead, "")

            Select Case R
                '//----------------------------------------------
                '//  読込成功
                '//----------------------------------------------
                Case Com01Def.Com01Err.Ok
                ' No contract matches, so RTN_INV is returned. The list stays empty because it was
                ' cleared above.
                Case Com01Def.Com01Err.Inv
                    '//----------------------------------------------
                    '//  対象データなし
                    '//----------------------------------------------
                    rc = RTN_INV
                    Exit Try
                Case Else
                    PO_ErrMsg = "契約データの読み込みに失敗しました。"
                    Exit Try
            End Select

            '//----------------------------------------------
            '//  売上伝票から補完する項目（契約データNoの一覧で検索）
            '//----------------------------------------------
            WK_strDataNos = ""
            ' Builds the IN list from every joined row, so a contract with several body lines is
            ' repeated. For example, rows with DATA_NO 101, 101, 102 give "101,101,102", which IN
            ' treats like "101,102". The list cannot be empty here because the contract query
            ' returned Ok.
            For i As Integer = 0 To L_dsRead.Tables(0).Rows.Count - 1
                If WK_strDataNos <> "" Then WK_strDataNos &= ","
                WK_strDataNos &= CStr(L_dsRead.Tables(0).Rows(i)("DATA_NO"))
            Next

            Sql = "SELECT "
            Sql &= " KYK_DATA_NO, "
            Sql &= " DEN_NO AS URI_DEN_NO, "
            Sql &= " DATA_NO AS URI_DATA_NO, "
            Sql &= " KYK_MEI_SEQ "

            Sql &= "FROM "
            Sql &= " D11_URI_HD "

            Sql &= "WHERE "
            ' Finds all sales slips for the loaded contracts in one query. SetToStructBd later
            ' picks the ones for each line out of the uri table.
            Sql &= " KYK_DATA_NO IN (" & WK_strDataNos & ") AND "
            Sql &= " KAISYA_CD = '" & gstrKaiCd & "' "

            Sql &= "ORDER BY KYK_DATA_NO,KYK_MEI_SEQ "

            ' The results go into the table named uri. The contract rows stay in Tables(0), which
            ' the loop below walks.
            R = m_Com01.ExecuteAdapter(Sql, L_dsRead, "uri")

            Select Case R
                '//----------------------------------------------
                '//  読込成功
                '//----------------------------------------------
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv

                    Dim WK_DT As DataTable = L_dsRead.Tables(0)
                    ' The first row primes WK_struct, so the first loop pass sees an equal DATA_NO
                    ' and only adds its line.
                    Dim drRead As DataRow = WK_DT.Rows(0)

                    SetToStructHd(drRead, WK_struct)

                    For i As Integer = 0 To WK_DT.Rows.Count - 1
                        ' A new DATA_NO means the previous contract is complete: it is appended,
                        ' then WK_struct is refilled from this row. This grouping needs all rows
                        ' of one contract to be adjacent. The default ORDER BY H.DATA_NO gives
                        ' that; a custom OrderBy that separates them makes one contract appear as
                        ' several entries.
                        If CInt(WK_DT.Rows(i)("DATA_NO")) <> WK_struct.DATA_NO Then
                            '//----------------------------------------------
                            '//  契約伝票 追加
                            '//----------------------------------------------
                            PO_DataList.Add(WK_struct)

                            '//----------------------------------------------
                            '//  契約伝票 読込
                            '//----------------------------------------------
                            drRead = WK_DT.Rows(i)

                            ' Adding a Structure to the list stores a copy, but the copy's Bd
                            ' still points to the same List object. SetToStructHd replaces Bd with
                            ' a new list rather than clearing it, so the entry just added keeps
                            ' its lines.
                            SetToStructHd(drRead, WK_struct)
                        End If

                        ' Runs after the header switch above, so the current row's line is added
                        ' to the contract it belongs to.
                        If Not PI_GetHdOnly Then
                            drRead = WK_DT.Rows(i)
                            SetToStructBd(L_dsRead, drRead, WK_struct)
                        End If
                    Next
                    ' The last contract has no later DATA_NO change to trigger its add, so it is
                    ' appended after the loop. The Ok branch of the first query guarantees there
                    ' was at least one.
                    PO_DataList.Add(WK_struct)

                    WK_DT = Nothing

                    rc = RTN_OK
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Try
            End Select

        Catch ex As Exception
            ' Frame 0 is this method, so the message names GetDenpyoLst rather than where the
            ' exception arose.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            Try
                If L_dsRead Is Nothing = False Then
                    L_dsRead.Dispose()
                    L_dsRead = Nothing
                End If
            Catch ex As Exception
                ' ignore
            End Try
        End Try
        '//--- 関数の戻り ---

        Return rc

    End Function

    '//=============================================================
    '//  契約伝票の読込用のSQL作成
    '//=============================================================
    Private Function MakeSqlRead(Optional PI_GetHdOnly As Boolean = False) As String
        ' Builds the contract SELECT from m_Joken in three parts: the WHERE list, the ORDER BY
        ' list, and the column list with its joins, assembled in that order. PI_GetHdOnly drops
        ' the body columns, the D46_KYK_BD and M50_SOUKO joins and the LINE_NO sort key. The
        ' result then has one row per header instead of one per body line.
        Dim sb As New System.Text.StringBuilder
        Dim Sql_Joken As String
        Dim Sql_Order As String

        sb.Length = 0

        '//----------------------------------------------
        '//  検索項目設定オブジェクトから検索項目を取得
        '//  WHERE
        '//----------------------------------------------
        With m_Joken
            ' Each active filter ends in " AND ", and the company condition appended last closes
            ' the chain. Any mix of filters, including none at all, therefore gives a valid WHERE
            ' clause. Zero, -1 and empty values mean "not used".
            If .DataNo_Fr <> 0 Then
                sb.AppendLine(" H.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                sb.AppendLine(" H.DATA_NO <= " & .DataNo_To & " AND ")
            End If
            ' -1 means no filter on the contract type. 0 cannot be used as the marker here, since
            ' it may be a real flag value.
            If .kykUriTypeFl <> -1 Then
                sb.AppendLine(" H.KYK_URI_TYPE_FL = " & .kykUriTypeFl & " AND ")
            End If

            If .KykNo_Fr <> "" Then
                ' Contract numbers are trimmed and right-aligned to 9 characters, the same way
                ' Insert_D45_KYK_HD stores KYK_NO, so text comparison orders them like numbers.
                ' "123" becomes six spaces plus "123" and "1000" becomes five spaces plus "1000".
                ' The extra leading space sorts first, so 123 comes before 1000; unpadded, "123"
                ' would sort after "1000".
                sb.AppendLine(" H.KYK_NO >= '" & Com06_ForSql(.KykNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .KykNo_To <> "" Then
                sb.AppendLine(" H.KYK_NO <= '" & Com06_ForSql(.KykNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .MDataNo <> 0 Then
                ' 0 means no filter on the source quote data number.
                sb.AppendLine(" H.MDATA_NO = " & .MDataNo & " AND ")
            End If
            If .MitNo <> "" Then
                ' The quote number is an exact match, padded the same 9-character way as KYK_NO.
                sb.AppendLine(" H.MIT_NO = '" & Com06_ForSql(.MitNo.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .SeqskCd <> "" Then
                ' Customer and staff codes are compared exactly as given, without trimming or
                ' padding.
                sb.AppendLine(" H.SEQSK_CD = '" & Com06_ForSql(.SeqskCd, False) & "' AND ")
            End If
            If .TokskCd <> "" Then
                sb.AppendLine(" H.TOKSK_CD = '" & Com06_ForSql(.TokskCd, False) & "' AND ")
            End If
            If .TanCd <> "" Then
                sb.AppendLine(" H.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            End If

            If .KykYmd_Fr <> "" Then
                ' Contract-date bounds are compared as text, inclusive at both ends.
                sb.AppendLine(" H.KYK_YMD >= '" & Com06_ForSql(.KykYmd_Fr, False) & "' AND ")
            End If
            If .KykYmd_To <> "" Then
                sb.AppendLine(" H.KYK_YMD <= '" & Com06_ForSql(.KykYmd_To, False) & "' AND ")
            End If
            If .SimeYmd_Fr <> "" Then
                ' Closing-date bounds pass through Com06_DDto99 before comparison, so they are
                ' compared in the form that function produces rather than as typed.
                sb.AppendLine(" H.SIME_YMD >= '" & Com06_ForSql(Com06_DDto99(.SimeYmd_Fr), False) & "' AND ")
            End If
            If .SimeYmd_To <> "" Then
                sb.AppendLine(" H.SIME_YMD <= '" & Com06_ForSql(Com06_DDto99(.SimeYmd_To), False) & "' AND ")
            End If
            If .ImportFl <> -1 Then
                ' -1 means no filter on the import flag, like kykUriTypeFl.
                sb.AppendLine(" H.IMPORT_FL = " & .ImportFl & " AND ")
            End If
            If .Trk_Ymd_Fr <> "" Then
                sb.AppendLine(" H.TRK_YMD >= '" & Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                sb.AppendLine(" H.TRK_YMD <= '" & Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If
            If .Inpman <> "" Then
                ' Filters on the staff code of the last entry person.
                sb.AppendLine(" H.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
            End If
            If .MeiSeq <> -1 Then
                ' This is the only condition on the body table, and the B alias exists only when
                ' PI_GetHdOnly is False. A MeiSeq other than -1 therefore needs the body join.
                sb.AppendLine(" B.MEI_SEQ = " & .MeiSeq & " AND ")
            End If

            ' Always last and without " AND ", so it ends the WHERE list whatever filters came
            ' before.
            sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            Sql_Joken = sb.ToString()
            ' Clearing the builder lets the same StringBuilder be reused for the ORDER BY part and
            ' then the full statement.
            sb.Length = 0
        End With

        '//----------------------------------------------
        '//  ソートを指定
        '//  ORDER BY
        '//----------------------------------------------
        With m_Joken
            ' The default order is by data number and, when body lines are read, by LINE_NO within
            ' it. GetDenpyoLst's grouping and the line order in Bd rely on this.
            If .OrderBy = "" Then
                sb.AppendLine(" H.DATA_NO ASC ")
                If Not PI_GetHdOnly Then
                    sb.AppendLine(" , B.LINE_NO ASC ")
                End If
            Else
                ' A non-empty OrderBy is inserted verbatim. It must name columns through the
                ' aliases of this query (H, B and the lookup aliases).
                sb.AppendLine(" " & .OrderBy & " ")
            End If
            Sql_Order = sb.ToString()
            sb.Length = 0
        End With

        '//----------------------------------------------
        '//  生成したSQLを結合
        '//----------------------------------------------
        sb.AppendLine("SELECT ")
        ' The header columns are read with the H prefix. SetToStructHd reads them by their plain
        ' names.
        sb.AppendLine(" H.KAISYA_CD, ")
        sb.AppendLine(" H.DATA_NO, ")
        sb.AppendLine(" H.KYK_NO, ")
        sb.AppendLine(" H.SETL_YMD, ")
        sb.AppendLine(" H.MON_SIMYMD, ")
        sb.AppendLine(" H.DEN_YMD, ")
        sb.AppendLine(" H.KYK_YMD, ")
        sb.AppendLine(" H.MDATA_NO, ")
        sb.AppendLine(" H.MIT_NO, ")
        sb.AppendLine(" H.MMEI_SEQ, ")
        sb.AppendLine(" H.KYK_URI_TYPE_FL, ")
        sb.AppendLine(" H.DENKU_CD, ")
        sb.AppendLine(" H.SEQSK_CD, ")
        sb.AppendLine(" H.TOKSK_CD, ")
        sb.AppendLine(" H.TOKSK_NM1, ")
        sb.AppendLine(" H.TOKSK_NM2, ")
        sb.AppendLine(" H.TAX_PROC_FL, ")
        sb.AppendLine(" H.KIKAN_YM_FROM, ")
        sb.AppendLine(" H.KIKAN_YM_TO, ")
        sb.AppendLine(" H.KAISU, ")
        sb.AppendLine(" H.KEIJO_DD, ")
        sb.AppendLine(" H.SIME_YMD, ")
        sb.AppendLine(" H.HIN_CD, ")
        sb.AppendLine(" H.HIN_NM1, ")
        sb.AppendLine(" H.KIKAKU, ")
        sb.AppendLine(" H.SUR, ")
        sb.AppendLine(" H.TANI_NM, ")
        sb.AppendLine(" H.TANKA, ")
        sb.AppendLine(" H.KIN, ")
        sb.AppendLine(" H.ZEIOFF, ")
        sb.AppendLine(" H.KAZEI_CD, ")
        sb.AppendLine(" H.ZEIRIT, ")
        sb.AppendLine(" H.IKKATUZEI, ")
        sb.AppendLine(" H.GENTANKA, ")
        sb.AppendLine(" H.GEN_ZEIOFF, ")
        sb.AppendLine(" H.TAN_CD, ")
        sb.AppendLine(" H.BUKA_CD, ")
        sb.AppendLine(" H.JIGYOU_CD, ")
        sb.AppendLine(" H.NOUNYU_CD, ")
        sb.AppendLine(" H.NOUNYU_NM1, ")
        sb.AppendLine(" H.NOUNYU_NM2, ")
        sb.AppendLine(" H.POST_NO, ")
        sb.AppendLine(" H.ADR1, ")
        sb.AppendLine(" H.ADR2, ")
        sb.AppendLine(" H.TELNO, ")
        sb.AppendLine(" H.FAXNO, ")
        sb.AppendLine(" H.GOTANTOU, ")
        sb.AppendLine(" H.TOKSK_TNO, ")
        sb.AppendLine(" H.KENMEI, ")
        sb.AppendLine(" H.BUSYO_CD, ")
        sb.AppendLine(" H.BUSYO_NM, ")
        sb.AppendLine(" H.TIKU_CD, ")
        sb.AppendLine(" H.TEKI_CD, ")
        sb.AppendLine(" H.TEKI_NM1, ")
        sb.AppendLine(" H.TEKI_NM2, ")
        sb.AppendLine(" H.MEMO, ")
        sb.AppendLine(" H.DEN_FL, ")
        sb.AppendLine(" H.IMPORT_FL, ")
        sb.AppendLine(" H.LINE_CNT, ")
        sb.AppendLine(" H.TRK_YMD, ")
        sb.AppendLine(" H.MNT_YMD, ")
        sb.AppendLine(" H.CHG_YMD, ")
        sb.AppendLine(" H.INPMAN, ")
        ' CNTER is read so that UpdateOneDenpyo and DeleteOneDenpyo can pass it to Lock_D45_KYK_HD
        ' and detect writes made after this read.
        sb.AppendLine(" H.CNTER, ")

        ' Body columns whose names clash with header ones (TRK_YMD, MNT_YMD, CHG_YMD, INPMAN,
        ' CNTER) get a Bd_ prefix. SetToStructBd reads the body values under those distinct names.
        If Not PI_GetHdOnly Then
            sb.AppendLine(" B.KAISYA_CD, ")
            sb.AppendLine(" B.DATA_NO, ")
            sb.AppendLine(" B.KYK_NO, ")
            ' MEI_SEQ is the line's identity, used by Update_D46_KYK_BD, Delete_D46_KYK_BD and the
            ' sales-slip lookup. LINE_NO is only its display position.
            sb.AppendLine(" B.MEI_SEQ, ")
            sb.AppendLine(" B.LINE_NO, ")
            sb.AppendLine(" B.MDATA_NO, ")
            sb.AppendLine(" B.MIT_NO, ")
            sb.AppendLine(" B.MMEI_SEQ, ")
            sb.AppendLine(" B.URI_YMD, ")
            sb.AppendLine(" B.YOTEI_SUR, ")
            sb.AppendLine(" B.YOTEI_TANKA, ")
            sb.AppendLine(" B.YOTEI_KIN, ")
            sb.AppendLine(" B.YOTEI_GENTANKA, ")
            sb.AppendLine(" B.YOTEI_GEN_ZEIOFF, ")
            sb.AppendLine(" B.SOUKO_CD, ")
            sb.AppendLine(" B.BIKOU, ")
            sb.AppendLine(" B.STOP_FL, ")
            sb.AppendLine(" B.TRK_YMD AS Bd_TRK_YMD, ")
            sb.AppendLine(" B.MNT_YMD AS Bd_MNT_YMD, ")
            sb.AppendLine(" B.CHG_YMD AS Bd_CHG_YMD, ")
            sb.AppendLine(" B.INPMAN AS Bd_INPMAN, ")
            sb.AppendLine(" B.CNTER AS Bd_CNTER, ")

            ' ISNULL supplies an empty warehouse name when the line's SOUKO_CD has no master row.
            sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
        End If

        ' All lookups are LEFT JOINs, so a missing master row gives NULL. ISNULL turns those into
        ' empty text or fixed defaults, which lets SetToStructHd convert every lookup column
        ' without a DBNull check.
        sb.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
        sb.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        sb.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        ' For a missing customer, both rounding flags default to the integer value of the Down
        ' member. This is the same default gtypKykHd.Initialize uses.
        sb.AppendLine(" ISNULL(TK.KNG_HSU_FL, " & CStr(CInt(FKDef.genmKngHsuFl.Down)) & ") AS KNG_HSU_FL, ")
        sb.AppendLine(" ISNULL(TK.TAX_HSU_FL, " & CStr(CInt(FKDef.genmTaxHsuFl.Down)) & ") AS TAX_HSU_FL, ")
        ' -1 when no customer row matches.
        sb.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ")
        sb.AppendLine(" ISNULL(TK.SIME_TYPE, '') AS SIME_TYPE, ")

        ' 0 when the contract has no matching quote body line.
        sb.AppendLine(" ISNULL(MB.LINE_NO, 0) AS MIT_LINE_NO, ")

        sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' The last select item has no trailing comma, so the FROM clause follows directly.
        sb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        sb.AppendLine("FROM ")
        sb.AppendLine(" D45_KYK_HD AS H ")
        If Not PI_GetHdOnly Then
            ' A LEFT JOIN keeps headers with no body lines in the result.
            sb.AppendLine(" LEFT JOIN D46_KYK_BD AS B ON ")
            sb.AppendLine("   B.DATA_NO = H.DATA_NO AND ")
            sb.AppendLine("   B.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The warehouse join depends on B, which is why it sits inside the same PI_GetHdOnly
            ' block.
            sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            sb.AppendLine("   SK.SOUKO_CD = B.SOUKO_CD AND ")
            sb.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If
        sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
        sb.AppendLine("   KH.KAZEI = H.KAZEI_CD ")
        sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
        sb.AppendLine("   HN.HIN_CD = H.HIN_CD AND ")
        sb.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        sb.AppendLine("   TI.TIKU_CD = H.TIKU_CD AND ")
        sb.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sb.AppendLine("   TK.TOKSK_CD = H.TOKSK_CD AND ")
        sb.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Matches the quote body line the contract came from, by quote data number and line
        ' sequence, to pick up that line's LINE_NO.
        sb.AppendLine(" LEFT JOIN D02_MIT_BD AS MB ON ")
        sb.AppendLine("   MB.MDATA_NO = H.MDATA_NO AND ")
        sb.AppendLine("   MB.MMEI_SEQ = H.MMEI_SEQ AND ")
        sb.AppendLine("   MB.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' TN resolves the assigned staff code H.TAN_CD into TAN_RM.
        sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sb.AppendLine("   TN.TAN_CD = H.TAN_CD AND ")
        sb.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sb.AppendLine("   JG.JIGYOU_CD = H.JIGYOU_CD AND ")
        sb.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' M29_TANTO is joined a second time under another alias. TN resolves the assigned staff
        ' code, and M29_INP resolves the INPMAN of the header into INPMAN_RM.
        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        sb.AppendLine("   M29_INP.TAN_CD = H.INPMAN AND ")
        sb.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("WHERE ")
        ' The WHERE part built first is inserted here, so filters can refer to any alias joined
        ' above.
        sb.AppendLine(Sql_Joken)

        sb.AppendLine("ORDER BY ")
        sb.AppendLine(Sql_Order)

        '//----------------------------------------------
        '//  SQL分を返す
        '//----------------------------------------------
        Return sb.ToString()

    End Function

    '//=============================================================
    '//  取得した契約データを構造体に格納（契約データヘッダ）
    '//=============================================================
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypKykHd)

        ' Resets the whole structure before copying. For every header read, Bd becomes a new empty
        ' list, Max_MEI_SEQ 0, ExistUriden False, ChangeSeiq True and KousinSiji Skip.
        PO_Struct.Initialize()

        ' Text columns are trimmed on read. KYK_NO alone is kept as stored, with the leading
        ' spaces of its 9-character right alignment.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.KYK_NO = CStr(PI_dr("KYK_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim()
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim()
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim()
        PO_Struct.KYK_YMD = CStr(PI_dr("KYK_YMD")).Trim()
        PO_Struct.MDATA_NO = CInt(PI_dr("MDATA_NO"))
        PO_Struct.MIT_NO = CStr(PI_dr("MIT_NO")).Trim()
        PO_Struct.MMEI_SEQ = CInt(PI_dr("MMEI_SEQ"))
        ' Flag columns are read as Integer, then cast to their enums. No range check is made, so a
        ' stored value outside the enum passes through unchanged.
        PO_Struct.KYK_URI_TYPE_FL = CType(CInt(PI_dr("KYK_URI_TYPE_FL")), FKDef.genmKykUriTypeFl)
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim()
        PO_Struct.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim()
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim()
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim()
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim()
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr("TAX_PROC_FL")), FKDef.genmTaxProcFl)
        PO_Struct.KIKAN_YM_FROM = CStr(PI_dr("KIKAN_YM_FROM")).Trim()
        PO_Struct.KIKAN_YM_TO = CStr(PI_dr("KIKAN_YM_TO")).Trim()
        PO_Struct.KAISU = CInt(PI_dr("KAISU"))
        PO_Struct.KEIJO_DD = CStr(PI_dr("KEIJO_DD")).Trim()
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim()
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim()
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim()
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU")).Trim()
        ' Quantity, price and amount columns are Decimal, matching the Decimal fields of the
        ' structure.
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim()
        PO_Struct.TANKA = CDec(PI_dr("TANKA"))
        PO_Struct.KIN = CDec(PI_dr("KIN"))
        PO_Struct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        PO_Struct.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim()
        PO_Struct.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        PO_Struct.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
        PO_Struct.GENTANKA = CDec(PI_dr("GENTANKA"))
        PO_Struct.GEN_ZEIOFF = CDec(PI_dr("GEN_ZEIOFF"))
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim()
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim()
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim()
        PO_Struct.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim()
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim()
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim()
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim()
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim()
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim()
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim()
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim()
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim()
        PO_Struct.TOKSK_TNO = CStr(PI_dr("TOKSK_TNO")).Trim()
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim()
        PO_Struct.BUSYO_CD = CStr(PI_dr("BUSYO_CD")).Trim()
        PO_Struct.BUSYO_NM = CStr(PI_dr("BUSYO_NM")).Trim()
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim()
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim()
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim()
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim()
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim()
        ' DEN_FL and IMPORT_FL stay plain Integers, not enums.
        PO_Struct.DEN_FL = CInt(PI_dr("DEN_FL"))
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))
        ' Timestamps are turned into text with the invariant culture. The format is then always
        ' yyyy/MM/dd HH:mm:ss with a 24-hour clock, whatever the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim()
        ' The counter as read. UpdateOneDenpyo and DeleteOneDenpyo later compare it with the
        ' stored one.
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))

        ' These come from the ISNULL defaults in MakeSqlRead, so they are never NULL even when the
        ' customer row is missing.
        PO_Struct.KNG_HSU_FL = CType(PI_dr("KNG_HSU_FL"), FKDef.genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim
        ' LINE_CNT is the stored count. The write methods recount lines from Bd instead of using
        ' this value.
        PO_Struct.LINE_CNT = CInt(PI_dr("LINE_CNT"))
        ' 0 when MakeSqlRead found no quote body line.
        PO_Struct.MIT_LINE_NO = CInt(PI_dr("MIT_LINE_NO"))
        '//--- ExistUridenは設定を保留 ---

    End Sub

    ''' <summary>
    ''' Working copy of one contract header, passed between the read methods and the write methods.
    ''' It holds the D45_KYK_HD columns, lookup names joined in by MakeSqlRead, its body lines in
    ''' Bd, and a KousinSiji that tells WriteFromList whether to add, update, delete or skip it.
    ''' </summary>
    Public Structure gtypKykHd
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        ''' <summary>
        ''' Kept with its 9-character right alignment as stored; Insert_D45_KYK_HD trims and pads it
        ''' again before writing.
        ''' </summary>
        Public KYK_NO As String
        Public SETL_YMD As String
        Public MON_SIMYMD As String
        Public DEN_YMD As String
        Public KYK_YMD As String
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public MMEI_SEQ As Integer
        Public KYK_URI_TYPE_FL As FKDef.genmKykUriTypeFl
        Public DENKU_CD As String
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public KIKAN_YM_FROM As String
        Public KIKAN_YM_TO As String
        Public KAISU As Integer
        Public KEIJO_DD As String
        ''' <summary>
        ''' The closing date. For MaeSieq contracts it drives the customer lock check, the customer
        ''' flag update and the billing row in R12_SEIQ.
        ''' </summary>
        Public SIME_YMD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SUR As Decimal
        Public TANI_NM As String
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public IKKATUZEI As Decimal
        Public GENTANKA As Decimal
        Public GEN_ZEIOFF As Decimal
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public FAXNO As String
        Public GOTANTOU As String
        Public TOKSK_TNO As String
        Public KENMEI As String
        Public BUSYO_CD As String
        Public BUSYO_NM As String
        Public TIKU_CD As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        Public DEN_FL As Integer
        Public IMPORT_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Optimistic-lock counter: 0 after insert, raised by 1 on each header update, -1 when
        ''' never read.
        ''' </summary>
        Public CNTER As Integer

        ''' <summary>
        ''' Read by UpdateOneDenpyo. False on a MaeSieq contract skips the closing-date confirmation
        ''' check and updates only columns outside the billing set. Initialize sets it True.
        ''' </summary>
        Public ChangeSeiq As Boolean                            '//請求額に影響する変更が行われた

        '//---------------------------------------------
        '//  この伝票に関連する項目
        '//---------------------------------------------
        Public KNG_HSU_FL As FKDef.genmKngHsuFl                 '// [i]金額端数処理区分 0:切捨て 1:四捨五入 2:切上げ
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl                 '// [i]消費税端数処理区分 0:切捨て 1:四捨五入 2:切上げ

        ''' <summary>
        ''' A List, which is a reference type, inside a Structure. Copying the structure copies only
        ''' the reference, so two copies share one list until Initialize or Clone gives one of them
        ''' a new list.
        ''' </summary>
        Public Bd As List(Of gtypKykBd)                         '//契約データ明細
        ''' <summary>
        ''' Initialized to Skip, so a header is written only after the caller sets Add, Upd or Del.
        ''' </summary>
        Public KousinSiji As enmKouSiji
        Public TIKU_NM As String
        Public TOKSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String

        '//-------------------------------------------------------------
        ' 一時的に設定、使用する項目を保持
        '//-------------------------------------------------------------
        Public Max_MEI_SEQ As Integer
        ''' <summary>
        ''' Max_MEI_SEQ above is the highest MEI_SEQ seen while loading lines. LINE_CNT here is only
        ''' what was read: Insert_D45_KYK_HD and Update_D45_KYK_HD store a count recomputed from Bd.
        ''' </summary>
        Public LINE_CNT As Integer                                      '//明細行数
        Public MIT_LINE_NO As Integer                                   '//見積データのLINE_NO
        ''' <summary>
        ''' Set True by SetToStructBd when any loaded line has a matching sales row with a non-zero
        ''' URI_DATA_NO. It stays False when only the header was read.
        ''' </summary>
        Public ExistUriden As Boolean                                   '//関連する売上伝票が存在する

        '//=============================================================
        '//  初期化
        '//=============================================================
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            KYK_NO = ""
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            KYK_YMD = ""
            MDATA_NO = 0
            MIT_NO = ""
            MMEI_SEQ = 0
            ' A new header defaults to TeikiUri, not MaeSieq, so the billing path in the write
            ' methods stays off unless the caller changes the type.
            KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri
            DENKU_CD = ""
            SEQSK_CD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
            KIKAN_YM_FROM = ""
            KIKAN_YM_TO = ""
            KAISU = 0
            KEIJO_DD = ""
            SIME_YMD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            SUR = CDec(0)
            TANI_NM = ""
            TANKA = CDec(0)
            KIN = CDec(0)
            ZEIOFF = CDec(0)
            KAZEI_CD = ""
            ZEIRIT = 0
            IKKATUZEI = CDec(0)
            GENTANKA = CDec(0)
            GEN_ZEIOFF = CDec(0)
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
            GOTANTOU = ""
            TOKSK_TNO = ""
            KENMEI = ""
            BUSYO_CD = ""
            BUSYO_NM = ""
            TIKU_CD = ""
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            MEMO = ""
            DEN_FL = 0
            IMPORT_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' -1 means "no counter read yet". Passed to Lock_D45_KYK_HD, it turns off the counter
            ' comparison.
            CNTER = -1

            ' Defaults to True, so a new or freshly loaded MaeSieq contract goes through the full
            ' billing path unless the caller clears it.
            ChangeSeiq = True

            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down

            ' A new List rather than clearing the old one, so structures copied earlier keep their
            ' own lines. The Clear after it has nothing to remove.
            Bd = New List(Of gtypKykBd)
            Bd.Clear()
            ' Skip is the default, so a freshly initialized header is ignored by WriteFromList.
            KousinSiji = CLS_D45_Kyk.enmKouSiji.Skip
            TIKU_NM = ""
            TOKSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""
            Max_MEI_SEQ = 0
            LINE_CNT = 0
            MIT_LINE_NO = 0
            ExistUriden = False

        End Sub

        '//=============================================================
        '//  Clone
        '//=============================================================
        Public Function Clone() As gtypKykHd
            ' MemberwiseClone copies every field, but Bd would still point at the same List. Both
            ' sides therefore get new lists below.
            Dim gtypKykHd_Clone As gtypKykHd = CType(Me.MemberwiseClone(), gtypKykHd)

            Dim L_BdList1 As New List(Of gtypKykBd)
            Dim L_BdList2 As New List(Of gtypKykBd)
            ' Each line is cloned twice: one set goes to the returned copy, and the other replaces
            ' this instance's own Bd. Neither then shares line storage with any earlier copy of
            ' the structure.
            For Idx_Bd As Integer = 0 To Bd.Count - 1
                L_BdList1.Add(Bd(Idx_Bd).Clone)
                L_BdList2.Add(Bd(Idx_Bd).Clone)
            Next

            ' This reassigns Bd on the value Clone was called on. Calling Clone therefore also
            ' gives the original a fresh list of equal lines.
            Bd = L_BdList1
            gtypKykHd_Clone.Bd = L_BdList2

            Return gtypKykHd_Clone
        End Function

    End Structure

    ''' <summary>
    ''' One contract body line as held in gtypKykHd.Bd. KousinSiji and DelChk tell the write methods
    ''' what to do with it.
    ''' </summary>
    Public Structure gtypKykBd
        ''' <summary>
        ''' Lines with DelChk True are left out of LINE_CNT by Insert_D45_KYK_HD and
        ''' Update_D45_KYK_HD, as are lines whose KousinSiji is Del.
        ''' </summary>
        Public DelChk As Boolean                                '//明細削除チェック
        ''' <summary>
        ''' The line's identity within the contract. Updates and deletes find the row by DATA_NO
        ''' plus this value.
        ''' </summary>
        Public MEI_SEQ As Integer
        ''' <summary>
        ''' Display order only. Update_D46_KYK_BD rewrites it, so lines can be renumbered without
        ''' changing MEI_SEQ.
        ''' </summary>
        Public LINE_NO As Integer
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public MMEI_SEQ As Integer
        Public URI_YMD As String
        Public YOTEI_SUR As Decimal
        Public YOTEI_TANKA As Decimal
        Public YOTEI_KIN As Decimal
        Public YOTEI_GENTANKA As Decimal
        Public YOTEI_GEN_ZEIOFF As Decimal
        Public SOUKO_CD As String
        Public BIKOU As String
        Public STOP_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        ''' <summary>
        ''' Read by InsertOneDenpyo, which acts only on Add, and by UpdateOneDenpyo, which acts on
        ''' Add, Upd and Del. Skip lines are never written.
        ''' </summary>
        Public KousinSiji As enmKouSiji
        Public SOUKO_RM As String
        Public URI_DEN_NO As String                             '//登録されている売上伝票番号（-1=この契約は伝票を作成しない)
        ''' <summary>
        ''' Filled by SetToStructBd from the first matching sales row. It stays 0 from Initialize
        ''' when none matched.
        ''' </summary>
        Public URI_DATA_NO As Integer                           '//登録されている売上データNo

        '=============================================================
        '  初期化
        '=============================================================
        Public Sub Initialize()
            DelChk = False
            MEI_SEQ = 0
            LINE_NO = 0
            MDATA_NO = 0
            MIT_NO = ""
            MMEI_SEQ = 0
            URI_YMD = ""
            YOTEI_SUR = CDec(0)
            YOTEI_TANKA = CDec(0)
            YOTEI_KIN = CDec(0)
            YOTEI_GENTANKA = CDec(0)
            YOTEI_GEN_ZEIOFF = CDec(0)
            SOUKO_CD = ""
            BIKOU = ""
            STOP_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' -1 until a stored counter is read.
            CNTER = -1
            KousinSiji = CLS_D45_Kyk.enmKouSiji.Skip

            SOUKO_RM = ""
            ' Empty until SetToStructBd finds a matching sales row.
            URI_DEN_NO = ""
            URI_DATA_NO = 0

        End Sub

        '//=============================================================
        '//  Clone
        '//=============================================================
        Public Function Clone() As gtypKykBd
            ' All fields are value types or strings, and strings cannot be changed in place.
            ' MemberwiseClone therefore already gives an independent copy.
            Dim gtypKykBd_Clone As gtypKykBd = CType(Me.MemberwiseClone(), gtypKykBd)

            Return gtypKykBd_Clone
        End Function
    End Structure

    '//=============================================================
    '//  取得した契約データを構造体に格納（契約データボディ）
    '//=============================================================
    Private Sub SetToStructBd(ByRef PI_DataSet As DataSet, ByRef PI_dr As DataRow, ByRef PO_Struct As gtypKykHd)

        '//---------------------------------------------
        '// フィールド初期化
        '//---------------------------------------------
        Dim WK_gtypKykBd As New gtypKykBd
        ' Builds one line from the current joined row, links it to a sales slip, updates the
        ' header's Max_MEI_SEQ and ExistUriden, and appends it to PO_Struct.Bd. PO_Struct.DATA_NO
        ' must already be set by SetToStructHd, because it is the key of the sales lookup.
        WK_gtypKykBd.Initialize()

        ' Body keys and amounts are read without DBNull checks, so every converted column must
        ' hold a value.
        WK_gtypKykBd.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        WK_gtypKykBd.LINE_NO = CInt(PI_dr("LINE_NO"))
        WK_gtypKykBd.MDATA_NO = CInt(PI_dr("MDATA_NO"))
        WK_gtypKykBd.MIT_NO = CStr(PI_dr("MIT_NO")).Trim()
        WK_gtypKykBd.MMEI_SEQ = CInt(PI_dr("MMEI_SEQ"))
        WK_gtypKykBd.URI_YMD = CStr(PI_dr("URI_YMD")).Trim()
        WK_gtypKykBd.YOTEI_SUR = CDec(PI_dr("YOTEI_SUR"))
        WK_gtypKykBd.YOTEI_TANKA = CDec(PI_dr("YOTEI_TANKA"))
        WK_gtypKykBd.YOTEI_KIN = CDec(PI_dr("YOTEI_KIN"))
        WK_gtypKykBd.YOTEI_GENTANKA = CDec(PI_dr("YOTEI_GENTANKA"))
        WK_gtypKykBd.YOTEI_GEN_ZEIOFF = CDec(PI_dr("YOTEI_GEN_ZEIOFF"))
        ' Codes and remarks are trimmed like the header text.
        WK_gtypKykBd.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim()
        WK_gtypKykBd.BIKOU = CStr(PI_dr("BIKOU")).Trim()
        WK_gtypKykBd.STOP_FL = CInt(PI_dr("STOP_FL"))
        ' Read under the Bd_ aliases from MakeSqlRead, because the plain names hold the header's
        ' values.
        WK_gtypKykBd.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WK_gtypKykBd.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WK_gtypKykBd.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WK_gtypKykBd.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim()
        WK_gtypKykBd.CNTER = CInt(PI_dr("Bd_CNTER"))

        ' Empty when the warehouse code has no master row, through the ISNULL in MakeSqlRead.
        WK_gtypKykBd.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim()

        '//---------------------------------------------
        '// 売上データ関連
        '//---------------------------------------------
        Dim L_uriRows() As DataRow

        ' Filters the uri table on contract number and this line's MEI_SEQ. That table is filled
        ' by the second query of GetOneDenpyo or GetDenpyoLst, so this sub works only after that
        ' query has run.
        L_uriRows = PI_DataSet.Tables("uri").Select("KYK_DATA_NO = " & CStr(PO_Struct.DATA_NO) _
                                                   & " AND KYK_MEI_SEQ = " & CStr(WK_gtypKykBd.MEI_SEQ))

        ' With no sales row, URI_DEN_NO stays empty and URI_DATA_NO stays 0 from Initialize. With
        ' several matches only the first is used.
        If L_uriRows.Length > 0 Then
            WK_gtypKykBd.URI_DEN_NO = CStr(L_uriRows(0)("URI_DEN_NO"))
            WK_gtypKykBd.URI_DATA_NO = CInt(L_uriRows(0)("URI_DATA_NO"))
            ' A matching row whose URI_DATA_NO is 0 does not count as an existing sales slip.
            If WK_gtypKykBd.URI_DATA_NO <> 0 Then
                PO_Struct.ExistUriden = True
            End If
        End If

        ' Running maximum over all lines added to the same header; MEI_SEQ 1, 3, 2 leave it at 3.
        ' SetToStructHd resets it to 0 for each header.
        If PO_Struct.Max_MEI_SEQ < WK_gtypKykBd.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = WK_gtypKykBd.MEI_SEQ
        End If

        ' Appends to the list PO_Struct currently holds. PO_Struct is ByRef, so the flags set
        ' above reach the caller's structure.
        PO_Struct.Bd.Add(WK_gtypKykBd)

    End Sub

    '=============================================================
    '  画面から引き渡された契約伝票データを書き込む
    '  ・契約伝票データの追加、変更、削除
    '=============================================================
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypKykHd) _
                                  , PI_MntYmd As String, PI_CanCommit As Boolean _
                                  , ByRef PO_ErrMsg As String _
                                  , ByRef PO_SaiWrnMsg As String) As Integer

        ' Writes a batch of headers in list order. Each header's KousinSiji sends it to
        ' InsertOneDenpyo, UpdateOneDenpyo or DeleteOneDenpyo; any other value is skipped. Each
        ' call gets PI_CanCommit False, so it opens no transaction of its own. With PI_CanCommit
        ' True this method opens one transaction around the whole batch, and the first failure
        ' rolls back every earlier item.
        Dim rc As Integer = RTN_ERR
        Dim iRc As Integer = 0
        Dim IsBgnTran As Boolean = False

        Try
            PO_ErrMsg = ""

            '//---------------------------------------------
            '//  契約リストがNothing,または件数0なら戻り
            '//---------------------------------------------
            If PI_HdList Is Nothing Then
                ' A Nothing or empty list counts as success, and no transaction is opened.
                rc = RTN_OK
                Exit Try
            ElseIf PI_HdList.Count = 0 Then
                rc = RTN_OK
                Exit Try
            End If

            '//---------------------------------------------
            '//  トランザクション開始
            '//---------------------------------------------
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Set only after BeginTrans succeeds, so Finally rolls back only a transaction
                ' that really started.
                IsBgnTran = True
            End If

            For i_Hd As Integer = 0 To PI_HdList.Count - 1

                '//-------------------------------------------------
                '//  追加、更新、削除のいずれでもない場合はスキップ
                '//-------------------------------------------------
                Select Case PI_HdList(i_Hd).KousinSiji
                    ' For additions any failure, including a -150 or RTN_TIMEOVER from the
                    ' customer lock, is returned as RTN_ERR; only PO_ErrMsg shows the cause. Each
                    ' call rewrites PO_SaiWrnMsg, so after several additions it holds only the
                    ' last one's numbering warning.
                    Case enmKouSiji.Add                                                 '//追加
                        '//---------------------------------------------
                        '//  契約データ追加処理
                        '//---------------------------------------------
                        iRc = InsertOneDenpyo(PI_HdList(i_Hd), PI_MntYmd, False _
                                                            , PO_ErrMsg, PO_SaiWrnMsg)
                        If iRc <> RTN_OK Then
                            Exit Try
                        End If
                    Case enmKouSiji.Upd                                                 '//更新
                        '//---------------------------------------------
                        '//  契約データ更新処理
                        '//---------------------------------------------
                        iRc = UpdateOneDenpyo(PI_HdList(i_Hd), PI_MntYmd, False, PO_ErrMsg)
                        ' -150 and RTN_TIMEOVER are passed up unchanged. This lets the caller tell
                        ' a missing or concurrently changed record from other failures, which stay
                        ' RTN_ERR.
                        If iRc = -150 OrElse iRc = RTN_TIMEOVER Then
                            rc = iRc
                            Exit Try
                        ElseIf iRc <> RTN_OK Then
                            Exit Try
                        End If
                    Case enmKouSiji.Del                                                 '//削除
                        '//---------------------------------------------
                        '//  契約データ削除処理
                        '//---------------------------------------------
                        iRc = DeleteOneDenpyo(PI_HdList(i_Hd), PI_MntYmd, False, PO_ErrMsg)
                        ' Same propagation as for updates. A delete of a contract already removed
                        ' or changed elsewhere returns -150 or RTN_TIMEOVER.
                        If iRc = -150 OrElse iRc = RTN_TIMEOVER Then
                            rc = iRc
                            Exit Try
                        ElseIf iRc <> RTN_OK Then
                            Exit Try
                        End If
                    Case Else
                End Select

            Next i_Hd

            ' With PI_CanCommit False the caller's transaction is left open, and commit or
            ' rollback is up to the caller.
            If PI_CanCommit Then
                m_Com01.Commit()
                IsBgnTran = False
            End If

            rc = RTN_OK

        Catch ex As Exception
            ' Frame 0 names WriteFromList. Exceptions from inside the per-item methods are already
            ' caught there, so this catches only failures in this loop itself.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            If PI_CanCommit Then
                '//-------------------------------------------------
                '//  コミット前のエラーならロールバック
                '//-------------------------------------------------
                If IsBgnTran Then
                    ' IsBgnTran is still True only when the batch exited early or threw. A batch
                    ' that reached Commit is never rolled back here.
                    m_Com01.RollBack()
                    IsBgnTran = False
                End If
            End If
        End Try

        Return rc

    End Function

    '=============================================================
    ' 契約データの1件追加処理
    '=============================================================
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypKykHd _
                        , PI_MntYmd As String, PI_CanCommit As Boolean _
                        , ByRef PO_ErrMsg As String _
                        , ByRef PO_SaiWrnMsg As String) _
                                            As Integer
        ' Adds one contract in this order: assign its numbers, lock and check the customer, flag
        ' the customer's closing date, insert the header and its Add lines, build the billing row
        ' for MaeSieq contracts, and write history. DATA_NO, and KYK_NO unless numbers are entered
        ' by hand, are written back into PI_HdStruct. On success PO_SaiWrnMsg may hold a warning
        ' that the number range is nearly used up.
        Dim rc As Integer = RTN_ERR
        Dim IsBgnTran As Boolean = False
        Dim Saiban As New FK01.typSaiban
        Dim iRc As Integer

        Try

            PO_ErrMsg = ""

            ' Cleared up front, so a failed insert never leaves an old warning behind.
            PO_SaiWrnMsg = ""

            '//---------------------------------------------
            '//  トランザクション開始
            '//---------------------------------------------
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                IsBgnTran = True
            End If

            ' Numbering for slip class H by the slip date. The Saiban fields read afterwards are
            ' the ones this call filled.
            iRc = FK01_GetSaiban(True _
                        , "H" _
                        , PI_HdStruct.DEN_YMD _
                        , Saiban.SAIBANHOU _
                        , Saiban.DATA_NO _
                        , Saiban.DEN_NO _
                        , PO_ErrMsg _
                        , Saiban.MIN_NO _
                        , Saiban.MAX_NO)

            If iRc <> RTN_OK Then
                Exit Try
            End If

            ' The new data number goes into the ByRef structure, and every later insert here reads
            ' it from there.
            PI_HdStruct.DATA_NO = Saiban.DATA_NO
            ' With the Nyuryoku numbering method the KYK_NO already in the structure is kept. Any
            ' other method replaces it with the generated DEN_NO.
            If Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PI_HdStruct.KYK_NO = CStr(Saiban.DEN_NO)
            End If

            'マスタロック
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso PI_HdStruct.SIME_YMD.Trim <> "" Then
                ' MaeSieq contracts with a closing date pass -1 (no counter comparison) and
                ' SIME_YMD. This makes Lock_M32_TOKSK also refuse a closing date that is already
                ' billing-confirmed. Other contracts only take the row lock.
                iRc = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, -1, PI_HdStruct.SIME_YMD)
            Else
                iRc = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg)
            End If

            Select Case iRc
                ' -150 (customer row missing) and RTN_TIMEOVER are returned as is. The -200 for a
                ' confirmed closing date falls into Case Else and becomes RTN_ERR, carrying the
                ' lock's message.
                Case -150, RTN_TIMEOVER
                    rc = iRc
                    Exit Try
                Case RTN_OK
                    '//---------------------------------------------
                    '//  処理なし
                    '//---------------------------------------------
                Case Else
                    Exit Try
            End Select

            '//---------------------------------------------
            '//  請求先締日を更新
            '//---------------------------------------------
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso PI_HdStruct.SIME_YMD.Trim <> "" Then
                ' Flags, through SIME_GO_HENKO_FL, the customer rows with this billing code whose
                ' SEIQ_SIM_YMD equals the contract's closing date. A date matching no row still
                ' succeeds.
                iRc = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If
            End If

            '//---------------------------------------------
            '//  契約ヘッダー追加
            '//---------------------------------------------
            iRc = Insert_D45_KYK_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header must be in place once this check passes, because Insert_R12_SEIQ below
            ' selects its values from this D45_KYK_HD row.
            If iRc <> RTN_OK Then
                Exit Try
            End If

            '//---------------------------------------------
            '//  契約ボディー追加
            '//---------------------------------------------
            For i_bd As Integer = 0 To PI_HdStruct.Bd.Count - 1

                ' Only Add lines are inserted; Upd, Del and Skip lines are ignored on a new
                ' contract. The header's LINE_CNT counts all lines that are neither Del nor
                ' DelChk.
                Select Case PI_HdStruct.Bd(i_bd).KousinSiji
                    Case enmKouSiji.Add
                        iRc = Insert_D46_KYK_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct, PI_HdStruct.Bd(i_bd), PI_MntYmd, PO_ErrMsg)
                        If iRc <> RTN_OK Then
                            Exit Try
                        End If
                End Select
            Next

            '//---------------------------------------------
            '//  請求累計作成
            '//---------------------------------------------
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso PI_HdStruct.SIME_YMD.Trim <> "" Then
                ' Reads back the header just inserted. The SELECT also requires a non-empty
                ' KYK_YMD; without one no billing row is created and the call still succeeds.
                iRc = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If
            End If

            '//---------------------------------------------
            '//  各履歴テーブルへの追加
            '//---------------------------------------------
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                ' History rows are copied from the tables by INSERT ... SELECT, so they come after
                ' the inserts to capture the new data.
                iRc = Insert_DR45_KYK_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If

                ' Copies every line now stored for the contract, not only those in Bd.
                iRc = Insert_DR12_KYK_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If

            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                IsBgnTran = False
            End If

            '//---------------------------------------------
            '//  採番切れ間近かを画面でチェックするため
            '//  残件数にかかわらず残り件数を設定する。
            '//---------------------------------------------
            If Saiban.MAX_NO <> 0 AndAlso Saiban.MAX_NO - Saiban.DATA_NO < 50000 Then
                ' MAX_NO 0 means no upper limit and no warning. Otherwise, for example, MAX_NO
                ' 999999 and DATA_NO 960000 leave 39999 numbers, which is under 50000, so the
                ' message shows 39,999. The warning is built after the commit, and also when the
                ' caller owns the transaction.
                PO_SaiWrnMsg = _
                                "*** 警告 ***" & ControlChars.CrLf & ControlChars.CrLf _
                                & "伝票分類＝契約のデータNoが、" & ControlChars.CrLf _
                                & "あと " & Format(Saiban.MAX_NO - Saiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & ControlChars.CrLf _
                                & ControlChars.CrLf _
                                & "システム担当者に連絡して下さい。"
            End If

            ' Reached only when every step above returned RTN_OK.
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            If PI_CanCommit Then
                '//-------------------------------------------------
                '//  コミット前のエラーならロールバック
                '//-------------------------------------------------
                If IsBgnTran Then
                    ' Undoes the numbering-related writes made here, the header and lines, but
                    ' only when this call opened the transaction.
                    m_Com01.RollBack()
                    IsBgnTran = False
                End If
            End If
        End Try
        '//--- 関数の戻り ---
        Return rc
    End Function

    '=============================================================
    ' 契約の1データを更新
    '=============================================================
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypKykHd _
                        , PI_MntYmd As String, PI_CanCommit As Boolean _
                        , ByRef PO_ErrMsg As String) _
                                            As Integer
        ' Updates one contract. Locks are taken customer first, then contract header with its
        ' counter checked, the same order DeleteOneDenpyo uses. A MaeSieq contract with ChangeSeiq
        ' False rewrites only columns outside the billing set and leaves R12_SEIQ alone. Every
        ' other case rewrites the full header and deletes its H billing rows, rebuilding them
        ' after the lines for MaeSieq with a closing date.
        Dim rc As Integer = RTN_ERR
        Dim IsBgnTran As Boolean = False
        Dim iRc As Integer

        Try

            PO_ErrMsg = ""

            '//---------------------------------------------
            '//  トランザクション開始
            '//---------------------------------------------
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                IsBgnTran = True
            End If

            'マスタロック
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso PI_HdStruct.SIME_YMD.Trim <> "" AndAlso _
                PI_HdStruct.ChangeSeiq = True Then
                ' The closing-date confirmation check runs only when the billing side may change
                ' (ChangeSeiq True); otherwise only the plain lock is taken.
                iRc = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, -1, PI_HdStruct.SIME_YMD)
            Else
                iRc = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg)
            End If

            Select Case iRc
                ' A missing customer or a changed customer counter is returned unchanged. A
                ' confirmed closing date (-200) becomes RTN_ERR.
                Case -150, RTN_TIMEOVER
                    rc = iRc
                    Exit Try
                Case RTN_OK
                    '//---------------------------------------------
                    '//  処理なし
                    '//---------------------------------------------
                Case Else
                    Exit Try
            End Select

            '//---------------------------------------------
            '//  請求先締日を更新（Insert時と同じ内容で更新）
            '//---------------------------------------------
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso PI_HdStruct.SIME_YMD.Trim <> "" AndAlso _
                PI_HdStruct.ChangeSeiq = True Then
                ' Same customer flag as on insert, but only when the billing side may change.
                iRc = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If
            End If

            '//---------------------------------------------
            '//  契約伝票排他チェック
            '//---------------------------------------------
            iRc = Lock_D45_KYK_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Lock_D45_KYK_HD compares the stored CNTER with the one read with the data. If
            ' another update raised it in between, RTN_TIMEOVER comes back and nothing is written.
            ' A structure CNTER of -1 skips the comparison.
            Select Case iRc
                Case -150, RTN_TIMEOVER
                    rc = iRc
                    Exit Try
                Case RTN_OK
                    '//---------------------------------------------
                    '//  処理なし
                    '//---------------------------------------------
                Case Else
                    Exit Try
            End Select

            '//---------------------------------------------
            '//  請求締め日の影響が変わらない場合
            '//---------------------------------------------
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso _
                PI_HdStruct.ChangeSeiq = False Then
                '//---------------------------------------------
                '//  契約ヘッダー更新
                '//---------------------------------------------
                iRc = Update_D45_KYK_HD(PI_HdStruct, False, PI_MntYmd, PO_ErrMsg)
                ' ChangeSeiq False on a MaeSieq contract keeps the billing row as it is. KYK_YMD,
                ' SIME_YMD, the amounts and the tax columns therefore stay as stored.
                If iRc <> RTN_OK Then
                    Exit Try
                End If

            Else
                '//---------------------------------------------
                '//  契約ヘッダー更新
                '//---------------------------------------------
                iRc = Update_D45_KYK_HD(PI_HdStruct, True, PI_MntYmd, PO_ErrMsg)
                ' Full rewrite of the header, including the billing-related columns.
                If iRc <> RTN_OK Then
                    Exit Try
                End If

                '//---------------------------------------------
                '//  請求累計更新
                '//---------------------------------------------
                iRc = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
                ' Removes the H billing rows for this data number whatever the contract type. They
                ' are rebuilt below only for MaeSieq with a closing date.
                If iRc <> RTN_OK Then
                    Exit Try
                End If

            End If

            '//---------------------------------------------
            '//  契約ボディー更新
            '//---------------------------------------------
            For i_bd As Integer = 0 To PI_HdStruct.Bd.Count - 1

                ' Each line is handled by its own KousinSiji. Add inserts it, Upd rewrites it by
                ' MEI_SEQ, and Del deletes only that MEI_SEQ; Skip lines are untouched.
                Select Case PI_HdStruct.Bd(i_bd).KousinSiji
                    Case enmKouSiji.Add
                        iRc = Insert_D46_KYK_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct, PI_HdStruct.Bd(i_bd), PI_MntYmd, PO_ErrMsg)
                        If iRc <> RTN_OK Then
                            Exit Try
                        End If
                    Case enmKouSiji.Upd
                        iRc = Update_D46_KYK_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct, PI_HdStruct.Bd(i_bd), PI_MntYmd, PO_ErrMsg)
                        If iRc <> RTN_OK Then
                            Exit Try
                        End If
                    Case enmKouSiji.Del
                        ' Passing MEI_SEQ limits the delete to this one line, unlike
                        ' DeleteOneDenpyo, which removes all lines.
                        iRc = Delete_D46_KYK_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(i_bd).MEI_SEQ)
                        If iRc <> RTN_OK Then
                            Exit Try
                        End If
                End Select
            Next

            '//---------------------------------------------
            '//  請求累計作成
            '//---------------------------------------------
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso _
                PI_HdStruct.ChangeSeiq = True AndAlso PI_HdStruct.SIME_YMD.Trim <> "" Then
                ' Runs after the header update, so the new billing row takes the updated SIME_YMD
                ' and amounts from D45_KYK_HD.
                iRc = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If
            End If

            '//---------------------------------------------
            '//  各履歴テーブルへの追加
            '//---------------------------------------------
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                ' Logged after all changes, so the history holds the state after this update.
                iRc = Insert_DR45_KYK_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If

                iRc = Insert_DR12_KYK_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If

            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                IsBgnTran = False
            End If

            ' Reached only when every step returned RTN_OK; a Commit is made first when this call
            ' owns the transaction.
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            If PI_CanCommit Then
                '//-------------------------------------------------
                '//  コミット前のエラーならロールバック
                '//-------------------------------------------------
                If IsBgnTran Then
                    ' Rolls back the header, lines and billing changes of this call if it began
                    ' the transaction and stopped before committing.
                    m_Com01.RollBack()
                    IsBgnTran = False
                End If
            End If

        End Try

        Return rc

    End Function

    '=============================================================
    ' 契約1件の削除処理
    '=============================================================
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypKykHd _
                        , PI_MntYmd As String, PI_CanCommit As Boolean _
                        , ByRef PO_ErrMsg As String) _
                                            As Integer

        ' Deletes one contract together with its lines, billing rows and clearing rows. The
        ' customer is locked only for MaeSieq contracts with a closing date. The header lock
        ' always checks the counter, so a contract changed or removed since it was read is not
        ' deleted.
        Dim rc As Integer = RTN_ERR
        Dim IsBgnTran As Boolean = False
        Dim iRc As Integer

        Try
            PO_ErrMsg = ""

            '//---------------------------------------------
            '//  トランザクション開始
            '//---------------------------------------------
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                IsBgnTran = True
            End If

            'マスタロック
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso _
                    PI_HdStruct.SIME_YMD.Trim <> "" Then
                ' The closing-date check also applies to deletes, so a MaeSieq contract whose
                ' closing date is already billing-confirmed cannot be removed.
                iRc = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, True, PO_ErrMsg, -1, PI_HdStruct.SIME_YMD)
                Select Case iRc
                    Case -150, RTN_TIMEOVER
                        rc = iRc
                        Exit Try
                    Case RTN_OK
                        '//---------------------------------------------
                        '//  処理なし
                        '//---------------------------------------------
                    Case Else
                        Exit Try
                End Select
            End If

            '//---------------------------------------------
            '//  請求先締日を更新
            '//---------------------------------------------
            If PI_HdStruct.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq AndAlso _
                PI_HdStruct.SIME_YMD.Trim <> "" Then
                ' Flags the customer's closing date just as inserts and billing-affecting updates
                ' do.
                iRc = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If
            End If

            '//---------------------------------------------
            '//  契約ヘッダー排他チェック（伝票内容が他で更新されていないかチェック）
            '//---------------------------------------------
            iRc = Lock_D45_KYK_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' -150 means the header is already gone, and RTN_TIMEOVER means it changed after being
            ' read. Both are returned as is.
            Select Case iRc
                Case -150, RTN_TIMEOVER
                    rc = iRc
                    Exit Try
                Case RTN_OK
                    '//----------------------------------------------
                    '//  成功時は、処理なしで先に進む
                    '//----------------------------------------------
                Case Else
                    Exit Try
            End Select

            '//---------------------------------------------
            '//  各履歴テーブルへの追加
            '//---------------------------------------------
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' History is copied before the deletes, because INSERT ... SELECT needs the rows
                ' to still exist. For deletions the log records FK01.gstrInpMan as INPMAN.
                iRc = Insert_DR45_KYK_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If
                iRc = Insert_DR12_KYK_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If iRc <> RTN_OK Then
                    Exit Try
                End If

            End If

            '//---------------------------------------------
            '//  契約ヘッダー削除
            '//---------------------------------------------
            iRc = Delete_D45_KYK_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Header and lines are removed in separate statements. Both run inside the same
            ' transaction when one is open.
            If iRc <> RTN_OK Then
                Exit Try
            End If

            '//---------------------------------------------
            '//  契約ボディー削除
            '//---------------------------------------------
            iRc = Delete_D46_KYK_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' No MEI_SEQ is passed to the line delete, so every line of the contract is removed.
            If iRc <> RTN_OK Then
                Exit Try
            End If

            '//---------------------------------------------
            '//  請求累計削除
            '//---------------------------------------------
            iRc = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            ' Removes the H billing rows for this data number, even for contract types that never
            ' created one.
            If iRc <> RTN_OK Then
                Exit Try
            End If

            '//---------------------------------------------
            '//  消込データ削除
            '//---------------------------------------------
            iRc = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Removes clearing rows stored with slip class H under this data number.
            If iRc <> RTN_OK Then
                Exit Try
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                IsBgnTran = False
            End If

            rc = RTN_OK
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            If PI_CanCommit Then
                '//-------------------------------------------------
                '//  コミット前のエラーならロールバック
                '//-------------------------------------------------
                If IsBgnTran Then
                    ' Rolls back every delete of this call if it began the transaction and stopped
                    ' before committing.
                    m_Com01.RollBack()
                    IsBgnTran = False
                End If

            End If
        End Try

        Return rc

    End Function


    '//=============================================================
    '//  得意先マスタロック
    '//  PI_DenSimeYmd はインサートの場合必須 それ以外は空白
    '//=============================================================
    Public Function Lock_M32_TOKSK(ByVal PI_KaisyaCd As String, ByVal PI_TokskCd As String, ByVal PI_NeedLock As Boolean _
                                   , ByRef PO_ErrMsg As String _
                                   , Optional ByVal PI_OldCnter As Integer = -1, Optional ByVal PI_DenSimeYmd As String = "") _
                                   As Integer

        ' Reads the customer row, under UPDLOCK when PI_NeedLock is set. Returns RTN_OK;
        ' RTN_TIMEOVER when PI_OldCnter is given and differs; -150 when the row is missing; -200
        ' when PI_DenSimeYmd is on or before the customer's confirmed billing date; otherwise
        ' RTN_ERR. In SQL Server, UPDLOCK holds the row until the surrounding transaction ends, so
        ' the lock only lasts when the caller has one open.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim Sql As String
        Dim L_dsRead As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            Sql = ""
            ' Every call in this class passes True.
            If PI_NeedLock Then
                Sql &= "SELECT CNTER, TOKSK_RM, SIME_TYPE, SEIQ_KAKUTEI_YMD FROM M32_TOKSK WITH (UPDLOCK) "
            Else
                Sql &= "SELECT CNTER, TOKSK_RM, SIME_TYPE, SEIQ_KAKUTEI_YMD FROM M32_TOKSK "
            End If

            Sql &= "WHERE "
            Sql &= " TOKSK_CD = '" & Com06_ForSql(PI_TokskCd, False) & "' AND "
            Sql &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            '//---------------------------------------------
            '//  Query実行
            '//---------------------------------------------
            L_dsRead = New DataSet
            ' Inv is treated as the row being gone, and LockErr as the row being held by another
            ' session.
            R = m_Com01.ExecuteAdapter(Sql, L_dsRead, "")

            Select Case R
                Case Com01Def.Com01Err.Ok
                    '//---------------------------------------------
                    '//  今回読み込んだCnterと前回読込時のCnterを比較
                    '//---------------------------------------------
                    If PI_OldCnter <> -1 Then
                        ' -1 means no counter to compare; every call in this class passes -1 or
                        ' leaves the argument out. Rows(0) exists because the query returned Ok.
                        If CInt(L_dsRead.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            '//---------------------------------------------
                            '//  該当データあり、更新されている。
                            '//  時間切れ
                            '//---------------------------------------------
                            rc = RTN_TIMEOVER
                            PO_ErrMsg = "対象の得意先マスタに対して他端末もしくは自端末から更新処理が行われています。" _
                                        & ControlChars.CrLf & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                            Exit Try
                        End If
                    End If

                    '//---------------------------------------------
                    '//  請求締め日指定がある場合、
                    '//  得意先の確定済請求締日をチェックする
                    '//---------------------------------------------
                    If PI_DenSimeYmd <> "" Then

                        ' A SIME_TYPE of 2 skips the confirmed-date check. Exit Select jumps
                        ' straight to the RTN_OK assignment.
                        If CInt(L_dsRead.Tables(0).Rows(0)("SIME_TYPE")) = 2 Then
                            Exit Select
                        End If

                        ' Both dates pass through Com06_99toDD so they are compared in the same
                        ' form. An empty confirmed date means nothing is confirmed, and the check
                        ' passes.
                        Dim seiq_kakutei As String = Com06_99toDD(CStr(L_dsRead.Tables(0).Rows(0)("SEIQ_KAKUTEI_YMD")).Trim)
                        Dim deniq_simeDD As String = Com06_99toDD(PI_DenSimeYmd)

                        '//---------------------------------------------
                        '//  確定済の場合、Errを返す
                        '//---------------------------------------------
                        If seiq_kakutei <> "" AndAlso seiq_kakutei >= deniq_simeDD Then
                            rc = -200
                            ' Plain string comparison; for digit strings of equal length it
                            ' follows numeric order. A confirmed value of "250" against a slip
                            ' value of "249" or "250" blocks the slip, while "251" passes.
                            PO_ErrMsg = CStr(L_dsRead.Tables(0).Rows(0)("TOKSK_RM")).Trim() _
                                        & " [" & PI_TokskCd & "]　は " _
                                        & Com06_DayFmt(deniq_simeDD) & " で請求確定済みです。" _
                                        & ControlChars.CrLf _
                                        & "請求締日が " & Com06_DayFmt(deniq_simeDD) & " の伝票は登録できません"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    '//----------------------------------------------
                    '//  データなし（削除された）
                    '//----------------------------------------------
                    rc = -150
                    PO_ErrMsg = "対象の得意先マスタは他端末もしくは自端末により削除されています。" _
                                & ControlChars.CrLf & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try
                ' LockErr and every other failure leave rc at RTN_ERR; only the message differs.
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                        & ControlChars.CrLf & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。" _
                        & ControlChars.CrLf & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            ' Dispose errors are ignored, so the lock result already decided is returned
            ' unchanged.
            Try
                If L_dsRead Is Nothing = False Then
                    L_dsRead.Dispose()
                    L_dsRead = Nothing
                End If
            Catch ex As Exception
                ' ignore
            End Try
        End Try
        '//--- 関数の戻り ---

        Return rc

    End Function

    '=============================================================
    '  契約ヘッダー　排他ロック機能
    '=============================================================
    Public Function Lock_D45_KYK_HD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer _
                                   , ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Locks one contract header with UPDLOCK. When PI_OldCnter is not -1, it also checks that
        ' value against the stored CNTER, which Update_D45_KYK_HD raises by 1 on each write. For
        ' example, data read with CNTER 4, then saved elsewhere to 5, makes this return
        ' RTN_TIMEOVER. Other results are RTN_OK, -150 for a missing row, or RTN_ERR.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err = Com01Def.Com01Err.Err
        Dim Sql As String
        Dim L_dsRead As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            Sql = ""
            Sql &= "SELECT CNTER FROM D45_KYK_HD WITH (UPDLOCK) "

            Sql &= "WHERE "
            Sql &= " DATA_NO = " & PI_DataNo & " AND "
            ' The company code is inserted here as given, with no trimming or padding.
            Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            '//---------------------------------------------
            '//  Query実行
            '//---------------------------------------------
            L_dsRead = New DataSet
            R = m_Com01.ExecuteAdapter(Sql, L_dsRead, "")

            Select Case R
                Case Com01Def.Com01Err.Ok
                    '//---------------------------------------------
                    '//  該当データあり
                    '//  今回読み込んだCnterと前回読込時のCnterを比較
                    '//---------------------------------------------
                    If PI_OldCnter <> -1 Then
                        ' Rows(0) exists because the query returned Ok.
                        If CInt(L_dsRead.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            '//---------------------------------------------
                            '//  更新されている。
                            '//  時間切れ
                            '//---------------------------------------------
                            rc = RTN_TIMEOVER
                            PO_ErrMsg = "対象の契約データに対して他端末もしくは自端末から更新処理が行われています。" _
                                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    '//----------------------------------------------
                    '//  データなし（削除された）
                    '//----------------------------------------------
                    rc = -150
                    PO_ErrMsg = "対象の契約データは他端末もしくは自端末により削除されています。" _
                                & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                ' The row is held by another session; the result stays RTN_ERR.
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の契約データのロックに失敗しました。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        Finally
            Try
                If L_dsRead Is Nothing = False Then
                    L_dsRead.Dispose()
                    L_dsRead = Nothing
                End If
            Catch ex As Exception
                ' ignore
            End Try
        End Try

        Return rc
    End Function

    '=============================================================
    '  契約ヘッダー追加処理
    '=============================================================
    Public Function Insert_D45_KYK_HD(ByRef PI_HdStruct As gtypKykHd, ByVal PI_MntYmd As String _
                                                , ByRef PO_ErrMsg As String) As Integer
        ' Inserts one header row from the structure. KYK_NO and MIT_NO are stored trimmed and
        ' right-aligned to 9 characters, and name-like text is written as N'' Unicode literals.
        ' TRK_YMD, MNT_YMD and CHG_YMD all get PI_MntYmd, and CNTER starts at 0.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer


        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("INSERT INTO D45_KYK_HD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" KYK_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" KYK_YMD, ")
            sb.AppendLine(" MDATA_NO, ")
            sb.AppendLine(" MIT_NO, ")
            sb.AppendLine(" MMEI_SEQ, ")
            sb.AppendLine(" KYK_URI_TYPE_FL, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" TOKSK_NM1, ")
            sb.AppendLine(" TOKSK_NM2, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" KIKAN_YM_FROM, ")
            sb.AppendLine(" KIKAN_YM_TO, ")
            sb.AppendLine(" KAISU, ")
            sb.AppendLine(" KEIJO_DD, ")
            sb.AppendLine(" SIME_YMD, ")
            sb.AppendLine(" HIN_CD, ")
            sb.AppendLine(" HIN_NM1, ")
            sb.AppendLine(" KIKAKU, ")
            sb.AppendLine(" SUR, ")
            sb.AppendLine(" TANI_NM, ")
            sb.AppendLine(" TANKA, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" GENTANKA, ")
            sb.AppendLine(" GEN_ZEIOFF, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" NOUNYU_CD, ")
            sb.AppendLine(" NOUNYU_NM1, ")
            sb.AppendLine(" NOUNYU_NM2, ")
            sb.AppendLine(" POST_NO, ")
            sb.AppendLine(" ADR1, ")
            sb.AppendLine(" ADR2, ")
            sb.AppendLine(" TELNO, ")
            sb.AppendLine(" FAXNO, ")
            sb.AppendLine(" GOTANTOU, ")
            sb.AppendLine(" TOKSK_TNO, ")
            sb.AppendLine(" KENMEI, ")
            sb.AppendLine(" BUSYO_CD, ")
            sb.AppendLine(" BUSYO_NM, ")
            sb.AppendLine(" TIKU_CD, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM1, ")
            sb.AppendLine(" TEKI_NM2, ")
            sb.AppendLine(" MEMO, ")
            sb.AppendLine(" DEN_FL, ")
            sb.AppendLine(" IMPORT_FL, ")
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")

            sb.AppendLine(" '" & PI_HdStruct.KAISYA_CD & "', ")
            sb.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            ' Right-aligned to 9 characters, so MakeSqlRead's padded KYK_NO range comparisons
            ' match the stored form.
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.KYK_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" '" & PI_HdStruct.SETL_YMD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.MON_SIMYMD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.DEN_YMD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.KYK_YMD & "', ")
            sb.AppendLine(" " & PI_HdStruct.MDATA_NO & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" " & PI_HdStruct.MMEI_SEQ & ", ")
            ' Enum values are written as their integer text.
            sb.AppendLine(" " & CStr(PI_HdStruct.KYK_URI_TYPE_FL) & ", ")
            sb.AppendLine(" '" & PI_HdStruct.DENKU_CD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.SEQSK_CD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.TOKSK_CD & "', ")
            ' The N prefix makes SQL Server read the literal as Unicode text, so customer names
            ' keep characters outside the database's default code page.
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            sb.AppendLine(" " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            sb.AppendLine(" '" & PI_HdStruct.KIKAN_YM_FROM & "', ")
            sb.AppendLine(" '" & PI_HdStruct.KIKAN_YM_TO & "', ")
            sb.AppendLine(" " & PI_HdStruct.KAISU & ", ")
            sb.AppendLine(" '" & PI_HdStruct.KEIJO_DD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.SIME_YMD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.HIN_CD & "', ")
            ' Product name, specification and unit are trimmed before storing; the other N'' texts
            ' are stored as given.
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.HIN_NM1.Trim, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.KIKAKU.Trim, False) & "', ")
            ' Decimals and integers are concatenated without quotes, as numeric literals.
            sb.AppendLine(" " & PI_HdStruct.SUR & ", ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TANI_NM.Trim, False) & "', ")
            sb.AppendLine(" " & PI_HdStruct.TANKA & ", ")
            sb.AppendLine(" " & PI_HdStruct.KIN & ", ")
            sb.AppendLine(" " & PI_HdStruct.ZEIOFF & ", ")
            sb.AppendLine(" '" & PI_HdStruct.KAZEI_CD & "', ")
            sb.AppendLine(" " & PI_HdStruct.ZEIRIT & ", ")
            sb.AppendLine(" " & PI_HdStruct.IKKATUZEI & ", ")
            sb.AppendLine(" " & PI_HdStruct.GENTANKA & ", ")
            sb.AppendLine(" " & PI_HdStruct.GEN_ZEIOFF & ", ")
            sb.AppendLine(" '" & PI_HdStruct.TAN_CD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.BUKA_CD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.JIGYOU_CD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.NOUNYU_CD & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            sb.AppendLine(" '" & PI_HdStruct.BUSYO_CD & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.BUSYO_NM, False) & "', ")
            sb.AppendLine(" '" & PI_HdStruct.TIKU_CD & "', ")
            sb.AppendLine(" '" & PI_HdStruct.TEKI_CD & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            sb.AppendLine(" " & PI_HdStruct.DEN_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")

            '//---------------------------------------------
            '//  明細行数作成
            '//---------------------------------------------
            Dim LineCnt As Integer = 0
            ' LINE_CNT counts lines that are neither KousinSiji Del nor DelChk. With one Upd line,
            ' one Del line and one DelChk line, the stored count is 1.
            For i = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del AndAlso PI_HdStruct.Bd(i).DelChk = False Then
                    LineCnt += 1
                End If
            Next

            sb.AppendLine(" " & CStr(LineCnt) & ", ")
            ' Program id and terminal name come from globals in FK01, not from the structure.
            sb.AppendLine(" '" & Com06_ForSql(FK01.gstrPgID, False) & "', ")
            sb.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            ' All three timestamps get the same PI_MntYmd on insert.
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_HdStruct.INPMAN & "', ")
            ' CNTER starts at 0; each Update_D45_KYK_HD adds 1.
            sb.AppendLine(" " & 0 & " ")

            sb.AppendLine(") ")
            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), 0)

            ' RunSql's second argument is a literal 0 here; the affected row count is not read on
            ' insert.
            Select Case R
                Case Com01Def.Com01Err.PrKeyErr
                    '//-------------------------------------------------
                    '//  追加時に主キーが重複した場合エラー
                    '//  排他エラー
                    '//  (同じ主キーのレコードを追加しようとしたケース）
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約データヘッダの追加に失敗しました。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc

    End Function

    '=============================================================
    '  契約ヘッダー更新処理
    '=============================================================
    Public Function Update_D45_KYK_HD(ByRef PI_HdStruct As gtypKykHd, ByRef PI_UpdateAll As Boolean, ByVal PI_MntYmd As String _
                                        , ByRef PO_ErrMsg As String) As Integer

        ' Rewrites one header by DATA_NO and company and raises CNTER by 1. KAISYA_CD, DATA_NO,
        ' KYK_NO, IMPORT_FL and TRK_YMD are never changed here. PI_UpdateAll False leaves the
        ' billing-related group (KYK_YMD, period, KAISU, SIME_YMD, product, quantity, price,
        ' amounts and tax) as stored. Zero updated rows is reported as an error.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder
        Dim updRows As Integer

        Try
            PO_ErrMsg = ""
            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("UPDATE D45_KYK_HD SET ")
            sb.AppendLine(" SETL_YMD = '" & PI_HdStruct.SETL_YMD & "', ")
            sb.AppendLine(" MON_SIMYMD = '" & PI_HdStruct.MON_SIMYMD & "', ")
            sb.AppendLine(" DEN_YMD = '" & PI_HdStruct.DEN_YMD & "', ")
            sb.AppendLine(" MDATA_NO = " & PI_HdStruct.MDATA_NO & ", ")
            ' The quote number is re-padded to 9 characters; KYK_NO itself is not updated at all.
            sb.AppendLine(" MIT_NO = '" & Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" MMEI_SEQ = " & PI_HdStruct.MMEI_SEQ & ", ")
            sb.AppendLine(" KYK_URI_TYPE_FL = " & CStr(PI_HdStruct.KYK_URI_TYPE_FL) & ", ")
            sb.AppendLine(" DENKU_CD = '" & PI_HdStruct.DENKU_CD & "', ")
            sb.AppendLine(" SEQSK_CD = '" & PI_HdStruct.SEQSK_CD & "', ")
            sb.AppendLine(" TOKSK_CD = '" & PI_HdStruct.TOKSK_CD & "', ")
            sb.AppendLine(" TOKSK_NM1 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ")
            sb.AppendLine(" TOKSK_NM2 = N'" & Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ")
            sb.AppendLine(" TAX_PROC_FL = " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")

            ' SIME_YMD, KYK_YMD, ZEIOFF, KAZEI_CD, ZEIRIT and IKKATUZEI in this group feed
            ' Insert_R12_SEIQ. UpdateOneDenpyo therefore changes the group only on the path that
            ' also rebuilds the billing row.
            If PI_UpdateAll Then

                sb.AppendLine(" KYK_YMD = '" & PI_HdStruct.KYK_YMD & "', ")
                sb.AppendLine(" KIKAN_YM_FROM = '" & PI_HdStruct.KIKAN_YM_FROM & "', ")
                sb.AppendLine(" KIKAN_YM_TO = '" & PI_HdStruct.KIKAN_YM_TO & "', ")
                sb.AppendLine(" KAISU = " & PI_HdStruct.KAISU & ", ")
                sb.AppendLine(" SIME_YMD = '" & PI_HdStruct.SIME_YMD & "', ")
                sb.AppendLine(" HIN_CD = '" & PI_HdStruct.HIN_CD & "', ")
                sb.AppendLine(" HIN_NM1 = N'" & Com06_ForSql(PI_HdStruct.HIN_NM1, False) & "', ")
                sb.AppendLine(" KIKAKU = N'" & Com06_ForSql(PI_HdStruct.KIKAKU, False) & "', ")
                sb.AppendLine(" SUR = " & PI_HdStruct.SUR & ", ")
                sb.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_HdStruct.TANI_NM, False) & "', ")
                sb.AppendLine(" TANKA = " & PI_HdStruct.TANKA & ", ")
                sb.AppendLine(" KIN = " & PI_HdStruct.KIN & ", ")
                sb.AppendLine(" ZEIOFF = " & PI_HdStruct.ZEIOFF & ", ")
                sb.AppendLine(" KAZEI_CD = '" & PI_HdStruct.KAZEI_CD & "', ")
                sb.AppendLine(" ZEIRIT = " & PI_HdStruct.ZEIRIT & ", ")
                sb.AppendLine(" IKKATUZEI = " & PI_HdStruct.IKKATUZEI & ", ")

            End If

            ' From here on, columns are updated on both paths.
            sb.AppendLine(" KEIJO_DD = '" & PI_HdStruct.KEIJO_DD & "', ")
            sb.AppendLine(" GENTANKA = " & PI_HdStruct.GENTANKA & ", ")
            sb.AppendLine(" GEN_ZEIOFF = " & PI_HdStruct.GEN_ZEIOFF & ", ")
            sb.AppendLine(" TAN_CD = '" & PI_HdStruct.TAN_CD & "', ")
            sb.AppendLine(" BUKA_CD = '" & PI_HdStruct.BUKA_CD & "', ")
            sb.AppendLine(" JIGYOU_CD = '" & PI_HdStruct.JIGYOU_CD & "', ")
            sb.AppendLine(" NOUNYU_CD = '" & PI_HdStruct.NOUNYU_CD & "', ")
            sb.AppendLine(" NOUNYU_NM1 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ")
            sb.AppendLine(" NOUNYU_NM2 = N'" & Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ")
            sb.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            sb.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            sb.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            sb.AppendLine(" TELNO = N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            sb.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            sb.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            sb.AppendLine(" TOKSK_TNO = N'" & Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ")
            sb.AppendLine(" KENMEI = N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            sb.AppendLine(" BUSYO_CD = '" & PI_HdStruct.BUSYO_CD & "', ")
            sb.AppendLine(" BUSYO_NM = N'" & Com06_ForSql(PI_HdStruct.BUSYO_NM, False) & "', ")
            sb.AppendLine(" TIKU_CD = '" & PI_HdStruct.TIKU_CD & "', ")
            sb.AppendLine(" TEKI_CD = '" & PI_HdStruct.TEKI_CD & "', ")
            sb.AppendLine(" TEKI_NM1 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            sb.AppendLine(" TEKI_NM2 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            sb.AppendLine(" MEMO = N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            sb.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ")

            '//---------------------------------------------
            '//  明細行数作成
            '//---------------------------------------------
            Dim LineCnt As Integer = 0
            ' Recomputed from Bd with the same rule as on insert, so lines deleted in this save no
            ' longer count.
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del AndAlso PI_HdStruct.Bd(i).DelChk = False Then
                    LineCnt += 1
                End If
            Next

            sb.AppendLine(" LINE_CNT = " & CStr(LineCnt) & ", ")

            sb.AppendLine(" MNT_PG_ID = '" & Com06_ForSql(FK01.gstrPgID, False) & "', ")
            sb.AppendLine(" MNT_PC_NM = N'" & FK01.gstrTanmatuName & "', ")
            sb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" INPMAN = '" & PI_HdStruct.INPMAN & "', ")
            ' Incremented in SQL rather than taken from the structure, so the stored value rises
            ' by exactly 1 per successful update.
            sb.AppendLine(" CNTER = (CNTER + 1) ")

            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            ' The key columns only; the counter check was already done by Lock_D45_KYK_HD before
            ' this runs.
            sb.AppendLine(" KAISYA_CD = '" & PI_HdStruct.KAISYA_CD & "' ")

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), updRows)

            Select Case R
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' Ok with no row changed means the header no longer exists. It is reported as
                    ' an error so the caller stops and its transaction can roll back.
                    If updRows = 0 Then
                        '//-------------------------------------------------
                        '//  該当行なしエラー
                        '//  排他エラー
                        '//-------------------------------------------------
                        PO_ErrMsg = "更新データがありませんでした。" _
                            & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                        Exit Try
                    End If
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  更新エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約データヘッダの更新に失敗しました。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc

    End Function

    '//=============================================================
    '//  契約ヘッダー削除処理
    '//=============================================================
    Public Function Delete_D45_KYK_HD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) _
                                            As Integer

        ' Deletes the header row. The affected row count is not checked, so a header already gone
        ' still returns RTN_OK.
        Dim rc As Integer = RTN_ERR       '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err         '//DB関数の戻り値

        Try
            PO_ErrMsg = ""
            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            Dim Sql As String
            Sql = ""
            Sql &= "DELETE FROM D45_KYK_HD "

            Sql &= "WHERE "
            Sql &= " DATA_NO = " & PI_DataNo & " AND "
            Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(Sql, 0)

            Select Case R
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '// 排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  更新エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約データヘッダの更新に失敗しました。" _
                        & ControlChars.CrLf & "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc
    End Function

    '//=============================================================
    '//  契約ボディー 登録
    '//=============================================================
    Public Function Insert_D46_KYK_BD(ByVal PI_KaisyaCd As String, ByVal PI_HdStruct As gtypKykHd, ByRef PI_BdStruct As gtypKykBd _
                                            , ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer


        ' Inserts one line under the header's DATA_NO, copying KYK_NO from the header padded to 9
        ' characters. PI_HdStruct is ByVal and only its DATA_NO and KYK_NO are read. Timestamps
        ' get PI_MntYmd and CNTER starts at 0. A clash with an existing key returns RTN_ERR with
        ' the key message.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("INSERT INTO D46_KYK_BD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" KYK_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" MDATA_NO, ")
            sb.AppendLine(" MIT_NO, ")
            sb.AppendLine(" MMEI_SEQ, ")
            sb.AppendLine(" URI_YMD, ")
            sb.AppendLine(" YOTEI_SUR, ")
            sb.AppendLine(" YOTEI_TANKA, ")
            sb.AppendLine(" YOTEI_KIN, ")
            sb.AppendLine(" YOTEI_GENTANKA, ")
            sb.AppendLine(" YOTEI_GEN_ZEIOFF, ")
            sb.AppendLine(" SOUKO_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" STOP_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")

            sb.AppendLine(" '" & PI_KaisyaCd & "', ")
            sb.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            ' The header's contract number is copied into every line, with the same 9-character
            ' alignment.
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.KYK_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            sb.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" " & PI_BdStruct.MDATA_NO & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.MMEI_SEQ & ", ")
            sb.AppendLine(" '" & PI_BdStruct.URI_YMD & "', ")
            sb.AppendLine(" " & PI_BdStruct.YOTEI_SUR & ", ")
            sb.AppendLine(" " & PI_BdStruct.YOTEI_TANKA & ", ")
            sb.AppendLine(" " & PI_BdStruct.YOTEI_KIN & ", ")
            sb.AppendLine(" " & PI_BdStruct.YOTEI_GENTANKA & ", ")
            sb.AppendLine(" " & PI_BdStruct.YOTEI_GEN_ZEIOFF & ", ")
            sb.AppendLine(" '" & PI_BdStruct.SOUKO_CD & "', ")
            ' Remarks are trimmed before storing, unlike in Update_D46_KYK_BD.
            sb.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU.Trim, False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.STOP_FL & ", ")

            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")

            ' INPMAN comes from the line, not from the header.
            sb.AppendLine(" '" & PI_BdStruct.INPMAN & "', ")
            sb.AppendLine(" " & 0 & " ")

            sb.AppendLine(") ")

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), 0)

            Select Case R
                Case Com01Def.Com01Err.PrKeyErr
                    '//-------------------------------------------------
                    '//  追加時に主キーが重複した場合エラー
                    '//  排他エラー
                    '//  (同じ主キーのレコードを追加しようとしたケース）
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                        & ControlChars.CrLf & "(契約データボディ　データNo[" & PI_HdStruct.DATA_NO & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                        & ControlChars.CrLf & "(契約データボディ　データNo[" & PI_HdStruct.DATA_NO & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約データボディの追加に失敗しました。" _
                        & ControlChars.CrLf & "(契約データボディ　データNo[" & PI_HdStruct.DATA_NO & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc

    End Function

    '//=============================================================
    '//  契約ボディー 更新
    '//=============================================================
    Public Function Update_D46_KYK_BD(ByVal PI_KaisyaCd As String, ByRef PI_HdStruct As gtypKykHd _
                                      , ByRef PI_BdStruct As gtypKykBd, ByVal PI_MntYmd As String _
                                      , ByRef PO_ErrMsg As String) As Integer

        ' Rewrites one line identified by DATA_NO and MEI_SEQ. LINE_NO is among the updated
        ' columns, so lines can be reordered while MEI_SEQ stays their identity. No counter
        ' comparison is made here: CNTER just rises by 1. TRK_YMD and KYK_NO are kept.
        Dim rc As Integer = RTN_ERR
        Dim R As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder
        Dim updRows As Integer

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0
            sb.AppendLine("UPDATE D46_KYK_BD SET ")

            sb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" MDATA_NO = " & PI_BdStruct.MDATA_NO & ", ")
            sb.AppendLine(" MIT_NO = '" & Com06_ForSql(PI_BdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" MMEI_SEQ = " & PI_BdStruct.MMEI_SEQ & ", ")
            sb.AppendLine(" URI_YMD = '" & PI_BdStruct.URI_YMD & "', ")
            sb.AppendLine(" YOTEI_SUR = " & PI_BdStruct.YOTEI_SUR & ", ")
            sb.AppendLine(" YOTEI_TANKA = " & PI_BdStruct.YOTEI_TANKA & ", ")
            sb.AppendLine(" YOTEI_KIN = " & PI_BdStruct.YOTEI_KIN & ", ")
            sb.AppendLine(" YOTEI_GENTANKA = " & PI_BdStruct.YOTEI_GENTANKA & ", ")
            sb.AppendLine(" YOTEI_GEN_ZEIOFF = " & PI_BdStruct.YOTEI_GEN_ZEIOFF & ", ")
            sb.AppendLine(" SOUKO_CD = '" & PI_BdStruct.SOUKO_CD & "', ")
            ' Remarks are stored untrimmed here.
            sb.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            sb.AppendLine(" STOP_FL = " & PI_BdStruct.STOP_FL & ", ")

            sb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            sb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")

            sb.AppendLine(" INPMAN = '" & PI_BdStruct.INPMAN & "', ")
            sb.AppendLine(" CNTER = (CNTER + 1) ")

            '//---------------------------------------------
            '//  WHERE Option
            '//---------------------------------------------
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            ' MEI_SEQ, not LINE_NO, picks the row, so a renumbered line still updates its own
            ' record.
            sb.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), updRows)

            Select Case R
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//  明細部は他引数（行番号等）で明細内容が変わっている可能性がある。
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                        & ControlChars.CrLf & "(契約データボディ　データNo[" & PI_HdStruct.DATA_NO & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' No row for this MEI_SEQ, such as a line deleted since it was read, is
                    ' treated as an error.
                    If updRows = 0 Then
                        '//-------------------------------------------------
                        '//  該当行なしエラー
                        '//  排他エラー
                        '//-------------------------------------------------
                        PO_ErrMsg = "更新データがありませんでした。" _
                            & ControlChars.CrLf & "(契約データボディ　データNo[" & PI_HdStruct.DATA_NO & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Try
                    End If
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  更新エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約データボディの更新に失敗しました。" _
                            & ControlChars.CrLf & "(契約データボディ　データNo[" & PI_HdStruct.DATA_NO & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc

    End Function

    '//=============================================================
    '//  契約ボディー削除処理
    '//=============================================================
    Public Function Delete_D46_KYK_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String _
                                      , Optional ByVal PI_MeiSeq As Integer = -1) _
            As Integer

        ' Deletes one line when PI_MeiSeq is given, otherwise every line of the contract. As with
        ' the header delete, removing zero rows still returns RTN_OK.
        Dim rc As Integer = RTN_ERR       '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err         '//DB関数の戻り値

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            Dim Sql As String
            Sql = ""
            Sql &= "DELETE FROM D46_KYK_BD "

            Sql &= "WHERE "
            Sql &= " DATA_NO = " & PI_DataNo & " AND "
            If PI_MeiSeq <> -1 Then
                ' Omitted for -1, which widens the delete to all lines of the contract; the error
                ' texts below say so with 全て.
                Sql &= " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            Sql &= " KAISYA_CD = '" & PI_KaisyaCd & "' "

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(Sql, 0)

            Select Case R
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= ControlChars.CrLf & "(契約データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= ControlChars.CrLf & "(契約データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If

                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  更新エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= ControlChars.CrLf & "(契約データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= ControlChars.CrLf & "(契約データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc
    End Function

    '//=============================================================
    '//  契約履歴データヘッダー登録処理（１伝票分）
    '//=============================================================
    Public Function Insert_DR45_KYK_HD_LOG(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_LogKbn As FKDef.genmLogKbn _
                                           , ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Appends a snapshot of the current D45_KYK_HD row to DR45_KYK_HD_LOG by INSERT ...
        ' SELECT. It adds program id, terminal name and PI_LogKbn as LOG_FL. TRK_YMD and CNTER are
        ' copied, while MNT_YMD and CHG_YMD become PI_MntYmd. If the header row does not exist,
        ' nothing is inserted and RTN_OK is still returned.
        Dim rc As Integer = RTN_ERR             '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err              '//DB関数の戻り値
        Dim sb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("INSERT INTO DR45_KYK_HD_LOG (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" KYK_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" KYK_YMD, ")
            sb.AppendLine(" MDATA_NO, ")
            sb.AppendLine(" MIT_NO, ")
            sb.AppendLine(" MMEI_SEQ, ")
            sb.AppendLine(" KYK_URI_TYPE_FL, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" TOKSK_NM1, ")
            sb.AppendLine(" TOKSK_NM2, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" KIKAN_YM_FROM, ")
            sb.AppendLine(" KIKAN_YM_TO, ")
            sb.AppendLine(" KAISU, ")
            sb.AppendLine(" KEIJO_DD, ")
            sb.AppendLine(" SIME_YMD, ")
            sb.AppendLine(" HIN_CD, ")
            sb.AppendLine(" HIN_NM1, ")
            sb.AppendLine(" KIKAKU, ")
            sb.AppendLine(" SUR, ")
            sb.AppendLine(" TANI_NM, ")
            sb.AppendLine(" TANKA, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" GENTANKA, ")
            sb.AppendLine(" GEN_ZEIOFF, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" NOUNYU_CD, ")
            sb.AppendLine(" NOUNYU_NM1, ")
            sb.AppendLine(" NOUNYU_NM2, ")
            sb.AppendLine(" POST_NO, ")
            sb.AppendLine(" ADR1, ")
            sb.AppendLine(" ADR2, ")
            sb.AppendLine(" TELNO, ")
            sb.AppendLine(" FAXNO, ")
            sb.AppendLine(" GOTANTOU, ")
            sb.AppendLine(" TOKSK_TNO, ")
            sb.AppendLine(" KENMEI, ")
            sb.AppendLine(" BUSYO_CD, ")
            sb.AppendLine(" BUSYO_NM, ")
            sb.AppendLine(" TIKU_CD, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM1, ")
            sb.AppendLine(" TEKI_NM2, ")
            sb.AppendLine(" MEMO, ")
            sb.AppendLine(" DEN_FL, ")
            sb.AppendLine(" IMPORT_FL, ")
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" LOG_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")

            ' The values come from the stored row, not from the structure in memory, so the log
            ' shows what is actually in the table at this point.
            sb.AppendLine("SELECT ")
            sb.AppendLine(" H.KAISYA_CD, ")
            sb.AppendLine(" H.DATA_NO, ")
            sb.AppendLine(" H.KYK_NO, ")
            sb.AppendLine(" H.SETL_YMD, ")
            sb.AppendLine(" H.MON_SIMYMD, ")
            sb.AppendLine(" H.DEN_YMD, ")
            sb.AppendLine(" H.KYK_YMD, ")
            sb.AppendLine(" H.MDATA_NO, ")
            sb.AppendLine(" H.MIT_NO, ")
            sb.AppendLine(" H.MMEI_SEQ, ")
            sb.AppendLine(" H.KYK_URI_TYPE_FL, ")
            sb.AppendLine(" H.DENKU_CD, ")
            sb.AppendLine(" H.SEQSK_CD, ")
            sb.AppendLine(" H.TOKSK_CD, ")
            sb.AppendLine(" H.TOKSK_NM1, ")
            sb.AppendLine(" H.TOKSK_NM2, ")
            sb.AppendLine(" H.TAX_PROC_FL, ")
            sb.AppendLine(" H.KIKAN_YM_FROM, ")
            sb.AppendLine(" H.KIKAN_YM_TO, ")
            sb.AppendLine(" H.KAISU, ")
            sb.AppendLine(" H.KEIJO_DD, ")
            sb.AppendLine(" H.SIME_YMD, ")
            sb.AppendLine(" H.HIN_CD, ")
            sb.AppendLine(" H.HIN_NM1, ")
            sb.AppendLine(" H.KIKAKU, ")
            sb.AppendLine(" H.SUR, ")
            sb.AppendLine(" H.TANI_NM, ")
            sb.AppendLine(" H.TANKA, ")
            sb.AppendLine(" H.KIN, ")
            sb.AppendLine(" H.ZEIOFF, ")
            sb.AppendLine(" H.KAZEI_CD, ")
            sb.AppendLine(" H.ZEIRIT, ")
            sb.AppendLine(" H.IKKATUZEI, ")
            sb.AppendLine(" H.GENTANKA, ")
            sb.AppendLine(" H.GEN_ZEIOFF, ")
            sb.AppendLine(" H.TAN_CD, ")
            sb.AppendLine(" H.BUKA_CD, ")
            sb.AppendLine(" H.JIGYOU_CD, ")
            sb.AppendLine(" H.NOUNYU_CD, ")
            sb.AppendLine(" H.NOUNYU_NM1, ")
            sb.AppendLine(" H.NOUNYU_NM2, ")
            sb.AppendLine(" H.POST_NO, ")
            sb.AppendLine(" H.ADR1, ")
            sb.AppendLine(" H.ADR2, ")
            sb.AppendLine(" H.TELNO, ")
            sb.AppendLine(" H.FAXNO, ")
            sb.AppendLine(" H.GOTANTOU, ")
            sb.AppendLine(" H.TOKSK_TNO, ")
            sb.AppendLine(" H.KENMEI, ")
            sb.AppendLine(" H.BUSYO_CD, ")
            sb.AppendLine(" H.BUSYO_NM, ")
            sb.AppendLine(" H.TIKU_CD, ")
            sb.AppendLine(" H.TEKI_CD, ")
            sb.AppendLine(" H.TEKI_NM1, ")
            sb.AppendLine(" H.TEKI_NM2, ")
            sb.AppendLine(" H.MEMO, ")
            sb.AppendLine(" H.DEN_FL, ")
            sb.AppendLine(" H.IMPORT_FL, ")
            sb.AppendLine(" H.LINE_CNT, ")

            ' Program id and terminal name are constants in the SELECT, the same on every logged
            ' row.
            sb.AppendLine(" '" & Com06_ForSql(FK01.gstrPgID, False) & "', ")
            sb.AppendLine(" '" & gstrTanmatuName & "', ")

            ' The log kind is stored as its integer written as quoted text.
            sb.AppendLine(" '" & CStr(CInt(PI_LogKbn)) & "', ")
            sb.AppendLine(" H.TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            ' For deletions the log records the user in FK01.gstrInpMan rather than the last
            ' editor stored in the row.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sb.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                sb.AppendLine(" H.INPMAN, ")
            End If

            ' The row's counter is copied as is, so the log shows which version of the header was
            ' captured.
            sb.AppendLine(" H.CNTER ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D45_KYK_HD AS H ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" H.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" H.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), 0)

            ' A key clash in the log table reports the data number together with the update time.
            Select Case R
                Case Com01Def.Com01Err.PrKeyErr
                    '//-------------------------------------------------
                    '//  追加時に主キーが重複した場合エラー
                    '//  排他エラー
                    '//  (同じ主キーのレコードを追加しようとしたケース）
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                        & ControlChars.CrLf & "(契約履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"

                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                        & ControlChars.CrLf & "(契約履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"

                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約履歴データヘッダの追加に失敗しました。" _
                        & ControlChars.CrLf & "(契約履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc
    End Function

    '//=============================================================
    '//  契約履歴データボディー登録処理（１伝票分）
    '//=============================================================
    Public Function Insert_DR12_KYK_BD_LOG_All(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_LogKbn As FKDef.genmLogKbn _
                                                , ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Copies every current D46_KYK_BD line of the contract into DR46_KYK_BD_LOG in one INSERT
        ' ... SELECT. A contract without lines inserts nothing and still succeeds. Unlike the
        ' header log there is no LOG_FL column; PI_LogKbn only decides INPMAN.
        Dim rc As Integer = RTN_ERR                 '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err                  '//DB関数の戻り値

        Dim sb As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("INSERT INTO DR46_KYK_BD_LOG (")

            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" KYK_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" MDATA_NO, ")
            sb.AppendLine(" MIT_NO, ")
            sb.AppendLine(" MMEI_SEQ, ")
            sb.AppendLine(" URI_YMD, ")
            sb.AppendLine(" YOTEI_SUR, ")
            sb.AppendLine(" YOTEI_TANKA, ")
            sb.AppendLine(" YOTEI_KIN, ")
            sb.AppendLine(" YOTEI_GENTANKA, ")
            sb.AppendLine(" YOTEI_GEN_ZEIOFF, ")
            sb.AppendLine(" SOUKO_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" STOP_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")

            sb.AppendLine("SELECT ")
            sb.AppendLine(" B.KAISYA_CD, ")
            sb.AppendLine(" B.DATA_NO, ")
            sb.AppendLine(" B.KYK_NO, ")
            sb.AppendLine(" B.MEI_SEQ, ")
            sb.AppendLine(" B.LINE_NO, ")
            sb.AppendLine(" B.MDATA_NO, ")
            sb.AppendLine(" B.MIT_NO, ")
            sb.AppendLine(" B.MMEI_SEQ, ")
            sb.AppendLine(" B.URI_YMD, ")
            sb.AppendLine(" B.YOTEI_SUR, ")
            sb.AppendLine(" B.YOTEI_TANKA, ")
            sb.AppendLine(" B.YOTEI_KIN, ")
            sb.AppendLine(" B.YOTEI_GENTANKA, ")
            sb.AppendLine(" B.YOTEI_GEN_ZEIOFF, ")
            sb.AppendLine(" B.SOUKO_CD, ")
            sb.AppendLine(" B.BIKOU, ")
            sb.AppendLine(" B.STOP_FL, ")
            sb.AppendLine(" B.TRK_YMD, ")
            ' MNT_YMD and CHG_YMD take PI_MntYmd; TRK_YMD and CNTER are copied from the line.
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")
            ' For deletions, as in the header log, INPMAN is replaced by FK01.gstrInpMan.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sb.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                sb.AppendLine(" B.INPMAN, ")
            End If
            sb.AppendLine(" B.CNTER ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D46_KYK_BD AS B ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" B.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" B.KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), 0)

            Select Case R
                Case Com01Def.Com01Err.PrKeyErr
                    '//-------------------------------------------------
                    '//  追加時に主キーが重複した場合エラー
                    '//  排他エラー
                    '//  (同じ主キーのレコードを追加しようとしたケース）
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                        & ControlChars.CrLf & "(契約履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                        & ControlChars.CrLf & "(契約履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "契約履歴データボディの追加に失敗しました。" _
                        & ControlChars.CrLf & "(契約履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc
    End Function

    '//=============================================================
    '//  請求累計データ追加
    '//=============================================================
    Private Function Insert_R12_SEIQ(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer _
                                     , ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Creates the billing-total row for one contract straight from the stored header, so it
        ' must run after the header is written. Only MaeSieq headers with a non-empty KYK_YMD are
        ' selected; any other header yields no row and RTN_OK.
        Dim rc As Integer = RTN_ERR         '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err          '//DB関数の戻り値
        Dim sb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("INSERT INTO R12_SEIQ (")

            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" SEIQ_YMD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" DEN_BNR_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN ")

            sb.AppendLine(") ")

            sb.AppendLine("SELECT ")

            sb.AppendLine(" H.KAISYA_CD, ")
            sb.AppendLine(" H.SEQSK_CD, ")
            sb.AppendLine(" H.TOKSK_CD, ")
            ' The contract's closing date becomes the billing date of the total.
            sb.AppendLine(" H.SIME_YMD AS SEIQ_YMD, ")
            sb.AppendLine(" H.JIGYOU_CD, ")
            ' The first character of DENKU_CD is stored as DEN_BNR_CD. Delete_R12_SEIQ removes
            ' only rows whose DEN_BNR_CD is 'H', so it finds a row written here only when DENKU_CD
            ' begins with H.
            sb.AppendLine(" LEFT(H.DENKU_CD, 1) AS DEN_BNR_CD, ")
            sb.AppendLine(" H.DATA_NO, ")
            sb.AppendLine(" H.DENKU_CD, ")
            sb.AppendLine(" H.KAZEI_CD, ")
            sb.AppendLine(" H.ZEIRIT, ")
            sb.AppendLine(" H.ZEIOFF, ")
            ' IKKATUZEI is selected twice, filling both the ZEI and the IKKATUZEI columns.
            sb.AppendLine(" H.IKKATUZEI, ")
            sb.AppendLine(" H.IKKATUZEI, ")
            ' KEIJO_FL is always 1 for rows written here.
            sb.AppendLine(" 1, ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")
            ' INPMAN is the global user gstrInpMan, not the header's INPMAN.
            sb.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")

            sb.AppendLine("FROM ")
            sb.AppendLine(" D45_KYK_HD AS H ")

            sb.AppendLine("WHERE ")
            ' The enum is compared as its integer value against the stored flag.
            sb.AppendLine(" H.KYK_URI_TYPE_FL = " & CType(FKDef.genmKykUriTypeFl.MaeSieq, Integer) & " AND ")
            ' A header without a contract date produces no billing row, even when it is MaeSieq.
            sb.AppendLine(" H.KYK_YMD <> '' AND ")
            sb.AppendLine(" H.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" H.KAISYA_CD = '" & PI_KaisyaCd & "' ")
            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), 0)

            Select Case R
                Case Com01Def.Com01Err.PrKeyErr
                    '//-------------------------------------------------
                    '//  追加時に主キーが重複した場合エラー
                    '//  排他エラー
                    '//  (同じ主キーのレコードを追加しようとしたケース）
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                        & ControlChars.CrLf & "(得意先請求累計　契約データNo[" & PI_DataNo & "])"

                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                        & ControlChars.CrLf & "(得意先請求累計　契約データNo[" & PI_DataNo & "])"

                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "得意先請求累計の追加に失敗しました。" _
                        & ControlChars.CrLf & "(得意先請求累計　契約データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            '//---------------------------------------------
            '//  戻り値設定
            '//---------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc

    End Function

    '//=============================================================
    '//  請求累計データ削除
    '//=============================================================
    Private Function Delete_R12_SEIQ(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_IsIkkatuZei As Boolean _
                                     , ByRef PO_ErrMsg As String) As Integer
        ' Removes the billing rows with slip class H for this data number and company. The row
        ' count is not checked, so finding nothing is still success.
        Dim rc As Integer = RTN_ERR            '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err             '//DB関数の戻り値
        Dim sb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("DELETE FROM R12_SEIQ ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            ' Only rows with DEN_BNR_CD 'H' are removed, matching rows that Insert_R12_SEIQ wrote
            ' from a DENKU_CD starting with H.
            sb.AppendLine(" DEN_BNR_CD = 'H' AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), 0)

            Select Case R
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、削除ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & ControlChars.CrLf & "(得意先請求累計　契約データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  削除エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "得意先請求累計の削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & ControlChars.CrLf & "(得意先請求累計　契約データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try
        '//--- 関数の戻り ---
        Return rc
    End Function

    '//=============================================================
    '//  消込データ　削除
    '//=============================================================
    Private Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_KykDataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Removes the clearing rows stored under slip class H for this contract's data number. The
        ' row count is not checked, so finding nothing is still success.
        Dim rc As Integer = RTN_ERR         '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err          '//DB関数の戻り値
        Dim sb As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            sb.Length = 0

            sb.AppendLine("DELETE FROM D16_URI_KESI ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DEN_BNR_CD = 'H' AND ")
            sb.AppendLine(" DATA_NO = " & PI_KykDataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & PI_KaisyaCd & "' ")

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(sb.ToString(), 0)

            Select Case R
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & ControlChars.CrLf & "(消込データ　契約データNo[" & PI_KykDataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    '//  更新エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "消込データの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & ControlChars.CrLf & "(消込データ　契約データNo[" & PI_KykDataNo & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try

        Return rc
    End Function

    '//=============================================================
    '//  得意先マスタ(請求締日)更新
    '//=============================================================
    Public Function Update_M32_TOKSK_SimegoOnly(PI_SeqskCd As String, PI_SimeYmd As String, PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Sets SIME_GO_HENKO_FL = 1 on customer rows with the given billing code whose
        ' SEIQ_SIM_YMD equals PI_SimeYmd, within the global company gstrKaiCd. A date that matches
        ' no row changes nothing and returns RTN_OK.
        Dim rc As Integer = RTN_ERR            '//ユーザー関数の戻り値
        Dim R As Com01Def.Com01Err             '//DB関数の戻り値

        Try
            PO_ErrMsg = ""
            '//----------------------------------------------
            '//  SQL作成
            '//----------------------------------------------
            Dim Sql As String
            Sql = ""
            Sql &= "UPDATE M32_TOKSK SET "
            Sql &= " SIME_GO_HENKO_FL = 1 "

            Sql &= "WHERE "
            Sql &= " SEQSK_CD = '" & Com06_ForSql(PI_SeqskCd, False) & "' AND "
            ' An exact match on the customer's billing closing date; the value is compared as
            ' stored, without conversion.
            Sql &= " SEIQ_SIM_YMD = '" & Com06_ForSql(PI_SimeYmd, False) & "' AND "
            ' Uses the global company code, not the KAISYA_CD of the contract being written.
            Sql &= " KAISYA_CD = '" & gstrKaiCd & "' "

            '//----------------------------------------------
            '//  SQL実行
            '//----------------------------------------------
            R = m_Com01.RunSql(Sql, 0)

            Select Case R
                Case Com01Def.Com01Err.LockErr
                    '//-------------------------------------------------
                    '//  排他エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                          & ControlChars.CrLf & "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"

                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '//-------------------------------------------------
                    '//  処理なし
                    '//-------------------------------------------------
                Case Else
                    '//-------------------------------------------------
                    ' 更新エラー
                    '//-------------------------------------------------
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。" _
                                  & ControlChars.CrLf & "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                    Exit Try
            End Select

            '//-------------------------------------------------
            '//  戻り値設定
            '//-------------------------------------------------
            rc = RTN_OK

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod().Name
        End Try
        '//--- 関数の戻り ---
        Return rc
    End Function

    ''' <summary>
    ''' What a write method does with a header or line: Add inserts it, Upd rewrites it, Del deletes
    ''' it and Skip leaves it alone. The Initialize of both structures defaults to Skip.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>
    ''' Filters for MakeSqlRead. Each field has a "not used" value set by Initialize: 0 for data
    ''' numbers, -1 for kykUriTypeFl, ImportFl and MeiSeq, and empty for text. Any other value adds
    ''' one condition, and each From/To pair gives an inclusive range.
    ''' </summary>
    Public Structure gtypSearch
        Public DataNo_Fr As Integer
        Public DataNo_To As Integer
        ''' <summary>
        ''' -1 rather than 0 marks "unused", so 0 stays available as a real flag value.
        ''' </summary>
        Public kykUriTypeFl As Integer
        Public KykNo_Fr As String           '契約インデックス用
        Public KykNo_To As String           '契約インデックス用
        Public MDataNo As Integer
        Public MitNo As String
        Public SeqskCd As String
        Public TokskCd As String
        Public TanCd As String
        Public KykYmd_Fr As String
        Public KykYmd_To As String
        ''' <summary>
        ''' Compared only after Com06_DDto99 has converted it, as MakeSqlRead does.
        ''' </summary>
        Public SimeYmd_Fr As String
        Public SimeYmd_To As String
        Public ImportFl As Integer
        Public Trk_Ymd_Fr As String
        Public Trk_Ymd_To As String
        Public Inpman As String
        ''' <summary>
        ''' Raw ORDER BY text inserted into the query. Empty selects the default sort by data number
        ''' and line number.
        ''' </summary>
        Public OrderBy As String
        ''' <summary>
        ''' -1 means all body lines; any other value needs the body join, which exists only when
        ''' PI_GetHdOnly is False.
        ''' </summary>
        Public MeiSeq As Integer
        ''' <summary>
        ''' Called by the constructor and by GetOneDenpyo. A caller of GetDenpyoLst can call it
        ''' first to drop filters left from an earlier search.
        ''' </summary>
        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            kykUriTypeFl = -1
            KykNo_Fr = ""
            KykNo_To = ""
            MDataNo = 0
            MitNo = ""
            SeqskCd = ""
            TokskCd = ""
            TanCd = ""
            KykYmd_Fr = ""
            KykYmd_To = ""
            SimeYmd_Fr = ""
            SimeYmd_To = ""
            ImportFl = -1
            Trk_Ymd_Fr = ""
            Trk_Ymd_To = ""
            Inpman = ""
            OrderBy = ""
            MeiSeq = -1
        End Sub
    End Structure
End Class
