Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_M42_Sirsk
'*  処理     : 仕入先マスタ（M42_SIRSK）の支払先残高マスタ（M64_SIHSK_ZAN）
'*               ・支払先残高の読込・繰越更新                     GetSihskZan / FncUpdateZan
'*  呼出元   : 022 MDL_C30_001（データ削除の残高繰越）
'********************************************************************************
Public Class CLS_M42_Sirsk

    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用
    ''' <summary>
    ''' Public and never reset by FncUpdateZan, so flags set before one update stay in force for
    ''' every later update on this instance until the caller changes them or calls Initialize again.
    ''' </summary>
    Public m_zanTrkSiji As gtypZanTrkSiji                               '残高の更新指示（FncUpdateZan）

    ''' <summary>支払先残高 1 件（買掛残・未払残・支払残の繰越日と金額）</summary>
    Public Structure gtypSihskZan
        ''' <summary>
        ''' CD is the only field FncUpdateZan always reads: it goes into the WHERE clause, never
        ''' into the SET list.
        ''' </summary>
        Public CD As String             '支払先コード
        Public ST_KAZN_YMD As String    '買掛残 繰越日
        Public ST_KAZN_KIN As Decimal
        Public ST_MIZN_KIN As Decimal   '未払残（繰越日は買掛残と同じ）
        Public ST_SHZN_YMD As String    '支払残 繰越日
        Public ST_SHZN_KIN As Decimal
        ''' <summary>
        ''' Structure fields start as Nothing for the Strings. NewCommand turns Nothing into DBNull,
        ''' so a date left unset and flagged for update would be written as NULL rather than "".
        ''' </summary>
        Public Sub Initialize()
            CD = ""
            ST_KAZN_YMD = "" : ST_KAZN_KIN = 0
            ST_MIZN_KIN = 0
            ST_SHZN_YMD = "" : ST_SHZN_KIN = 0
        End Sub
    End Structure

    ''' <summary>FncUpdateZan で書き換える項目（True の項目だけ更新する）</summary>
    Public Structure gtypZanTrkSiji
        Public importST_KAZN_YMD As Boolean
        Public importST_KAZN_KIN As Boolean
        Public importST_MIZN_KIN As Boolean
        Public importST_SHZN_YMD As Boolean
        Public importST_SHZN_KIN As Boolean
        ''' <summary>
        ''' With every flag False, FncUpdateZan still runs and changes only MNT_YMD, INPMAN and
        ''' CNTER.
        ''' </summary>
        Public Sub Initialize()
            importST_KAZN_YMD = False : importST_KAZN_KIN = False
            importST_MIZN_KIN = False
            importST_SHZN_YMD = False : importST_SHZN_KIN = False
        End Sub
    End Structure

    ''' <summary>
    ''' Failing here with an exception is needed because a constructor has no return code, and both
    ''' methods call m_Com01 without checking it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_M42_Sirsk初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        m_zanTrkSiji.Initialize()
    End Sub

    '********************************************************************************
    '機能      : 支払先残高を PO_ds に読む（列 SIRSK_CD に支払先コード）
    '引数      : PI_SihskCdFr/To - 支払先コードの範囲（空は条件なし）
    '            PI_TopCnt       - 読む件数（0 は全件）
    '            PI_OrderBy      - 並び順（空は支払先コード順）
    '戻り値    : 0:該当あり（該当なしも 0） -255:エラー
    '********************************************************************************
    Public Function GetSihskZan(ByVal PI_SihskCdFr As String, ByVal PI_SihskCdTo As String, ByVal PI_TopCnt As Integer,
                                ByRef PO_ds As DataSet, ByVal PI_OrderBy As String, ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim prm As New List(Of Object)

        PO_ErrMsg = ""
        Try
            ' TOP is added only when PI_TopCnt > 0. For example, 50 gives "SELECT TOP 50 ", while
            ' 0 or a negative count reads every row.
            sb.Append("SELECT " & If(PI_TopCnt > 0, "TOP " & PI_TopCnt & " ", ""))
            ' SIHSK_CD is renamed to SIRSK_CD, so callers read the code from that column name.
            sb.Append(" SIHSK_CD AS SIRSK_CD, ST_KAZN_YMD, ST_KAZN_KIN, ST_MIZN_KIN, ST_SHZN_YMD, ST_SHZN_KIN, MNT_YMD ")
            sb.Append("FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @p0 ")
            ' @p0 is always this value. Each later placeholder takes its number from prm.Count
            ' just before Add, so the name matches the list position that Com01.NewCommand uses to
            ' name parameters.
            prm.Add(FK01.gstrKaiCd)
            ' If(x, "") lets Nothing count as empty. For example, Fr "A100" with To "" adds only
            ' the lower bound, as @p1.
            If If(PI_SihskCdFr, "").Trim <> "" Then
                sb.Append(" AND SIHSK_CD >= @p" & prm.Count)
                prm.Add(PI_SihskCdFr.Trim)
            End If
            ' With both bounds given, this becomes @p2. With only To given, it becomes @p1.
            If If(PI_SihskCdTo, "").Trim <> "" Then
                sb.Append(" AND SIHSK_CD <= @p" & prm.Count)
                prm.Add(PI_SihskCdTo.Trim)
            End If
            ' PI_OrderBy goes into the SQL text as given, not as a parameter, so it must be column
            ' text rather than a value.
            sb.Append(" ORDER BY " & If(If(PI_OrderBy, "").Trim <> "", PI_OrderBy, "SIHSK_CD"))

            Select Case m_Com01.ExecuteAdapter(sb.ToString, PO_ds, "", prm.ToArray)
                ' Inv means the query found no rows and is still returned as 0, so callers must
                ' check the table's row count to tell the two cases apart.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Return 0
                Case Else
                    PO_ErrMsg = "支払先残高マスタの読み込みに失敗しました。"
                    Return -255
            End Select

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with this class and
            ' GetSihskZan.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        End Try
    End Function

    '********************************************************************************
    '機能      : 支払先残高 1 件を更新する。m_zanTrkSiji で True の項目を PI_Zan の値にし、
    '            更新日時を PI_MntYmd（"yyyy/MM/dd HH:mm:ss"）にする（指示がなくても更新日時は書く）
    '戻り値    : 0:正常 -255:エラー（該当の残高がないときもエラー）
    '********************************************************************************
    Public Function FncUpdateZan(ByRef PI_Zan As gtypSihskZan, ByRef PO_ErrMsg As String, ByVal PI_MntYmd As String) As Integer
        ' CNTER goes up by one on every update that matches a row, even when no flag is set.
        Dim sb As New System.Text.StringBuilder("UPDATE M64_SIHSK_ZAN SET MNT_YMD = @p0, INPMAN = @p1, CNTER = CNTER + 1")
        ' A PI_MntYmd that IsDate rejects, including "", falls back to this machine's Now. @p0 and
        ' @p1 are fixed, so flagged columns start at @p2.
        Dim prm As New List(Of Object) From {If(IsDate(PI_MntYmd), CDate(PI_MntYmd), Now), FK01.gstrInpMan}
        Dim intCnt As Integer

        PO_ErrMsg = ""
        Try
            With m_zanTrkSiji
                ' With only KAZN_KIN and SHZN_YMD flagged, the SQL gets ST_KAZN_KIN = @p2 and
                ' ST_SHZN_YMD = @p3, and the WHERE clause then uses @p4 and @p5.
                If .importST_KAZN_YMD Then sb.Append(", ST_KAZN_YMD = @p" & prm.Count) : prm.Add(PI_Zan.ST_KAZN_YMD)
                If .importST_KAZN_KIN Then sb.Append(", ST_KAZN_KIN = @p" & prm.Count) : prm.Add(PI_Zan.ST_KAZN_KIN)
                If .importST_MIZN_KIN Then sb.Append(", ST_MIZN_KIN = @p" & prm.Count) : prm.Add(PI_Zan.ST_MIZN_KIN)
                If .importST_SHZN_YMD Then sb.Append(", ST_SHZN_YMD = @p" & prm.Count) : prm.Add(PI_Zan.ST_SHZN_YMD)
                If .importST_SHZN_KIN Then sb.Append(", ST_SHZN_KIN = @p" & prm.Count) : prm.Add(PI_Zan.ST_SHZN_KIN)
            End With
            ' Both numbers are taken before the two Adds below, hence @pN and @pN+1 in that order.
            sb.Append(" WHERE KAISYA_CD = @p" & prm.Count & " AND SIHSK_CD = @p" & (prm.Count + 1))
            prm.Add(FK01.gstrKaiCd)
            prm.Add(PI_Zan.CD)

            Select Case m_Com01.RunSql(sb.ToString, intCnt, prm.ToArray)
                Case Com01Def.Com01Err.Ok
                    ' A successful statement that matched no row for this company and code is
                    ' still reported as an error.
                    If intCnt = 0 Then
                        PO_ErrMsg = "更新する支払先残高がありませんでした。" & vbCrLf & "(支払先残高マスタ　支払先コード[" & PI_Zan.CD & "])"
                        Return -255
                    End If
                    Return 0
                ' Com01.SqlError returns LockErr for a lock timeout or a deadlock.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(支払先残高マスタ　支払先コード[" & PI_Zan.CD & "])"
                    Return -255
                Case Else
                    PO_ErrMsg = "支払先残高マスタの更新に失敗しました。" & vbCrLf & "(支払先残高マスタ　支払先コード[" & PI_Zan.CD & "])"
                    Return -255
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        End Try
    End Function

End Class
