' Reads and writes the journal master rows in table C82_BUGYO, one per company, TENKI_KBN and
' DENKU_CD, together with columns of the matching C06_DENKU category row. GetMstLst runs a LEFT
' JOIN query and turns each result row into a gtypBugyoKmk value in a caller-supplied list,
' marking categories with no C82_BUGYO row as not yet stored. A caller then sets KousinSiji on
' each entry and passes the list to WriteFromList, which runs InsertOneMst, UpdateOneMst or
' DeleteOneMst for each entry inside one transaction. Update and delete first lock the row and
' compare its CNTER counter with the value read earlier, so a row that another session has changed
' or removed is refused. All database access goes through the Com01 object given to the
' constructor.
Option Strict On
Option Explicit On


Imports System.Data.SqlClient
Public Class CLS_C82_Bugyo

    Private Const C_CLASS_NAME As String = "CLS_C82_Bugyo"
    ''' <summary>
    ''' Used for every query, statement, commit and rollback in this class. The constructor throws
    ''' when it would be Nothing, so the methods call it without checking.
    ''' </summary>
    Dim m_Com01 As Com01

    ''' <summary>
    ''' Instruction that WriteFromList reads for each entry. Add inserts, Upd locks and updates, and
    ''' Del locks and deletes. Skip, and any value not listed here, leaves the row alone. Initialize
    ''' sets Skip, so an entry is written only after a caller changes this field.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>
    ''' Holds one C82_BUGYO row, the joined C06_DENKU columns and some in-memory status flags. It is
    ''' a value type, so indexing a List(Of gtypBugyoKmk) returns a copy. To change an entry, read
    ''' it into a variable, edit the variable and assign it back to the list.
    ''' </summary>
    Public Structure gtypBugyoKmk
        Public KAISYA_CD As String
        Public TENKI_KBN As Integer
        Public DENKU_CD As String
        Public DENPYO_FL As String
        Public KESSAN_FL As String
        Public DENPYO_YMD As String
        Public DENPYO_NO As String
        Public KARI_BMN As String
        Public KARI_KMK As String
        Public KARI_HJO As String
        Public KARI_GAK As String
        Public KARI_ZEI As String
        Public KARI_ZEIKEISAN As String
        Public KARI_ZEIKBN As String
        Public KARI_JIGYO As String
        Public KASI_BMN As String
        Public KASI_KMK As String
        Public KASI_HJO As String
        Public KASI_GAK As String
        Public KASI_ZEI As String
        Public KASI_ZEIKEISAN As String
        Public KASI_ZEIKBN As String
        Public KASI_JIGYO As String
        Public TEKIYOU As String
        Public KARI_HJO_FL As Integer
        Public KASI_HJO_FL As Integer
        Public KARI_BMN_FL As Integer
        Public KASI_BMN_FL As Integer
        Public KARI_BUN_FL As Integer
        Public KASI_BUN_FL As Integer
        Public KARI_BUN_KMK1 As String
        Public KARI_BUN_KMK2 As String
        Public KASI_BUN_KMK1 As String
        Public KASI_BUN_KMK2 As String
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Version counter. Lock_C82_BUGYO compares it with the database value, and
        ''' Update_C82_BUGYO increments it in the table. Initialize sets -1, and rows not found in
        ''' C82_BUGYO keep -1, which makes Lock_C82_BUGYO skip the comparison.
        ''' </summary>
        Public CNTER As Integer

        Public KousinSiji As enmKouSiji
        '[W-24]削除チェック項目追加        'True:削除する
        Public DelChk As Boolean
        ''' <summary>
        ''' SetToStruct sets this True only when the LEFT JOIN found a C82_BUGYO row for the
        ''' category.
        ''' </summary>
        Public ExistFlg As Boolean      'False:DB未登録
        Public EdtFlg As Boolean        'True:編集後

        ''' <summary>
        ''' The C06_ fields come from the C06_DENKU side of the join. They are filled for every row,
        ''' including categories with no C82_BUGYO data.
        ''' </summary>
        Public C06_DENKU_CD As String
        Public C06_DENKU_RM As String
        Public C06_GENKAKE_FL As FKDef.genmGenKakeFl
        Public C06_URIK_FUGO As Integer
        Public C06_KAIK_FUGO As Integer
        Public C06_MUKE_FUGO As Integer
        Public C06_MHAR_FUGO As Integer
        Public C06_UTIWAKE_FL As FKDef.genmUtiwakeFl

        ''' <summary>
        ''' Resets every field to its empty state: strings to "", integer flags to 0, CNTER to -1,
        ''' KousinSiji to Skip and the two enum fields to their None or Nasi members. SetToStruct
        ''' calls it first, so a variable reused across rows never carries values over from the
        ''' previous row.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.TENKI_KBN = 0
            Me.DENKU_CD = ""
            Me.DENPYO_FL = ""
            Me.KESSAN_FL = ""
            Me.DENPYO_YMD = ""
            Me.DENPYO_NO = ""
            Me.KARI_BMN = ""
            Me.KARI_KMK = ""
            Me.KARI_HJO = ""
            Me.KARI_GAK = ""
            Me.KARI_ZEI = ""
            Me.KARI_ZEIKEISAN = ""
            Me.KARI_ZEIKBN = ""
            Me.KARI_JIGYO = ""
            Me.KASI_BMN = ""
            Me.KASI_KMK = ""
            Me.KASI_HJO = ""
            Me.KASI_GAK = ""
            Me.KASI_ZEI = ""
            Me.KASI_ZEIKEISAN = ""
            Me.KASI_ZEIKBN = ""
            Me.KASI_JIGYO = ""
            Me.TEKIYOU = ""
            Me.KARI_HJO_FL = 0
            Me.KASI_HJO_FL = 0
            Me.KARI_BMN_FL = 0
            Me.KASI_BMN_FL = 0
            Me.KARI_BUN_FL = 0
            Me.KASI_BUN_FL = 0
            Me.KARI_BUN_KMK1 = ""
            Me.KARI_BUN_KMK2 = ""
            Me.KASI_BUN_KMK1 = ""
            Me.KASI_BUN_KMK2 = ""
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            ' -1 means no counter has been read. Passing it to Lock_C82_BUGYO turns off the
            ' version comparison, so the row is only locked.
            Me.CNTER = -1
            Me.KousinSiji = CLS_C82_Bugyo.enmKouSiji.Skip

            Me.ExistFlg = False
            Me.EdtFlg = False
            ' The default True matches the value SetToStruct gives rows that are missing from
            ' C82_BUGYO.
            Me.DelChk = True

            Me.C06_DENKU_CD = ""
            Me.C06_DENKU_RM = ""
            Me.C06_GENKAKE_FL = FKDef.genmGenKakeFl.None
            Me.C06_URIK_FUGO = 0
            Me.C06_KAIK_FUGO = 0
            Me.C06_MUKE_FUGO = 0
            Me.C06_MHAR_FUGO = 0
            Me.C06_UTIWAKE_FL = FKDef.genmUtiwakeFl.Nasi
        End Sub
    End Structure


    ''' <summary>
    ''' 仕訳マスタリスト格納クラス
    ''' </summary>
    ''' <param name="PI_Com01">[IN]com01クラス</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        'com01インスタンスチェック
        If PI_Com01 Is Nothing Then
            ' Fails at construction rather than letting the first database call hit a null
            ' reference later.
            Dim ex As New Exception("CLS_C82_Bugyo初期化エラー  PI_Com01がNothingです")
            Throw ex
        End If

        ' Only the reference is stored. Nothing in this class disposes of the Com01 object.
        m_Com01 = PI_Com01

    End Sub


    ''' <summary>
    ''' 奉行仕訳マスタリスト検索
    ''' </summary>
    ''' <param name="PI_DenBnrCd">[IN]伝区分コード</param>
    ''' <param name="PI_TenkiKbn">[IN]転記種類</param>
    ''' <param name="PO_MstList">[OUT]仕訳マスタが格納されたリスト</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了  
    '''         -255:エラー
    '''         15:該当無し
    ''' </returns>
    Public Function GetMstLst(
                    ByVal PI_DenBnrCd As String,
                    ByVal PI_TenkiKbn As Integer,
                    ByRef PO_MstList As List(Of gtypBugyoKmk),
                    ByRef PO_ErrMsg As String,
                    Optional ByVal PI_DenBnrCd2 As String = "") As Integer

        ' Stays -255 unless a path sets 15 or 0, so every Exit Try without an assignment reports
        ' an error.
        Dim rtn As Integer = -255
        Dim dsMst As DataSet = Nothing

        ' One variable serves every row. This works because SetToStruct reinitializes it each
        ' time, and List.Add stores a copy of the structure value rather than a reference to this
        ' variable.
        Dim typWkKmk As New gtypBugyoKmk

        Try

            PO_ErrMsg = ""

            '入力チェック
            If PO_MstList Is Nothing Then
                ' A Nothing list is an error here (-255 with a message). WriteFromList instead
                ' treats a Nothing list as having nothing to write.
                PO_ErrMsg = "仕訳マスタを設定するリストがNothingです"
                Exit Try
            End If

            ' Earlier contents are discarded, so the list holds only rows from this call. If an
            ' exception occurs part way through the loop, the list keeps the rows added before it.
            PO_MstList.Clear()


            '○SQL文の生成
            Dim strSql As String
            ' With PI_DenBnrCd2 empty the query filters on one category group code; otherwise it
            ' accepts either code.
            strSql = Me.MakeSqlRead(PI_DenBnrCd, PI_TenkiKbn, PI_DenBnrCd2)


            'SQL実行（C82_BUGYO取得）
            dsMst = New DataSet
            Dim ec As Com01Def.Com01Err
            ec = Me.m_Com01.ExecuteAdapter(strSql, dsMst, "")
            ' Ok continues to the copy loop. Inv returns 15 with PO_ErrMsg left empty, which lets
            ' callers tell "no rows" apart from failures. Any other result returns -255 with a
            ' message.
            Select Case ec
                Case Com01Def.Com01Err.Ok
                    '取得成功
                Case Com01Def.Com01Err.Inv
                    rtn = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行仕訳マスタの読み込みに失敗しました。"
                    Exit Try
            End Select

            ' Only the first table is read; the query produces a single result set.
            Dim dtMst As DataTable = dsMst.Tables(0)

            '○取得データをリストにセット
            For i As Integer = 0 To dtMst.Rows.Count - 1

                ' Rows reach the list in the query's DENKU_CD order, and each one is converted by
                ' SetToStruct before being copied in.
                Me.SetToStruct(dtMst.Rows(i), typWkKmk)

                PO_MstList.Add(typWkKmk)

            Next
            dtMst = Nothing

            '成功
            rtn = 0


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' method's declaring type and name after the exception text.
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                ' Disposal runs on every path. Its own exceptions are swallowed so they cannot
                ' replace the return code or the message already set.
                If (Not dsMst Is Nothing) Then
                    dsMst.Dispose()
                    dsMst = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        ' Returns 0 when the list was filled (possibly with no rows), 15 for Inv, and -255 for
        ' every other failure.
        Return rtn
    End Function

    ''' <summary>
    ''' SQL文作成
    ''' </summary>
    ''' <param name="PI_DenBnrCd">[IN]伝区分コード</param>
    ''' <param name="PI_TenkiKbn">[IN]転記種類</param>
    ''' <returns>作成したSQL文</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByVal PI_DenBnrCd As String,
                                 ByVal PI_TenkiKbn As Integer,
                                 Optional ByVal PI_DenBnrCd2 As String = "") As String

        Dim strSql As String = ""

        strSql = ""
        ' The C06_DENKU columns get C06_ aliases so they do not clash with BSM.*. That means a
        ' plain DENKU_CD in the result is the C82_BUGYO column, which is NULL when the join finds
        ' no row.
        strSql &= "SELECT "
        strSql &= " DK.DENKU_CD AS C06_DENKU_CD, "
        strSql &= " DK.DENKU_RM AS C06_DENKU_RM, "
        strSql &= " DK.GENKAKE_FL AS C06_GENKAKE_FL, "
        strSql &= " DK.URIK_FUGO AS C06_URIK_FUGO, "
        strSql &= " DK.KAIK_FUGO AS C06_KAIK_FUGO, "
        strSql &= " DK.MUKE_FUGO AS C06_MUKE_FUGO, "
        strSql &= " DK.MHAR_FUGO AS C06_MHAR_FUGO, "
        strSql &= " DK.UTIWAKE_FL AS C06_UTIWAKE_FL, "
        strSql &= " BSM.* "
        strSql &= "FROM "
        strSql &= " C06_DENKU AS DK "
        ' The LEFT JOIN keeps every qualifying category even when it has no master row. TENKI_KBN
        ' is tested in the ON clause because a WHERE test on a BSM column would drop those
        ' unmatched rows.
        strSql &= " LEFT JOIN C82_BUGYO AS BSM ON "
        strSql &= "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
        strSql &= "   DK.DENKU_CD = BSM.DENKU_CD AND "
        ' TENKI_KBN is an Integer, so it is concatenated without quotes. String values below go
        ' through SqlStr inside quotes.
        strSql &= "   BSM.TENKI_KBN = " & PI_TenkiKbn & ") "
        strSql &= "WHERE "
        ' Only categories with SIWAKE_FL = 1 and SIYO_KBN = 1 are listed.
        strSql &= " DK.SIWAKE_FL = " & 1 & " AND "
        strSql &= " DK.SIYO_KBN = " & 1 & " AND "

        ' For example, "A" alone gives DEN_BNR_CD = 'A', while "A" with "B" as the second code
        ' gives DEN_BNR_CD IN ('A', 'B').
        If PI_DenBnrCd2 = "" Then
            strSql &= " DK.DEN_BNR_CD = '" & SqlStr(PI_DenBnrCd) & "' AND "

        Else
            strSql &= " DK.DEN_BNR_CD IN ('" & SqlStr(PI_DenBnrCd) & "', '" & SqlStr(PI_DenBnrCd2) & "') AND "
        End If


        ' The company code comes from gstrKaiCd, not from a parameter. It filters the C06_DENKU
        ' rows, and the join then matches C82_BUGYO on the same company.
        strSql &= " DK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' "

        ' Sorting by DENKU_CD sets the order of the list that GetMstLst returns.
        strSql &= "ORDER BY "
        strSql &= " DK.DENKU_CD "


        Return strSql


    End Function

    ''' <summary>
    ''' DataRowの情報をStructureへセットする
    ''' </summary>
    ''' <param name="PI_dr">[IN]DataRow</param>
    ''' <param name="PO_Struct">[OUT]構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_dr As DataRow, _
                            ByRef PO_Struct As gtypBugyoKmk)

        ' Resetting first means an unmatched row keeps all defaults, including CNTER -1 and
        ' KousinSiji Skip.
        PO_Struct.Initialize()

        ' DENKU_CD here is the C82_BUGYO column (the category's own code is aliased C06_DENKU_CD).
        ' A NULL value means the LEFT JOIN found no master row for this category and TENKI_KBN.
        If IsDBNull(PI_dr("DENKU_CD")) Then
            '未登録データ
            PO_Struct.ExistFlg = False
            ' These assignments repeat the Initialize values for an unmatched row.
            PO_Struct.EdtFlg = False
            PO_Struct.DelChk = True

        Else
            ' CStr and CInt throw on DBNull. A NULL in any of these columns therefore makes the
            ' exception reach GetMstLst, which returns -255, so a stored row is expected to have
            ' every column filled.
            PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
            PO_Struct.TENKI_KBN = CInt(PI_dr("TENKI_KBN"))
            PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
            PO_Struct.DENPYO_FL = CStr(PI_dr("DENPYO_FL")).Trim
            PO_Struct.KESSAN_FL = CStr(PI_dr("KESSAN_FL")).Trim
            PO_Struct.DENPYO_YMD = CStr(PI_dr("DENPYO_YMD")).Trim
            PO_Struct.DENPYO_NO = CStr(PI_dr("DENPYO_NO")).Trim
            PO_Struct.KARI_BMN = CStr(PI_dr("KARI_BMN")).Trim
            PO_Struct.KARI_KMK = CStr(PI_dr("KARI_KMK")).Trim
            PO_Struct.KARI_HJO = CStr(PI_dr("KARI_HJO")).Trim
            PO_Struct.KARI_GAK = CStr(PI_dr("KARI_GAK")).Trim
            PO_Struct.KARI_ZEI = CStr(PI_dr("KARI_ZEI")).Trim
            PO_Struct.KARI_ZEIKEISAN = CStr(PI_dr("KARI_ZEIKEISAN")).Trim
            PO_Struct.KARI_ZEIKBN = CStr(PI_dr("KARI_ZEIKBN")).Trim
            PO_Struct.KARI_JIGYO = CStr(PI_dr("KARI_JIGYO")).Trim
            PO_Struct.KASI_BMN = CStr(PI_dr("KASI_BMN")).Trim
            PO_Struct.KASI_KMK = CStr(PI_dr("KASI_KMK")).Trim
            PO_Struct.KASI_HJO = CStr(PI_dr("KASI_HJO")).Trim
            PO_Struct.KASI_GAK = CStr(PI_dr("KASI_GAK")).Trim
            PO_Struct.KASI_ZEI = CStr(PI_dr("KASI_ZEI")).Trim
            PO_Struct.KASI_ZEIKEISAN = CStr(PI_dr("KASI_ZEIKEISAN")).Trim
            PO_Struct.KASI_ZEIKBN = CStr(PI_dr("KASI_ZEIKBN")).Trim
            PO_Struct.KASI_JIGYO = CStr(PI_dr("KASI_JIGYO")).Trim
            PO_Struct.TEKIYOU = CStr(PI_dr("TEKIYOU")).Trim
            PO_Struct.KARI_HJO_FL = CInt(PI_dr("KARI_HJO_FL"))
            PO_Struct.KASI_HJO_FL = CInt(PI_dr("KASI_HJO_FL"))
            PO_Struct.KARI_BMN_FL = CInt(PI_dr("KARI_BMN_FL"))
            PO_Struct.KASI_BMN_FL = CInt(PI_dr("KASI_BMN_FL"))
            PO_Struct.KARI_BUN_FL = CInt(PI_dr("KARI_BUN_FL"))
            PO_Struct.KASI_BUN_FL = CInt(PI_dr("KASI_BUN_FL"))
            PO_Struct.KARI_BUN_KMK1 = CStr(PI_dr("KARI_BUN_KMK1")).Trim
            PO_Struct.KARI_BUN_KMK2 = CStr(PI_dr("KARI_BUN_KMK2")).Trim
            PO_Struct.KASI_BUN_KMK1 = CStr(PI_dr("KASI_BUN_KMK1")).Trim
            PO_Struct.KASI_BUN_KMK2 = CStr(PI_dr("KASI_BUN_KMK2")).Trim
            ' Date columns are converted to text with the invariant format yyyy/MM/dd HH:mm:ss, so
            ' the string does not depend on the machine's culture settings.
            PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
            PO_Struct.CNTER = CInt(PI_dr("CNTER"))

            ' A loaded row is marked as existing and not edited, and DelChk is cleared.
            PO_Struct.ExistFlg = True
            PO_Struct.EdtFlg = False
            PO_Struct.DelChk = False
        End If


        ' These fields are copied in both branches because the C06_DENKU side is always present in
        ' a LEFT JOIN result row.
        PO_Struct.C06_DENKU_CD = CStr(PI_dr("C06_DENKU_CD")).Trim
        PO_Struct.C06_DENKU_RM = CStr(PI_dr("C06_DENKU_RM")).Trim
        ' The integer column is converted straight to the enum with no range check, so a value
        ' with no named member is kept as it is.
        PO_Struct.C06_GENKAKE_FL = CType(PI_dr("C06_GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.C06_URIK_FUGO = CInt(PI_dr("C06_URIK_FUGO"))
        PO_Struct.C06_KAIK_FUGO = CInt(PI_dr("C06_KAIK_FUGO"))
        PO_Struct.C06_MUKE_FUGO = CInt(PI_dr("C06_MUKE_FUGO"))
        PO_Struct.C06_MHAR_FUGO = CInt(PI_dr("C06_MHAR_FUGO"))
        PO_Struct.C06_UTIWAKE_FL = CType(PI_dr("C06_UTIWAKE_FL"), FKDef.genmUtiwakeFl)

    End Sub

    ''' <summary>
    ''' 奉行仕訳マスタ、リストからDBへの反映
    ''' </summary>
    ''' <param name="PI_MstLst">[IN]マスタリスト</param>
    ''' <param name="PI_MntYmd">[IN]最終更新日時</param>
    ''' <param name="PI_CanCommit">[IN]True:コミットする、False:コミットしない</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了　
    '''         -100:ロックエラー
    '''         -150:排他エラー
    '''         -255:エラー</returns>
    Public Function WriteFromList(
                    ByRef PI_MstLst As List(Of gtypBugyoKmk),
                    ByVal PI_MntYmd As String,
                    ByVal PI_CanCommit As Boolean,
                    ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless a path sets -100, -150 or 0.
        Dim rtn As Integer = -255
        Dim bTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            ' A Nothing or empty list returns 0 at once, without starting a transaction or
            ' touching the database.
            If PI_MstLst Is Nothing Then
                rtn = 0
                Exit Try
            End If
            If PI_MstLst.Count = 0 Then
                rtn = 0
                Exit Try
            End If

            ' With PI_CanCommit True this method opens, commits and rolls back its own
            ' transaction. With False, the writes run in whatever transaction the caller already
            ' has, and this method neither commits nor rolls back.
            If PI_CanCommit = True Then
                'トランザクションの開始
                Dim ercm As Com01Def.Com01Err
                ercm = Me.m_Com01.BeginTrans()
                If ercm <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            Dim iRet As Integer
            ' Entries are processed in list order. The first failure stops the loop, so later
            ' entries are not attempted.
            For i As Integer = 0 To PI_MstLst.Count - 1
                Dim typSkiMst As gtypBugyoKmk
                typSkiMst = PI_MstLst(i)
                'DB処理
                Select Case typSkiMst.KousinSiji
                    Case enmKouSiji.Add
                        '奉行仕訳マスタ追加処理
                        iRet = Me.InsertOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        ' An insert failure leaves rtn at -255, and PO_ErrMsg holds the message
                        ' from the insert.
                        If iRet <> 0 Then Exit Try

                    Case enmKouSiji.Upd
                        '奉行仕訳マスタ更新処理
                        iRet = Me.UpdateOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case iRet
                            Case 0
                            ' The lock codes are passed through unchanged: -100 for a counter
                            ' mismatch and -150 for a deleted row. This lets the caller tell a
                            ' stale record apart from other errors.
                            Case -100, -150
                                rtn = iRet
                                Exit Try
                            Case Else
                                Exit Try
                        End Select

                    Case enmKouSiji.Del
                        '奉行仕訳マスタ削除処理
                        iRet = Me.DeleteOneMst(PI_MstLst(i), PI_MntYmd, False, PO_ErrMsg)
                        Select Case iRet
                            Case 0
                            Case -100, -150
                                rtn = iRet
                                Exit Try
                            Case Else
                                Exit Try
                        End Select

                    ' Skip, and any other value, writes nothing for this entry.
                    Case Else

                End Select

            Next

            ' bTrans is cleared right after Commit so that Finally does not roll back work that
            ' has already been committed.
            If PI_CanCommit = True Then
                'コミット
                Me.m_Com01.Commit()
                bTrans = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            ' Rolls back when this method opened a transaction that was never committed. That
            ' covers both Exit Try failures and exceptions, and it undoes earlier entries from the
            ' same call as well.
            If PI_CanCommit = True Then
                If bTrans = True Then
                    '失敗時はロールバック
                    Me.m_Com01.RollBack()
                    bTrans = False
                End If
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 奉行仕訳マスタの1件追加（トランザクションが開始された状態）
    ''' </summary>
    ''' <param name="PI_Struct">[IN/OUT]登録したい情報を設定</param>
    ''' <param name="PI_MntYmd">[IN]最終更新日時</param>
    ''' <param name="PI_CanCommit">[IN]True:コミットする、False:コミットしない</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了　
    '''         -255:エラー
    ''' </returns>
    Public Function InsertOneMst(ByRef PI_Struct As CLS_C82_Bugyo.gtypBugyoKmk,
                                ByVal PI_MntYmd As String,
                                ByVal PI_CanCommit As Boolean,
                                ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim bTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Same transaction rule as WriteFromList: open a transaction only when PI_CanCommit is
            ' True, commit at the end, and roll back in Finally if it is still open.
            If PI_CanCommit = True Then
                'トランザクションの開始
                Dim ercm As Com01Def.Com01Err
                ercm = Me.m_Com01.BeginTrans()
                If ercm <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            '奉行仕訳マスタの追加
            Dim iRet As Integer
            '★奉行仕訳マスタ追加
            iRet = Me.Insert_C82_BUGYO(PI_Struct, PI_MntYmd, PO_ErrMsg)
            ' Inserts take no lock and do no version check. A row that already has the same key is
            ' reported by Insert_C82_BUGYO as a key error.
            If iRet <> 0 Then Exit Try


            If PI_CanCommit = True Then
                'コミット
                Me.m_Com01.Commit()
                bTrans = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            ' The rollback only applies when this call opened the transaction. Otherwise the
            ' caller decides what happens to a failed insert.
            If PI_CanCommit = True Then
                If bTrans = True Then
                    '失敗時はロールバック
                    Me.m_Com01.RollBack()
                    bTrans = False
                End If
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 奉行仕訳マスタの1件更新（トランザクションが開始された状態）
    ''' </summary>
    ''' <param name="PI_Struct">[IN/OUT]更新したい情報を設定</param>
    ''' <param name="PI_MntYmd">[IN]最終更新日時</param>
    ''' <param name="PI_CanCommit">[IN]True:コミットする、False:コミットしない</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了　
    '''         -100:ロックエラー
    '''         -150:排他エラー
    '''         -255:エラー
    ''' </returns>
    Public Function UpdateOneMst(ByRef PI_Struct As CLS_C82_Bugyo.gtypBugyoKmk,
                                ByVal PI_MntYmd As String,
                                ByVal PI_CanCommit As Boolean,
                                ByRef PO_ErrMsg As String) As Integer

        ' Result codes follow Lock_C82_BUGYO; any other failure leaves -255.
        Dim rtn As Integer = -255
        Dim bTrans As Boolean = False
        Try
            PO_ErrMsg = ""

            ' Same transaction handling as InsertOneMst.
            If PI_CanCommit = True Then
                'トランザクションの開始
                Dim ercm As Com01Def.Com01Err
                ercm = Me.m_Com01.BeginTrans()
                If ercm <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            'ロック
            Dim iRet As Integer
            ' Locking first does two things: it holds the row for the rest of the surrounding
            ' transaction, and it checks that CNTER still equals the value read into the
            ' structure. The lock lasts only as long as that transaction.
            iRet = Me.Lock_C82_BUGYO(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            Select Case iRet
                Case 0
                    '正常終了
                Case -100, -150
                    ' -100 (counter changed) and -150 (row gone) are returned as they are, so
                    ' callers can react to a stale record.
                    rtn = iRet
                    Exit Try
                Case Else
                    'エラー
                    Exit Try
            End Select

            '★奉行仕訳マスタ更新
            iRet = Me.Update_C82_BUGYO(PI_Struct, PI_MntYmd, PO_ErrMsg)
            ' Update_C82_BUGYO returns only 0 or -255, so any failure from here on reports -255,
            ' including an update that affected no rows.
            If iRet <> 0 Then Exit Try

            If PI_CanCommit = True Then
                'コミット
                Me.m_Com01.Commit()
                bTrans = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            ' Rolls back only a transaction this call opened and did not commit.
            If PI_CanCommit = True Then
                If bTrans = True Then
                    '失敗時はロールバック
                    Me.m_Com01.RollBack()
                    bTrans = False
                End If
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 奉行仕訳マスタの1件削除（トランザクションが開始された状態）
    ''' </summary>
    ''' <param name="PI_Struct">[IN]削除したいデータを設定</param>
    ''' <param name="PI_MntYmd">[IN]最終更新日時</param>
    ''' <param name="PI_CanCommit">[IN]True:コミットする、False:コミットしない</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了　
    '''         -100:ロックエラー
    '''         -150:排他エラー
    '''         -255:エラー
    ''' </returns>
    Public Function DeleteOneMst(ByRef PI_Struct As CLS_C82_Bugyo.gtypBugyoKmk,
                                ByVal PI_MntYmd As String,
                                ByVal PI_CanCommit As Boolean,
                                ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim bTrans As Boolean = False
        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                'トランザクションの開始
                Dim ercm As Com01Def.Com01Err
                ercm = Me.m_Com01.BeginTrans()
                If ercm <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTrans = True
            End If

            'ロック
            Dim iRet As Integer
            ' Same lock and version check as UpdateOneMst, so a stale or already deleted row is
            ' refused before the DELETE runs.
            iRet = Me.Lock_C82_BUGYO(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg, PI_Struct.CNTER)
            Select Case iRet
                Case 0  '正常終了
                Case -100, -150
                    rtn = iRet
                    Exit Try
                Case Else   'エラー
                    Exit Try
            End Select

            '★奉行仕訳マスタ削除
            iRet = Me.Delete_C82_BUGYO(PI_Struct.KAISYA_CD, PI_Struct.TENKI_KBN, PI_Struct.DENKU_CD, PO_ErrMsg)
            ' Delete_C82_BUGYO returns only 0 or -255.
            If iRet <> 0 Then Exit Try

            If PI_CanCommit = True Then
                'コミット
                Me.m_Com01.Commit()
                bTrans = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            ' Rolls back only a transaction this call opened and did not commit.
            If PI_CanCommit = True Then
                If bTrans = True Then
                    '失敗時はロールバック
                    Me.m_Com01.RollBack()
                    bTrans = False
                End If
            End If
        End Try

        Return rtn
    End Function


    ''' <summary>
    ''' 奉行仕訳マスタロック
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_TenkiKbn">[IN]転記種類</param>
    ''' <param name="PI_DenkuCd">[IN]伝区コード</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <param name="PI_OldCnter">[IN]バージョンデータ</param>
    ''' <returns>0:正常終了　
    '''         -100:ロックエラー
    '''         -150:排他エラー
    '''         -255:エラー
    ''' </returns>
    Public Function Lock_C82_BUGYO(ByVal PI_KaisyaCd As String,
                                    ByVal PI_TenkiKbn As Integer,
                                    ByVal PI_DenkuCd As String,
                                    ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Stays -255 for LockErr, other adapter failures and exceptions.
        Dim rtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""

            Dim strSQL As String
            strSQL = ""
            ' UPDLOCK is a SQL Server table hint. The row read here keeps an update lock until the
            ' enclosing transaction ends, so another session cannot take the same lock before
            ' then.
            strSQL &= "SELECT CNTER FROM C82_BUGYO WITH (UPDLOCK) "
            strSQL &= "WHERE "
            ' The key is the same three columns used by Update_C82_BUGYO and Delete_C82_BUGYO.
            strSQL &= " TENKI_KBN = " & PI_TenkiKbn & " AND "
            strSQL &= " DENKU_CD = '" & SqlStr(PI_DenkuCd) & "' AND "
            strSQL &= " KAISYA_CD = '" & SqlStr(PI_KaisyaCd) & "' "

            ds = New DataSet
            Dim ec As Com01Def.Com01Err = Me.m_Com01.ExecuteAdapter(strSQL, ds, "")
            Select Case ec
                Case Com01Def.Com01Err.Ok
                    ' With the default -1 the row is locked but no version comparison is made.
                    If PI_OldCnter = -1 Then
                        Exit Select
                    End If
                    Dim ts As Integer
                    ' The value is read from the first returned row. Example: the caller read
                    ' CNTER 3, and another session's update then raised it to 4. Since 4 is not 3,
                    ' this returns -100.
                    ts = CInt(ds.Tables(0).Rows(0)("CNTER"))
                    If ts = PI_OldCnter Then
                        Exit Select
                    Else
                        rtn = -100
                        PO_ErrMsg = "対象の奉行仕訳マスタに対して他端末もしくは自端末により更新処理が行われています。" & ControlChars.CrLf &
                                    "(奉行仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                        Exit Try
                    End If

                ' Inv is treated as the row no longer existing and returned as -150 with a
                ' "deleted" message.
                Case Com01Def.Com01Err.Inv
                    rtn = -150
                    PO_ErrMsg = "対象の奉行仕訳マスタは他端末もしくは自端末により削除されています。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Try

                ' A LockErr from the adapter gets its own message but returns -255, the same code
                ' as any other failure.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の奉行仕訳マスタのロックに失敗しました。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Try
            End Select

            ' Reached only on Ok, when the row is locked and, if a counter was given, the counter
            ' matched.
            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            ' The DataSet is disposed on every path, and exceptions from Dispose are swallowed.
            Try
                If (Not ds Is Nothing) Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' C82_BUGYO　追加
    ''' </summary>
    ''' <param name="PI_Struct">[IN/OUT]登録したい情報を設定</param>
    ''' <param name="PI_MntYmd">[IN]最終更新日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了  
    '''         -255:エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Insert_C82_BUGYO(ByRef PI_Struct As CLS_C82_Bugyo.gtypBugyoKmk,
                                        ByVal PI_MntYmd As String,
                                        ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only when RunSql reports Ok.
        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            Dim strSQLBuf As String
            strSQLBuf = ""
            ' The column list and the VALUES list must stay in the same order. A new column has to
            ' be added in both places.
            strSQLBuf &= "INSERT INTO C82_BUGYO ("
            strSQLBuf &= " KAISYA_CD, "
            strSQLBuf &= " TENKI_KBN, "
            strSQLBuf &= " DENKU_CD, "
            strSQLBuf &= " DENPYO_FL, "
            strSQLBuf &= " KESSAN_FL, "
            strSQLBuf &= " DENPYO_YMD, "
            strSQLBuf &= " DENPYO_NO, "
            strSQLBuf &= " KARI_BMN, "
            strSQLBuf &= " KARI_KMK, "
            strSQLBuf &= " KARI_HJO, "
            strSQLBuf &= " KARI_GAK, "
            strSQLBuf &= " KARI_ZEI, "
            strSQLBuf &= " KARI_ZEIKEISAN, "
            strSQLBuf &= " KARI_ZEIKBN, "
            strSQLBuf &= " KARI_JIGYO, "
            strSQLBuf &= " KASI_BMN, "
            strSQLBuf &= " KASI_KMK, "
            strSQLBuf &= " KASI_HJO, "
            strSQLBuf &= " KASI_GAK, "
            strSQLBuf &= " KASI_ZEI, "
            strSQLBuf &= " KASI_ZEIKEISAN, "
            strSQLBuf &= " KASI_ZEIKBN, "
            strSQLBuf &= " KASI_JIGYO, "
            strSQLBuf &= " TEKIYOU, "
            strSQLBuf &= " KARI_HJO_FL, "
            strSQLBuf &= " KASI_HJO_FL, "
            strSQLBuf &= " KARI_BMN_FL, "
            strSQLBuf &= " KASI_BMN_FL, "
            strSQLBuf &= " KARI_BUN_FL, "
            strSQLBuf &= " KASI_BUN_FL, "
            strSQLBuf &= " KARI_BUN_KMK1, "
            strSQLBuf &= " KARI_BUN_KMK2, "
            strSQLBuf &= " KASI_BUN_KMK1, "
            strSQLBuf &= " KASI_BUN_KMK2, "
            strSQLBuf &= " TRK_YMD, "
            strSQLBuf &= " MNT_YMD, "
            strSQLBuf &= " INPMAN, "
            strSQLBuf &= " CNTER "
            strSQLBuf &= ") VALUES ("
            ' String values are quoted and escaped with SqlStr, and integer values are
            ' concatenated unquoted.
            strSQLBuf &= " '" & SqlStr(PI_Struct.KAISYA_CD) & "', "
            strSQLBuf &= " " & PI_Struct.TENKI_KBN & ", "
            strSQLBuf &= " '" & SqlStr(PI_Struct.DENKU_CD) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.DENPYO_FL) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KESSAN_FL) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.DENPYO_YMD) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.DENPYO_NO) & "', "
            ' Code columns are trimmed and then left-padded with spaces to four characters. For
            ' example, "12" becomes "  12", and a value of four or more characters is left
            ' unchanged. Update_C82_BUGYO applies the same rule, and SetToStruct trims on read, so
            ' values in memory carry no padding.
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_BMN.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_KMK.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_HJO.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_GAK) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_ZEI) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_ZEIKEISAN) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_ZEIKBN) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_JIGYO) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_BMN.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_KMK.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_HJO.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_GAK) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_ZEI) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_ZEIKEISAN) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_ZEIKBN) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_JIGYO) & "', "
            ' TEKIYOU is escaped by Com06.Com06_ForSql instead of SqlStr.
            strSQLBuf &= " '" & Com06.Com06_ForSql(PI_Struct.TEKIYOU, False) & "', "
            strSQLBuf &= " " & PI_Struct.KARI_HJO_FL & ", "
            strSQLBuf &= " " & PI_Struct.KASI_HJO_FL & ", "
            strSQLBuf &= " " & PI_Struct.KARI_BMN_FL & ", "
            strSQLBuf &= " " & PI_Struct.KASI_BMN_FL & ", "
            strSQLBuf &= " " & PI_Struct.KARI_BUN_FL & ", "
            strSQLBuf &= " " & PI_Struct.KASI_BUN_FL & ", "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_BUN_KMK1.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KARI_BUN_KMK2.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_BUN_KMK1.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.KASI_BUN_KMK2.Trim.PadLeft(4)) & "', "
            ' On insert, both the registration date and the maintenance date take PI_MntYmd.
            strSQLBuf &= " '" & SqlStr(PI_MntYmd) & "', "
            strSQLBuf &= " '" & SqlStr(PI_MntYmd) & "', "
            strSQLBuf &= " '" & SqlStr(PI_Struct.INPMAN) & "', "
            ' New rows start with CNTER 0. Each later Update_C82_BUGYO adds one, and
            ' Lock_C82_BUGYO compares against that sequence.
            strSQLBuf &= " " & 0 & " "
            strSQLBuf &= ") "

            '奉行仕訳マスタの追加
            Dim ec As Com01Def.Com01Err
            ec = Me.m_Com01.RunSql(strSQLBuf, 0)
            ' Ok means success. PrKeyErr (a row with the same key already exists) and LockErr get
            ' their own messages, and every failure returns -255.
            Select Case ec
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行仕訳マスタの追加に失敗しました。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Try
            End Select


            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name
        Finally

        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' C82_BUGYO　更新
    ''' </summary>
    ''' <param name="PI_Struct">[IN/OUT]更新したい情報を設定</param>
    ''' <param name="PI_MntYmd">[IN]最終更新日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了　
    '''         -100:ロックエラー
    '''         -150:排他エラー
    '''         -255:エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Update_C82_BUGYO(ByRef PI_Struct As CLS_C82_Bugyo.gtypBugyoKmk,
                                    ByVal PI_MntYmd As String,
                                    ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        ' RunSql sets this to the number of affected rows, and a zero count is treated as failure
        ' below.
        Dim iCount As Integer
        Try
            PO_ErrMsg = ""

            '伝票SQL文の作成
            Dim strSQLBuf As String
            strSQLBuf = ""
            ' The key columns and TRK_YMD are not in the SET list. The key columns identify the
            ' row, and the original registration date stays as it was.
            strSQLBuf &= "UPDATE C82_BUGYO SET "
            strSQLBuf &= " DENPYO_FL = '" & SqlStr(PI_Struct.DENPYO_FL) & "', "
            strSQLBuf &= " KESSAN_FL = '" & SqlStr(PI_Struct.KESSAN_FL) & "', "
            strSQLBuf &= " DENPYO_YMD = '" & SqlStr(PI_Struct.DENPYO_YMD) & "', "
            strSQLBuf &= " DENPYO_NO = '" & SqlStr(PI_Struct.DENPYO_NO) & "', "
            strSQLBuf &= " KARI_BMN = '" & SqlStr(PI_Struct.KARI_BMN.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KARI_KMK = '" & SqlStr(PI_Struct.KARI_KMK.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KARI_HJO = '" & SqlStr(PI_Struct.KARI_HJO.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KARI_GAK = '" & SqlStr(PI_Struct.KARI_GAK) & "', "
            strSQLBuf &= " KARI_ZEI = '" & SqlStr(PI_Struct.KARI_ZEI) & "', "
            strSQLBuf &= " KARI_ZEIKEISAN = '" & SqlStr(PI_Struct.KARI_ZEIKEISAN) & "', "
            strSQLBuf &= " KARI_ZEIKBN = '" & SqlStr(PI_Struct.KARI_ZEIKBN) & "', "
            strSQLBuf &= " KARI_JIGYO = '" & SqlStr(PI_Struct.KARI_JIGYO) & "', "
            strSQLBuf &= " KASI_BMN = '" & SqlStr(PI_Struct.KASI_BMN.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KASI_KMK = '" & SqlStr(PI_Struct.KASI_KMK.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KASI_HJO = '" & SqlStr(PI_Struct.KASI_HJO.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KASI_GAK = '" & SqlStr(PI_Struct.KASI_GAK) & "', "
            strSQLBuf &= " KASI_ZEI = '" & SqlStr(PI_Struct.KASI_ZEI) & "', "
            strSQLBuf &= " KASI_ZEIKEISAN = '" & SqlStr(PI_Struct.KASI_ZEIKEISAN) & "', "
            strSQLBuf &= " KASI_ZEIKBN = '" & SqlStr(PI_Struct.KASI_ZEIKBN) & "', "
            strSQLBuf &= " KASI_JIGYO = '" & SqlStr(PI_Struct.KASI_JIGYO) & "', "
            strSQLBuf &= " TEKIYOU = '" & Com06.Com06_ForSql(PI_Struct.TEKIYOU, False) & "', "
            strSQLBuf &= " KARI_HJO_FL = " & PI_Struct.KARI_HJO_FL & ", "
            strSQLBuf &= " KASI_HJO_FL = " & PI_Struct.KASI_HJO_FL & ", "
            strSQLBuf &= " KARI_BMN_FL = " & PI_Struct.KARI_BMN_FL & ", "
            strSQLBuf &= " KASI_BMN_FL = " & PI_Struct.KASI_BMN_FL & ", "
            strSQLBuf &= " KARI_BUN_FL = " & PI_Struct.KARI_BUN_FL & ", "
            strSQLBuf &= " KASI_BUN_FL = " & PI_Struct.KASI_BUN_FL & ", "
            strSQLBuf &= " KARI_BUN_KMK1 = '" & SqlStr(PI_Struct.KARI_BUN_KMK1.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KARI_BUN_KMK2 = '" & SqlStr(PI_Struct.KARI_BUN_KMK2.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KASI_BUN_KMK1 = '" & SqlStr(PI_Struct.KASI_BUN_KMK1.Trim.PadLeft(4)) & "', "
            strSQLBuf &= " KASI_BUN_KMK2 = '" & SqlStr(PI_Struct.KASI_BUN_KMK2.Trim.PadLeft(4)) & "', "
            ' Only the maintenance date and INPMAN change from the audit columns.
            strSQLBuf &= " MNT_YMD = '" & SqlStr(PI_MntYmd) & "', "
            strSQLBuf &= " INPMAN = '" & SqlStr(PI_Struct.INPMAN) & "', "
            ' The increment is done in SQL, so each successful update moves CNTER forward by
            ' exactly one. Any reader still holding the old value then fails the comparison in
            ' Lock_C82_BUGYO.
            strSQLBuf &= " CNTER = (CNTER + 1) "
            strSQLBuf &= "WHERE "
            ' The row is chosen by TENKI_KBN, DENKU_CD and KAISYA_CD, the same key Lock_C82_BUGYO
            ' uses.
            strSQLBuf &= " TENKI_KBN = " & PI_Struct.TENKI_KBN & " AND "
            strSQLBuf &= " DENKU_CD = '" & SqlStr(PI_Struct.DENKU_CD) & "' AND "
            strSQLBuf &= " KAISYA_CD = '" & SqlStr(PI_Struct.KAISYA_CD) & "' "

            '---------------------
            '奉行仕訳マスタ更新実行
            '---------------------
            Dim ec As Com01Def.Com01Err
            ec = Me.m_Com01.RunSql(strSQLBuf, iCount)
            Select Case ec
                Case Com01Def.Com01Err.Ok
                    ' Zero affected rows means no row matched the key. It is reported as -255 with
                    ' its own message rather than as success.
                    If iCount = 0 Then
                        '更新データなし
                        PO_ErrMsg = "更新データがありませんでした。" & ControlChars.CrLf & _
                                    "(奉行仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                        Exit Try
                    End If
                ' LockErr and every other failure also return -255, each with its own message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行仕訳マスタの更新に失敗しました。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_Struct.TENKI_KBN & "]　伝区コード[" & PI_Struct.DENKU_CD & "])"
                    Exit Try
            End Select


            rtn = 0


        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name
        Finally

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' C82_BUGYO 削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_TenkiKbn">[IN]転記種類</param>
    ''' <param name="PI_DenkuCd">[IN]伝区コード</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時メッセージ</param>
    ''' <returns>0:正常終了　
    '''         -255:エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Delete_C82_BUGYO(ByVal PI_KaisyaCd As String,
                                        ByVal PI_TenkiKbn As Integer,
                                        ByVal PI_DenkuCd As String,
                                        ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only when RunSql reports Ok.
        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            Dim strSQL As String
            strSQL = ""
            ' Deletes by the same three-column key used by the lock and the update.
            strSQL &= "DELETE FROM C82_BUGYO "
            strSQL &= "WHERE "
            strSQL &= " TENKI_KBN = " & PI_TenkiKbn & " AND "
            strSQL &= " DENKU_CD = '" & SqlStr(PI_DenkuCd) & "' AND "
            strSQL &= " KAISYA_CD = '" & SqlStr(PI_KaisyaCd) & "' "

            '削除実行
            Dim ec As Com01Def.Com01Err
            ' The affected row count is not examined, so a delete that matches no rows still
            ' returns 0.
            ec = Me.m_Com01.RunSql(strSQL, 0)
            Select Case ec
                ' Ok is the only result treated as success; LockErr and other results return -255
                ' with a message.
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & ControlChars.CrLf &
                                "(奉行仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行仕訳マスタの更新に失敗しました。" & ControlChars.CrLf &
                            "(奉行仕訳マスタ　転記種類[" & PI_TenkiKbn & "]　伝区コード[" & PI_DenkuCd & "])"
                    Exit Try
            End Select
            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name
        Finally

        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">[IN]値</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Shared Function SqlStr(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so the surrounding quotes still form the empty literal
        ' ''.
        If PI_Value Is Nothing Then Return ""
        ' Each single quote is doubled so it stays inside the literal. For example, it's becomes
        ' it''s.
        Return PI_Value.Replace("'", "''")
    End Function


End Class
