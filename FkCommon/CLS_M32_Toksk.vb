Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_M32_Toksk
'*  処理     : 得意先マスタ（M32_TOKSK）と請求先残高マスタ（M63_SEQSK_ZAN）
'*               ・得意先 1 件と、その請求先（親）の読込          GetOneToksk → myData / OyaData
'*               ・条件（振込依頼人名・口座コード・親のみ）での検索 GetToksk
'*               ・締日チェック引数の設定                         SetSimeYmdChkArgs
'*               ・請求先残高の読込・繰越更新                     GetSeqskZan / FncUpdateZan
'*  呼出元   : 024 FRM_D45_001（契約入力）、MDL_D73_001（FB入金インポート）、
'*             026 ContractBilling（定期売上作成）、022 MDL_C30_001（データ削除の残高繰越）
'********************************************************************************
Public Class CLS_M32_Toksk

    ''' <summary>
    ''' Database helper passed to the constructor. Every read and the balance update go through it.
    ''' </summary>
    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用
    ''' <summary>
    ''' GetToksk is the only method that reads this filter. It keeps its values between calls, and
    ''' only the constructor resets it.
    ''' </summary>
    Public m_Joken As gtypSearch                                        '検索条件（GetToksk）
    ''' <summary>
    ''' FncUpdateZan reads these column switches. They are not cleared after an update, so flags set
    ''' for one call still apply to the next until the caller changes them.
    ''' </summary>
    Public m_zanTrkSiji As gtypZanTrkSiji                               '残高の更新指示（FncUpdateZan）
    ''' <summary>
    ''' GetOneToksk resets this record first. After a 15 it is empty; after a failed parent read it
    ''' still holds the customer already loaded.
    ''' </summary>
    Public myData As gtypToksk                                          'GetOneToksk で読んだ得意先
    ''' <summary>
    ''' The billing parent of myData. When the customer bills itself it is a copy of myData;
    ''' otherwise it is read from the row whose code is SEQSK_CD.
    ''' </summary>
    Public OyaData As gtypToksk                                         'その請求先（親）

    ''' <summary>親子の検索条件（M32_TOKSK.OYA_FL：1 が請求先（親））</summary>
    Public Enum enmFindOyaFl
        ''' <summary>
        ''' All (-1) means no filter, and Oya (1) adds OYA_FL = 1 to the GetToksk query.
        ''' </summary>
        All = -1
        Oya = 1
    End Enum

    ''' <summary>GetToksk の検索条件（空文字・All は条件にしない）</summary>
    Public Structure gtypSearch
        Public IraininNm As String      '振込依頼人名
        Public KozaCd As String         '口座コード
        Public OyaFl As enmFindOyaFl    '親子区分
        Public Sub Initialize()
            IraininNm = ""
            KozaCd = ""
            OyaFl = enmFindOyaFl.All
        End Sub
    End Structure

    ''' <summary>得意先 1 件</summary>
    Public Structure gtypToksk
        Public CD As String                             '得意先コード
        Public NM1 As String                            '得意先名１
        Public NM2 As String                            '得意先名２
        Public RM As String                             '得意先略名
        Public SEQSK_CD As String                       '請求先コード
        Public TAX_PROC_FL As FKDef.genmTaxProcFl       '税処理区分
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl         '税端数区分
        Public KNG_HSU_FL As FKDef.genmKngHsuFl         '金額端数区分
        Public SIME_TYPE As FKDef.genmSimeType          '締切形式
        Public KAISYU_CD_TUDO As String                 '回収方法（都度請求）
        Public KAISYU_NM_TUDO As String
        Public SIME_YMD1 As Integer                     '締日１～３と回収方法
        Public KAISYU_CD1 As String
        Public KAISYU_NM1 As String
        Public SIME_YMD2 As Integer
        Public KAISYU_CD2 As String
        Public KAISYU_NM2 As String
        Public SIME_YMD3 As Integer
        Public KAISYU_CD3 As String
        Public KAISYU_NM3 As String
        Public CHUKET_MD As String                      '中間決算月日と回収方法
        Public CHUKET_KAISYU_CD As String
        Public CHUKET_KAISYU_NM As String
        Public HONKET_MD As String                      '本決算月日と回収方法
        Public HONKET_KAISYU_CD As String
        Public HONKET_KAISYU_NM As String
        Public SEIQ_SIM_YMD As String                   '最終請求締切日
        Public SEIQ_KAKUTEI_YMD As String               '最終請求確定日
        Public GAIKOKU_FL As FKDef.genmGaikokuFl        '外国区分
        Public SIYO_KBN As FKDef.genmSiyoKbn            '使用区分
        Public EIG_TNT_CD As String                     '営業担当コード
        Public GOTANTOU As String                       '先方担当者
        Public TIKU_CD As String                        '地区
        Public TIKU_NM As String
        Public TKA_SYURUI As Integer                    '単価種類
        Public TKA_KAKE_RATE As Decimal                 '単価掛率

        ''' <summary>空にする（PI_SetDefault=True なら使用区分を「使用する」にする）</summary>
        Public Sub Initialize(ByVal PI_SetDefault As Boolean)
            CD = "" : NM1 = "" : NM2 = "" : RM = "" : SEQSK_CD = ""
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            SIME_TYPE = FKDef.genmSimeType.Tuki
            KAISYU_CD_TUDO = "" : KAISYU_NM_TUDO = ""
            SIME_YMD1 = 0 : KAISYU_CD1 = "" : KAISYU_NM1 = ""
            SIME_YMD2 = 0 : KAISYU_CD2 = "" : KAISYU_NM2 = ""
            SIME_YMD3 = 0 : KAISYU_CD3 = "" : KAISYU_NM3 = ""
            CHUKET_MD = "" : CHUKET_KAISYU_CD = "" : CHUKET_KAISYU_NM = ""
            HONKET_MD = "" : HONKET_KAISYU_CD = "" : HONKET_KAISYU_NM = ""
            SEIQ_SIM_YMD = "" : SEIQ_KAKUTEI_YMD = ""
            GAIKOKU_FL = FKDef.genmGaikokuFl.Uti
            ' Only the usage flag depends on the argument. Every other field gets the same empty
            ' or default value either way.
            SIYO_KBN = If(PI_SetDefault, FKDef.genmSiyoKbn.SiyoOn, FKDef.genmSiyoKbn.SiyoOff)
            EIG_TNT_CD = "" : GOTANTOU = "" : TIKU_CD = "" : TIKU_NM = ""
            TKA_SYURUI = 0 : TKA_KAKE_RATE = 0
        End Sub
    End Structure

    ''' <summary>請求先残高 1 件（売掛残・請求残・前受残の繰越日と金額）</summary>
    Public Structure gtypSeqskZan
        Public CD As String             '請求先コード
        Public ST_URZN_YMD As String    '売掛残 繰越日
        Public ST_URZN_KIN As Decimal
        Public ST_SEZN_YMD As String    '請求残 繰越日
        Public ST_SEZN_KIN As Decimal
        Public ST_MAZN_YMD As String    '前受残 繰越日
        Public ST_MAZN_KIN As Decimal
        Public Sub Initialize()
            CD = ""
            ST_URZN_YMD = "" : ST_URZN_KIN = 0
            ST_SEZN_YMD = "" : ST_SEZN_KIN = 0
            ST_MAZN_YMD = "" : ST_MAZN_KIN = 0
        End Sub
    End Structure

    ''' <summary>FncUpdateZan で書き換える項目（True の項目だけ更新する）</summary>
    Public Structure gtypZanTrkSiji
        Public importST_URZN_YMD As Boolean
        Public importST_URZN_KIN As Boolean
        Public importST_SEZN_YMD As Boolean
        Public importST_SEZN_KIN As Boolean
        Public importST_MAZN_YMD As Boolean
        Public importST_MAZN_KIN As Boolean
        Public Sub Initialize()
            importST_URZN_YMD = False : importST_URZN_KIN = False
            importST_SEZN_YMD = False : importST_SEZN_KIN = False
            importST_MAZN_YMD = False : importST_MAZN_KIN = False
        End Sub
    End Structure

    ''' <summary>
    ''' The constructor rejects a missing helper. It then resets the filter, the update switches and
    ''' both records, so every public field starts from a known state.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_M32_Toksk初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        m_Joken.Initialize()
        m_zanTrkSiji.Initialize()
        myData.Initialize(False)
        OyaData.Initialize(False)
    End Sub

    '得意先の読込 SQL（WHERE より前）。回収方法名は回収方法マスタの 1 行目、地区名は地区マスタ
    Private Const C_SQL_SELECT As String =
        "SELECT M32.*, " &
        " ISNULL((SELECT KAISYU_NM FROM M23_KAISYU K WHERE K.KAISYA_CD = M32.KAISYA_CD AND K.KAISYU_CD = M32.KAISYU_CD_TUDO AND K.LINE_NO = 1), '') AS KAISYU_NM_TUDO, " &
        " ISNULL((SELECT KAISYU_NM FROM M23_KAISYU K WHERE K.KAISYA_CD = M32.KAISYA_CD AND K.KAISYU_CD = M32.KAISYU_CD1 AND K.LINE_NO = 1), '') AS KAISYU_NM1, " &
        " ISNULL((SELECT KAISYU_NM FROM M23_KAISYU K WHERE K.KAISYA_CD = M32.KAISYA_CD AND K.KAISYU_CD = M32.KAISYU_CD2 AND K.LINE_NO = 1), '') AS KAISYU_NM2, " &
        " ISNULL((SELECT KAISYU_NM FROM M23_KAISYU K WHERE K.KAISYA_CD = M32.KAISYA_CD AND K.KAISYU_CD = M32.KAISYU_CD3 AND K.LINE_NO = 1), '') AS KAISYU_NM3, " &
        " ISNULL((SELECT KAISYU_NM FROM M23_KAISYU K WHERE K.KAISYA_CD = M32.KAISYA_CD AND K.KAISYU_CD = M32.CHUKET_KAISYU_CD AND K.LINE_NO = 1), '') AS CHUKET_KAISYU_NM, " &
        " ISNULL((SELECT KAISYU_NM FROM M23_KAISYU K WHERE K.KAISYA_CD = M32.KAISYA_CD AND K.KAISYU_CD = M32.HONKET_KAISYU_CD AND K.LINE_NO = 1), '') AS HONKET_KAISYU_NM, " &
        " ISNULL(M27.TIKU_NM, '') AS TIKU_NM " &
        "FROM M32_TOKSK AS M32 " &
        " LEFT JOIN M27_TIKU AS M27 ON M27.KAISYA_CD = M32.KAISYA_CD AND M27.TIKU_CD = M32.TIKU_CD "

    ''' <summary>
    ''' Maps one row from C_SQL_SELECT into a record. It resets the record first and trims each text
    ''' column. Columns are read with CStr, CInt, CDec and CType without null checks, so a NULL
    ''' value raises an exception that the caller's Catch turns into -255.
    ''' </summary>
    Private Shared Sub SetToStruct(ByVal PI_Dr As DataRow, ByRef PO_Rec As gtypToksk)
        PO_Rec.Initialize(False)
        With PO_Rec
            ' TOKSK_CD is stored in CD. The KAISYU_NM columns and TIKU_NM come from the subqueries
            ' and the LEFT JOIN in C_SQL_SELECT, which return '' when no name is found.
            .CD = CStr(PI_Dr("TOKSK_CD")).Trim
            .NM1 = CStr(PI_Dr("TOKSK_NM1")).Trim
            .NM2 = CStr(PI_Dr("TOKSK_NM2")).Trim
            .RM = CStr(PI_Dr("TOKSK_RM")).Trim
            .SEQSK_CD = CStr(PI_Dr("SEQSK_CD")).Trim
            ' Integer codes are cast straight to the FKDef enums. A number with no named member is
            ' kept as it is.
            .TAX_PROC_FL = CType(PI_Dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
            .TAX_HSU_FL = CType(PI_Dr("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
            .KNG_HSU_FL = CType(PI_Dr("KNG_HSU_FL"), FKDef.genmKngHsuFl)
            .SIME_TYPE = CType(PI_Dr("SIME_TYPE"), FKDef.genmSimeType)
            .KAISYU_CD_TUDO = CStr(PI_Dr("KAISYU_CD_TUDO")).Trim
            .KAISYU_NM_TUDO = CStr(PI_Dr("KAISYU_NM_TUDO")).Trim
            .SIME_YMD1 = CInt(PI_Dr("SIME_YMD1"))
            .KAISYU_CD1 = CStr(PI_Dr("KAISYU_CD1")).Trim
            .KAISYU_NM1 = CStr(PI_Dr("KAISYU_NM1")).Trim
            .SIME_YMD2 = CInt(PI_Dr("SIME_YMD2"))
            .KAISYU_CD2 = CStr(PI_Dr("KAISYU_CD2")).Trim
            .KAISYU_NM2 = CStr(PI_Dr("KAISYU_NM2")).Trim
            .SIME_YMD3 = CInt(PI_Dr("SIME_YMD3"))
            .KAISYU_CD3 = CStr(PI_Dr("KAISYU_CD3")).Trim
            .KAISYU_NM3 = CStr(PI_Dr("KAISYU_NM3")).Trim
            .CHUKET_MD = CStr(PI_Dr("CHUKET_MD")).Trim
            .CHUKET_KAISYU_CD = CStr(PI_Dr("CHUKET_KAISYU_CD")).Trim
            .CHUKET_KAISYU_NM = CStr(PI_Dr("CHUKET_KAISYU_NM")).Trim
            .HONKET_MD = CStr(PI_Dr("HONKET_MD")).Trim
            .HONKET_KAISYU_CD = CStr(PI_Dr("HONKET_KAISYU_CD")).Trim
            .HONKET_KAISYU_NM = CStr(PI_Dr("HONKET_KAISYU_NM")).Trim
            .SEIQ_SIM_YMD = CStr(PI_Dr("SEIQ_SIM_YMD")).Trim
            .SEIQ_KAKUTEI_YMD = CStr(PI_Dr("SEIQ_KAKUTEI_YMD")).Trim
            .GAIKOKU_FL = CType(PI_Dr("GAIKOKU_FL"), FKDef.genmGaikokuFl)
            .SIYO_KBN = CType(PI_Dr("SIYO_KBN"), FKDef.genmSiyoKbn)
            .EIG_TNT_CD = CStr(PI_Dr("EIG_TNT_CD")).Trim
            .GOTANTOU = CStr(PI_Dr("GOTANTOU")).Trim
            .TIKU_CD = CStr(PI_Dr("TIKU_CD")).Trim
            .TIKU_NM = CStr(PI_Dr("TIKU_NM")).Trim
            .TKA_SYURUI = CInt(PI_Dr("TKA_SYURUI"))
            .TKA_KAKE_RATE = CDec(PI_Dr("TKA_KAKE_RATE"))
        End With
    End Sub

    '********************************************************************************
    '機能      : 得意先 1 件を myData に、その請求先（SEQSK_CD の得意先）を OyaData に読む
    '引数      : PI_TokskCd      - 得意先コード
    '            PI_FindSiyoKbn  - 使用区分の条件（All は条件なし）
    '戻り値    : 0:該当あり 15:該当なし -255:エラー
    '********************************************************************************
    Public Function GetOneToksk(ByVal PI_TokskCd As String, ByRef PO_ErrMsg As String, ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn) As Integer
        Dim ds As New DataSet
        Dim strSql As String

        PO_ErrMsg = ""
        ' Both records are reset before the query, so nothing from an earlier call survives a
        ' not-found result or a failed read.
        myData.Initialize(False)
        OyaData.Initialize(False)
        Try
            strSql = C_SQL_SELECT & "WHERE M32.KAISYA_CD = @p0 AND M32.TOKSK_CD = @p1 "
            ' The SIYO_KBN condition is added only when the filter isn't All. The call below
            ' passes the filter value as the third parameter in every case.
            If PI_FindSiyoKbn <> MstDef.defFindSiyoKbn.All Then strSql &= " AND M32.SIYO_KBN = @p2 "
            ' The customer code is trimmed before binding, and Nothing becomes an empty string.
            Select Case m_Com01.ExecuteAdapter(strSql, ds, "", FK01.gstrKaiCd, If(PI_TokskCd, "").Trim, CInt(PI_FindSiyoKbn))
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                    Return -255
            End Select
            ' Only the first row of the result is mapped, and it goes into myData.
            SetToStruct(ds.Tables(0).Rows(0), myData)

            '請求先（自身が請求先なら自身）
            If myData.SEQSK_CD = "" OrElse myData.SEQSK_CD = myData.CD Then
                ' Assigning a structure copies its fields, so later changes to one record do not
                ' show in the other.
                OyaData = myData
            Else
                ' The parent is read into a new DataSet, and the first row of that set's first
                ' table becomes OyaData.
                ds = New DataSet
                ' The parent lookup has no SIYO_KBN condition, so the parent is loaded whatever
                ' its usage flag is.
                Select Case m_Com01.ExecuteAdapter(C_SQL_SELECT & "WHERE M32.KAISYA_CD = @p0 AND M32.TOKSK_CD = @p1 ", ds, "", FK01.gstrKaiCd, myData.SEQSK_CD)
                    Case Com01Def.Com01Err.Ok
                        SetToStruct(ds.Tables(0).Rows(0), OyaData)
                    ' A missing parent returns -255 with the parent code in the message, not 15.
                    ' myData keeps the customer already read.
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "得意先の請求先が得意先マスタにありません。（請求先コード=" & myData.SEQSK_CD & "）"
                        Return -255
                    Case Else
                        PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                        Return -255
                End Select
            End If
            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        Finally
            ' The Finally disposes whichever DataSet ds holds when the method exits.
            ds.Dispose()
        End Try
    End Function

    '********************************************************************************
    '機能      : m_Joken に合う得意先を得意先コード順にリストで返す
    '戻り値    : 0:該当あり 15:該当なし -255:エラー
    '********************************************************************************
    Public Function GetToksk(ByRef PO_List As List(Of gtypToksk), ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        Dim sb As New System.Text.StringBuilder(C_SQL_SELECT)
        Dim prm As New List(Of Object)

        PO_ErrMsg = ""
        ' The list is emptied before the query, so a not-found result or a failed search returns
        ' it empty.
        PO_List.Clear()
        Try
            sb.Append("WHERE M32.KAISYA_CD = @p0 ")
            prm.Add(FK01.gstrKaiCd)
            With m_Joken
                ' Each filter that is set adds an AND with the next @p number. For example,
                ' IraininNm with OyaFl = Oya binds IRAININ_NM to @p1 and the value 1 to @p2.
                ' IraininNm and KozaCd are trimmed before binding, but the emptiness test uses the
                ' untrimmed value.
                If .IraininNm <> "" Then
                    sb.Append(" AND M32.IRAININ_NM = @p" & prm.Count)
                    prm.Add(.IraininNm.Trim)
                End If
                If .KozaCd <> "" Then
                    sb.Append(" AND M32.KOZA_CD = @p" & prm.Count)
                    prm.Add(.KozaCd.Trim)
                End If
                If .OyaFl <> enmFindOyaFl.All Then
                    sb.Append(" AND M32.OYA_FL = @p" & prm.Count)
                    prm.Add(CInt(.OyaFl))
                End If
            End With
            sb.Append(" ORDER BY M32.TOKSK_CD")

            ' Ok continues to the row loop, Inv returns 15, and any other result returns -255 with
            ' a fixed message.
            Select Case m_Com01.ExecuteAdapter(sb.ToString, ds, "", prm.ToArray)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                    Return -255
            End Select
            ' Every row goes through SetToStruct, so list entries are filled the same way as
            ' myData, in TOKSK_CD order.
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim rec As New gtypToksk
                SetToStruct(dr, rec)
                PO_List.Add(rec)
            Next
            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        Finally
            ds.Dispose()
        End Try
    End Function

    '********************************************************************************
    '機能      : 得意先の締日・回収方法・決算月日を締日チェックの引数に写す
    '            （添字 0 は都度請求、1～3 は締日１～３。決算は 0 が中間、1 が本決算）
    '********************************************************************************
    Public Sub SetSimeYmdChkArgs(ByRef PI_Toksk As gtypToksk, ByRef PO_Args As FK01.gtypSimeYmdChkArgs)
        ' The argument structure is reset first. Slot 0 of SIME_YMD is never written here, so it
        ' keeps whatever Initialize leaves in it.
        PO_Args.Initialize()
        With PI_Toksk
            PO_Args.SIME_TYPE = .SIME_TYPE
            PO_Args.KAISYU_CD(0) = Trim(.KAISYU_CD_TUDO)
            PO_Args.KAISYU_NM(0) = Trim(.KAISYU_NM_TUDO)
            ' Closing days are padded to two digits: 5 becomes "05", 31 stays "31", and 0 becomes
            ' "00".
            PO_Args.SIME_YMD(1) = CStr(.SIME_YMD1).PadLeft(2, "0"c)
            PO_Args.KAISYU_CD(1) = Trim(.KAISYU_CD1)
            PO_Args.KAISYU_NM(1) = Trim(.KAISYU_NM1)
            PO_Args.SIME_YMD(2) = CStr(.SIME_YMD2).PadLeft(2, "0"c)
            PO_Args.KAISYU_CD(2) = Trim(.KAISYU_CD2)
            PO_Args.KAISYU_NM(2) = Trim(.KAISYU_NM2)
            PO_Args.SIME_YMD(3) = CStr(.SIME_YMD3).PadLeft(2, "0"c)
            PO_Args.KAISYU_CD(3) = Trim(.KAISYU_CD3)
            PO_Args.KAISYU_NM(3) = Trim(.KAISYU_NM3)
            ' Slot 0 takes the interim settlement month-day and slot 1 the full-year one, each
            ' with its own collection code and name.
            PO_Args.KET_MD(0) = Trim(.CHUKET_MD)
            PO_Args.KET_KAISYU_CD(0) = Trim(.CHUKET_KAISYU_CD)
            PO_Args.KET_KAISYU_NM(0) = Trim(.CHUKET_KAISYU_NM)
            PO_Args.KET_MD(1) = Trim(.HONKET_MD)
            PO_Args.KET_KAISYU_CD(1) = Trim(.HONKET_KAISYU_CD)
            PO_Args.KET_KAISYU_NM(1) = Trim(.HONKET_KAISYU_NM)
        End With
    End Sub

    '********************************************************************************
    '機能      : 請求先残高を PO_ds に読む（列 TOKSK_CD に請求先コード）
    '引数      : PI_SeqskCdFr/To - 請求先コードの範囲（空は条件なし）
    '            PI_TopCnt       - 読む件数（0 は全件）
    '            PI_OrderBy      - 並び順（空は請求先コード順）
    '戻り値    : 0:該当あり（該当なしも 0） -255:エラー
    '********************************************************************************
    Public Function GetSeqskZan(ByVal PI_SeqskCdFr As String, ByVal PI_SeqskCdTo As String, ByVal PI_TopCnt As Integer,
                                ByRef PO_ds As DataSet, ByVal PI_OrderBy As String, ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim prm As New List(Of Object)

        PO_ErrMsg = ""
        Try
            ' A positive PI_TopCnt limits the rows; for example, 10 gives "SELECT TOP 10 ". Zero
            ' or a negative count reads all rows.
            sb.Append("SELECT " & If(PI_TopCnt > 0, "TOP " & PI_TopCnt & " ", ""))
            ' SEQSK_CD is returned under the column name TOKSK_CD, so code reading this DataSet
            ' must use TOKSK_CD.
            sb.Append(" SEQSK_CD AS TOKSK_CD, ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN, ST_MAZN_YMD, ST_MAZN_KIN, MNT_YMD ")
            sb.Append("FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0 ")
            prm.Add(FK01.gstrKaiCd)
            ' Both range bounds are inclusive and optional. A bound that is blank or Nothing adds
            ' no condition, and a bound that is set is trimmed before binding.
            If If(PI_SeqskCdFr, "").Trim <> "" Then
                sb.Append(" AND SEQSK_CD >= @p" & prm.Count)
                prm.Add(PI_SeqskCdFr.Trim)
            End If
            If If(PI_SeqskCdTo, "").Trim <> "" Then
                sb.Append(" AND SEQSK_CD <= @p" & prm.Count)
                prm.Add(PI_SeqskCdTo.Trim)
            End If
            ' PI_OrderBy is placed after ORDER BY exactly as given. A blank or Nothing value falls
            ' back to SEQSK_CD.
            sb.Append(" ORDER BY " & If(If(PI_OrderBy, "").Trim <> "", PI_OrderBy, "SEQSK_CD"))

            ' Inv returns 0, the same as Ok. Callers must check the row count to find an empty
            ' result, because the return code does not show it.
            Select Case m_Com01.ExecuteAdapter(sb.ToString, PO_ds, "", prm.ToArray)
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Return 0
                Case Else
                    PO_ErrMsg = "請求先残高マスタの読み込みに失敗しました。"
                    Return -255
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        End Try
    End Function

    '********************************************************************************
    '機能      : 請求先残高 1 件を更新する。m_zanTrkSiji で True の項目を PI_Zan の値にし、
    '            更新日時を PI_MntYmd（"yyyy/MM/dd HH:mm:ss"）にする（指示がなくても更新日時は書く）
    '戻り値    : 0:正常 -255:エラー（該当の残高がないときもエラー）
    '********************************************************************************
    Public Function FncUpdateZan(ByRef PI_Zan As gtypSeqskZan, ByRef PO_ErrMsg As String, ByVal PI_MntYmd As String) As Integer
        ' MNT_YMD, INPMAN and the CNTER increment are always written, even when no column switch
        ' is on. CNTER is incremented inside the SQL statement.
        Dim sb As New System.Text.StringBuilder("UPDATE M63_SEQSK_ZAN SET MNT_YMD = @p0, INPMAN = @p1, CNTER = CNTER + 1")
        ' If IsDate accepts PI_MntYmd, that date is bound. Any other value, including an empty
        ' string, stamps the current time from Now.
        Dim prm As New List(Of Object) From {If(IsDate(PI_MntYmd), CDate(PI_MntYmd), Now), FK01.gstrInpMan}
        Dim intCnt As Integer

        PO_ErrMsg = ""
        Try
            With m_zanTrkSiji
                ' In a single-line If, the statements after the colon also belong to Then. A value
                ' is therefore added only when its column is appended, which keeps the numbering
                ' aligned.
                If .importST_URZN_YMD Then sb.Append(", ST_URZN_YMD = @p" & prm.Count) : prm.Add(PI_Zan.ST_URZN_YMD)
                If .importST_URZN_KIN Then sb.Append(", ST_URZN_KIN = @p" & prm.Count) : prm.Add(PI_Zan.ST_URZN_KIN)
                If .importST_SEZN_YMD Then sb.Append(", ST_SEZN_YMD = @p" & prm.Count) : prm.Add(PI_Zan.ST_SEZN_YMD)
                If .importST_SEZN_KIN Then sb.Append(", ST_SEZN_KIN = @p" & prm.Count) : prm.Add(PI_Zan.ST_SEZN_KIN)
                If .importST_MAZN_YMD Then sb.Append(", ST_MAZN_YMD = @p" & prm.Count) : prm.Add(PI_Zan.ST_MAZN_YMD)
                If .importST_MAZN_KIN Then sb.Append(", ST_MAZN_KIN = @p" & prm.Count) : prm.Add(PI_Zan.ST_MAZN_KIN)
            End With
            ' The key placeholders are numbered after the SET values. With only importST_SEZN_KIN
            ' on, ST_SEZN_KIN is @p2, KAISYA_CD is @p3 and SEQSK_CD is @p4.
            sb.Append(" WHERE KAISYA_CD = @p" & prm.Count & " AND SEQSK_CD = @p" & (prm.Count + 1))
            prm.Add(FK01.gstrKaiCd)
            prm.Add(PI_Zan.CD)

            ' The code below treats intCnt as the number of rows the UPDATE changed.
            Select Case m_Com01.RunSql(sb.ToString, intCnt, prm.ToArray)
                Case Com01Def.Com01Err.Ok
                    ' Zero rows changed means no balance row exists for this company and billing
                    ' code. This returns -255 with the code in the message.
                    If intCnt = 0 Then
                        PO_ErrMsg = "更新する請求先残高がありませんでした。" & vbCrLf & "(請求先残高マスタ　請求先コード[" & PI_Zan.CD & "])"
                        Return -255
                    End If
                    Return 0
                ' A lock error gets its own message saying another terminal, or this one, is
                ' already processing. Like every other failure, it returns -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(請求先残高マスタ　請求先コード[" & PI_Zan.CD & "])"
                    Return -255
                Case Else
                    PO_ErrMsg = "請求先残高マスタの更新に失敗しました。" & vbCrLf & "(請求先残高マスタ　請求先コード[" & PI_Zan.CD & "])"
                    Return -255
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        End Try
    End Function

End Class
