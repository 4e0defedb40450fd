' Provides a modal lookup dialog for order records and the database readers behind it. ShowSansyo
' creates one FRM_FK03_HTU, keeps it in a module field and reuses it on later calls. It resets
' m_SansyoInfo before each display and reads the selection back from it once the dialog returns.
' EndSansyo closes that form for good. GetOneDenpyoWithLog and GetDenpyoLstWithLog build a query
' with MakeSqlRead and run it through gcnnMain.ExecuteAdapter. That query joins current order
' headers (D21_HTU_HD) with deleted history rows (DR21_HTU_HD_LOG). Each returned row is converted
' by SetToStruct into a gtypFK03Htu value.
Option Strict On
Option Explicit On

Imports System.Globalization

Public Module FK03Htu
    '2014/12/08 ADD BEGIN
#Region "変数・定数"
    ''' <summary>
    ''' Used only as the caption of the warning box that ShowSansyo shows when an exception is
    ''' caught.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Htu"

    ''' <summary>
    ''' Cached dialog instance shared across calls. ShowSansyo builds it only while this is Nothing,
    ''' so a closed-but-kept form is shown again with whatever state it still holds. Only the error
    ''' path in ShowSansyo and EndSansyo set it back to Nothing.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_HTU
    ''' <summary>
    ''' State shared between this module and the dialog. ShowSansyo calls Initialize on it before
    ''' every display and reads IsSelected and SelLst after ShowDialog returns.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03HtuInfo
#End Region
    ''' <summary>
    '''     呼出し元に返すデータ(Publicタイプ)構造体</summary>
    ''' <remarks></remarks>
    Public Structure gtypFK03Htu
        ''' <summary>
        ''' One order header row, filled by SetToStruct. Each field has the same name as a column in
        ''' the SELECT list built by MakeSqlRead, so adding a field means adding it to both halves
        ''' of that query and to SetToStruct.
        ''' </summary>
        Dim KAISYA_CD As String             '会社コード
        Dim HDATA_NO As Integer             '発注データ№
        Dim HTU_NO As String                '発注番号
        Dim JDATA_NO As Integer             '実績データNo
        Dim JYU_NO As String                '受注番号
        Dim PDATA_NO As Integer             'データ№
        ''' <summary>
        ''' The query wraps this column in IsNull(...,0) and SetToStruct reads it through Val, so a
        ''' NULL in the database arrives here as 0.
        ''' </summary>
        Dim PDEN_NO As Integer              '伝票№    '2020/01/29 追加
        Dim SETL_YMD As String              '年月
        Dim DEN_YMD As String               '発注日
        Dim NOUKI_YMD As String             '納期
        Dim TIKU_CD As String               '地区コード
        Dim SIHSK_CD As String              '支払先コード
        Dim SIRSK_CD As String              '仕入先コード
        Dim SIRSK_NM1 As String             '仕入先名称１
        Dim SIRSK_NM2 As String             '仕入先名称２
        Dim GOTANTOU As String              '御担当者
        Dim GENKAKE_FL As FKDef.genmGenKakeFl 'データ区分 '2015/03/14 UPD
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl  '消費税処理区分 '2013/12/17 ADD
        Dim TAN_CD As String                '担当者コード
        Dim BUKA_CD As String               '部課コード          '2014/11/17 ADD
        Dim JIGYOU_CD As String             '事業所コード
        Dim PROJ_CD As String               'プロジェクトコード    '2015/04/01 ADD
        Dim KENMEI As String                '工事名              '2015/04/01 ADD
        Dim CHOKUSO_CD As String            '直送先コード
        Dim CHOKUSO_NM1 As String           '直送先名称１
        Dim CHOKUSO_NM2 As String           '直送先名称２
        Dim POST_NO As String               '〒
        Dim ADR1 As String                  '住所１
        Dim ADR2 As String                  '住所２
        Dim ADR3 As String                  '住所３
        Dim ADR4 As String                  '住所４          '2015/04/01 ADD
        Dim TELNO As String                 '電話番号        '2014/11/17 ADD
        Dim FAXNO As String                 'FAX番号         '2014/11/17 ADD
        Dim HTU_STATE As FKDef.genmHtuState ''発注ステータス
        Dim TEKI_CD As String               '摘要コード
        Dim TEKI_NM1 As String              '摘要名称１
        Dim TEKI_NM2 As String              '摘要名称２
        Dim TUKA_CD As String               '通貨コード
        Dim RATE As Decimal                 'レート
        Dim SHIP_VIA As String              '船積先
        Dim MEMO As String                  'メモ
        Dim CHECK_FL As Integer             'チェック区分
        Dim DENHA_FL As Integer             '伝反区分        '2015/10/28 ADD
        Dim PURCHASE_FL As Integer          '発伝票発行済区分
        ''' <summary>
        ''' TRK_YMD, MNT_YMD and CHG_YMD hold database datetimes already formatted by SetToStruct as
        ''' "yyyy/MM/dd HH:mm:ss" text, not Date values.
        ''' </summary>
        Dim TRK_YMD As String               '登録日               '2015/04/01 ADD
        Dim MNT_YMD As String               '修正日
        Dim CHG_YMD As String               '処理日
        Dim INPMAN As String                '入力者
        Dim CNTER As Integer                '計上済み区分
        ''' <summary>
        ''' Rows from the current table always carry 0 here, because the query selects a constant 0.
        ''' Rows from the history table carry their own LOG_FL, which the query restricts to the
        ''' Delete member.
        ''' </summary>
        Dim LOG_FL As FKDef.genmLogKbn      'ログ区分
        ''' <summary>
        ''' TIKU_NM through JIGYOU_RM come from LEFT JOINs on master tables. They are '' rather than
        ''' NULL when no master row matches.
        ''' </summary>
        Dim TIKU_NM As String               '地区コード
        Dim SIRSK_RM As String              '仕入先名称略称
        Dim TAN_RM As String                '担当者コード
        Dim JIGYOU_RM As String             '事業所コード

        ''' <summary>
        '''     値初期化処理</summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            KAISYA_CD = ""
            HDATA_NO = 0
            HTU_NO = ""
            JDATA_NO = 0                    '2013/09/17 ADD
            JYU_NO = ""                     '2014.12.05 ADD
            PDATA_NO = 0                    '2014.12.05 ADD
            PDEN_NO = 0                    '2020/01/29 追加
            SETL_YMD = ""
            DEN_YMD = ""
            NOUKI_YMD = ""
            TIKU_CD = ""
            SIHSK_CD = ""
            SIRSK_CD = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            GOTANTOU = ""                   '2014/12/05 ADD
            ' Enum fields start at a named member (Kake, SeiqSoto, Mitumori) rather than relying
            ' on the type's zero value.
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake                 '2015/03/14 UPD
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto    '2013/12/17 ADD
            TAN_CD = ""
            BUKA_CD = ""                    '2014/11/17 ADD
            JIGYOU_CD = ""
            PROJ_CD = ""                    '2015/04/01 ADD
            KENMEI = ""                     '2015/04/01 ADD
            CHOKUSO_CD = ""
            CHOKUSO_NM1 = ""
            CHOKUSO_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""                       '2015/04/01 ADD
            TELNO = ""                      '2014/11/17 ADD
            FAXNO = ""                      '2014/11/17 ADD
            HTU_STATE = FKDef.genmHtuState.Mitumori
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            TUKA_CD = ""
            RATE = 0D
            SHIP_VIA = ""
            MEMO = ""
            CHECK_FL = 0
            DENHA_FL = 0                 '2015/10/28 ADD
            PURCHASE_FL = 0
            TRK_YMD = ""                    '2015/04/01 ADD
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' Unlike the other numeric fields, CNTER starts at -1, so a freshly initialized value
            ' can be told apart from a row whose CNTER is 0.
            CNTER = -1
            ' Assigning Nothing to an enum field gives it the enum's zero value.
            LOG_FL = Nothing
            TIKU_NM = ""
            SIRSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
        End Sub

    End Structure

    ''' <summary>
    '''     発注データを初期表示するときの状態コード</summary>
    ''' <remarks></remarks>
    Public Enum genmFK03InitialCond_NyuukaFl
        ''' <summary>
        ''' ShowSansyo's NyuukaFl parameter defaults to Any (-1), which is passed to the form
        ''' through gtypFK03HtuInitialCond.Default_NyuukaFl.
        ''' </summary>
        Mi = 0                              '0                  '未入力
        All = 1                             '1                  'すべて
        Any = -1                            '-1                 '入力済を含むすべて
    End Enum

    ''' <summary>
    '''     発注データを初期表示するときの状態コード</summary>
    ''' <remarks></remarks>
    Public Enum genmFK03HtuStateBit
        ''' <summary>
        ''' Single-bit flags meant to be combined. Default_HtuState is an Integer so callers can
        ''' pass, for example, Mit Or Htu = 2 + 4 = 6. Any is 2 + 4 + 8 = 14 and does not include
        ''' Lock (128).
        ''' </summary>
        Mit = 2                 '発注状態ビットマスク    '2^1      見積
        Htu = 4                 '発注状態ビットマスク    '2^2      発注
        Sit = 8                 '発注状態ビットマスク    '2^3      支払
        Any = 14 'Mit Or Htu Or Sit '発注状態ビットマスク    '14       すべて
        Lock = 128              '発注状態ビットマスク    '2^7      ﾛｯｸ
    End Enum

    ''' <summary>
    '''     承認状態。呼出し元が渡すのはすべて（Any）だけで、検索はすべての発注が対象</summary>
    Public Enum genmFK03HtuApprovalStateBit
        ''' <summary>
        ''' The only member. ShowSansyo accepts it as a parameter but does not copy it into
        ''' gtypFK03HtuInitialCond, so it never reaches the form.
        ''' </summary>
        Any = -1
    End Enum

    ''' <summary>
    '''     発注用SansyoFormを呼ぶ時のユーザー操作可能制限アクションコード</summary>
    ''' <remarks></remarks>
    Public Enum genmFK03HtuInitialCond_LogData
        ''' <summary>
        ''' ShowSansyo's matching parameter defaults to OutOfUse, and that value is what the form
        ''' receives unless the caller passes another.
        ''' </summary>
        OutOfUse        'ログ表示機能を使用しない
        Include         'ログデータも表示する【デフォルト】
        Declude         'ログデータは表示しない
    End Enum

    ''' <summary>
    '''     呼出し元に返す各種コード類構造体</summary>
    ''' <remarks></remarks>
    Public Structure gtypFK03HtuInitialCond
        ''' <summary>
        ''' Built by ShowSansyo and handed to the FRM_FK03_HTU constructor. Because the form is only
        ''' constructed when m_SansyoForm is Nothing, changed options on later calls have no effect
        ''' until EndSansyo or the error path discards the cached form.
        ''' </summary>
        Dim Default_NyuukaFl As genmFK03InitialCond_NyuukaFl
        Dim Default_HtuState As Integer
        Dim CanMultiSelect As Boolean
        Dim CanUseDenpyoHyouji As Boolean
        Dim Default_LogData As genmFK03HtuInitialCond_LogData
    End Structure

    Public Structure gtypFK03HtuInfo
        ''' <summary>
        ''' ShowSansyo hands this very list object back to the caller through PO_SelLst. It does not
        ''' copy the items.
        ''' </summary>
        Dim SelLst As List(Of gtypFK03Htu)      '選択された行のデータリスト
        ''' <summary>
        ''' ShowSansyo treats True as "the user confirmed a selection" and returns 0; otherwise it
        ''' returns 100.
        ''' </summary>
        Dim IsSelected As Boolean
        ''' <summary>
        ''' EndSansyo sets this to True just before calling Close on the form.
        ''' </summary>
        Dim LetFormClose As Boolean   'フォーム自己終了指示
        '
        Sub Initialize()
            ' A fresh list is allocated on every Initialize. A list previously returned to a
            ' caller is therefore left untouched when the dialog is opened again.
            SelLst = New List(Of gtypFK03Htu)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    ''' <summary>
    '''     発注情報用SansyoFormを開く関数</summary>
    ''' <remarks></remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                               ByRef PO_SelLst As List(Of gtypFK03Htu),
                               Optional ByVal PI_InitialCond_NyuukaFl As genmFK03InitialCond_NyuukaFl = genmFK03InitialCond_NyuukaFl.Any,
                               Optional ByVal PI_InitialCond_HtuState As Integer = genmFK03HtuStateBit.Any,
                               Optional ByVal PI_CanMultiSelect As Boolean = False,
                               Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False,
                              Optional ByVal PI_InitialCond_LogData As genmFK03HtuInitialCond_LogData = genmFK03HtuInitialCond_LogData.OutOfUse,
                              Optional ByVal PI_ApprovalState As genmFK03HtuApprovalStateBit = genmFK03HtuApprovalStateBit.Any) As Integer
        '
        'l'l----------------------------------------------------------------------------
        '     l   機能:       発注用FKSansyoFormを開く関数
        '     l   引数: ByRef PI_OwnerForm        - (INPUT)呼出し元forｍ  
        '     l         ByRef PO_SelLst           - (OUTPUT)選択データリスト
        '     l   機能説明:   発注用マスタ参照フォームを開く関数
        '     l               ※リスト内の各項目はPUBLIC宣言した構造体で設定されるため、呼び出し元フォームで宣言する必要なし。
        'l            Optional ByVal PI_InitialCond_NyuukaFl As genmFK03InitialCond_NyuukaFl = genmFK03InitialCond_NyuukaFl.Any　     　- (INPUT)検索条件[入荷フラグ]
        'l            Optional ByVal PI_InitialCond_HtuState As Integer = genmFK03HtuStateBit.Any - (INPUT)検索条件[発注状態]
        'l            Optional ByVal PI_CanMultiSelect As Boolean = False         - (INPUT)複数選択可能ならTrue
        'l            Optional ByVal PI_InitialCond_LogData As genmFK03HtuInitialCond_LogData = genmFK03HtuInitialCond_LogData.OutOfUse - (INPUT)検索条件[ログを含む]'20150930 ADD
        'l            Optional ByVal PI_ApprovalState As genmFK03HtuApprovalStateBit = genmFK03HtuApprovalStateBit.Any - (INPUT)承認状態（すべて。画面に承認状態の条件はない）
        '     l   戻り値:     0:正常      100:中止    -255:エラ－
        '     l   機能説明:  　検索キー
        '     l               ①会社コード
        '     l               　　会社コード
        '     l               　　地区コード
        '     l               　　発注日
        'l----------------------------------------------------------------------------
        '
        Dim RtnInt As Integer = -255
        ' Stays empty unless an exception is caught. The Finally block shows a message only when
        ' it is non-empty, so the Abort exit and the cancel path close silently. A caller passing
        ' Nothing for PO_SelLst ends up here too: the Clear call throws, and the method returns
        ' -255 with a message.
        Dim ErrMsg As String = ""
        '
        Try
            'エラーメッセージ初期化
            ErrMsg = ""
            '
            '戻り値初期化
            PO_SelLst.Clear()                   '出力発注選択リストクリア

            ' Must run before ShowDialog so a selection left over from an earlier call cannot be
            ' read back as this call's result.
            m_SansyoInfo.Initialize()
            '
            If m_SansyoForm Is Nothing Then
                ' Options are collected only when a new form is built. A reused form keeps the
                ' options it was constructed with.
                Dim PI_InitialCond As New gtypFK03HtuInitialCond
                PI_InitialCond.Default_NyuukaFl = PI_InitialCond_NyuukaFl
                PI_InitialCond.Default_HtuState = PI_InitialCond_HtuState
                PI_InitialCond.CanMultiSelect = PI_CanMultiSelect
                PI_InitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                PI_InitialCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_HTU(PI_InitialCond)
                ' When the constructor leaves DialogResult at Abort, Exit Try skips the display
                ' with RtnInt still -255. The Finally block then disposes the form and clears the
                ' cached field, so the next call constructs a new one.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then Exit Try
            End If
            '
            '発注マスタ参照フォームを開く
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            '閉じずに隠した参照画面から戻ったら呼出し元を使えるようにする（mono は隠しただけのモーダル画面の呼出し元を使用不可のまま残す）
            If PI_OwnerForm IsNot Nothing Then PI_OwnerForm.Enabled = True
            '
            '選択がＯＫならデータをセット
            If m_SansyoInfo.IsSelected Then
                ' Replaces the caller's list reference with the shared list rather than filling
                ' the caller's own list, so any other reference the caller held to the old list
                ' stays empty.
                PO_SelLst = m_SansyoInfo.SelLst
                ' 0 signals a confirmed selection. 100 means the dialog closed without one, and
                ' the form stays cached for the next call.
                RtnInt = 0
            Else
                RtnInt = 100
            End If
            '
        Catch ex As Exception
            ' GetFrame(0) is this method's own frame. The message therefore names this module's
            ' type and method, followed by the exception text.
            Dim Method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + Method.GetMethod().ReflectedType.ToString + vbCrLf + Method.GetMethod().Name
        Finally
            '発注マスタ参照フォームの終了処理
            If RtnInt < 0 Then
                ' The form is disposed only on the error result (-255). After a selection or a
                ' cancel it is kept in m_SansyoForm for reuse. Exceptions here are ignored,
                ' including the one raised when the constructor itself threw and m_SansyoForm is
                ' still Nothing.
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If
            '
            If ErrMsg <> "" Then
                ' Shown after the form cleanup above, with the module name as caption and no owner
                ' window.
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        '
        Return RtnInt
        '
    End Function

    ''' <summary>
    '''     発注用SansyoFormを「安全に」閉じる関数</summary>
    ''' <remarks></remarks>
    Public Sub EndSansyo()
        ' Unlike the error path in ShowSansyo, this closes the cached form and clears the field,
        ' so the next ShowSansyo constructs a new form with the options of that call. Any
        ' exception from Close is swallowed.
        Try
            If Not m_SansyoForm Is Nothing Then
                ' Set before Close so the flag is already True while the form handles its own
                ' closing.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    '''     発注データ、発注履歴データの単一行をdataset読み込みする関数</summary>
    ''' <remarks></remarks>
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer,
                                        ByRef PO_Struct As gtypFK03Htu,
                                        ByRef PO_ErrMsg As String) As Integer
        '
        'l'l----------------------------------------------------------------------------
        '     l   機能:       発注データ、発注履歴データを読み込む関数 
        '     l   引数: ByVal Integer     の PI_DataNo
        '     l         ByRef gtypFK03Htu の PO_Struct
        '     l         ByRef String      の PO_ErrMsg
        '     l   戻り値:     0:正常      -255:エラー       15:存在しない
        '     l   機能説明:   
        'l----------------------------------------------------------------------------
        '
        Dim RtnCode As Com01Def.Com01Err
        '
        Dim RtnInt As Integer = -255

        ' Built by MakeSqlRead with an empty order number, so only PI_DataNo and the current
        ' company filter the rows. With PI_DataNo = 0 the number filter is dropped entirely, and
        ' the first row of every order for the company is what gets returned.
        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim dr As DataRow

        Try
            PO_ErrMsg = ""
            '
            '"FROM DATAID="を結合
            strSql = MakeSqlRead(PI_DataNo, "")
            '
            'データセット生成
            ds = New DataSet
            'SQLを実行
            RtnCode = gcnnMain.ExecuteAdapter(strSql, ds, "")
            '
            '実行結果チェック
            Select Case RtnCode
                ' Ok falls through to reading the first row. Inv returns 15 with PO_ErrMsg left
                ' empty. Any other code returns -255 with a message.
                Case Com01Def.Com01Err.Ok
                    '処理なし
                    '
                Case Com01Def.Com01Err.Inv
                    'レコードなし異常
                    RtnInt = 15
                    Exit Try
                Case Else
                    '読み込み異常
                    PO_ErrMsg = "発注データ、発注履歴データの読み込みに失敗しました。"
                    Exit Try
            End Select
            '
            '単一行寄せ
            dr = ds.Tables(0).Rows(0)
            ' Takes only the first row. The query can return several rows for one HDATA_NO (the
            ' current row plus deleted history rows), so the ORDER BY in MakeSqlRead decides which
            ' one is used. If the table is empty, Rows(0) throws and the Catch returns -255.
            SetToStruct(dr, PO_Struct) 'データを構造体に
            '
            RtnInt = 0
            '
        Catch ex As Exception
            Dim Method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + Method.GetMethod().ReflectedType.ToString + vbCrLf + Method.GetMethod().Name
        Finally
            ' The DataSet is disposed on every exit path, including Exit Try from the result check
            ' and the exception path.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        '
        Return RtnInt
        '
    End Function

    ''' <summary>
    '''     発注データ、発注履歴データ参照用データセットへSQL読み込みする関数</summary>
    ''' <remarks></remarks>
    Public Function GetDenpyoLstWithLog(ByVal PI_HtuNo As String,
                               ByRef PO_DataList As List(Of gtypFK03Htu),
                               ByRef PO_ErrMsg As String) As Integer
        '
        'l----------------------------------------------------------------------------
        '     l   機能:       発注参照リストを取得する関数 
        '     l   引数: ByVal PI_HtuNo         - (INPUT)発注番号
        '     l         ByRef PO_DataList      - (OUTPUT)発注データ構造体リスト
        '     l         ByRef PO_ErrMsg        - (OUTPUT)エラーメッセージ
        '     l   戻り値:     0:正常          -255:エラー       15:存在しない
        '     l   機能説明:   データをリストにあげる
        'l----------------------------------------------------------------------------
        '
        Dim RtnCode As Com01Def.Com01Err
        '
        Dim RtnInt As Integer = -255

        ' Built by MakeSqlRead with data number 0, so only PI_HtuNo (when non-empty) and the
        ' company filter the rows. An empty PI_HtuNo returns every current and deleted-history
        ' header of the company.
        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow
        ' Reused for every row. SetToStruct calls Initialize first, so no field carries over from
        ' the previous row, and adding a structure to the list stores a copy.
        Dim DataRec As gtypFK03Htu
        Dim I As Integer
        '
        '
        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""
            '
            '入力チェック
            If PO_DataList Is Nothing Then
                ' The method does not create a list for the caller. A Nothing list returns -255
                ' with this message before any query runs.
                PO_ErrMsg = "発注データを設定するリストがNothingです"
                Exit Try
            End If
            '
            '値初期化
            PO_DataList.Clear()
            '
            '"FROM DATAID="を結合
            strSql = MakeSqlRead(0, PI_HtuNo)
            '
            'データセット生成
            ds = New DataSet
            'SQLを実行
            RtnCode = gcnnMain.ExecuteAdapter(strSql, ds, "")
            '
            '実行結果チェック
            Select Case RtnCode
                ' Same result mapping as GetOneDenpyoWithLog: Inv returns 15 with an empty message
                ' and an empty list, and other failures return -255.
                Case Com01Def.Com01Err.Ok
                    '処理なし
                    '
                Case Com01Def.Com01Err.Inv
                    'レコードなし異常
                    RtnInt = 15
                    Exit Try
                Case Else
                    '読み込み異常
                    PO_ErrMsg = "発注データ、発注履歴データの読み込みに失敗しました。"
                    Exit Try
            End Select
            '
            dt = ds.Tables(0)
            'データ数分ループ
            For I = 0 To dt.Rows.Count - 1
                ' Rows are added in the query's ORDER BY sequence, newest DEN_YMD first.
                dr = dt.Rows(I)
                SetToStruct(dr, DataRec) 'データを構造体に
                PO_DataList.Add(DataRec) 'リストにデータを追加
            Next
            'テーブルの解放
            dt = Nothing
            '
            RtnInt = 0
            '
        Catch ex As Exception
            Dim Method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + Method.GetMethod().ReflectedType.ToString + vbCrLf + Method.GetMethod().Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        '
        Return RtnInt
        '
    End Function

    ''' <summary>
    '''     選択された発注NOの全てデータをSQL読込する為のSQL文を返す関数</summary>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByVal PI_DataNo As Integer,
                                 ByVal PI_HtuNo As String) As String
        'l------------------------------------------------------------
        'l   機能:       画面データを読み込むための、SQLを返す関数
        'l   引数:       ByVal PI_DataNo   - (INPUT)条件[発注データ№]
        'l               ByVal PI_HtuNo    - (INPUT)条件[発注番号]
        'l   戻り値:     作成したＳＱＬ文
        'l   機能説明:   発注データと発注履歴データから読み込む。
        'l------------------------------------------------------------
        '
        Dim sbSql As New System.Text.StringBuilder
        '
        '--------------------------
        'SQL文生成
        '--------------------------
        sbSql.Length = 0
        ' The two SELECTs are wrapped in a derived table named HHA so the single ORDER BY at the
        ' end sorts the combined rows of both tables.
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" HHA.* ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" (")
        sbSql.AppendLine("(")

        '----発注データ----
        'SELECT文-発注データ
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" HH.KAISYA_CD, ")
        sbSql.AppendLine(" HH.HDATA_NO, ")
        sbSql.AppendLine(" HH.HTU_NO, ")
        sbSql.AppendLine(" HH.JDATA_NO, ")
        sbSql.AppendLine(" HH.JYU_NO, ")
        sbSql.AppendLine(" HH.PDATA_NO, ")
        ' IsNull is the SQL Server function, so a NULL PDEN_NO is returned as 0 instead of DBNull.
        sbSql.AppendLine(" IsNull(HH.PDEN_NO, 0) AS PDEN_NO, ")   '2020/01/29 追加
        sbSql.AppendLine(" HH.SETL_YMD, ")
        sbSql.AppendLine(" HH.DEN_YMD, ")
        sbSql.AppendLine(" HH.NOUKI_YMD, ")
        sbSql.AppendLine(" HH.TIKU_CD, ")
        sbSql.AppendLine(" HH.SIHSK_CD, ")
        sbSql.AppendLine(" HH.SIRSK_CD, ")
        sbSql.AppendLine(" HH.SIRSK_NM1, ")
        sbSql.AppendLine(" HH.SIRSK_NM2, ")
        sbSql.AppendLine(" HH.GOTANTOU, ")
        sbSql.AppendLine(" HH.GENKAKE_FL, ")
        sbSql.AppendLine(" HH.TAX_PROC_FL, ")
        sbSql.AppendLine(" HH.TAN_CD, ")
        sbSql.AppendLine(" HH.BUKA_CD, ")
        sbSql.AppendLine(" HH.JIGYOU_CD, ")
        sbSql.AppendLine(" HH.PROJ_CD, ")
        sbSql.AppendLine(" HH.KENMEI, ")
        sbSql.AppendLine(" HH.CHOKUSO_CD, ")
        sbSql.AppendLine(" HH.CHOKUSO_NM1, ")
        sbSql.AppendLine(" HH.CHOKUSO_NM2, ")
        sbSql.AppendLine(" HH.POST_NO, ")
        sbSql.AppendLine(" HH.ADR1, ")
        sbSql.AppendLine(" HH.ADR2, ")
        sbSql.AppendLine(" HH.ADR3, ")
        sbSql.AppendLine(" HH.ADR4, ")
        sbSql.AppendLine(" HH.TELNO, ")
        sbSql.AppendLine(" HH.FAXNO, ")
        sbSql.AppendLine(" HH.HTU_STATE, ")
        sbSql.AppendLine(" HH.TEKI_CD, ")
        sbSql.AppendLine(" HH.TEKI_NM1, ")
        sbSql.AppendLine(" HH.TEKI_NM2, ")
        sbSql.AppendLine(" HH.TUKA_CD, ")
        sbSql.AppendLine(" HH.RATE, ")
        sbSql.AppendLine(" HH.SHIP_VIA, ")
        sbSql.AppendLine(" HH.MEMO, ")
        sbSql.AppendLine(" HH.CHECK_FL, ")
        sbSql.AppendLine(" HH.DENHA_FL, ")
        sbSql.AppendLine(" HH.PURCHASE_FL, ")
        sbSql.AppendLine(" HH.TRK_YMD, ")
        sbSql.AppendLine(" HH.MNT_YMD, ")
        sbSql.AppendLine(" HH.CHG_YMD, ")
        sbSql.AppendLine(" HH.INPMAN, ")
        sbSql.AppendLine(" HH.CNTER, ")
        ' Current rows get a constant LOG_FL of 0. The two halves of the UNION must list the same
        ' columns in the same order, so this position matches HHL.LOG_FL below.
        sbSql.AppendLine(" 0 AS LOG_FL, ")
        ' ISNULL turns a missing master match into '' so the String casts in SetToStruct never see
        ' DBNull for these four columns.
        sbSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        sbSql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sbSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")
        'FROM句-発注データ
        sbSql.AppendLine("FROM ")
        ' Every master join matches on KAISYA_CD as well as the code, so names are looked up
        ' within the header's own company.
        sbSql.AppendLine(" D21_HTU_HD AS HH ")
        sbSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        sbSql.AppendLine("  (HH.KAISYA_CD = TI.KAISYA_CD AND ")
        sbSql.AppendLine("   HH.TIKU_CD = TI.TIKU_CD) ")
        sbSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        sbSql.AppendLine("  (HH.KAISYA_CD = SR.KAISYA_CD AND ")
        sbSql.AppendLine("   HH.SIRSK_CD = SR.SIRSK_CD) ")
        sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sbSql.AppendLine("  (HH.KAISYA_CD = TN.KAISYA_CD AND ")
        sbSql.AppendLine("   HH.TAN_CD = TN.TAN_CD) ")
        sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sbSql.AppendLine("  (HH.KAISYA_CD = JG.KAISYA_CD AND ")
        sbSql.AppendLine("   HH.JIGYOU_CD = JG.JIGYOU_CD) ")
        'WHERE句-発注データ
        sbSql.AppendLine("WHERE ")
        ' 0 means "no data number filter". Any other value is appended as an unquoted integer
        ' literal.
        If PI_DataNo <> 0 Then
            sbSql.AppendLine(" HH.HDATA_NO = " & PI_DataNo & " AND ")
        End If
        If PI_HtuNo <> "" Then
            ' The order number is trimmed and left-padded with spaces to 9 characters before
            ' comparison, so "123" is compared as six spaces followed by "123". A value longer
            ' than 9 characters after trimming is not shortened.
            sbSql.AppendLine(" HH.HTU_NO = '" & Com06.Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "' AND ")
        End If
        ' The company condition always comes last and has no trailing AND. This is what lets the
        ' optional filters above end with " AND " and still leave a valid WHERE clause when both
        ' are omitted.
        sbSql.AppendLine(" HH.KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' ")

        sbSql.AppendLine(")")
        ' UNION ALL keeps every row from both halves without removing duplicates, so the same
        ' HDATA_NO can appear once from each table, or several times from history.
        sbSql.AppendLine(" UNION ALL ")
        sbSql.AppendLine("(")

        '----発注履歴データ----
        'SELECT文-発注履歴データ
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" HHL.KAISYA_CD, ")
        sbSql.AppendLine(" HHL.HDATA_NO, ")
        sbSql.AppendLine(" HHL.HTU_NO, ")
        sbSql.AppendLine(" HHL.JDATA_NO, ")
        sbSql.AppendLine(" HHL.JYU_NO, ")
        sbSql.AppendLine(" HHL.PDATA_NO, ")
        sbSql.AppendLine(" IsNull(HHL.PDEN_NO, 0) AS PDEN_NO, ")   '2020/01/29 追加
        sbSql.AppendLine(" HHL.SETL_YMD, ")
        sbSql.AppendLine(" HHL.DEN_YMD, ")
        sbSql.AppendLine(" HHL.NOUKI_YMD, ")
        sbSql.AppendLine(" HHL.TIKU_CD, ")
        sbSql.AppendLine(" HHL.SIHSK_CD, ")
        sbSql.AppendLine(" HHL.SIRSK_CD, ")
        sbSql.AppendLine(" HHL.SIRSK_NM1, ")
        sbSql.AppendLine(" HHL.SIRSK_NM2, ")
        sbSql.AppendLine(" HHL.GOTANTOU, ")
        sbSql.AppendLine(" HHL.GENKAKE_FL, ")
        sbSql.AppendLine(" HHL.TAX_PROC_FL, ")
        sbSql.AppendLine(" HHL.TAN_CD, ")
        sbSql.AppendLine(" HHL.BUKA_CD, ")
        sbSql.AppendLine(" HHL.JIGYOU_CD, ")
        sbSql.AppendLine(" HHL.PROJ_CD, ")
        sbSql.AppendLine(" HHL.KENMEI, ")
        sbSql.AppendLine(" HHL.CHOKUSO_CD, ")
        sbSql.AppendLine(" HHL.CHOKUSO_NM1, ")
        sbSql.AppendLine(" HHL.CHOKUSO_NM2, ")
        sbSql.AppendLine(" HHL.POST_NO, ")
        sbSql.AppendLine(" HHL.ADR1, ")
        sbSql.AppendLine(" HHL.ADR2, ")
        sbSql.AppendLine(" HHL.ADR3, ")
        sbSql.AppendLine(" HHL.ADR4, ")
        sbSql.AppendLine(" HHL.TELNO, ")
        sbSql.AppendLine(" HHL.FAXNO, ")
        sbSql.AppendLine(" HHL.HTU_STATE, ")
        sbSql.AppendLine(" HHL.TEKI_CD, ")
        sbSql.AppendLine(" HHL.TEKI_NM1, ")
        sbSql.AppendLine(" HHL.TEKI_NM2, ")
        sbSql.AppendLine(" HHL.TUKA_CD, ")
        sbSql.AppendLine(" HHL.RATE, ")
        sbSql.AppendLine(" HHL.SHIP_VIA, ")
        sbSql.AppendLine(" HHL.MEMO, ")
        sbSql.AppendLine(" HHL.CHECK_FL, ")
        sbSql.AppendLine(" HHL.DENHA_FL, ")
        sbSql.AppendLine(" HHL.PURCHASE_FL, ")
        sbSql.AppendLine(" HHL.TRK_YMD, ")
        sbSql.AppendLine(" HHL.MNT_YMD, ")
        sbSql.AppendLine(" HHL.CHG_YMD, ")
        sbSql.AppendLine(" HHL.INPMAN, ")
        sbSql.AppendLine(" HHL.CNTER, ")
        sbSql.AppendLine(" HHL.LOG_FL, ")
        sbSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        sbSql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sbSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")
        'FROM句-発注履歴データ
        sbSql.AppendLine("FROM ")
        ' The history half repeats the current-table column list with the HHL alias and the same
        ' four master joins.
        sbSql.AppendLine(" DR21_HTU_HD_LOG AS HHL ")
        sbSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        sbSql.AppendLine("  (HHL.KAISYA_CD = TI.KAISYA_CD AND ")
        sbSql.AppendLine("   HHL.TIKU_CD = TI.TIKU_CD) ")
        sbSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        sbSql.AppendLine("  (HHL.KAISYA_CD = SR.KAISYA_CD AND ")
        sbSql.AppendLine("   HHL.SIRSK_CD = SR.SIRSK_CD) ")
        sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sbSql.AppendLine("  (HHL.KAISYA_CD = TN.KAISYA_CD AND ")
        sbSql.AppendLine("   HHL.TAN_CD = TN.TAN_CD) ")
        sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sbSql.AppendLine("  (HHL.KAISYA_CD = JG.KAISYA_CD AND ")
        sbSql.AppendLine("   HHL.JIGYOU_CD = JG.JIGYOU_CD) ")
        'WHERE句-発注履歴データ
        sbSql.AppendLine("WHERE ")
        If PI_DataNo <> 0 Then
            sbSql.AppendLine(" HHL.HDATA_NO = " & PI_DataNo & " AND ")
        End If
        If PI_HtuNo <> "" Then
            sbSql.AppendLine(" HHL.HTU_NO = '" & Com06.Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "' AND ")
        End If
        ' Only history rows whose LOG_FL equals FKDef.genmLogKbn.Delete are included, so other
        ' kinds of logged rows never appear in either reader's results.
        sbSql.AppendLine(" HHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND ")
        sbSql.AppendLine(" HHL.KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' ")
        sbSql.AppendLine(")")
        '
        '----SQL共通部分----
        sbSql.AppendLine(" ) AS HHA ")
        'ORDER BY
        sbSql.AppendLine("ORDER BY ")
        ' Sorts newest DEN_YMD first, then the higher HDATA_NO, then the later MNT_YMD. Two rows
        ' with the same date and data number, one current and one from history, are therefore
        ' ordered by their modification time. That order determines which row GetOneDenpyoWithLog
        ' picks.
        sbSql.AppendLine(" HHA.DEN_YMD DESC, HHA.HDATA_NO DESC, HHA.MNT_YMD DESC ")

        Return sbSql.ToString
        '
    End Function

    ''' <summary>
    '''     読み込んだ発注データを構造体にセットする関数</summary>
    ''' <remarks></remarks>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Htu)
        'l----------------------------------
        'l   機能:       データを構造体にセットする
        'l   引数: ByRef PI_dr     - (INPUT)発注データ
        'l         ByRef PO_Struct - (Output)発注構造体
        'l   機能説明:   発注データを、発注構造体の型にコンバートする
        'l----------------------------------
        '
        PO_Struct.Initialize()
        ' Initialize runs first so every field has a defined value even before assignment. Each
        ' String column other than the four ISNULL-wrapped names must be non-NULL, because a
        ' DBNull makes the cast throw. The callers' Catch turns that into -255.
        PO_Struct.KAISYA_CD = CType(PI_dr("KAISYA_CD"), String).Trim
        PO_Struct.HDATA_NO = CType(PI_dr("HDATA_NO"), Integer)
        PO_Struct.HTU_NO = CType(PI_dr("HTU_NO"), String).Trim
        PO_Struct.JDATA_NO = CType(PI_dr("JDATA_NO"), Integer)
        PO_Struct.JYU_NO = CType(PI_dr("JYU_NO"), String).Trim
        PO_Struct.PDATA_NO = CType(PI_dr("PDATA_NO"), Integer)
        ' Val reads the column as a Double and CInt rounds it to Integer. The query already maps
        ' NULL to 0.
        PO_Struct.PDEN_NO = CInt(Val(PI_dr("PDEN_NO")))
        PO_Struct.SETL_YMD = CType(PI_dr("SETL_YMD"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr("DEN_YMD"), String).Trim
        PO_Struct.NOUKI_YMD = CType(PI_dr("NOUKI_YMD"), String).Trim
        PO_Struct.TIKU_CD = CType(PI_dr("TIKU_CD"), String).Trim
        PO_Struct.SIHSK_CD = CType(PI_dr("SIHSK_CD"), String).Trim
        PO_Struct.SIRSK_CD = CType(PI_dr("SIRSK_CD"), String).Trim
        PO_Struct.SIRSK_NM1 = CType(PI_dr("SIRSK_NM1"), String).Trim
        PO_Struct.SIRSK_NM2 = CType(PI_dr("SIRSK_NM2"), String).Trim
        PO_Struct.GOTANTOU = CType(PI_dr("GOTANTOU"), String).Trim
        ' The numeric column value is cast straight to the enum with no check that it matches a
        ' defined member.
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.TAN_CD = CType(PI_dr("TAN_CD"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr("JIGYOU_CD"), String).Trim
        PO_Struct.PROJ_CD = CType(PI_dr("PROJ_CD"), String).Trim
        PO_Struct.KENMEI = CType(PI_dr("KENMEI"), String).Trim
        PO_Struct.CHOKUSO_CD = CType(PI_dr("CHOKUSO_CD"), String).Trim
        PO_Struct.CHOKUSO_NM1 = CType(PI_dr("CHOKUSO_NM1"), String).Trim
        PO_Struct.CHOKUSO_NM2 = CType(PI_dr("CHOKUSO_NM2"), String).Trim
        PO_Struct.POST_NO = CType(PI_dr("POST_NO"), String).Trim
        PO_Struct.ADR1 = CType(PI_dr("ADR1"), String).Trim
        PO_Struct.ADR2 = CType(PI_dr("ADR2"), String).Trim
        PO_Struct.ADR3 = CType(PI_dr("ADR3"), String).Trim
        PO_Struct.ADR4 = CType(PI_dr("ADR4"), String).Trim
        PO_Struct.TELNO = CType(PI_dr("TELNO"), String).Trim
        PO_Struct.FAXNO = CType(PI_dr("FAXNO"), String).Trim
        PO_Struct.HTU_STATE = CType(PI_dr("HTU_STATE"), FKDef.genmHtuState)
        PO_Struct.TEKI_CD = CType(PI_dr("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr("TEKI_NM2"), String).Trim
        PO_Struct.TUKA_CD = CType(PI_dr("TUKA_CD"), String).Trim
        PO_Struct.RATE = CType(PI_dr("RATE"), Decimal)
        PO_Struct.SHIP_VIA = CType(PI_dr("SHIP_VIA"), String).Trim
        PO_Struct.MEMO = CType(PI_dr("MEMO"), String).Trim
        PO_Struct.CHECK_FL = CType(PI_dr("CHECK_FL"), Integer)
        PO_Struct.DENHA_FL = CType(PI_dr("DENHA_FL"), Integer)      '2015/10/28 ADD
        PO_Struct.PURCHASE_FL = CType(PI_dr("PURCHASE_FL"), Integer)
        ' The invariant culture keeps the separators in the "yyyy/MM/dd HH:mm:ss" text independent
        ' of the machine's regional settings, so the stored strings look the same on every client.
        PO_Struct.TRK_YMD = CType(PI_dr("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CType(PI_dr("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CType(PI_dr("CHG_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr("INPMAN"), String).Trim
        PO_Struct.CNTER = CType(PI_dr("CNTER"), Integer)
        ' Becomes the enum's zero value for current rows, from the constant 0 in the query, and
        ' the Delete member for every history row the query returns.
        PO_Struct.LOG_FL = CType(PI_dr("LOG_FL"), FKDef.genmLogKbn)
        PO_Struct.TIKU_NM = CType(PI_dr("TIKU_NM"), String).Trim
        PO_Struct.SIRSK_RM = CType(PI_dr("SIRSK_RM"), String).Trim
        PO_Struct.TAN_RM = CType(PI_dr("TAN_RM"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr("JIGYOU_RM"), String).Trim
        '
    End Sub

    '2014/12/08 ADD END
End Module
