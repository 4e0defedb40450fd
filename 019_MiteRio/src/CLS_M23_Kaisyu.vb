' Reads and maintains the M23_KAISYU master, where one code owns several numbered lines, each with
' an amount band, two month, day and kind settings and a split rule. Reads join M29_TANTO to get
' INPMAN_RM. Every statement is SQL text, limited to the gstrKaiCd value in KAISYA_CD and run
' through the Com01 object given to the constructor. Reads fill a list of gtypKaisyu through
' SetToStruct, or a caller's DataSet. Writes begin a transaction, lock with FncLockMyRec, run the
' INSERT, UPDATE or DELETE, then commit, and Finally rolls back on any non-zero result; with
' PI_CanCommit False the caller owns the transaction. Results are 0 on success, 15 for no rows or
' found references, and negative codes otherwise, with text in PO_ErrMsg.
Option Strict Off
Option Explicit On

Public Class CLS_M23_Kaisyu

    Private Const C_CLASS_NAME As String = "CLS_M23_Kaisyu"

    ''' <summary>
    ''' Connection wrapper shared by every method: SELECTs go through ExecuteAdapter, writes through
    ''' RunSql, and BeginTrans, Commit and RollBack on it bracket the writes, so with PI_CanCommit
    ''' False the statements run in whatever transaction the caller has opened on this same object.
    ''' </summary>
    Public m_Com01 As Com01

    '***************************************************************************************************
    'メソッド名     : New
    '処理概要       : クラスの新しいインスタンスを生成する
    '***************************************************************************************************
    Sub New(ByRef PI_Com01 As Com01)
        ' A missing Com01 is rejected at construction because every method dereferences m_Com01
        ' without testing it again.
        If (PI_Com01 Is Nothing) Then
            Dim W_ExceptionObject As New Exception("CLS_M23_Kaisyu初期化エラー  PI_Com01がNothingです")
            Throw W_ExceptionObject
        End If
        m_Com01 = PI_Com01              'コンストラクタで実体を受け取る
    End Sub

#Region "回収・支払方法マスタ取得関数"

    '***************************************************************************************************
    'メソッド名     : GetKaisyu
    '関数名         : 回収・支払方法マスタ取得関数
    '処理概要       : 回収・支払方法マスタ(M23_KAISYU)から全てのレコードを取得しLISTに設定します。
    '引数           : PO_DataList   　: データを設定するList(Of gtypKaisyu)
    '               : PI_KaisyuCd    : 指定回収方法コード(空白の場合は全て)
    '               : PI_SiteiKin    : 指定金額(0の場合は指定無し)
    '               : PO_ErrMsg     　: エラー時:エラーメッセージ
    '                                 正常時:ブランク
    '戻り値         : 0             : 正常
    '               : <>0           : 異常
    '***************************************************************************************************
    Public Function GetKaisyu(ByRef PO_DataList As List(Of gtypKaisyu), ByRef PO_ErrMsg As String, _
                              Optional ByVal PI_KaisyuCd As String = "", Optional ByVal PI_SiteiKin As Decimal = 0) As Integer

        Dim W_SQL As New System.Text.StringBuilder

        ' -255 is the default failure code: any Exit Try taken before the success assignment at
        ' the end leaves it, so the null-list and read-failure paths return -255 with PO_ErrMsg
        ' set.
        GetKaisyu = -255
        Dim W_Ds As DataSet = Nothing
        Dim W_Err As Com01Def.Com01Err

        ' One structure is reused for every row; because gtypKaisyu is a value type, each List.Add
        ' stores a copy, and SetToStruct re-initializes it before each fill so no field carries
        ' over from the previous row.
        Dim W_DataStruct As New gtypKaisyu

        Try

            '全てのデータを取得
            PO_ErrMsg = ""
            ' A Nothing list cannot be cleared or filled, so the method stops here with -255 and a
            ' specific message instead of reaching the Catch.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "回収・支払方法データを設定するリストがNothingです"
                Exit Try
            End If
            ' Clearing first means a caller that gets 15 (no rows) or a read failure finds an
            ' empty list rather than rows from an earlier call.
            PO_DataList.Clear()

            'SQL分の作成
            W_SQL.Length = 0
            ' The code is trimmed here before going into the WHERE clause; a Nothing code throws
            ' on Trim and ends in the Catch with -255.
            W_SQL.Append(FncMakeSqlRead(PI_KaisyuCd.Trim, PI_SiteiKin))

            W_Ds = New DataSet
            W_Err = m_Com01.ExecuteAdapter(W_SQL.ToString, W_Ds, "")     ''データアダプタ実行
            ' Any negative Com01Err is a read failure (-255); Inv is the result this class handles
            ' as no matching rows, mapped to 15 with the list left empty.
            If CInt(W_Err) < 0 Then
                PO_ErrMsg = "回収・支払方法マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf W_Err = Com01Def.Com01Err.Inv Then
                GetKaisyu = 15
                W_Ds.Dispose()
                W_Ds = Nothing
                Exit Try
            End If                                                      ''該当レコードの件数分ループ
            ' Rows arrive ordered by KAISYU_CD then LINE_NO, so the lines of one code are
            ' contiguous and ascending in the list, which is the order FncUpdate expects when it
            ' treats the last item as the highest line.
            For W_Row As Integer = 0 To W_Ds.Tables(0).Rows.Count - 1
                Call SetToStruct(W_Ds.Tables(0).Rows(W_Row), W_DataStruct)
                PO_DataList.Add(W_DataStruct)
            Next

            ' Disposing and clearing W_Ds here leaves nothing for Finally, which only disposes a
            ' DataSet still set by an exception or by the read-failure exit.
            W_Ds.Dispose()
            W_Ds = Nothing
            GetKaisyu = 0
            Exit Try

        Catch Exp As System.Exception
            ' A new StackTrace's frame 0 is this method's own frame, so the message is the
            ' exception text followed by this class's type name and the method name; the return
            ' value stays -255.
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Errors while disposing are swallowed so that cleanup cannot replace the return code
            ' or message already set.
            Try
                If Not W_Ds Is Nothing Then
                    W_Ds.Dispose()
                End If
            Catch Exp As System.Exception
            End Try
        End Try
        Exit Function

    End Function

    ''' <summary>
    ''' Copies one row (the M23_KAISYU columns plus the joined INPMAN_RM) into the structure. Under
    ''' Option Strict Off each Item value is converted implicitly to the field's type, so a DBNull
    ''' in a converted column raises InvalidCastException, which reaches the caller's Catch and
    ''' becomes -255.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypKaisyu)

        ' Initialize resets every field first; this also leaves KousinSiji at Skip, since no
        ' column feeds it.
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.KAISYU_CD = .Item("KAISYU_CD")
            PO_Struct.KAISYU_NM = .Item("KAISYU_NM")
            PO_Struct.LINE_NO = .Item("LINE_NO")
            PO_Struct.MIN_KIN = .Item("MIN_KIN")
            PO_Struct.MAX_KIN = .Item("MAX_KIN")
            PO_Struct.KAISYU_MON_1 = .Item("KAISYU_MON_1")
            PO_Struct.KAISYU_DAY_1 = .Item("KAISYU_DAY_1")
            PO_Struct.KAISYU_SYU_FL_1 = .Item("KAISYU_SYU_FL_1")
            PO_Struct.HAIBUN_HOU_FL = .Item("HAIBUN_HOU_FL")
            PO_Struct.KIJUN_KIN = .Item("KIJUN_KIN")
            PO_Struct.HAIBUN_RITU = .Item("HAIBUN_RITU")
            PO_Struct.KAISYU_MON_2 = .Item("KAISYU_MON_2")
            PO_Struct.KAISYU_DAY_2 = .Item("KAISYU_DAY_2")
            PO_Struct.KAISYU_SYU_FL_2 = .Item("KAISYU_SYU_FL_2")
            ' Dates become text as yyyy/MM/dd HH:mm:ss with the invariant culture, so the
            ' separators are / and : whatever the machine's settings; FncInsert and FncUpdate
            ' write such strings back between quotes unchanged.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' INPMAN_RM comes from the LEFT JOIN and is '' when no M29_TANTO record matches; no
            ' write statement in this class stores it.
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            PO_Struct.CNTER = .Item("CNTER")

        End With

    End Sub

    '***************************************************************************************************
    'メソッド名     : GetKaisyu
    '関数名         : 回収・支払方法マスタ取得関数
    '処理概要       : 回収・支払方法マスタ(M23_KAISYU)に対してPI_KaisyuCdと等しいレコードを
    '               : 取得しDataSetに設定します。
    '引数           : PO_Ds         : データを設定するDataSet
    '               : PI_TableNm    : テーブル名
    '               : PO_ErrMsg     : エラー時:エラーメッセージ
    '                               : 正常時:ブランク
    '               : PI_KaisyuCd  : 指定回収方法コード(空白の場合は全て)
    '               : PI_SiteiKin    : 指定金額(0の場合は指定無し)
    '戻り値         : 0             : 正常
    '               : <>0           : 異常
    '***************************************************************************************************
    Public Function GetKaisyu(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String, _
                              Optional ByVal PI_KaisyuCd As String = "", Optional ByVal PI_SiteiKin As Decimal = 0) As Integer

        GetKaisyu = -255 'とりあえずエラー設定

        Dim W_SQL As New System.Text.StringBuilder

        Try

            '全てのデータを取得
            PO_ErrMsg = ""
            ' PO_Ds goes to ExecuteAdapter as it is, with PI_TableNm naming the table to fill;
            ' this overload neither clears nor disposes it, so its lifetime stays with the caller.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "回収・支払方法データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL分の作成、発行
            W_SQL.Length = 0
            W_SQL.Append(FncMakeSqlRead(PI_KaisyuCd.Trim, PI_SiteiKin))
            Dim W_Err As Com01Def.Com01Err
            ' On 15 (no rows) the caller still holds PO_Ds; only the return code signals that
            ' nothing matched.
            W_Err = m_Com01.ExecuteAdapter(W_SQL.ToString, PO_Ds, PI_TableNm)
            If CInt(W_Err) < 0 Then
                PO_ErrMsg = "回収・支払方法マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf W_Err = Com01Def.Com01Err.Inv Then
                GetKaisyu = 15
                Exit Try
            End If

            GetKaisyu = 0

            Exit Try

        Catch Exp As System.Exception
            ' The same message layout as the list overload is used: exception text, then this
            ' type's name and the method name, with -255 kept.
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try
        Exit Function

    End Function

    '***************************************************************************************************
    'メソッド名     : FncMakeSqlRead
    '関数名         :回収・支払方法取得関数のSQLを作成する
    '処理概要       :回収・支払方法取得関数のSQLを作成する
    '引数　         :PI_KaisyuCd   :指定回収方法コード(空白の場合は全て)
    '               :PI_SiteiKin   :指定金額(0の場合は指定無し)
    '戻り値         :SQL文
    '***************************************************************************************************
    Private Function FncMakeSqlRead(ByVal PI_KaisyuCd As String, ByVal PI_SiteiKin As Decimal) As String

        Dim W_SQL As New System.Text.StringBuilder

        W_SQL.Length = 0

        ' KS.* returns every M23_KAISYU column, and the join adds INPMAN_RM; together they include
        ' every name SetToStruct reads, so renaming a column breaks that mapping.
        W_SQL.AppendLine("SELECT KS.*, ")
        W_SQL.AppendLine(" IsNull(TN.TAN_RM, '') AS INPMAN_RM ")
        W_SQL.AppendLine("FROM ")
        W_SQL.AppendLine(" M23_KAISYU AS KS ")
        ' LEFT JOIN keeps a master line even when INPMAN has no M29_TANTO match under the same
        ' KAISYA_CD, and IsNull then yields '' for INPMAN_RM.
        W_SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        W_SQL.AppendLine(" KS.INPMAN = TN.TAN_CD AND KS.KAISYA_CD = TN.KAISYA_CD ")
        ' Each optional condition ends with AND because the company test is always appended last,
        ' which keeps the WHERE clause valid for any combination. Example: code A1 with amount
        ' 5000 gives KS.KAISYU_CD = 'A1' AND KS.MIN_KIN <= 5000 AND 5000 <= KS.MAX_KIN AND
        ' KS.KAISYA_CD = ...; an empty code with 0 leaves only the KAISYA_CD test.
        W_SQL.AppendLine("WHERE ")

        If PI_KaisyuCd <> "" Then
            ' Single quotes are doubled so the literal stays intact: O'K is sent as 'O''K'.
            W_SQL.AppendLine(" KS.KAISYU_CD = '" & Replace(PI_KaisyuCd, "'", "''") & "' AND ")
        End If
        ' 0 means no amount filter; any other value must lie inside the line's band, inclusive at
        ' both ends, so 5000 matches a line from 5000 to 9999 and also a line from 1000 to 5000.
        If PI_SiteiKin <> 0 Then
            W_SQL.AppendLine(" KS.MIN_KIN <= " & PI_SiteiKin & " AND " & PI_SiteiKin & " <= KS.MAX_KIN AND ")
        End If
        W_SQL.AppendLine(" KS.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Sorting by code then LINE_NO gives the lines of each code in ascending order, and
        ' GetOneKaisyu takes row 0 as the lowest matching line.
        W_SQL.AppendLine(" ORDER BY KS.KAISYU_CD, KS.LINE_NO ")

        Return W_SQL.ToString

    End Function

#End Region

#Region "回収・支払方法マスタ存在確認関数"

    '***************************************************************************************************
    'メソッド名     : GetOneKaisyu
    '関数名         :回収・支払方法マスタ存在確認
    '処理概要       :回収・支払方法マスタ(M23_KAISYU)のレコードの存在確認
    '引数　         :PI_Cd         　　  :存在確認するレコードのコード
    '               :PI_SiteiKin        :指定金額(0の場合は指定無し)
    '               :PO_Data        　　:データ設定用構造体
    '               :PO_ErrMsg     　　 :エラー時:エラーメッセージ
    '                                      正常時:ブランク
    '戻り値         :0             　　 :存在する
    '               :15             　　:存在しない
    '               :<>0           　　 :エラー
    '***************************************************************************************************
    Public Function GetOneKaisyu(ByVal PI_Cd As String, ByVal PI_SiteiKin As Decimal, ByRef PO_Data As gtypKaisyu, ByRef PO_ErrMsg As String) As Integer

        Dim W_SQL As New System.Text.StringBuilder
        Dim W_Ds As DataSet = Nothing
        Dim W_Err As Com01Def.Com01Err
        GetOneKaisyu = -255

        Try

            PO_ErrMsg = ""
            ' Resetting first means a caller that sees 15 or an error gets empty strings, zeros
            ' and CNTER -1 rather than values from an earlier call.
            PO_Data.Initialize()


            'SQL分の作成．回収・支払方法マスタの読み込み
            W_SQL.Length = 0
            ' PI_Cd goes in untrimmed, and an empty code applies no code filter, so the first line
            ' of the first code in sort order would be returned.
            W_SQL.Append(FncMakeSqlRead(PI_Cd, PI_SiteiKin))
            W_Ds = New DataSet
            W_Err = m_Com01.ExecuteAdapter(W_SQL.ToString, W_Ds, "")    'リードは，com01-executeadapter
            If CInt(W_Err) < 0 Then                                                     'error
                PO_ErrMsg = "回収方法マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf W_Err = Com01Def.Com01Err.Inv Then                                   '存在しない
                GetOneKaisyu = 15
                W_Ds.Dispose()
                W_Ds = Nothing
                Exit Try
            End If
            Call SetToStruct(W_Ds.Tables(0).Rows(0), PO_Data)
            '***存在したら．*************************************************************
            W_Ds.Dispose()
            W_Ds = Nothing
            GetOneKaisyu = 0
            '***************************************************************************
            Exit Try
        Catch Exp As System.Exception
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                If Not W_Ds Is Nothing Then
                    W_Ds.Dispose()
                End If
            Catch Exp As System.Exception
            End Try
        End Try
        Exit Function
    End Function

#End Region

#Region "回収・支払方法マスタ更新関数(追加)"

    '***************************************************************************************************
    'メソッド名     : FncInsert
    '関数名         :回収・支払方法マスタへの書き込み
    '処理概要       :回収・支払方法マスタを新規作成します。
    '               :新規レコードのCNTERは0をセットします。
    '引数　         :PI_AddStruct　:追加するレコードの構造体
    '               :PI_CanCommit　: True:この関数内でコミット/ロールバックする
    '               :PO_ErrMsg     　:エラー時:エラーメッセージ
    '                                 :正常時:ブランク
    '戻り値         :0             :書き込み成功
    '               :<>0           :書き込み失敗
    '               :-100          :キー重複エラー
    '               :-115          :他の端末で処理中エラー
    '***************************************************************************************************
    Public Function FncInsert(ByRef PI_AddStruct As gtypKaisyu, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim W_InTrans As Boolean = False
        Dim W_Err As Com01Def.Com01Err
        ' -255 remains for a failed BeginTrans, any other RunSql result or an exception; like -100
        ' and -115, these trigger the rollback in Finally when this call opened the transaction.
        FncInsert = -255

        Dim W_SQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            '回収・支払方法マスタのＩＮＳＥＲＴ
            W_SQL.Length = 0
            ' Values are written as SQL text in the listed column order: numeric and flag fields
            ' are concatenated unquoted, codes are quoted with single quotes doubled, and
            ' KAISYA_CD always comes from gstrKaiCd rather than from the structure.
            W_SQL.AppendLine("INSERT INTO M23_KAISYU (")
            W_SQL.AppendLine(" KAISYA_CD, ")
            W_SQL.AppendLine(" KAISYU_CD, ")
            W_SQL.AppendLine(" KAISYU_NM, ")
            W_SQL.AppendLine(" LINE_NO, ")
            W_SQL.AppendLine(" MIN_KIN, ")
            W_SQL.AppendLine(" MAX_KIN, ")
            W_SQL.AppendLine(" KAISYU_MON_1, ")
            W_SQL.AppendLine(" KAISYU_DAY_1, ")
            W_SQL.AppendLine(" KAISYU_SYU_FL_1, ")
            W_SQL.AppendLine(" HAIBUN_HOU_FL, ")
            W_SQL.AppendLine(" KIJUN_KIN, ")
            W_SQL.AppendLine(" HAIBUN_RITU, ")
            W_SQL.AppendLine(" KAISYU_MON_2, ")
            W_SQL.AppendLine(" KAISYU_DAY_2, ")
            W_SQL.AppendLine(" KAISYU_SYU_FL_2, ")
            W_SQL.AppendLine(" TRK_YMD, ")
            W_SQL.AppendLine(" MNT_YMD, ")
            W_SQL.AppendLine(" INPMAN, ")
            W_SQL.AppendLine(" CNTER ")
            W_SQL.AppendLine(") VALUES (")
            W_SQL.AppendLine("'" & gstrKaiCd & "', ")
            W_SQL.AppendLine("'" & Replace(PI_AddStruct.KAISYU_CD, "'", "''") & "', ")
            W_SQL.AppendLine("'" & Com06_ForSql(PI_AddStruct.KAISYU_NM, False) & "', ")
            W_SQL.AppendLine(PI_AddStruct.LINE_NO & ", ")
            W_SQL.AppendLine(PI_AddStruct.MIN_KIN & ", ")
            W_SQL.AppendLine(PI_AddStruct.MAX_KIN & ", ")
            W_SQL.AppendLine(PI_AddStruct.KAISYU_MON_1 & ", ")
            W_SQL.AppendLine(PI_AddStruct.KAISYU_DAY_1 & ", ")
            W_SQL.AppendLine(PI_AddStruct.KAISYU_SYU_FL_1 & ", ")
            W_SQL.AppendLine(PI_AddStruct.HAIBUN_HOU_FL & ", ")
            W_SQL.AppendLine(PI_AddStruct.KIJUN_KIN & ", ")
            W_SQL.AppendLine(PI_AddStruct.HAIBUN_RITU & ", ")
            W_SQL.AppendLine(PI_AddStruct.KAISYU_MON_2 & ", ")
            W_SQL.AppendLine(PI_AddStruct.KAISYU_DAY_2 & ", ")
            W_SQL.AppendLine(PI_AddStruct.KAISYU_SYU_FL_2 & ", ")
            ' An empty TRK_YMD or MNT_YMD is replaced by the time from gcnnMain.GetSvrTime, which
            ' is what a structure fresh from Initialize gets; a non-empty value, such as one read
            ' by SetToStruct, is written back as it is.
            If PI_AddStruct.TRK_YMD <> "" Then
                W_SQL.AppendLine("'" & PI_AddStruct.TRK_YMD & "', ")
            Else
                W_SQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                W_SQL.AppendLine("'" & PI_AddStruct.MNT_YMD & "', ")
            Else
                W_SQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            End If
            W_SQL.AppendLine("'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', ")
            ' CNTER starts at 0 on every insert, whatever the structure holds; FncUpdate later
            ' stores the item's value plus one.
            W_SQL.AppendLine("0 ")
            W_SQL.AppendLine(") ")

            ' The statement is fully built before any transaction opens, so an exception while
            ' building it never leaves a transaction to roll back.
            If PI_CanCommit = True Then
                W_Err = m_Com01.BeginTrans()
                If W_Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                W_InTrans = True
            End If
            ' No row count is examined after the INSERT; only the Com01Err result decides the
            ' outcome.
            W_Err = m_Com01.RunSql(W_SQL.ToString, 0)
            Select Case W_Err
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.PrKeyErr                                             '主キーエラー
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_AddStruct.KAISYU_CD & "])"
                    FncInsert = -100
                    Exit Try

                Case Com01Def.Com01Err.LockErr                                              '他の端末で処理中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_AddStruct.KAISYU_CD & "])"
                    FncInsert = -115
                    Exit Try

                Case Else
                    PO_ErrMsg = "回収方法マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_AddStruct.KAISYU_CD & "])"
                    Exit Try

            End Select

            ' With PI_CanCommit False nothing is committed here, which lets FncUpdate insert
            ' missing lines inside its own transaction.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                W_InTrans = False
            End If
            FncInsert = 0
            Exit Try
        Catch Exp As System.Exception
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Rolls back only a transaction this call began: with PI_CanCommit False the caller's
            ' transaction stays open even on failure, and the caller must roll it back. W_InTrans
            ' is cleared after Commit, so a successful call never reaches RollBack.
            If FncInsert <> 0 And PI_CanCommit = True And W_InTrans = True Then
                m_Com01.RollBack()
                W_InTrans = False
            End If
        End Try
        Exit Function
    End Function

#End Region

#Region "回収・支払方法マスタ更新関数(変更)"

    '***************************************************************************************************
    'メソッド名     : FncUpdate
    '関数名         :回収・支払方法マスタへの書き込み
    '処理概要       :回収・支払方法マスタのレコードを更新します。
    '               :更新されたレコードのCNTERは元の値＋１がセットされます。
    '引数　         :PI_UpdList   　:更新するレコードが設定されているList(Of gtypKaisyu)
    '　             :PI_CanCommit　 :　True:この関数内でコミット/ロールバックする
    '               :PO_ErrMsg     　:エラー時:エラーメッセージ
    '                               :正常時:ブランク
    '戻り値         :0             　:書き込み成功
    '               :<>0           　:書き込み失敗
    '               :-100          　:他の端末と重複
    '               :-115          　:他の端末で処理中
    '***************************************************************************************************
    Public Function FncUpdate(ByRef PI_UpdList As List(Of gtypKaisyu), ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim W_InTrans As Boolean = False
        Dim W_Err As Com01Def.Com01Err
        Dim W_RetCd As Integer
        ' The list is meant to hold every line of one code in ascending LINE_NO, carrying the
        ' CNTER values read earlier; the code enforces a single code and uses the last item as the
        ' highest line.
        FncUpdate = -255

        Dim W_SQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            ' An empty list returns -255 with a message; a Nothing list throws on Count and also
            ' ends with -255 through the Catch.
            If PI_UpdList.Count = 0 Then
                PO_ErrMsg = "更新データが指定されていません"
                Exit Try
            End If

            For I As Integer = 1 To PI_UpdList.Count - 1
                If PI_UpdList.Item(I - 1).KAISYU_CD <> PI_UpdList.Item(I).KAISYU_CD Then
                    PO_ErrMsg = "リスト内に異なる回収方法コードが指定されています"
                    Exit Try
                End If
            Next

            ' The transaction opens before the lock so that the UPDLOCK taken by FncLockMyRec
            ' lasts until commit or rollback.
            If PI_CanCommit = True Then
                W_Err = m_Com01.BeginTrans()
                If W_Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                W_InTrans = True
            End If

            ' Only the first item's CNTER is compared, against the stored line that FncLockMyRec
            ' reads first; an item left at -1 by Initialize skips the comparison. A lock result of
            ' -100 (changed elsewhere), -150 (code gone) or -255 becomes this method's return
            ' value.
            W_RetCd = FncLockMyRec(PI_UpdList(0).KAISYU_CD, PO_ErrMsg, PI_UpdList(0).CNTER)
            If W_RetCd <> 0 Then
                FncUpdate = W_RetCd
                Exit Try
            End If

            W_SQL.Length = 0
            W_SQL.AppendLine("DELETE FROM M23_KAISYU ")
            W_SQL.AppendLine(" WHERE ")
            W_SQL.AppendLine(" LINE_NO > " & PI_UpdList(PI_UpdList.Count - 1).LINE_NO & " AND ")
            W_SQL.AppendLine(" KAISYU_CD = '" & Replace(PI_UpdList(PI_UpdList.Count - 1).KAISYU_CD, "'", "''") & "' AND ")
            W_SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' W_RetCd is passed as RunSql's second argument here, but its value after the DELETE
            ' is not examined.
            W_Err = m_Com01.RunSql(W_SQL.ToString, W_RetCd)
            Select Case W_Err

                Case Com01Def.Com01Err.LockErr                                          '他の端末で更新処理中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。（不要行削除）"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(0).KAISYU_CD & "])"
                    FncUpdate = -115
                    Exit Try

                ' Nothing to do on Ok; deleting zero rows is normal when the list still covers
                ' every stored line.
                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "回収・支払方法マスタの更新に失敗しました。（不要行削除）"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(0).KAISYU_CD & "])"
                    Exit Try
            End Select

            ' Each line is updated by code, LINE_NO and company; TRK_YMD is not in the SET list,
            ' so the original registration time is kept.
            For I As Integer = 0 To PI_UpdList.Count - 1

                W_SQL.Length = 0
                W_SQL.AppendLine("UPDATE M23_KAISYU SET ")
                W_SQL.AppendLine(" KAISYU_NM = '" & Com06_ForSql(PI_UpdList(I).KAISYU_NM, False) & "', ")
                W_SQL.AppendLine(" MIN_KIN = " & PI_UpdList(I).MIN_KIN & ", ")
                W_SQL.AppendLine(" MAX_KIN = " & PI_UpdList(I).MAX_KIN & ", ")
                W_SQL.AppendLine(" KAISYU_MON_1 = " & PI_UpdList(I).KAISYU_MON_1 & ", ")
                W_SQL.AppendLine(" KAISYU_DAY_1 = " & PI_UpdList(I).KAISYU_DAY_1 & ", ")
                W_SQL.AppendLine(" KAISYU_SYU_FL_1 = " & PI_UpdList(I).KAISYU_SYU_FL_1 & ", ")
                W_SQL.AppendLine(" HAIBUN_HOU_FL = " & PI_UpdList(I).HAIBUN_HOU_FL & ", ")
                W_SQL.AppendLine(" KIJUN_KIN = " & PI_UpdList(I).KIJUN_KIN & ", ")
                W_SQL.AppendLine(" HAIBUN_RITU = " & PI_UpdList(I).HAIBUN_RITU & ", ")
                W_SQL.AppendLine(" KAISYU_MON_2 = " & PI_UpdList(I).KAISYU_MON_2 & ", ")
                W_SQL.AppendLine(" KAISYU_DAY_2 = " & PI_UpdList(I).KAISYU_DAY_2 & ", ")
                W_SQL.AppendLine(" KAISYU_SYU_FL_2 = " & PI_UpdList(I).KAISYU_SYU_FL_2 & ", ")
                If PI_UpdList(I).MNT_YMD <> "" Then
                    W_SQL.AppendLine(" MNT_YMD = '" & PI_UpdList(I).MNT_YMD & "', ")
                Else
                    W_SQL.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
                End If
                W_SQL.AppendLine(" INPMAN = '" & Replace(PI_UpdList(I).INPMAN, "'", "''") & "', ")
                ' The new counter is the list item's value plus one, not the stored value plus
                ' one: an item read with CNTER 3 writes 4, and one left at -1 by Initialize writes
                ' 0.
                W_SQL.AppendLine(" CNTER = " & PI_UpdList(I).CNTER + 1 & " ")
                W_SQL.AppendLine("WHERE ")
                W_SQL.AppendLine(" KAISYU_CD = '" & Replace(PI_UpdList(I).KAISYU_CD, "'", "''") & "' AND ")
                W_SQL.AppendLine(" LINE_NO = " & PI_UpdList(I).LINE_NO & " AND ")
                W_SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                W_Err = m_Com01.RunSql(W_SQL.ToString, W_RetCd)
                Select Case W_Err

                    Case Com01Def.Com01Err.Ok
                        ' A zero from RunSql is taken to mean the line is not stored yet, for
                        ' example a line added after the last stored one, so it is inserted with
                        ' PI_CanCommit False to stay inside this transaction, and FncInsert gives
                        ' it CNTER 0.
                        If W_RetCd = 0 Then
                            W_RetCd = FncInsert(PI_UpdList(I), False, PO_ErrMsg)
                            ' On an insert failure FncUpdate still returns -255, not FncInsert's
                            ' -100 or -115, with FncInsert's message left in PO_ErrMsg; Finally
                            ' then rolls back if this call owns the transaction.
                            If W_RetCd < 0 Then
                                Exit Try
                            End If
                        End If

                    Case Com01Def.Com01Err.LockErr                                  '他の端末で更新処理中
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(I).KAISYU_CD & "]　行No[" & PI_UpdList(I).LINE_NO & "])"
                        FncUpdate = -115
                        Exit Try

                    Case Else
                        PO_ErrMsg = "回収・支払方法マスタの更新に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(I).KAISYU_CD & "]　行No[" & PI_UpdList(I).LINE_NO & "])"
                        Exit Try
                End Select
            Next

            If PI_CanCommit = True Then
                m_Com01.Commit()
                W_InTrans = False
            End If
            FncUpdate = 0
            Exit Try
        Catch Exp As System.Exception
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Any non-zero result, including -100 or -150 from the lock and -115 from a statement,
            ' undoes the delete and every update made so far, but only when this call began the
            ' transaction.
            If FncUpdate <> 0 And PI_CanCommit = True And W_InTrans = True Then
                m_Com01.RollBack()
                W_InTrans = False
            End If
        End Try
        Exit Function
    End Function

#End Region

#Region "回収・支払方法マスタ更新関数(削除)"

    '***************************************************************************************************
    'メソッド名     : FncDelete
    '関数名         :回収・支払方法マスタの1レコードを削除します。
    '処理概要       :削除可能かどうかは、得意先マスタ・仕入先マスタを読み込み存在しないかどうかで判断します。
    '引数　         :PI_Cd         　:削除するレコードのコード
    '               :PI_CanCommit     　: True:この関数内でコミット/ロールバックする
    '               :PO_ErrMsg        :エラー時:エラーメッセージ
    '                                 :正常時:ブランク
    '戻り値         :0             　:書き込み成功
    '               :<>0           　:書き込み失敗
    '               :-105          　:削除可能エラー(他から参照されている)
    '               :-115          　:他の端末で処理中エラー
    '***************************************************************************************************
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim W_InTrans As Boolean = False
        Dim W_Err As Com01Def.Com01Err
        Dim W_RetCd As Integer
        ' Returns 0 when deleted, -105 when the code is still referenced, -115 on a lock conflict
        ' during the DELETE, the lock's -150 or -255, or -255 for any other failure.
        FncDelete = -255

        Dim W_SQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            ' The reference check runs before any transaction or lock, so a code still used in
            ' M32_TOKSK or M42_SIRSK is refused with -105 without touching M23_KAISYU; a failed
            ' check returns -255.
            W_RetCd = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If W_RetCd < 0 Then
                Exit Try
            ElseIf W_RetCd = 15 Then
                FncDelete = -105
                Exit Try
            End If

            'トランザクション開始
            If PI_CanCommit = True Then
                W_Err = m_Com01.BeginTrans()
                If W_Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                W_InTrans = True
            End If

            'データロック
            W_RetCd = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)   '回収・支払方法マスタのデータロック
            ' The lock is taken with -1, so no CNTER comparison is made and -100 cannot come back
            ' from it; it only locks the lines and turns a code already deleted elsewhere into
            ' -150.
            If W_RetCd <> 0 Then                                    'データロックに失敗
                FncDelete = W_RetCd
                Exit Try
            End If

            'データが存在するので削除
            W_SQL.Length = 0
            ' The condition has no LINE_NO, so every line of the code is removed at once.
            W_SQL.AppendLine("DELETE FROM M23_KAISYU ")
            W_SQL.AppendLine("WHERE ")
            W_SQL.AppendLine(" KAISYU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND ")
            W_SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            W_Err = m_Com01.RunSql(W_SQL.ToString, 0)                    '削除実行
            Select Case W_Err
                Case Com01Def.Com01Err.Ok
                    '処理無し

                Case Com01Def.Com01Err.LockErr                                              '他の端末で処理中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                    FncDelete = -115
                    Exit Try
                Case Else
                    PO_ErrMsg = "回収方法マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            If PI_CanCommit = True Then
                m_Com01.Commit()
                W_InTrans = False
            End If
            FncDelete = 0
            Exit Try
        Catch Exp As System.Exception
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' As in the other writers, rollback happens only when this call opened the
            ' transaction; with PI_CanCommit False the caller must undo the delete itself.
            If FncDelete <> 0 And PI_CanCommit = True And W_InTrans = True Then
                m_Com01.RollBack()
                W_InTrans = False
            End If
        End Try
        Exit Function
    End Function
#End Region

#Region "回収・支払方法マスタロック用の関数"

    '***************************************************************************************************
    'メソッド名     : FncLockMyRec
    '関数名         :回収方法マスタロック用の関数
    '処理概要       :回収方法マスタのロックを行います。
    '引数　         :PI_CD           　:ロックするコード
    '               :PO_ErrMsg     　 :エラー時:エラーメッセージ
    '                                  :正常時:ブランク
    '               :PI_OldCnter       :読込時の変更カウンタ(-1の場合はチェック無し)
    '戻り値         :0             　 :ロック成功
    '               :-100          　 :他で更新済み
    '               :-150          　 :すでにレコードは無い
    '               :<>0           　 :ロック失敗
    '***************************************************************************************************
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim W_SQL As New System.Text.StringBuilder
        Dim W_Err As Com01Def.Com01Err

        Dim W_Ds As DataSet = Nothing
        ' Returns 0 after locking, -100 when the counter differs, -150 when the code has no lines,
        ' and -255 for a lock conflict, any other read failure or an exception.
        FncLockMyRec = -255

        Try

            PO_ErrMsg = ""

            W_SQL.Length = 0
            ' WITH (UPDLOCK) is a SQL Server table hint that holds update locks on the selected
            ' rows until the surrounding transaction ends, which is why callers open their
            ' transaction before calling this.
            W_SQL.AppendLine("SELECT CNTER FROM M23_KAISYU WITH (UPDLOCK) ")
            W_SQL.AppendLine("WHERE ")
            W_SQL.AppendLine(" KAISYU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND ")
            W_SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Row 0 is the lowest LINE_NO, the same line that comes first in a list read for the code.
            W_SQL.AppendLine(" ORDER BY LINE_NO ")

            W_Ds = New DataSet
            W_Err = m_Com01.ExecuteAdapter(W_SQL.ToString, W_Ds, "")        ''データアダプタ実行
            Select Case W_Err                                                   ''データセットの結果チェック
                ' Only row 0's CNTER is compared, and -1 turns the comparison off. Example: a line
                ' read with CNTER 2 and since updated elsewhere to 3 gives -100 when 2 is passed;
                ' passing -1 gives 0 and the lock.
                Case Com01Def.Com01Err.Ok                                   '2. SELECT結果が1レコード以上
                    '他のユーザーが更新未した事の確認
                    If PI_OldCnter = -1 OrElse CInt(W_Ds.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then
                        '処理無し
                    Else
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                        FncLockMyRec = -100
                        Exit Try
                    End If
                Case Com01Def.Com01Err.Inv                                  '該当データが既に削除
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                    FncLockMyRec = -150
                    Exit Try
                ' A lock conflict sets only the message; the return stays -255, so callers see
                ' -255 rather than -115 from this path.
                Case Com01Def.Com01Err.LockErr                                      '他の端末で処理中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "得回収・支払方法マスタのロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            W_Ds.Dispose()
            W_Ds = Nothing
            FncLockMyRec = 0
            Exit Try

        Catch Exp As System.Exception
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                If Not W_Ds Is Nothing Then
                    W_Ds.Dispose()
                End If
            Catch Exp As System.Exception
            End Try
        End Try

    End Function

#End Region

#Region "削除可能チェック関数"

    '***************************************************************************************************
    'メソッド名     : FncDeleteCheck
    '関数名         :削除可能チェック関数
    '処理概要       :削除を行って良いかどうかのチェックを行います。
    '               :得意先マスタ・仕入先マスタの回収方法コード項目を確認します。
    '引数　         :PI_DelCd  　  :削除するレコードのコード
    '               :PO_ErrMsg     :エラー時:エラーメッセージ
    '                               :正常時:ブランク
    '戻り値         :0             :該当レコードは無い
    '               :15            :該当レコードが存在する
    '               :<0            :エラー
    '***************************************************************************************************
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim W_Col As String                                 'チェックするカラム
        Dim W_Tbl As String                                 'チェックするテーブル名
        Dim W_Fn As String                                  '項目名
        Dim W_Cnt As Integer

        Dim W_SQL As New System.Text.StringBuilder
        Dim W_Err As Com01Def.Com01Err
        Dim W_Ds As DataSet = Nothing
        ' Returns 0 when no reference is found, 15 at the first reference, and -255 when a query
        ' fails or throws; PO_ErrMsg names the master in which the code was found.
        FncDeleteCheck = -255

        Try

            PO_ErrMsg = ""

            W_Tbl = ""
            W_Fn = ""
            W_Col = ""

            ' Indexes 0 to 4 check five columns of M32_TOKSK and 5 to 9 the same five columns of
            ' M42_SIRSK; index 10 reaches Case Else and leaves the loop, so at most ten queries
            ' run.
            For W_Cnt = 0 To 20
                Select Case W_Cnt
                    Case 0
                        W_Tbl = "M32_TOKSK"
                        W_Fn = "得意先マスタ"
                        W_Col = "KAISYU_CD1"

                    Case 1
                        W_Tbl = "M32_TOKSK"
                        W_Fn = "得意先マスタ"
                        W_Col = "KAISYU_CD2"

                    Case 2
                        W_Tbl = "M32_TOKSK"
                        W_Fn = "得意先マスタ"
                        W_Col = "KAISYU_CD3"

                    Case 3
                        W_Tbl = "M32_TOKSK"
                        W_Fn = "得意先マスタ"
                        W_Col = "CHUKET_KAISYU_CD"

                    Case 4
                        W_Tbl = "M32_TOKSK"
                        W_Fn = "得意先マスタ"
                        W_Col = "HONKET_KAISYU_CD"


                    Case 5
                        W_Tbl = "M42_SIRSK"
                        W_Fn = "仕入先マスタ"
                        W_Col = "KAISYU_CD1"

                    Case 6
                        W_Tbl = "M42_SIRSK"
                        W_Fn = "仕入先マスタ"
                        W_Col = "KAISYU_CD2"

                    Case 7
                        W_Tbl = "M42_SIRSK"
                        W_Fn = "仕入先マスタ"
                        W_Col = "KAISYU_CD3"

                    Case 8
                        W_Tbl = "M42_SIRSK"
                        W_Fn = "仕入先マスタ"
                        W_Col = "CHUKET_KAISYU_CD"

                    Case 9
                        W_Tbl = "M42_SIRSK"
                        W_Fn = "仕入先マスタ"
                        W_Col = "HONKET_KAISYU_CD"

                    Case Else
                        Exit For
                End Select
                'SQL文の作成

                W_SQL.Length = 0
                ' Any row returned means the code is referenced; the check stops at the first
                ' column found, so a code used in both masters is reported only for the first in
                ' the order above.
                W_SQL.AppendLine("SELECT " & W_Col & " FROM " & W_Tbl & " WHERE " & W_Col & " = '" & Replace(PI_DelCd, "'", "''") & "' ")
                W_SQL.AppendLine(" AND KAISYA_CD = '" & gstrKaiCd & "' ")

                W_Ds = New DataSet
                W_Err = m_Com01.ExecuteAdapter(W_SQL.ToString, W_Ds, "")        ''データアダプタ実行

                Select Case W_Err                                                   ''データセットの結果チェック
                    Case Com01Def.Com01Err.Ok                                   '2. SELECT結果が1レコード以上
                        PO_ErrMsg = "この回収方法は" & W_Fn & "で使用されているため削除できません(得意先コード[" & PI_DelCd & "])"
                        FncDeleteCheck = 15
                        Exit Try

                    ' Inv, no rows, is the only result that lets the loop go on to the next
                    ' column.
                    Case Com01Def.Com01Err.Inv                                  '既存のレコードは無い
                    Case Else
                        PO_ErrMsg = W_Fn & "での使用チェックに失敗しました(回収方法コード[" & PI_DelCd & "])"
                        Exit Try
                End Select
                W_Ds.Dispose()

            Next

            ' Reached only after all ten columns returned Inv.
            FncDeleteCheck = 0
            Exit Try

        Catch Exp As System.Exception
            PO_ErrMsg = Exp.Message & vbNewLine & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                        & vbNewLine _
                        & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try

    End Function
    
#End Region

#Region "振分区分"

    '***************************************************************************************************
    'メソッド名     : gtypKaisyu
    '処理概要       : 回収・支払方法マスタ構造体
    '***************************************************************************************************
    Public Structure gtypKaisyu
        ''' <summary>
        ''' KAISYU_CD with LINE_NO identifies one line within the company; each UPDATE matches rows
        ''' on these two plus KAISYA_CD.
        ''' </summary>
        Dim KAISYU_CD As String             '回収方法コード
        Dim KAISYU_NM As String             '回収方法名称
        ''' <summary>
        ''' Ascending within a code in read results; FncUpdate treats the last list item's LINE_NO
        ''' as the highest line to keep.
        ''' </summary>
        Dim LINE_NO As Integer              '行No
        ''' <summary>
        ''' MIN_KIN and MAX_KIN form the band FncMakeSqlRead tests a requested amount against,
        ''' inclusive at both ends.
        ''' </summary>
        Dim MIN_KIN As Decimal              '最小金額
        Dim MAX_KIN As Decimal              '最大金額
        Dim KAISYU_MON_1 As Integer         '第１回収月
        Dim KAISYU_DAY_1 As Integer         '第１回収日
        Dim KAISYU_SYU_FL_1 As FKDef.genmKaisyuSyuFl    '第１回収種類フラグ
        Dim HAIBUN_HOU_FL As FKDef.genmHaibunHouFl  '配分方法フラグ
        Dim KIJUN_KIN As Decimal              '基準金額
        Dim HAIBUN_RITU As Integer          '配分率
        Dim KAISYU_MON_2 As Integer         '第２回収月
        Dim KAISYU_DAY_2 As Integer         '第２回収日
        Dim KAISYU_SYU_FL_2 As FKDef.genmKaisyuSyuFl    '第２回収種類フラグ
        ''' <summary>
        ''' Filled by SetToStruct as yyyy/MM/dd HH:mm:ss text; when it is empty FncInsert uses the
        ''' time from GetSvrTime, and FncUpdate never writes it.
        ''' </summary>
        Dim TRK_YMD As String               '登録年月日
        Dim MNT_YMD As String               '最終更新年月日
        Dim INPMAN As String                '入力担当者
        ''' <summary>
        ''' Filled only from the M29_TANTO join as TAN_RM for INPMAN, or '' when none matches; no
        ''' write statement stores it.
        ''' </summary>
        Dim INPMAN_RM As String             '入力担当者          
        ''' <summary>
        ''' Change counter used for optimistic checking: FncInsert stores 0, FncUpdate stores the
        ''' item's value plus one, and FncLockMyRec compares the first item's value with the stored
        ''' one unless it is -1.
        ''' </summary>
        Dim CNTER As Integer                '変更カウンタ
        ''' <summary>
        ''' No column feeds or receives this field in this class; Initialize sets it to Skip and
        ''' SetToStruct leaves it there.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin         '更新指示

        ''' <summary>
        ''' SetToStruct and GetOneKaisyu call this before filling, so these defaults are what a
        ''' caller sees after a 15 or a failed read in GetOneKaisyu.
        ''' </summary>
        Public Sub Initialize()
            KAISYU_CD = ""
            KAISYU_NM = ""
            LINE_NO = 0
            MIN_KIN = 0
            MAX_KIN = 0
            KAISYU_MON_1 = 0
            KAISYU_DAY_1 = 0
            KAISYU_SYU_FL_1 = FKDef.genmKaisyuSyuFl.Nasi
            HAIBUN_HOU_FL = FKDef.genmHaibunHouFl.Nasi
            KIJUN_KIN = 0
            HAIBUN_RITU = 0
            KAISYU_MON_2 = 0
            KAISYU_DAY_2 = 0
            KAISYU_SYU_FL_2 = FKDef.genmKaisyuSyuFl.Nasi
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            ' -1 is the value FncLockMyRec treats as "no check", so a never-read structure passed
            ' to FncUpdate skips the counter comparison and stores CNTER 0.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

#End Region

End Class
