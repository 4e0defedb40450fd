' Imports cart order rows from ImportDataSet as order slips. Rows are sorted and grouped by HTU_NO
' into headers, each with product lines, an optional shipping line and consumption-tax lines, and
' every validation problem is recorded against its import row number. DataImportJyu runs the steps
' in a fixed order: numbering, master lookups, MakeJyuLst, BeginTrans, InsertJyuDataFromList,
' DeleteCartList, Commit. Nothing is written while any row error exists. Module-level lists and
' totals are shared state: MakeJyuLst fills m_JyuHdLst and m_ImpErrLst for the later steps, and
' UpdateJyuStruct rebuilds m_BdTotal and m_TotalByZeirit per slip before UpdateJyuStruct_Approval
' and AutoCalcDenpyoZei read them.
Imports System.Text

Module OrderImporter
    '========================================================================================
    '<機能名      >受注データ取込
    '<機能ID      >OrderImporter.vb
    '<機能説明    >受注データ取込のメイン処理
    '<取得＆設定  > 
    '<備考        >
    '========================================================================================

    ''================================】定数定義【============================================

    ''================================】列挙型定義【==========================================
    Private Structure typTaxLine
        Dim MeiSeq As Integer       '明細通番
        Dim LineZei As Decimal      '行別消費税
        Dim IkkatuZei As Decimal    '一括税
        Public Sub Initialize()
            MeiSeq = 0
            LineZei = 0
            IkkatuZei = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Per-slip totals of the body lines, reset and summed by UpdateJyuStruct.
    ''' UpdateJyuStruct_Approval compares its ZEIOFF sum with the rep's no-approval limit, so for
    ''' each slip the two must run in that order.
    ''' </summary>
    Private Structure typBdTotal
        Dim LineCnt As Integer  '行数
        Dim KIN As Decimal      '金額
        Dim ZEIOFF As Decimal   '内税金額
        Dim ZEI As Decimal      '行別消費税
        Dim IKKATUZEI As Decimal    '一括税
        Public Sub Initialize()
            LineCnt = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
        End Sub
    End Structure

    ''' <summary>
    ''' One entry per distinct pair of KAZEI_CD and ZEIRIT within a slip. AddToTotalByZeirit sums
    ''' KIN, ZEIOFF and ZEI into it, and AutoCalcDenpyoZei then fills IKKATUZEI with the rounded
    ''' slip-level tax and HasuuZei with that tax minus the summed line tax.
    ''' </summary>
    Private Structure typTotalByZeirit
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim IKKATUZEI As Decimal
        Dim HasuuZei As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Public Sub Initialize()
            ZEIRIT = 0
            KAZEI_CD = ""
            KAZEI_RM = ""
            IKKATUZEI = 0
            HasuuZei = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
        End Sub
    End Structure

    Public Structure typImpErr_Den
        Dim Imp_Key As String
        Public Sub Initialize()
            Imp_Key = ""
        End Sub
    End Structure

    ''' <summary>
    ''' One entry per import row number, so every message raised for a row is printed together under
    ''' one heading in the log.
    ''' </summary>
    Private Structure typImpErr
        '取込エラー・警告一覧用構造体
        Dim LineNo As Integer           '行番号
        Dim DenNo As String             '伝票番号
        Dim Errors As List(Of String)      'エラー一覧
        ''' <summary>
        ''' Must run before use: a freshly declared structure holds Nothing in Errors, and
        ''' AddToImpErrLst adds to Errors right after calling this.
        ''' </summary>
        Public Sub Initialize()
            LineNo = 0
            DenNo = ""
            Errors = New List(Of String)
            Errors.Clear()
        End Sub
    End Structure

    ''' <summary>
    ''' Carries the single message that DataImportJyu appends to MDL_F90_Main.g_Errmsg when row
    ''' errors stop the import.
    ''' </summary>
    Public Structure gtypErrMsg
        '単発エラーメッセージの時の構造体
        Dim strErrMsg As String         'エラーメッセージ
        Public Sub Initialize()
            strErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Receives the numbering results of FK01_GetSaiban at the start of each run.
    ''' SetJyuStructForAdd reads SAIBANHOU to decide whether JYU_NO is cut from HTU_NO or left
    ''' empty.
    ''' </summary>
    Private Structure typSaiban
        Dim DATA_NO As Integer          'データNo.
        Dim SAIBANHOU As FKDef.genmSaibanHou       '採番方法
        Dim DEN_NO As Integer           '伝票No.

        Dim MIN_NO As Integer           '取得した最小番号
        Dim MAX_NO As Integer           '取得した最大番号
    End Structure

    ''================================】フィールド定義【=======================================
    Private m_BdTotal As typBdTotal
    ''' <summary>
    ''' Headers built by MakeJyuLst, each holding its body lines in Bd. InsertJyuDataFromList writes
    ''' them in list order. The list is cleared at the start of each import.
    ''' </summary>
    Private m_JyuHdLst As New List(Of CLS_D06_Jyu.gtypJyuHd)
    ''' <summary>
    ''' Replaced with a new list for every slip in UpdateJyuStruct, so tax groups of different slips
    ''' never mix.
    ''' </summary>
    Private m_TotalByZeirit As New List(Of typTotalByZeirit)
    ''' <summary>
    ''' Row errors. Any entry left after MakeJyuLst makes DataImportJyu return -50 before a
    ''' transaction is opened.
    ''' </summary>
    Private m_ImpErrLst As New List(Of typImpErr)
    ''' <summary>
    ''' Warnings. They do not stop the import, but they turn a successful result into 10 and are
    ''' written to the log after commit.
    ''' </summary>
    Private m_ImpWrnLst As New List(Of typImpErr)
    ''' <summary>
    ''' Receiving product class of the consumption-tax product, copied into every tax line that
    ''' UpdateJyuStruct adds. It is not reset between runs, so it keeps its earlier value when the
    ''' product lookup finds nothing.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""     '消費税の品種コード
    Private m_OneErrMsg As gtypErrMsg
    ''' <summary>
    ''' Both master arrays are loaded by DataImportJyu before any row is processed, and a failed
    ''' load ends the run with -255.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei
    Private m_DenkuAll() As FK07.gtypFK07Denku
    Private m_Saiban As typSaiban

    ''================================】プロパティ【===========================================

    ''================================】イベント【=============================================

    ''================================】公開プロシージャ【=====================================
    ''
    ' <概　要>    受注データ取込処理
    '
    ' <関　数>    DataImportJyu(
    '               PI_OwnerForm As Form,           '（入力）親フォーム
    '               PI_ErrLogFullPath As String,    '（入力）エラーログファイルフルパス
    '               PO_ErrMsg As String             '（出力）エラーメッセージ
    '               PO_SaiWrnMsg As String          '（出力）再発行確認メッセージ
    '             As Integer                        '（戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    '                                                     10   = 警告(取り込み正常終了)
    '                                                     -50  = エラーあり(取り込み中止)
    '                                                     -100 = 障害
    '                                                     -150 = ロックエラー
    '                                                     100  = ユーザーキャンセル
    ' <引　数>
    ' <備　考>    エラーや再発行の繰り返しによる多重ループを防ぐため、
    '             MDL_F90_Main.m_SyoriCntのREPEATカウンタを0に初期化する。
    '             （画面の初期化ボタンでは　m_SyoriCnt.Init() は初期化しない）
    Public Function DataImportJyu(PI_OwnerForm As Form, PI_ErrLogFullPath As String,
                                  ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' -255 is the default result. Every Exit Function or Exit Try that sets no other status,
        ' and every exception, reports -255 with the reason left in PO_ErrMsg.
        DataImportJyu = -255
        Dim intRet As Integer
        ' True only between BeginTrans and Commit. Finally rolls back while it is still True, so
        ' any early exit or exception after the transaction starts undoes all slip inserts and
        ' cart updates.
        Dim blnInTrans As Boolean = False
        Dim sw As System.IO.StreamWriter = Nothing

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            MDL_F90_Main.m_SyoriCnt.Initialize()

            ' The module lists survive between calls, so they are emptied here. Otherwise slips or
            ' errors from an earlier run would be imported again or would block this one.
            m_JyuHdLst.Clear()
            m_ImpErrLst.Clear()
            m_ImpWrnLst.Clear()
            MDL_F90_Main.g_Errmsg.Clear()

            '-----------------
            '採番
            '-----------------
            intRet = FK01.FK01_GetSaiban(False, "4", FK01.gcnnMain.GetSvrTime(True),
                m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, PO_ErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' Any non-zero numbering result ends the run at -255 with the message that
            ' FK01_GetSaiban left in PO_ErrMsg.
            If intRet <> 0 Then Exit Function

            '------------------------------------------------
            '消費税品種コードの取得
            '------------------------------------------------
            intRet = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, 0, 0)
            ' 0 means the tax product was found. A negative result ends the run at -255, while a
            ' positive result lets the run continue with m_sHinSyuCd_Zei unchanged.
            If intRet = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD_JYU
            ElseIf intRet < 0 Then
                Exit Function
            End If

            '-----------------
            '伝区マスタの取得
            '-----------------
            intRet = FK07.FK07_SetDenkuLst("4", m_DenkuAll, Nothing, PO_ErrMsg, 1, "", False)
            If intRet <> 0 Then
                ' Status 15 from a master loader gets its own message, here and for the tax class
                ' master below. Any other non-zero status keeps the loader's own message.
                If intRet = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & "（受注伝区マスタのデータが不足しています。）"
                End If
                Exit Function
            End If

            '-----------------
            '課税区分マスタの取得
            '-----------------
            intRet = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, PO_ErrMsg)
            If Not intRet = 0 Then
                If intRet = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & "（課税区分マスタのデータが空です。）"
                End If
                Exit Function
            End If

            '-----------------
            '受注リストの生成
            '-----------------
            intRet = MakeJyuLst(m_frmSyori, PO_ErrMsg)
            ' A result of 0 only means the list was built, so row errors are checked separately
            ' through m_ImpErrLst. 100 is a user cancel, and any other status leaves -255.
            Select Case intRet
                Case 0
                    ' Stopping here, before BeginTrans, means nothing has been written. The
                    ' message goes to MDL_F90_Main.g_Errmsg rather than PO_ErrMsg, and if the log
                    ' cannot be written it says so instead of naming the path.
                    If m_ImpErrLst.Count > 0 Then
                        DataImportJyu = -50
                        m_OneErrMsg.Initialize()
                        If MakeErrLogFile(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありましたが、" & vbNewLine &
                                "エラーログを作成できませんでした。"
                        Else
                            m_OneErrMsg.strErrMsg = "取込データにエラーがありました。" & vbNewLine &
                                "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        m_OneErrMsg.strErrMsg &= vbNewLine & "取込処理を中断します。"
                        MDL_F90_Main.g_Errmsg.Add(m_OneErrMsg)
                        Exit Try
                    End If
                ' A cancel during list building happens before any database write, so there is
                ' nothing to roll back.
                Case 100
                    DataImportJyu = 100
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '-----------------
            'トランザクション開始
            '-----------------
            If FK01.gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnInTrans = True

            '-----------------
            '伝票単位のデータ更新
            '-----------------
            intRet = InsertJyuDataFromList(m_frmSyori, PO_ErrMsg, PO_SaiWrnMsg)
            ' Lock (-150), failure (-100) and cancel (100) statuses are passed to the caller, and
            ' any other non-zero result keeps -255. In each case blnInTrans is still True, so
            ' Finally rolls everything back.
            Select Case intRet
                Case -150, -100, 100
                    '障害が発生した場合は全ロールバック
                    DataImportJyu = intRet
                Case 0
            End Select
            If intRet <> 0 Then Exit Try

            '-----------------
            'カートリストの削除・更新
            '-----------------
            intRet = DeleteCartList(m_frmSyori, PO_ErrMsg)
            If intRet <> 0 Then Exit Try

            'コミット
            FK01.gcnnMain.Commit()
            blnInTrans = False

            ' Warnings are checked only after commit, so they never undo the import. A failure to
            ' write the log changes only the message; the status stays 10.
            If m_ImpWrnLst.Count > 0 Then
                DataImportJyu = 10
                '警告一覧の出力
                If MakeErrLogFile(m_ImpWrnLst, PI_ErrLogFullPath) <> 0 Then
                    PO_ErrMsg = "取込データに警告がありましたが、" & vbNewLine &
                        "エラーログを作成できませんでした。"
                Else
                    PO_ErrMsg = "取込データに警告がありました。" & vbNewLine &
                        "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                End If
            Else
                DataImportJyu = 0
            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the module
            ' and function where the exception was caught. The same pattern is used in every
            ' function below.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        Finally
            ' Rollback runs before the progress form is closed. Each cleanup step has its own Try,
            ' so a failure in one does not skip the others.
            If blnInTrans Then
                FK01.gcnnMain.RollBack()
                blnInTrans = False
            End If
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If sw IsNot Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''================================】非公開プロシージャ【===================================
    ''
    ' <概　要>    受注リストの生成
    '
    ' <関　数>    MakeJyuLst(
    '               PI_frmSyori As FRM_COM09_001,    （入力）処理画面
    '               PO_ErrMsg As String             （出力）エラーメッセージ
    '             As Integer                        （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    '                                                     100  = ユーザーキャンセル
    ' <引　数>
    ' <備　考>
    Private Function MakeJyuLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        MakeJyuLst = -255
        Dim intRet As Integer
        Dim HdStruct As New CLS_D06_Jyu.gtypJyuHd
        Dim BdStruct As New CLS_D06_Jyu.gtypJyuBd
        ' Holds the HTU_NO of the last header built. A row whose HTU_NO differs from it starts a
        ' new slip, and later rows with the same HTU_NO are passed over because the Select below
        ' has already taken them as lines.
        Dim strHtuNo As String = ""
        ' Restarts at 1 for each order and ends one past the last product or shipping line.
        ' UpdateJyuStruct starts the JMEI_SEQ of tax lines from that value.
        Dim intBodySeq As Integer = 1
        Dim dtSorted As New DataTable
        ' Set and reset inside the last-line branch, so each order is considered for exactly one
        ' shipping line.
        Dim intSoryoFl As Integer = 0

        Try
            m_JyuHdLst.Clear()
            PO_ErrMsg = ""

            '取込データの並べ替え
            Dim SortedRows() As DataRow = ImportDataSet.Tables(0).Select(Nothing, "TOKSK_CD ASC,HTU_YMD ASC,HTU_NO ASC,RECORD_NO ASC ")
            Dim strPrevHtuNo As String = ""
            dtSorted = ImportDataSet.Tables(0).Clone
            ' Rows are copied in sorted order into a clone of the import table. The Select calls
            ' below search dtSorted, not the original table.
            For Each row As DataRow In SortedRows
                dtSorted.ImportRow(row)
                ' ReadCnt counts each change of HTU_NO between neighbouring sorted rows, whatever
                ' their SYORI_FL. For example, sorted HTU_NO values A, A, B, A count as 3.
                If strPrevHtuNo <> row("HTU_NO").ToString Then
                    MDL_F90_Main.m_SyoriCnt.ReadCnt += 1
                    strPrevHtuNo = row("HTU_NO").ToString
                End If
            Next

            PI_frmSyori.ShowProgress(1, 0, dtSorted.Rows.Count)
            For i As Integer = 0 To dtSorted.Rows.Count - 1
                ' Only rows whose SYORI_FL is 2 start slips. Rows with other flags build nothing
                ' here, but DeleteCartList still visits them.
                If CInt(dtSorted.Rows(i)("SYORI_FL")) = 2 Then
                    If dtSorted.Rows(i)("HTU_NO").ToString <> strHtuNo Then
                        'ヘッダーの設定
                        intRet = SetJyuStructForAdd(dtSorted.Rows(i), HdStruct, PO_ErrMsg)
                        If intRet <> 0 Then Exit Try
                        strHtuNo = dtSorted.Rows(i)("HTU_NO").ToString
                        intBodySeq = 1

                        '明細の設定
                        Dim BdRows() As DataRow = dtSorted.Select("HTU_NO = '" & strHtuNo & "'", "")
                        For j As Integer = 0 To BdRows.Length - 1
                            intRet = SetJyuBdStructForAdd(BdRows(j), HdStruct, BdStruct, intBodySeq, 0, "", "", "", 0D, PO_ErrMsg)
                            ' -50 means the line has validation errors that are already logged.
                            ' The line is still added so that later lines and totals are built and
                            ' all errors of the import are collected in one pass.
                            If intRet <> -50 AndAlso intRet <> 0 Then Exit Try
                            HdStruct.Bd.Add(BdStruct)
                            intBodySeq += 1

                            ' The shipping line is added once, after the last product line, from
                            ' the SORYO_* columns of the row that started the header. For example,
                            ' SORYO_KIN 500 adds a line of quantity 1 and amount 500, while 0 adds
                            ' none.
                            If j = BdRows.Length - 1 Then
                                '送料明細の追加
                                If CDec(dtSorted.Rows(i)("SORYO_KIN")) > 0 Then
                                    intSoryoFl = 1
                                End If
                                If intSoryoFl = 1 Then
                                    intRet = SetJyuBdStructForAdd(BdRows(j), HdStruct, BdStruct, intBodySeq, 1,
                                                                  dtSorted.Rows(i)("SORYO_KAZEI_URICD").ToString,
                                                                  dtSorted.Rows(i)("SORYO_ZEIRIT").ToString,
                                                                  HdStruct.TAX_PROC_FL.ToString,
                                                                  CDec(dtSorted.Rows(i)("SORYO_KIN")), PO_ErrMsg)
                                    ' 15 means no shipping product was found, so the shipping
                                    ' charge is dropped without a line or an error.
                                    If intRet <> -50 AndAlso intRet <> 0 AndAlso intRet <> 15 Then Exit Try
                                    If intRet <> 15 Then
                                        HdStruct.Bd.Add(BdStruct)
                                        intBodySeq += 1
                                    End If
                                End If
                                intSoryoFl = 0
                            End If
                        Next

                        ' Must run after all product and shipping lines are in Bd. It totals them
                        ' into m_BdTotal and m_TotalByZeirit, spreads the tax rounding, and
                        ' appends tax lines numbered from intBodySeq.
                        intRet = UpdateJyuStruct(HdStruct, intBodySeq, PO_ErrMsg)
                        If intRet <> 0 Then Exit Try
                        ' Runs after UpdateJyuStruct because it reads m_BdTotal.ZEIOFF, the
                        ' tax-exclusive total just computed for this header.
                        intRet = UpdateJyuStruct_Approval(HdStruct, PO_ErrMsg)
                        If intRet <> 0 Then Exit Try

                        m_JyuHdLst.Add(HdStruct)
                    End If

                    ' DoEvents lets the cancel button be clicked during the loop. The click is
                    ' checked once per processed row and returns 100 before anything is written.
                    PI_frmSyori.ShowProgress(1, i + 1, dtSorted.Rows.Count)
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        MakeJyuLst = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End If
            Next

            MakeJyuLst = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''
    ' <概　要>    受注ヘッダー構造体の設定（新規）
    '
    ' <関　数>    SetJyuStructForAdd(
    '               PI_ImpData As DataRow,              （入力）取込データ
    '               PO_HdStruct As OrderHeader,         （出力）受注ヘッダー
    '               PO_ErrMsg As String                 （出力）エラーメッセージ
    '             As Integer                            （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    ' <引　数>
    ' <備　考>
    Private Function SetJyuStructForAdd(PI_ImpData As DataRow, ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, ByRef PO_ErrMsg As String) As Integer
        SetJyuStructForAdd = -255

        Try
            PO_ErrMsg = ""
            ' Initialize runs first because MakeJyuLst passes the same HdStruct variable for every
            ' order.
            PO_HdStruct.Initialize()

            PO_HdStruct.KAISYA_CD = FK01.gstrKaiCd
            ' With input numbering, the slip number is the 9 characters of HTU_NO from index 13,
            ' that is characters 14 to 22. Otherwise it is left empty. A HTU_NO shorter than 22
            ' characters makes Substring throw, and the function returns -255.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                PO_HdStruct.JYU_NO = PI_ImpData("HTU_NO").ToString.Substring(13, 9)
            Else
                PO_HdStruct.JYU_NO = ""
            End If
            ' The slip date is the server date, not the order date in the import row.
            PO_HdStruct.DEN_YMD = FK01.gcnnMain.GetSvrTime(True)

            '決算日の算出
            Dim intRet As Integer = FK01.FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            ' A closing-date failure is logged against the row but does not stop the header from
            ' being built. The function still returns 0, and DataImportJyu later stops on the
            ' logged error.
            If intRet <> 0 Then
                If intRet = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbNewLine &
                                "受注日に入力することはできません。"
                End If
                If intRet <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PI_ImpData("ROW_NO")), PO_ErrMsg)
                End If
            End If
            PO_HdStruct.SETL_YMD = PO_HdStruct.SETL_YMD
            ' The header delivery date equals the slip date. Each body line takes its own
            ' KAITOU_NOUKI instead.
            PO_HdStruct.NOUKI_YMD = PO_HdStruct.DEN_YMD

            '納入先
            PO_HdStruct.NOUNYU_NM1 = PI_ImpData("KAISYA_NM").ToString
            PO_HdStruct.NOUNYU_NM2 = PI_ImpData("BUSYO_NM").ToString
            PO_HdStruct.GOTANTOU = PI_ImpData("TANTO_NAME").ToString
            PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString
            PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString
            PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString
            PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString

            '得意先
            PO_HdStruct.TOKSK_CD = PI_ImpData("TOKSK_CD").ToString
            ' An empty Tok_SEQSK_CD marks a customer code with no matching customer. It is logged,
            ' and the header is still filled so the rest of the row can be checked.
            If PI_ImpData("Tok_SEQSK_CD").ToString = "" Then
                PO_ErrMsg = "ふくろう販売に登録されていない得意先です"
                AddToImpErrLst(m_ImpErrLst, CInt(PI_ImpData("ROW_NO")), PO_ErrMsg)
            End If
            PO_HdStruct.TOKSK_NM1 = PI_ImpData("Tok_TOKSK_NM1").ToString
            PO_HdStruct.TOKSK_NM2 = PI_ImpData("Tok_TOKSK_NM2").ToString
            ' These flags are cast straight from the row. A DBNull value makes CType throw, which
            ' ends the function with -255.
            PO_HdStruct.GENKAKE_FL = CType(PI_ImpData("Tok_GENKAKE_FL"), FKDef.genmGenKakeFl)
            PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData("TAX_PROC_FL"), FKDef.genmTaxProcFl)
            PO_HdStruct.TAX_HSU_FL = CType(PI_ImpData("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
            PO_HdStruct.KNG_HSU_FL = CType(PI_ImpData("Tok_KNG_HSU_FL"), FKDef.genmKngHsuFl)

            '担当者
            If FK01.gunyINP_TAN_KBN = 0 Then
                PO_HdStruct.TAN_CD = PI_ImpData("Tok_EIG_TNT_CD").ToString
                PO_HdStruct.BUKA_CD = PI_ImpData("Tok_BUKA_CD").ToString
                PO_HdStruct.JIGYOU_CD = PI_ImpData("Tok_JIGYOU_CD").ToString
            Else
                PO_HdStruct.TAN_CD = FK01.gstrInpMan
                PO_HdStruct.BUKA_CD = FK01.gstrInpBuka
                PO_HdStruct.JIGYOU_CD = FK01.gstrInpJigyou
            End If

            PO_HdStruct.VESSEL_NAME_TITLE = ""
            PO_HdStruct.CHECK_FL = 0
            PO_HdStruct.DENHA_FL = 0
            ' TOKSK_TNO takes the 12 characters of HTU_NO from index 10, which overlap the
            ' 9-character JYU_NO slice taken from index 13.
            PO_HdStruct.TOKSK_TNO = PI_ImpData("HTU_NO").ToString.Substring(10, 12)
            PO_HdStruct.INPMAN = FK01.gstrInpMan
            PO_HdStruct.CNTER_Tok = -1
            ' KousinSiji Add marks the header to be inserted as a new slip.
            PO_HdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            SetJyuStructForAdd = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''
    ' <概　要>    受注明細構造体の設定（新規）
    '
    ' <関　数>    SetJyuBdStructForAdd(
    '               PO_ImpData As DataRow,              （入力）取込データ
    '               PO_HdStruct As OrderHeader,         （入力）受注ヘッダー
    '               PO_BdStruct As OrderBody,           （出力）受注明細
    '               PI_BodySeq As Integer,              （入力）明細Seq
    '               PI_SoryoFl As Integer,              （入力）送料フラグ（1=送料明細）
    '               PI_SoryoKazeiUrlCd As String,       （入力）送料課税区分
    '               PI_SoryoZeiritu As String,          （入力）送料消費税率
    '               PI_TaxProcFl As String,             （入力）消費税処理区分
    '               PI_SoryoKin As Decimal,             （入力）送料金額
    '               PO_ErrMsg As String                 （出力）エラーメッセージ
    '             As Integer                            （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    '                                                     -50  = エラーあり
    '                                                     15   = 送料商品なし（明細を作らない）
    ' <引　数>
    ' <備　考>
    Private Function SetJyuBdStructForAdd(ByRef PO_ImpData As DataRow, ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd,
                                          ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd, PI_BodySeq As Integer,
                                          PI_SoryoFl As Integer, PI_SoryoKazeiUrlCd As String, PI_SoryoZeiritu As String,
                                          PI_TaxProcFl As String, PI_SoryoKin As Decimal, ByRef PO_ErrMsg As String) As Integer
        SetJyuBdStructForAdd = -255
        ' Collects every validation failure, so all of a line's messages are logged before the
        ' function returns -50 instead of stopping at the first.
        Dim blnErr As Boolean = False
        Dim intRet As Com01Def.Com01Err
        Dim sql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The shipping product is read from the BtoB settings joined to the product master of
            ' the login company. Only the first returned row is used below.
            If PI_SoryoFl = 1 Then
                '送料商品の取得
                sql = ""
                sql += "SELECT "
                sql += " BB01.SORYO_HIN_CD , M52.*"
                sql += "FROM "
                sql += " App_BB01_UNYO AS BB01 "
                sql += " INNER JOIN M52_HIN AS M52 ON "
                sql += " BB01.SORYO_HIN_CD = M52.HIN_CD AND "
                sql += " M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                ds = New DataSet
                intRet = FK01.gcnnMain.ExecuteAdapter(sql, ds, "")
                If intRet <> Com01Def.Com01Err.Ok Then
                    ' When no shipping product row is found, the function returns 15 and no
                    ' shipping line is made.
                    If intRet = Com01Def.Com01Err.Inv Then
                        SetJyuBdStructForAdd = 15
                        Exit Try
                    End If
                    PO_ErrMsg = "BtoB運用設定マスタの送料商品コード取得に失敗しました。"
                    Exit Try
                End If
            End If

            ' JMEI_SEQ and LINE_NO both take the running sequence from MakeJyuLst. For example,
            ' the third line of an order gets 3 for both.
            PO_BdStruct.Initialize()
            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            ' The body slip division depends only on the header's GENKAKE_FL: Kake gives one code
            ' and every other flag gives the other.
            If PO_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then
                PO_BdStruct.DENKU_CD = "410"
            Else
                PO_BdStruct.DENKU_CD = "420"
            End If
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

            If PI_SoryoFl = 0 Then
                '-----------------
                '商品明細
                '-----------------
                If CInt(PO_ImpData("Hin_ZAIKO_YOUHI")) = 1 Then
                    PO_BdStruct.SOUKO_CD = PO_ImpData("Hin_SOUKO_CD").ToString.Trim
                Else
                    PO_BdStruct.SOUKO_CD = ""
                End If
                PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
                ' An empty HIN_CD means the imported product code has no product master entry. The
                ' line is still built so its other fields can be checked.
                If PO_BdStruct.HIN_CD.Trim = "" Then
                    PO_ErrMsg = "ふくろう販売に登録されていない商品ｺｰﾄﾞです"
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM").ToString.Trim
                PO_BdStruct.KIKAKU = PO_ImpData("HIN_NM2").ToString.Trim
                PO_BdStruct.HIN_SYU_CD = PO_ImpData("Hin_HIN_SYU_CD_JYU").ToString.Trim
                PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_URICD").ToString.Trim
                PO_BdStruct.NOUKI_YMD = PO_ImpData("KAITOU_NOUKI").ToString.Trim
                ' KAITOU_NOUKI and DEN_YMD are compared as strings. A blank KAITOU_NOUKI also
                ' sorts before any non-empty DEN_YMD, so such a row gets both the missing-date
                ' message and the past-date message.
                If PO_ImpData("KAITOU_NOUKI").ToString.Trim = "" Then
                    PO_ErrMsg = "回答納期が設定されていません"
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                If PO_ImpData("KAITOU_NOUKI").ToString < PO_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "回答納期は本日以降の日付を入力してください"
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                ' CInt turns a fractional rate in the import into a whole number before any tax is
                ' computed.
                PO_BdStruct.ZEIRIT = CInt(PO_ImpData("ZEIRIT"))
                PO_BdStruct.TANI_JUR = CDec(PO_ImpData("Hin_TANI_JUR"))
                PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
                PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
                ' KIN is taken from the import as it is, not recomputed from SUR and TANKA. The
                ' line tax below is derived from it with the header's tax processing and rounding
                ' flags.
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))

                '行別消費税
                If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT,
                                    PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                ' Slip-level tax stays 0 on ordinary lines. UpdateJyuStruct later places the
                ' group's rounded slip tax on one line or on a tax line.
                PO_BdStruct.IKKATUZEI = 0

                '原単価
                Dim HyoujunGenTnk As Decimal = 0
                Dim LastSirTnk As Decimal = 0
                Dim SoukoAvgTnk As Decimal = 0
                ' Three candidate cost prices are prepared, and the Select below picks one by
                ' GENKA_HOU, falling back to the standard tax-exclusive cost. GetLastSirTnk and
                ' CalcSoukoAvgTnk zero their output first and their status is not checked, so a
                ' failed lookup gives a cost price of 0.
                HyoujunGenTnk = CDec(PO_ImpData("Hin_HGEN_TNK_NUKI"))
                If CInt(PO_ImpData("Hin_GENKA_HOU")) = 1 Then
                    GetLastSirTnk(PO_BdStruct.HIN_CD, PO_HdStruct.TAX_PROC_FL, PO_BdStruct.ZEIRIT, FKDef.genmTankaFl.parSur,
                                  PO_BdStruct.NOUKI_YMD, LastSirTnk, PO_ErrMsg)
                Else
                    LastSirTnk = 0
                End If
                ' The warehouse moving average is computed only when FK01.gunyUSE_SOUKO is Ari.
                If CInt(PO_ImpData("Hin_GENKA_HOU")) = 12 AndAlso FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    CalcSoukoAvgTnk(PO_BdStruct.SOUKO_CD, PO_BdStruct.HIN_CD, FKDef.genmTankaFl.parSur, 0D,
                                    PO_HdStruct.TAX_PROC_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.NOUKI_YMD, SoukoAvgTnk, PO_ErrMsg)
                Else
                    SoukoAvgTnk = 0
                End If
                Select Case CType(PO_ImpData("Hin_GENKA_HOU"), FKDef.genmGenkaHou)
                    Case FKDef.genmGenkaHou.LastSir
                        PO_BdStruct.GENTANKA = LastSirTnk
                    Case FKDef.genmGenkaHou.SoukoMovingAvg
                        PO_BdStruct.GENTANKA = SoukoAvgTnk
                    Case Else
                        PO_BdStruct.GENTANKA = HyoujunGenTnk
                End Select

                '原価
                If AutoCalc_Genka(PO_BdStruct.SUR, PO_BdStruct.GENTANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GENKA, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                ' GEN_ZEIOFF and GEN_ZEI follow from the rounded GENKA by the same tax rules as
                ' the sales amount, using the header flags and the line rate.
                If AutoCalc_LineZei(PO_BdStruct.GENKA, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT,
                                    PO_BdStruct.GEN_ZEIOFF, PO_BdStruct.GEN_ZEI, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If

                'BtoB情報
                PO_BdStruct.B_MIT_NO = ""
                ' The BtoB fields keep the import's order number and record number, which tie the
                ' slip line back to its source row.
                PO_BdStruct.B_HTU_NO = PO_ImpData("HTU_NO").ToString
                PO_BdStruct.B_RECORD_NO = PO_ImpData("RECORD_NO").ToString
                ' Slashes are removed from the import dates, and the desired delivery date is also
                ' cut to 8 characters, so a value in yyyy/MM/dd form becomes yyyyMMdd.
                PO_BdStruct.B_KIBOU_NOUKI_YMD = Left(PO_ImpData("KIBOU_NOUKI_YMD").ToString.Replace("/", ""), 8)
                PO_BdStruct.B_MIT_YMD = ""
                PO_BdStruct.B_HTU_YMD = PO_ImpData("HTU_YMD").ToString.Replace("/", "")
                PO_BdStruct.B_USER_NAME = PO_ImpData("USER_NAME").ToString
                PO_BdStruct.B_USER_MAIL = PO_ImpData("USER_MAIL").ToString
            Else
                '-----------------
                '送料明細
                '-----------------
                If CInt(ds.Tables(0).Rows(0)("ZAIKO_YOUHI")) = 1 Then
                    PO_BdStruct.SOUKO_CD = CStr(ds.Tables(0).Rows(0)("SOUKO_CD")).Trim
                Else
                    PO_BdStruct.SOUKO_CD = ""
                End If
                PO_BdStruct.HIN_CD = CStr(ds.Tables(0).Rows(0)("SORYO_HIN_CD")).Trim
                If CStr(ds.Tables(0).Rows(0)("SORYO_HIN_CD")).Trim = "" Then
                    PO_ErrMsg = "ふくろう販売に登録されていない送料商品ｺｰﾄﾞです"
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                PO_BdStruct.HIN_NM1 = CStr(ds.Tables(0).Rows(0)("HIN_NM")).Trim
                PO_BdStruct.KIKAKU = CStr(ds.Tables(0).Rows(0)("HIN_NM2")).Trim
                PO_BdStruct.HIN_SYU_CD = CStr(ds.Tables(0).Rows(0)("HIN_SYU_CD_JYU")).Trim
                PO_BdStruct.KAZEI_CD = PI_SoryoKazeiUrlCd.Trim
                PO_BdStruct.NOUKI_YMD = PO_ImpData("KAITOU_NOUKI").ToString.Trim
                ' The shipping tax code and rate come from the header row's SORYO_* columns. A
                ' rate string that is not numeric makes CInt throw, and the function returns -255.
                PO_BdStruct.ZEIRIT = CInt(PI_SoryoZeiritu)
                PO_BdStruct.TANI_JUR = CDec(ds.Tables(0).Rows(0)("TANI_JUR"))
                ' The shipping line is one unit priced at the shipping charge, so TANKA and KIN
                ' both equal SORYO_KIN.
                PO_BdStruct.SUR = 1
                PO_BdStruct.TANI_NM = CStr(ds.Tables(0).Rows(0)("TANI_NM")).Trim
                PO_BdStruct.TANKA = PI_SoryoKin
                PO_BdStruct.KIN = PI_SoryoKin

                '行別消費税
                If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT,
                                    PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                PO_BdStruct.IKKATUZEI = 0

                '原単価
                Dim HyoujunGenTnk As Decimal = 0
                Dim LastSirTnk As Decimal = 0
                Dim SoukoAvgTnk As Decimal = 0
                HyoujunGenTnk = CDec(ds.Tables(0).Rows(0)("HGEN_TNK_NUKI"))
                If CInt(ds.Tables(0).Rows(0)("GENKA_HOU")) = 1 Then
                    GetLastSirTnk(PO_BdStruct.HIN_CD, PO_HdStruct.TAX_PROC_FL, PO_BdStruct.ZEIRIT, FKDef.genmTankaFl.parSur,
                                  PO_BdStruct.NOUKI_YMD, LastSirTnk, PO_ErrMsg)
                Else
                    LastSirTnk = 0
                End If
                If CInt(ds.Tables(0).Rows(0)("GENKA_HOU")) = 12 AndAlso FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    CalcSoukoAvgTnk(PO_BdStruct.SOUKO_CD, PO_BdStruct.HIN_CD, FKDef.genmTankaFl.parSur, 0D,
                                    PO_HdStruct.TAX_PROC_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.NOUKI_YMD, SoukoAvgTnk, PO_ErrMsg)
                Else
                    SoukoAvgTnk = 0
                End If
                Select Case CType(ds.Tables(0).Rows(0)("GENKA_HOU"), FKDef.genmGenkaHou)
                    Case FKDef.genmGenkaHou.LastSir
                        PO_BdStruct.GENTANKA = LastSirTnk
                    Case FKDef.genmGenkaHou.SoukoMovingAvg
                        PO_BdStruct.GENTANKA = SoukoAvgTnk
                    Case Else
                        PO_BdStruct.GENTANKA = HyoujunGenTnk
                End Select

                '原価
                If AutoCalc_Genka(PO_BdStruct.SUR, PO_BdStruct.GENTANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GENKA, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If
                If AutoCalc_LineZei(PO_BdStruct.GENKA, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT,
                                    PO_BdStruct.GEN_ZEIOFF, PO_BdStruct.GEN_ZEI, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("ROW_NO")), PO_ErrMsg)
                    blnErr = True
                End If

                'BtoB情報
                PO_BdStruct.B_MIT_NO = ""
                PO_BdStruct.B_HTU_NO = PO_ImpData("HTU_NO").ToString
                ' A shipping line has no record number of its own, so B_RECORD_NO stays empty.
                PO_BdStruct.B_RECORD_NO = ""
                PO_BdStruct.B_KIBOU_NOUKI_YMD = Left(PO_ImpData("KIBOU_NOUKI_YMD").ToString.Replace("/", ""), 8)
                PO_BdStruct.B_MIT_YMD = ""
                PO_BdStruct.B_HTU_YMD = PO_ImpData("HTU_YMD").ToString.Replace("/", "")
                PO_BdStruct.B_USER_NAME = PO_ImpData("USER_NAME").ToString
                PO_BdStruct.B_USER_MAIL = PO_ImpData("USER_MAIL").ToString
            End If

            PO_BdStruct.INPMAN = FK01.gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            ' -50 still returns a fully built line. MakeJyuLst adds it and relies on m_ImpErrLst
            ' to stop the import later.
            If blnErr Then
                SetJyuBdStructForAdd = -50
            Else
                SetJyuBdStructForAdd = 0
            End If
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        Finally
            Try
                ' ds is Nothing for product lines, which never run the query.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''
    ' <概　要>    受注構造体の更新（合計・消費税明細）
    '
    ' <関　数>    UpdateJyuStruct(
    '               PO_HdStruct As OrderHeader,         （入力/出力）受注ヘッダー
    '               PI_MaxBodySeq As Integer,           （入力）次の明細Seq
    '               PO_ErrMsg As String                 （出力）エラーメッセージ
    '             As Integer                            （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    ' <引　数>
    ' <備　考>
    Private Function UpdateJyuStruct(ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, PI_MaxBodySeq As Integer, ByRef PO_ErrMsg As String) As Integer
        UpdateJyuStruct = -255
        Dim BdStruct As New CLS_D06_Jyu.gtypJyuBd
        Dim blnUti As Boolean = False
        Dim strDenkuCd As String = ""
        ' Tax lines take LINE_NO from FK01.gunyTAX_LAST_LINE_NO rather than after the product
        ' lines, while their JMEI_SEQ continues from PI_MaxBodySeq.
        Dim intLineNo As Integer = FK01.gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""
            ' Both accumulators are module-level and reset here, so they describe only this header
            ' when UpdateJyuStruct_Approval reads them next.
            m_BdTotal.Initialize()
            m_TotalByZeirit = New List(Of typTotalByZeirit)

            '明細の集計
            For i As Integer = 0 To PO_HdStruct.Bd.Count - 1
                BdStruct = PO_HdStruct.Bd(i)
                With m_BdTotal
                    .LineCnt += 1
                    .KIN += BdStruct.KIN
                    .ZEIOFF += BdStruct.ZEIOFF
                    .ZEI += BdStruct.ZEI
                    .IKKATUZEI += BdStruct.IKKATUZEI
                End With
                If AddToTotalByZeirit(BdStruct.KAZEI_CD, BdStruct.KAZEI_RM, BdStruct.ZEIRIT, BdStruct.KIN,
                                      BdStruct.ZEIOFF, BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
            Next

            '伝票単位の消費税計算
            Select Case PO_HdStruct.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenUti
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False) <> 0 Then
                        Exit Try
                    End If
                    blnUti = True
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False) <> 0 Then
                        Exit Try
                    End If
            End Select

            '内税の場合、端数消費税を税率毎の最初の明細に加算
            If blnUti Then
                For i As Integer = 0 To m_TotalByZeirit.Count - 1
                    ' Groups with rate 0 are skipped, so untaxed lines are never adjusted.
                    If m_TotalByZeirit(i).ZEIRIT <> 0 Then
                        For j As Integer = 0 To PO_HdStruct.Bd.Count - 1
                            BdStruct = PO_HdStruct.Bd(j)
                            If BdStruct.KAZEI_CD = m_TotalByZeirit(i).KAZEI_CD AndAlso
                               BdStruct.ZEIRIT = m_TotalByZeirit(i).ZEIRIT Then
                                If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    BdStruct.ZEIOFF -= m_TotalByZeirit(i).HasuuZei
                                    BdStruct.ZEI += m_TotalByZeirit(i).HasuuZei
                                    BdStruct.IKKATUZEI = m_TotalByZeirit(i).IKKATUZEI
                                Else
                                    BdStruct.ZEI += m_TotalByZeirit(i).HasuuZei
                                End If
                                PO_HdStruct.Bd(j) = BdStruct
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If

            '消費税明細の伝区
            Select Case PO_HdStruct.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    strDenkuCd = "971"
                Case FKDef.genmGenKakeFl.Mae
                    strDenkuCd = "981"
                Case Else
                    strDenkuCd = "961"
            End Select

            '外税の場合、消費税明細を追加
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
               PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                If m_TotalByZeirit.Count > 0 Then
                    Dim SortedTotal() As typTotalByZeirit = m_TotalByZeirit.OrderBy(Function(t) t.KAZEI_CD).ThenBy(Function(t) t.ZEIRIT).ToArray
                    For i As Integer = 0 To SortedTotal.Count - 1
                        If SortedTotal(i).ZEIRIT <> 0 Then
                            BdStruct.Initialize()
                            BdStruct.JMEI_SEQ = PI_MaxBodySeq
                            BdStruct.LINE_NO = intLineNo
                            BdStruct.DENKU_CD = strDenkuCd
                            BdStruct.HIN_CD = FK01.gunyZEI_CD
                            BdStruct.HIN_NM1 = "消費税"
                            BdStruct.HIN_SYU_CD = m_sHinSyuCd_Zei
                            BdStruct.KAZEI_CD = SortedTotal(i).KAZEI_CD
                            BdStruct.ZEIRIT = CInt(SortedTotal(i).ZEIRIT)
                            BdStruct.IKKATUZEI = SortedTotal(i).IKKATUZEI
                            BdStruct.INPMAN = FK01.gstrInpMan
                            BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
                            PO_HdStruct.Bd.Add(BdStruct)
                            ' PI_MaxBodySeq is passed ByVal, so these increments number the tax
                            ' lines here without changing the caller's counter.
                            PI_MaxBodySeq += 1
                            intLineNo += 1
                        End If
                    Next
                End If
            End If

            UpdateJyuStruct = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''
    ' <概　要>    受注構造体の承認情報の設定
    '
    ' <関　数>    UpdateJyuStruct_Approval(
    '               PO_HdStruct As OrderHeader,         （入力/出力）受注ヘッダー
    '               PO_ErrMsg As String                 （出力）エラーメッセージ
    '             As Integer                            （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    ' <引　数>
    ' <備　考>
    Private Function UpdateJyuStruct_Approval(ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, ByRef PO_ErrMsg As String) As Integer
        UpdateJyuStruct_Approval = -255

        Try
            PO_ErrMsg = ""
            ' The approval test below reads the rep's limits and final approver from
            ' FK02.gusrFK02_Tanto, which this search fills.
            FK02.FK02_Search_Tanto(PO_HdStruct.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")

            ' Checked in order: approval disabled, a total within the rep's no-approval range, or
            ' no final approver each give EndApprove; otherwise the slip is saved to await
            ' approval. With JYU_NOT_APPROVAL_FL 1 and a limit of 50000, a tax-exclusive total of
            ' -30000 or 50000 is approved at once, and 50001 is not.
            If FK01.gunyJYU_APPROVAL_DENPYO = 0 Then
                '承認を使用しない
                PO_HdStruct.APPROVAL_FL = FKDef.genmApprovalFl.EndApprove
            ElseIf FK02.gusrFK02_Tanto.JYU_NOT_APPROVAL_FL = 1 And
                   (-FK02.gusrFK02_Tanto.JYU_NOT_APPROVAL_KIN <= m_BdTotal.ZEIOFF And
                    m_BdTotal.ZEIOFF <= FK02.gusrFK02_Tanto.JYU_NOT_APPROVAL_KIN) Then
                '承認不要金額の範囲内
                PO_HdStruct.APPROVAL_FL = FKDef.genmApprovalFl.EndApprove
            ElseIf FK02.gusrFK02_Tanto.JYU_END_APPROVER_MAIN = "" Then
                '最終承認者なし
                PO_HdStruct.APPROVAL_FL = FKDef.genmApprovalFl.EndApprove
            Else
                PO_HdStruct.APPROVAL_FL = FKDef.genmApprovalFl.Save
            End If

            ' An approved slip records its own rep as approver, and a slip awaiting approval has
            ' no approver.
            If PO_HdStruct.APPROVAL_FL = FKDef.genmApprovalFl.EndApprove Then
                PO_HdStruct.APPROVER_CD = PO_HdStruct.TAN_CD
            Else
                PO_HdStruct.APPROVER_CD = ""
            End If

            UpdateJyuStruct_Approval = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''
    ' <概　要>    受注リストから受注データを登録
    '
    ' <関　数>    InsertJyuDataFromList(
    '               PI_frmSyori As FRM_COM09_001,    （入力）処理画面
    '               PO_ErrMsg As String             （出力）エラーメッセージ
    '               PO_SaiWrnMsg As String          （出力）再発行確認メッセージ
    '             As Integer                        （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    '                                                     -100 = 障害
    '                                                     -150 = ロックエラー
    '                                                     100  = ユーザーキャンセル
    ' <引　数>
    ' <備　考>
    Private Function InsertJyuDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        InsertJyuDataFromList = -255

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            Dim intRet As Integer
            ' One server timestamp is taken before the loop and passed to every slip, so all slips
            ' of one import share it.
            Dim strSvrTime As String = FK01.gcnnMain.GetSvrTime(False)

            PI_frmSyori.ShowProgress(2, 0, m_JyuHdLst.Count)
            For i As Integer = 0 To m_JyuHdLst.Count - 1
                ' The message arguments are passed through, so after a failure they hold the text
                ' for the slip that failed.
                intRet = MDL_F90_Main.OrderClass.InsertOneDenpyo(m_JyuHdLst(i), strSvrTime, False, PO_ErrMsg, PO_SaiWrnMsg)
                Select Case intRet
                    ' Lock and failure statuses are passed up, and any other non-zero status
                    ' leaves -255. The transaction stays open either way, and DataImportJyu rolls
                    ' it back.
                    Case -150, -100
                        InsertJyuDataFromList = intRet
                        Exit Try
                    Case 0
                    Case Else
                        Exit Try
                End Select

                PI_frmSyori.ShowProgress(2, i + 1, m_JyuHdLst.Count)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    InsertJyuDataFromList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
                ' WriteCnt is incremented after the cancel check, so a cancel leaves the slip just
                ' inserted uncounted. The cancel then makes DataImportJyu roll back the whole
                ' batch.
                MDL_F90_Main.m_SyoriCnt.WriteCnt += 1
            Next

            InsertJyuDataFromList = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''
    ' <概　要>    エラーログファイル作成
    '
    ' <関　数>    MakeErrLogFile(
    '               PI_ErrLst As List(Of typImpErr),　    '（入力）エラー一覧
    '               PI_ErrLogFullPath As String           '（入力）エラーログファイルフルパス
    '             As Integer                      '（戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    ' <引　数>
    ' <備　考>
    Private Function MakeErrLogFile(PI_ErrLst As List(Of typImpErr), PI_ErrLogFullPath As String) As Integer
        MakeErrLogFile = -255
        Dim sw As System.IO.StreamWriter = Nothing

        ' Any exception while opening or writing is swallowed and leaves -255. The caller turns
        ' that into a message that the log could not be created.
        Try
            '-----------------
            'ログファイルOPEN
            '-----------------
            sw = My.Computer.FileSystem.OpenTextFileWriter(PI_ErrLogFullPath, False, System.Text.Encoding.Default)

            ' Each entry is an empty line, a heading with the row number, then one line per
            ' message. For example, row 12 with two errors prints an empty line, <12行目>, and two
            ' lines starting with ・.
            For i As Integer = 0 To PI_ErrLst.Count - 1
                sw.WriteLine("")
                sw.WriteLine("<" & PI_ErrLst(i).LineNo & "行目>")
                With PI_ErrLst(i)
                    For j As Integer = 0 To .Errors.Count - 1
                        sw.WriteLine("・" & .Errors(j))
                    Next
                End With
            Next
            MakeErrLogFile = 0
        Catch ex As Exception
        Finally
            Try
                If sw IsNot Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''
    ' <概　要>    課税区分・税率毎の伝票消費税額の計算
    '
    ' <関　数>    AutoCalcDenpyoZei(
    '               PI_TaxProcFl As genmTaxProcFL,  　    '（入力）消費税処理区分
    '               PI_TaxHsuFl As genmTaxHsuFl,      　    '（入力）消費税端数処理区分
    '               PO_ErrMsg As String             '（出力）エラーメッセージ
    '               blnHasuuOnly As Boolean         （入力）(省略可能)端数消費税を追加計算するだけの場合、Trueを指定する。
    '             As Integer                        '（戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    ' <引　数>
    ' <備　考>
    Private Function AutoCalcDenpyoZei(PI_TaxProcFl As FKDef.genmTaxProcFl, PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                     ByRef PO_ErrMsg As String, Optional blnHasuuOnly As Boolean = False) As Integer
        AutoCalcDenpyoZei = -255
        Dim ZeigakuIp As Decimal = 0        '消費税額追加分
        Dim ZeigakuNew As Decimal = 0       '新消費税額
        Dim KinTeki As Decimal = 0          '（一括消費税対象額－明細合計金額）

        Try
            ' Each tax group is handled on its own. With no groups nothing changes, and the result
            ' is 0.
            If m_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To m_TotalByZeirit.Count - 1
                    Dim CurData As New typTotalByZeirit
                    CurData = m_TotalByZeirit(i)
                    If Not blnHasuuOnly Then
                        ''  伝票単位の消費税計算
                        Select Case PI_TaxProcFl
                            ' DenUti takes the tax contained in the gross amount: KIN 3300 at rate
                            ' 10 gives 3300 × 10 / 110 = 300.
                            Case FKDef.genmTaxProcFl.DenUti
                                '内税
                                ZeigakuIp = CurData.KIN * CurData.ZEIRIT / (100 + CurData.ZEIRIT)
                            ' DenMeisaiSoto uses the summed line taxes as the slip tax, so
                            ' HasuuZei is 0 unless that sum has a fraction that rounding removes.
                            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                                '明細外税処理
                                ZeigakuIp = CurData.ZEI
                            ' DenSoto and any other method apply the rate to the net amount: KIN
                            ' 3000 at rate 10 gives 300.
                            Case Else
                                '外税
                                ZeigakuIp = CurData.KIN * CurData.ZEIRIT / 100
                        End Select
                    Else
                        ' With blnHasuuOnly, the existing IKKATUZEI is rounded again instead of
                        ' being recomputed from KIN.
                        ZeigakuIp = CurData.IKKATUZEI
                    End If

                    '消費税（行の合計値）
                    ZeigakuNew = CurData.ZEI

                    '消費税額(追加分)
                    ZeigakuIp = CDec(Com07.COM07_RoundDecimal(ZeigakuIp, 0, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), False))
                    KinTeki = ZeigakuIp - ZeigakuNew

                    CurData.IKKATUZEI = ZeigakuIp
                    CurData.HasuuZei = KinTeki

                    ' CurData is a copy of the structure element, so it must be stored back by
                    ' index for the change to persist.
                    m_TotalByZeirit(i) = CurData
                Next
            End If
            AutoCalcDenpyoZei = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Adds one line's amounts to the m_TotalByZeirit group with the same rate and tax code,
    ''' creating the group on first use. For example, lines (A, 10, 1000), (A, 8, 500) and (A, 10,
    ''' 2000) yield A-10 with KIN 3000 and A-8 with KIN 500. KAZEI_RM is kept from the first line of
    ''' each group.
    ''' </summary>
    Private Function AddToTotalByZeirit(PI_KazeiCd As String, PI_KazeiRm As String, PI_Zeirit As Integer, PI_Kin As Decimal,
                                        PI_Zeioff As Decimal, PI_LineZei As Decimal, ByRef PO_ErrMsg As String) As Integer
        AddToTotalByZeirit = -255
        Dim idx As Integer = -1

        Try
            If m_TotalByZeirit.Count > 0 Then
                For i As Integer = 0 To m_TotalByZeirit.Count - 1
                    If m_TotalByZeirit(i).ZEIRIT = PI_Zeirit AndAlso
                       m_TotalByZeirit(i).KAZEI_CD = PI_KazeiCd Then
                        idx = i
                        Exit For
                    End If
                Next
            End If

            Dim ToAdd As New typTotalByZeirit
            If idx = -1 Then
                ToAdd.Initialize()
                ToAdd.ZEIRIT = PI_Zeirit
                ToAdd.KAZEI_CD = PI_KazeiCd
                ToAdd.KAZEI_RM = PI_KazeiRm
                ToAdd.KIN = PI_Kin
                ToAdd.ZEIOFF = PI_Zeioff
                ToAdd.ZEI = PI_LineZei
                m_TotalByZeirit.Add(ToAdd)
            Else
                ' The element is read, changed and stored back because the list holds structure
                ' copies.
                ToAdd = m_TotalByZeirit(idx)
                ToAdd.KIN += PI_Kin
                ToAdd.ZEIOFF += PI_Zeioff
                ToAdd.ZEI += PI_LineZei
                m_TotalByZeirit(idx) = ToAdd
            End If

            AddToTotalByZeirit = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    ''
    ' <概　要>    行別消費税の自動計算
    '
    ' <関　数>    AutoCalc_LineZei(
    '                 PI_Kin As Decimal,               (I)消費税計算用金額
    '                 PI_TaxProcFl As genmTaxProcFl,   (I)消費税処理区分
    '                 PI_TaxHsuFl As genmTaxHsuFl,     (I)消費税端数処理区分
    '                 PI_Zeirit As Integer,            (I)消費税率
    '                 PO_Zeioff As Decimal,            (O)内税額
    '                 PO_Zei As Decimal,               (O)行別消費税
    '                 PO_ErrMsg As String              (O)エラーメッセージ
    '                 ) As Integer
    ' 戻り値        -255 = 例外エラー（オーバーフローを含む）
    '                0   = 正常終了
    ' <引　数>
    ' <備　考>
    Public Function AutoCalc_LineZei(PI_Kin As Decimal, PI_TaxProcFl As FKDef.genmTaxProcFl, PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                     PI_Zeirit As Integer, ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal, ByRef PO_ErrMsg As String) As Integer
        AutoCalc_LineZei = -255
        Dim blnEx As Boolean = False

        Dim ZeiOff = 0D           '内税額
        Dim Zeigaku = 0D          '消費税額

        Try
            '消費税計算
            Select Case PI_TaxProcFl
                ' DenUti passes Com07_Zeikbn.Uti and treats PI_Kin as tax-inclusive. The three
                ' external methods pass Soto and treat it as tax-exclusive. COM07_CalcZeiOff fills
                ' ZeiOff and Zeigaku using the rounding mode cast from PI_TaxHsuFl.
                Case FKDef.genmTaxProcFl.DenUti
                    '内税処理
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti,
                                           CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), ZeiOff, Zeigaku)
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    '外税処理
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto,
                                           CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), ZeiOff, Zeigaku)
                ' Any other processing flag means no tax: the whole amount is the tax-exclusive
                ' amount, and the tax is 0.
                Case Else
                    '対象外
                    ZeiOff = PI_Kin
                    Zeigaku = 0
            End Select

            ' A result beyond ±99,999,999,999 is treated the same as a Decimal OverflowException.
            If Zeigaku < -99999999999D OrElse Zeigaku > 99999999999D OrElse
               ZeiOff < -99999999999D OrElse ZeiOff > 99999999999D Then
                blnEx = True
                Exit Try
            End If
            AutoCalc_LineZei = 0
        Catch ex As OverflowException
            blnEx = True
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        Finally
            ' On overflow, both outputs are zeroed and a fixed message replaces PO_ErrMsg. On any
            ' other exception, the outputs keep whatever was computed before the failure.
            If blnEx Then
                Zeigaku = 0D
                ZeiOff = 0D
                '行別消費税の自動計算でオーバーフローしました。
                PO_ErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbNewLine &
                            "員数、重量、単価、原単価を確認して下さい。"
            End If
        End Try
        ' The outputs are assigned after the Try in every case, so callers receive a value even
        ' when the status is -255.
        PO_Zei = Zeigaku
        PO_Zeioff = ZeiOff
    End Function

    ''
    ' <概　要>    指定商品の最新（仕入日付の）仕入単価を取得する。
    '             内税の場合は単価に消費税を足す。
    '             検索条件
    '             * c06_denku.tanka_upd_fl <> 0
    '             * d31_sir_hd.den_ymd <= PI_GenkaKjnYmd（指定時）
    '             * d31_sir_hd.kaisya_cd = ログイン会社
    '             * d32_sir_bd.hin_cd = PI_HinCd
    '             * d32_sir_bd.tanka_fl = PI_TankaFl
    '             対象のデータが無い場合、PO_LastSirTnk = 0.0とする。
    '
    ' <関　数>    GetLastSirTnk(
    '               PI_HinCd As String,         （入力）検索対象商品コード
    '               PI_TaxProcFl As genmTaxProcFl,  （入力）消費税処理区分
    '               PI_Zeirit As Integer,           （入力）消費税率
    '               PI_TankaFl As genmTankaFl,      （入力）単価区分
    '               PI_GenkaKjnYmd As String,       （入力）原価計上基準年月日
    '               PO_LastSirTnk As Decimal,       （出力）最終仕入単価
    '               PO_ErrMsg As String             （出力）エラーメッセージ
    '             As Integer                        （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    ' <引　数>
    ' <備　考>
    Private Function GetLastSirTnk(PI_HinCd As String, PI_TaxProcFl As FKDef.genmTaxProcFl,
                                   PI_Zeirit As Integer, PI_TankaFl As FKDef.genmTankaFl,
                                   PI_GenkaKjnYmd As String,
                                   ByRef PO_LastSirTnk As Decimal, ByRef PO_ErrMsg As String) As Integer
        GetLastSirTnk = -255
        Dim intRet As Com01Def.Com01Err
        Dim sql As String
        Dim ds As DataSet = Nothing

        Try
            '実変数初期化
            PO_LastSirTnk = 0
            PO_ErrMsg = ""

            sql = ""
            ' TOP 1 with the ORDER BY below picks the newest purchase line: latest slip date
            ' first, then the highest data number, line number and sequence. Only that first row
            ' is read later.
            sql += "SELECT TOP 1 "
            sql += " SB.TANKA_ZEIOFF "
            sql += "FROM "
            sql += " D31_SIR_HD AS SH "
            sql += " INNER JOIN D32_SIR_BD AS SB ON "
            sql += "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            sql += "   SH.DATA_NO = SB.DATA_NO) "
            sql += " INNER JOIN C06_DENKU AS DN ON "
            sql += "  (SB.KAISYA_CD = DN.KAISYA_CD AND "
            sql += "   SB.DENKU_CD = DN.DENKU_CD) "
            sql += " INNER JOIN M42_SIRSK AS SR ON "
            sql += "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            sql += "   SH.SIRSK_CD = SR.SIRSK_CD) "
            sql += "WHERE "
            sql += " SB.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND "
            sql += " SB.TANKA_FL = " & CInt(PI_TankaFl) & " AND "
            ' Only purchase lines whose slip division has a non-zero TANKA_UPD_FL are considered.
            sql += " DN.TANKA_UPD_FL <> " & 0 & " AND "
            ' The date limit is added only when a reference date is given. The import passes the
            ' line's KAITOU_NOUKI, so a blank delivery date searches purchases of any date.
            If Not Trim(PI_GenkaKjnYmd) = "" Then
                sql += " SH.DEN_YMD <= '" & Replace(Com06.Com06_99toDD(PI_GenkaKjnYmd), "'", "''") & "' AND "
            End If
            sql += " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            sql += "ORDER BY "
            sql += " SH.DEN_YMD DESC, SH.DATA_NO DESC, SB.LINE_NO DESC, SB.MEI_SEQ DESC "

            ds = New DataSet
            intRet = FK01.gcnnMain.ExecuteAdapter(sql, ds, "")
            If intRet <> Com01Def.Com01Err.Ok Then
                ' Inv is treated as no matching purchase, giving status 0 and a price of 0.
                If intRet = Com01Def.Com01Err.Inv Then
                    '該当データ無し
                    GetLastSirTnk = 0
                    Exit Try
                Else
                    PO_ErrMsg = "最終仕入単価の取得に失敗しました。" & vbNewLine &
                       "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）"
                    Exit Try
                End If
            End If

            Dim lastsirtnk As Decimal = CType(ds.Tables(0).Rows(0)("TANKA_ZEIOFF"), Decimal)
            ' For DenUti, the stored tax-exclusive price is grossed up: 500 at rate 10 becomes 500
            ' × 1.1 = 550. The product is computed in Double and converted back to Decimal.
            If PI_TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                '内税の場合、単価に消費税を含める
                lastsirtnk = CType(lastsirtnk * (1 + PI_Zeirit / 100.0), Decimal)
            End If

            PO_LastSirTnk = lastsirtnk
            GetLastSirTnk = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''
    ' <概　要>    倉庫別平均仕入単価の計算
    '             倉庫別在庫マスタの期首残と指定期間内の在庫累計から計算します。
    '             平均単価＝在庫金額（税抜）/　在庫数 となります。
    ' <関　数>    CalcSoukoAvgTnk(
    '               PI_SoukoCd As String,           （入力）倉庫コード
    '               PI_HinCd As String,             （入力）商品コード
    '               PI_TankaFl As genmTankaFl,      （入力）単価区分
    '               PI_IriSur As Decimal,           （入力）入数
    '               PI_TaxProcFl As genmTaxProcFl,  （入力）消費税処理区分
    '               PI_Zeirit As Integer,           （入力）消費税率
    '               PI_GenkaKjnYmd As String,       （入力）原価計上基準年月日
    '               PO_SoukoAvgTnk As Decimal,      （出力）倉庫別平均単価
    '               PO_ErrMsg As String             （出力）エラーメッセージ
    '             As Integer                        （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    '                                                     -150 = 対象外
    ' <引　数>
    ' <備　考>
    Private Function CalcSoukoAvgTnk(PI_SoukoCd As String, PI_HinCd As String,
                                     PI_TankaFl As FKDef.genmTankaFl, PI_IriSur As Decimal, PI_TaxProcFl As FKDef.genmTaxProcFl, PI_Zeirit As Integer, PI_GenkaKjnYmd As String,
                                     ByRef PO_SoukoAvgTnk As Decimal, ByRef PO_ErrMsg As String) As Integer
        CalcSoukoAvgTnk = -255
        Dim ZaikoYouhi As FKDef.genmZaikoYouhi
        Dim intRet As Integer
        Dim winRec As New FK11.gtypFK11ZaikoM
        Dim tmpcalcaccm As New FK11.gtypFK11RuikeiSum

        Try
            '実変数初期化
            PO_SoukoAvgTnk = 0
            PO_ErrMsg = ""

            '基本チェック
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            ' A blank warehouse or product code returns -150 with an average of 0, which the
            ' import uses for non-stock products.
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                '対象外
                CalcSoukoAvgTnk = -150
                Exit Try
            End If

            '在庫マスタの読み込み
            intRet = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, winRec, ZaikoYouhi, PO_ErrMsg, 0D)
            ' Status 15 from the stock master read is accepted along with 0, and any other status
            ' exits at -255.
            Select Case intRet
                Case 0, 15
                Case Else
                    '取得エラー
                    Exit Try
            End Select

            '在庫残（繰越分を含む）と指定期間内の倉庫別集計(在庫累計）からの集計
            intRet = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, winRec.ST_KAZN_YMD, PI_GenkaKjnYmd, tmpcalcaccm, PO_ErrMsg, "", 0, True)
            If intRet < 0 Then
                Exit Try
            End If

            '在庫残（繰越分を含む）と指定期間内の倉庫別集計(在庫累計）を合算して単価計算
            Dim SoukoAvgTnk As Decimal
            ' Average = (opening amount + period amount) / (opening quantity + period quantity).
            ' For example, (10000 + 5000) / (10 + 5) = 1000. A zero total quantity gives 0 instead
            ' of dividing by zero.
            If winRec.ST_KAZN_SUR + tmpcalcaccm.SUR = 0 Then
                'ゼロ除算回避
                SoukoAvgTnk = 0
            Else
                SoukoAvgTnk = (winRec.ST_KAZN_KIN_NUKI + tmpcalcaccm.ZEIOFF) /
                              (winRec.ST_KAZN_SUR + tmpcalcaccm.SUR)
            End If

            If PI_TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                SoukoAvgTnk = CType(SoukoAvgTnk * (1 + PI_Zeirit / 100.0), Decimal)
            End If
            ' The average is rounded to FK01.gKetaTANKA_SYOSU_CALC decimals with UpDown mode. For
            ' case prices it is then multiplied by PI_IriSur.
            SoukoAvgTnk = CDec(Com07.COM07_RoundDecimal(SoukoAvgTnk, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))
            If PI_TankaFl = FKDef.genmTankaFl.parCase Then
                SoukoAvgTnk *= PI_IriSur
            End If

            PO_SoukoAvgTnk = SoukoAvgTnk
            CalcSoukoAvgTnk = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try

    End Function

    ''
    ' <概　要>    原価金額の自動計算
    '
    ' <関　数>    AutoCalc_Genka(
    '                 PI_Sur As Decimal,               (I)数量
    '                 PI_GenTanka As Decimal,          (I)原単価
    '                 PI_KngHsuFl As genmKngHsuFl      (I)金額端数処理区分
    '                 PO_Genka As Decimal,             (O)原価金額
    '                 PO_ErrMsg As String              (O)エラーメッセージ
    '                 ) As Integer                     (戻)終了ステータス
    '                                                    -255 = 例外エラー（オーバーフローを含む）
    '                                                    0    = 正常終了
    ' <引　数>
    ' <備　考>
    Public Function AutoCalc_Genka(PI_Sur As Decimal, PI_GenTanka As Decimal, PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Genka As Decimal, ByRef PO_ErrMsg As String) As Integer
        AutoCalc_Genka = -255
        Dim blnEx As Boolean = False
        Dim Genka As Decimal = 0

        Try
            '原価計算
            Genka = CDec(Com07.COM07_RoundDecimal(PI_Sur * PI_GenTanka, 0, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), False))

            ' Genka is SUR × GENTANKA rounded to whole units with the mode from KNG_HSU_FL. For
            ' example, 3 × 120.5 = 361.5 becomes 361 or 362 depending on that mode. A result
            ' beyond ±99,999,999,999 is reported like an overflow.
            If Genka < -99999999999D OrElse Genka > 99999999999D Then
                blnEx = True
                Exit Try
            End If

            AutoCalc_Genka = 0
        Catch ex As OverflowException
            blnEx = True
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        Finally
            If blnEx Then
                Genka = 0D
                '原価の自動計算でオーバーフローしました。
                PO_ErrMsg = "原価の自動計算でオーバーフローしました。" & vbNewLine &
                            "数量、原単価を確認して下さい。"
            End If
        End Try
        ' Assigned after the Try, so the caller receives 0 after an overflow.
        PO_Genka = Genka
    End Function

    ''
    ' <概　要>    エラーログリストに行単位でエラーを追加
    '
    ' <関　数>    AddToImpErrLst(
    '               PO_ImpErrLst As List(Of typImpErr),     （入力/出力)エラー格納配列
    '               PI_LineNo As Integer,                   （入力）行No.
    '               PI_ErrMsg As String                     （入力）エラーメッセージ
    '               )
    ' <引　数>
    ' <備　考>
    Private Sub AddToImpErrLst(ByRef PO_ImpErrLst As List(Of typImpErr), PI_LineNo As Integer, PI_ErrMsg As String)
        Dim winErrData As New typImpErr
        Dim idx As Integer = -1

        winErrData.Initialize()
        ' Messages are merged by row number, so a row with several problems produces one log
        ' heading. A row already listed just gets another message.
        For i As Integer = 0 To PO_ImpErrLst.Count - 1
            If PO_ImpErrLst(i).LineNo = PI_LineNo Then
                idx = i
                Exit For
            End If
        Next
        If idx = -1 Then
            winErrData.LineNo = PI_LineNo
            winErrData.Errors.Add(PI_ErrMsg)
            PO_ImpErrLst.Add(winErrData)
        Else
            ' The indexer returns a copy of the structure, but its Errors field refers to the same
            ' List, so adding through the copy updates the stored entry.
            PO_ImpErrLst(idx).Errors.Add(PI_ErrMsg)
        End If
    End Sub
    ''
    ' <概　要>    カートリストの削除・更新
    '
    ' <関　数>    DeleteCartList(
    '               PI_frmSyori As FRM_COM09_001,    （入力）処理画面
    '               PO_ErrMsg As String             （出力）エラーメッセージ
    '             As Integer                        （戻値）終了ステータス
    '                                                     -255 = 例外エラー
    '                                                     0    = 正常終了
    '                                                     100  = ユーザーキャンセル
    ' <引　数>
    ' <備　考>
    Private Function DeleteCartList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer
        DeleteCartList = -255
        Dim sbSql As New StringBuilder
        Dim intWork As Integer
        Dim dsCartList As DataSet
        Dim JyuHim As New List(Of String)       '受注品目カートリスト
        Dim JyuSHim As New List(Of String)      '受注選択品目カートリスト
        Try
            PO_ErrMsg = ""
            PI_frmSyori.ShowProgress(2, 0, m_JyuHdLst.Count)

            'カートリストから「取込」状態を削除・更新する
            With ImportDataSet.Tables(0)
                ' Every imported row is processed here, not only those that produced slips, and
                ' each row's SYORI_FL decides the action.
                For i As Integer = 0 To .Rows.Count - 1
                    sbSql.Length = 0
                    sbSql.AppendLine("SELECT RECORD_NO FROM App_BB11_CartList WHERE RECORD_NO = '" & Replace(CStr(.Rows(i)("RECORD_NO")), "'", "''") & "' ")
                    dsCartList = New DataSet
                    'カートリストの同一レコードを読込む
                    intWork = FK01.gcnnMain.ExecuteAdapter(sbSql.ToString, dsCartList, "")
                    Select Case intWork
                        Case Com01Def.Com01Err.LockErr '障害
                            PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（レコードNo= " & CStr(.Rows(i)("RECORD_NO")) & "）"
                            Exit Try
                        Case Com01Def.Com01Err.Ok
                            '続行
                        Case Com01Def.Com01Err.Inv
                            PO_ErrMsg = "他の端末または他の処理により削除されています（レコードNo= " & CStr(.Rows(i)("RECORD_NO")) & "）"
                            Exit Try
                        Case Else
                            PO_ErrMsg = "カートリストのロックに失敗しました（レコードNo= " & CStr(.Rows(i)("RECORD_NO")) & "）"
                            Exit Try
                    End Select
                    dsCartList.Dispose()
                    dsCartList = Nothing

                    ' Torikomi rows get STATE 3, Del rows are deleted, and Cancel rows get STATE
                    ' 9. Rows with any other flag are left unchanged.
                    Select Case CType(.Rows(i)("SYORI_FL"), enmSyoriFl)
                        Case enmSyoriFl.Torikomi
                            sbSql.Length = 0
                            sbSql.AppendLine("UPDATE App_BB11_CartList SET STATE = 3 WHERE RECORD_NO = '" & Replace(CStr(.Rows(i)("RECORD_NO")), "'", "''") & "'")
                            intWork = FK01.gcnnMain.RunSql(sbSql.ToString, 0)
                            If intWork <> Com01Def.Com01Err.Ok Then
                                PO_ErrMsg = "カートリストの状況の更新に失敗しました"
                                Exit Try
                            End If
                        Case enmSyoriFl.Del
                            sbSql.Length = 0
                            sbSql.AppendLine("DELETE FROM App_BB11_CartList WHERE RECORD_NO = '" & Replace(CStr(.Rows(i)("RECORD_NO")), "'", "''") & "'")
                            intWork = FK01.gcnnMain.RunSql(sbSql.ToString, 0)
                            If intWork <> Com01Def.Com01Err.Ok Then
                                PO_ErrMsg = "カートリストの削除に失敗しました"
                                Exit Try
                            End If
                            ' CartLstDel is counted only when the raw flag value is 10, while
                            ' CartLstCancel counts every Cancel row.
                            If CInt(.Rows(i)("SYORI_FL")) = 10 Then
                                m_SyoriCnt.CartLstDel += 1
                            End If

                        Case enmSyoriFl.Cancel
                            sbSql.Length = 0
                            sbSql.AppendLine("UPDATE App_BB11_CartList SET STATE = 9 WHERE RECORD_NO = '" & Replace(CStr(.Rows(i)("RECORD_NO")), "'", "''") & "'")
                            intWork = FK01.gcnnMain.RunSql(sbSql.ToString, 0)
                            If intWork <> Com01Def.Com01Err.Ok Then
                                PO_ErrMsg = "カートリストの状況の更新に失敗しました"
                                Exit Try
                            End If
                            m_SyoriCnt.CartLstCancel += 1
                    End Select
                    ' Cancel is checked after each row's update. A result of 100 ends the loop,
                    ' and DataImportJyu then rolls back all slips and cart changes.
                    PI_frmSyori.ShowProgress(3, i + 1, .Rows.Count)
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked Then
                        DeleteCartList = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End With

            DeleteCartList = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

End Module
