' Builds accounting journal entries for four transaction groups: sales receivables, receipts,
' purchases and payments. It can update the source headers, records an update log and writes a
' journal text file, all inside one database transaction. SiwakeProc drives the run in a fixed
' order: clear the work tables through Delete_WF22_SIWAKE_XXX_All, build and adjust work data per
' group, read it into the shared g_*Siwake arrays, apply compound-entry merging, then group the
' lines. The public fields carry user choices into the run, so they must be set before SiwakeProc
' is called. Every failure jumps to FINISH, and the Finally block undoes all database changes,
' including the work-table deletes, unless Commit was reached.
Partial Module MDL_F22_001

#Region "コーディング向け定数"

    ''' <summary>
    ''' These are the five progress labels: work data creation, debit/credit amount setting, work
    ''' data totalling, data update and journal text output. SiwakeProc passes them to the status
    ''' form as indexes 0 to 4 in this order.
    ''' </summary>
    Private Const C_NOTICE_MAKE_WK As String = "ワークデータ作成"
    Private Const C_NOTICE_SET_KIN As String = "借方/貸方金額設定"
    Private Const C_NOTICE_READ_WK As String = "ワークデータ集計"
    Private Const C_NOTICE_UPDATE_DB As String = "ふくろうデータ更新"
    Private Const C_NOTICE_WRITE_TXT As String = "仕訳テキスト出力"

    ''' <summary>
    ''' These are the voucher line markers. The first line of a multi-line voucher and a single-line
    ''' voucher both get "*", while middle and last lines get a blank, so by these values only the
    ''' line that opens a voucher carries a mark.
    ''' </summary>
    Private Const C_DENPYO_FL_FIRST As String = "*"
    Private Const C_DENPYO_FL_MIDDLE As String = " "
    Private Const C_DENPYO_FL_LAST As String = " "
    Private Const C_DENPYO_FL_ALONE As String = "*"

    ''' <summary>
    ''' Voucher numbers use 6 digits.
    ''' </summary>
    Private Const C_DEN_NO_KETA As Integer = 6

    ''' <summary>
    ''' Amounts use 11 digits and tax amounts use 10 digits, so the tax width is one digit narrower
    ''' than the amount width.
    ''' </summary>
    Private Const C_KIN_KETA As Integer = 11
    Private Const C_ZEI_KETA As Integer = 10

    ''' <summary>
    ''' Text output uses a comma between fields and a double quote as the enclosing character.
    ''' C_CHR_KAKOMI_OTHER holds a single quote as a second enclosing character.
    ''' </summary>
    Private Const C_CHR_SEPARATER As String = ","
    Private Const C_CHR_KAKOMI_MOJI As String = """"
    Private Const C_CHR_KAKOMI_OTHER As String = "'"

#Region "売掛金の仕訳の場合の定数"

    ''' <summary>
    ''' The tax-calculation flag has two values: a blank means the row is not counted and "1" means
    ''' it is counted. Every C_URI_ and C_SIR_ ZEIKEISAN constant below is set to one of these two.
    ''' </summary>
    Private Const C_ZEIKEISAN_BLANK As String = " "
    Private Const C_ZEIKEISAN_ON As String = "1"

    '--------------------------------------------
    '           |   BikoQt.仕訳備考数量が残る場合
    '--------------------------------------------
    '伝票単位   |          内            外
    'ZEIKEISAN |   通常     逆  |  通常     逆 
    '--------------------------------------------
    '課披集計しない項目に「します」を設定していた場合の計上ありフラグの値
    Private Const C_URI_ZEIKEISAN_DEN_IN_NRM As String = C_ZEIKEISAN_ON
    ''' <summary>
    ''' In the per-voucher rows, both 内 (IN) variants, normal and reversed, are "1". Both 外 (OUT)
    ''' variants are blank. The table above lays out this split by 内/外 and normal/reversed.
    ''' </summary>
    Private Const C_URI_ZEIKEISAN_DEN_IN_REV As String = C_ZEIKEISAN_ON
    Private Const C_URI_ZEIKEISAN_DEN_OUT_NRM As String = C_ZEIKEISAN_BLANK           '伝票単位賞品は集計対象外
    Private Const C_URI_ZEIKEISAN_DEN_OUT_REV As String = C_ZEIKEISAN_BLANK           '伝票単位賞品は集計対象外
    '請求単位の計上ありフラグの値
    Private Const C_URI_ZEIKEISAN_SEIQ_NRM As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    ''' <summary>
    ''' In the per-billing group, only the TAX variant is "1". The normal and reversed variants are
    ''' blank.
    ''' </summary>
    Private Const C_URI_ZEIKEISAN_SEIQ_REV As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    Private Const C_URI_ZEIKEISAN_SEIQ_TAX As String = C_ZEIKEISAN_ON                '請求単位消費税
    '請求単位消費税のみの計上ありフラグの値
    Private Const C_URI_ZEIKEISAN_SEIQ_TYOSEI_NRM As String = C_ZEIKEISAN_BLANK      '請求単位消費税の調整は集計対象外
    Private Const C_URI_ZEIKEISAN_SEIQ_TYOSEI_REV As String = C_ZEIKEISAN_BLANK      '請求単位消費税の調整は集計対象外
    ''' <summary>
    ''' The billing tax-adjustment group follows the same pattern: only TAX is "1". The NONE group
    ''' below has no TAX variant, so both of its values are blank.
    ''' </summary>
    Private Const C_URI_ZEIKEISAN_SEIQ_TYOSEI_TAX As String = C_ZEIKEISAN_ON         '請求単位消費税の調整
    '請求単位の計上なしフラグの値
    Private Const C_URI_ZEIKEISAN_NONE_NRM As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    Private Const C_URI_ZEIKEISAN_NONE_REV As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    '伝票単位の合計の行
    Private Const C_URI_ZEIKEISAN_GOKEI_NRM As String = C_ZEIKEISAN_ON                '合計は集計対象
    ''' <summary>
    ''' All three total-row variants (normal, reversed, tax) are "1", so total rows are always
    ''' counted.
    ''' </summary>
    Private Const C_URI_ZEIKEISAN_GOKEI_REV As String = C_ZEIKEISAN_ON                '合計は集計対象
    Private Const C_URI_ZEIKEISAN_GOKEI_TAX As String = C_ZEIKEISAN_ON               '合計は集計対象

#End Region

#Region "仕入金の仕訳の場合の定数"

    '--------------------------------------------
    '           |   BikoQt.仕訳備考数量が残る場合
    '--------------------------------------------
    '伝票単位   |          内            外
    'ZEIKEISAN |   通常     逆  |  通常     逆 
    '--------------------------------------------
    '課披集計しない項目に「します」を設定していた場合の計上ありフラグの値
    Private Const C_SIR_ZEIKEISAN_DEN_IN_NRM As String = C_ZEIKEISAN_ON
    ''' <summary>
    ''' The purchase constants match the sales constants value for value, with SIHA in place of
    ''' SEIQ. The per-voucher IN variants and all GOKEI variants are "1", the per-voucher OUT
    ''' variants are blank, and in each SIHA group only TAX is "1".
    ''' </summary>
    Private Const C_SIR_ZEIKEISAN_DEN_IN_REV As String = C_ZEIKEISAN_ON
    Private Const C_SIR_ZEIKEISAN_DEN_OUT_NRM As String = C_ZEIKEISAN_BLANK           '伝票単位賞品は集計対象外
    Private Const C_SIR_ZEIKEISAN_DEN_OUT_REV As String = C_ZEIKEISAN_BLANK           '伝票単位賞品は集計対象外
    '請求単位の計上ありフラグの値
    Private Const C_SIR_ZEIKEISAN_SIHA_NRM As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    Private Const C_SIR_ZEIKEISAN_SIHA_REV As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    Private Const C_SIR_ZEIKEISAN_SIHA_TAX As String = C_ZEIKEISAN_ON               '請求単位消費税
    '請求単位消費税のみの計上ありフラグの値
    Private Const C_SIR_ZEIKEISAN_SIHA_TYOSEI_NRM As String = C_ZEIKEISAN_BLANK      '請求単位消費税の調整は集計対象外
    Private Const C_SIR_ZEIKEISAN_SIHA_TYOSEI_REV As String = C_ZEIKEISAN_BLANK      '請求単位消費税の調整は集計対象外
    Private Const C_SIR_ZEIKEISAN_SIHA_TYOSEI_TAX As String = C_ZEIKEISAN_ON         '請求単位消費税の調整
    '請求単位の計上なしフラグの値
    Private Const C_SIR_ZEIKEISAN_NONE_NRM As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    Private Const C_SIR_ZEIKEISAN_NONE_REV As String = C_ZEIKEISAN_BLANK             '請求単位賞品は集計対象外
    '伝票単位の合計の行
    Private Const C_SIR_ZEIKEISAN_GOKEI_NRM As String = C_ZEIKEISAN_ON              '合計は集計対象
    Private Const C_SIR_ZEIKEISAN_GOKEI_REV As String = C_ZEIKEISAN_ON              '合計は集計対象
    Private Const C_SIR_ZEIKEISAN_GOKEI_TAX As String = C_ZEIKEISAN_ON              '合計は集計対象

#End Region

#End Region

#Region "パブリック定数"


#End Region

#Region "パブリック変数"

    '仕訳用配列
    Public g_UriSiwake() As gtypSiwakeRec
    ''' <summary>
    ''' These are the journal line arrays for sales, receipts and purchases, plus the grouped array
    ''' g_SiwakeByKessan. SiwakeProc resets each one to a single slot at index 0 at the start of a
    ''' run. Its empty-result test treats Length &lt;= 1 as an array with no entries.
    ''' </summary>
    Public g_NykSiwake() As gtypSiwakeRec
    Public g_SirSiwake() As gtypSiwakeRec
    Public g_SiwakeByKessan() As gtypSiwakeByKessan

    '処理ステップ情報
    Private m_Step_MakeWk As typStepInfo
    ''' <summary>
    ''' These are the step records for the work, amount, update and text phases. SiwakeProc calls
    ''' SetStepInfo right after clearing the work tables and before any of these phases run.
    ''' </summary>
    Private m_Step_SetKin As typStepInfo
    Private m_Step_UpdateDb As typStepInfo
    Private m_Step_WriteTxt As typStepInfo

    'ユーザー入力定数
    Public g_nOutKbn As genmOutKbn = genmOutKbn.Mi
    ''' <summary>
    ''' The output kind defaults to Mi. Only under Mi does SiwakeProc write back to the source
    ''' headers and run the reversed-record read pass. The date range and the text file path start
    ''' empty.
    ''' </summary>
    Public g_sDenYmdFr As String = ""
    Public g_sDenYmdTo As String = ""
    Public g_sSiwakeTxt_FullPath As String = ""

    'テキストヘッダ書出フラグ
    Public g_bNeedTxtHeader As Boolean = False

    '各区分の転記区分
    Public g_nUriTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    ''' <summary>
    ''' This is the posting mode per group. None skips that group in work-data creation, reading and
    ''' header updates. Denpyo, DayGrp, ToriskGrp and Gokei each select the matching ReadWkData_*_1
    ''' to _4 routine.
    ''' </summary>
    Public g_nNykTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nSirTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nShaTenkiKbn As genmTenkiKbn = genmTenkiKbn.None

    '各区分の複合仕訳フラグ
    Public g_bUriFukugou As Boolean = False
    ''' <summary>
    ''' These are the compound-entry switches. The sales and payment arrays are merged with
    ''' Fukugou_KariKmk, and the receipt and purchase arrays with Fukugou_KasiKmk. Merging happens
    ''' only after every group has been read.
    ''' </summary>
    Public g_bNykFukugou As Boolean = False
    Public g_bSirFukugou As Boolean = False
    Public g_bShaFukugou As Boolean = False

    '各区分の摘要出力区分
    Public g_nUriTekiyou As genmTekiyou = genmTekiyou.DataNo
    ''' <summary>
    ''' This is the description output mode for each group, and every group defaults to DataNo.
    ''' </summary>
    Public g_nNykTekiyou As genmTekiyou = genmTekiyou.DataNo
    Public g_nSirTekiyou As genmTekiyou = genmTekiyou.DataNo
    Public g_nShaTekiyou As genmTekiyou = genmTekiyou.DataNo

    '和暦補正値
    Public g_nWarekiHosei As Integer = 0

    '摘要設定画面（FRM_F22_003）とやりとりする伝票種類名と摘要出力区分
    Public g_sDenBnrNm As String = ""
    ''' <summary>
    ''' These two values are exchanged with the description settings screen FRM_F22_003: the voucher
    ''' kind name, and the description mode chosen for that kind.
    ''' </summary>
    Public g_nTekiyou As genmTekiyou = genmTekiyou.DataNo

#End Region


#Region "仕訳処理"

    ''' <summary>
    ''' 仕訳処理
    ''' </summary>
    ''' <param name="PI_OwnerForm">(INPUT)オーナーフォーム</param>
    ''' <param name="PI_SyoriTime">(INPUT)処理日時</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks></remarks>
    Public Function SiwakeProc( _
        ByVal PI_OwnerForm As Form, _
        ByVal PI_SyoriTime As String, _
        ByRef PO_ErrMsg As String _
    ) As Integer

        ' The result starts at -255, so any path that leaves without setting another code reports
        ' failure, including a caught exception. Other results are 0 for success, -100 when a
        ' sub-step returned -100, and 15 when no group produced entries.
        SiwakeProc = -255

        '制御変数（ロールバック用）
        Dim bInTransaction As Boolean = False

        'フォーム制御用
        Dim frmStatus As FRM_COM09_001 = Nothing

        'Com01戻り値
        Dim com01Err As Com01Def.Com01Err

        Dim nRtn As Integer
        ' Every failure inside this block leaves through GoTo FINISH or the Catch, never by
        ' returning directly, so the Finally block always decides about rollback.
        Try
            PO_ErrMsg = ""

            ' Each array is resized to a single empty slot, so entries from an earlier run never
            ' carry over. The no-data check further down depends on this starting Length of 1.
            ReDim g_UriSiwake(0)
            ReDim g_NykSiwake(0)
            ReDim g_SirSiwake(0)
            ReDim g_ShaSiwake(0)
            ReDim g_SiwakeByKessan(0)

            ' The array is declared with upper bound 4, which gives exactly five labels. They are
            ' passed to the status form together with the owner form.
            Dim ste(4) As String
            ste(0) = C_NOTICE_MAKE_WK
            ste(1) = C_NOTICE_SET_KIN
            ste(2) = C_NOTICE_READ_WK
            ste(3) = C_NOTICE_UPDATE_DB
            ste(4) = C_NOTICE_WRITE_TXT
            frmStatus = New FRM_COM09_001(PI_OwnerForm, True, ste)

            ' Everything after this line runs in one transaction, including the work-table
            ' deletes. bInTransaction becomes True only after BeginTrans returns Ok, so a failed
            ' start triggers no rollback.
            com01Err = gcnnMain.BeginTrans
            If com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo FINISH
            End If
            bInTransaction = True

            ' The work tables are cleared first, so the MakeWkData steps start from empty tables.
            ' If the run fails later, the rollback restores the rows that were deleted here.
            nRtn = Delete_WF22_SIWAKE_XXX_All(PO_ErrMsg)
            If nRtn <> 0 Then
                GoTo FINISH
            End If

            ' The step information is set once, after the deletes and before any work-data step.
            nRtn = SetStepInfo(PO_ErrMsg)
            If nRtn <> 0 Then
                GoTo FINISH
            End If

            ' Work data is built for each group whose posting mode is not None, in the order
            ' sales, receipts, purchases, payments. Any nonzero result stops the run. A result of
            ' -100 is kept as the return code, and any other failure leaves -255.
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                nRtn = MakeWkData_Uri(frmStatus, PO_ErrMsg)
                If nRtn <> 0 Then
                    If nRtn = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo FINISH
                End If
            End If

            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                nRtn = MakeWkData_Nyk(frmStatus, PO_ErrMsg)
                If nRtn <> 0 Then
                    If nRtn = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo FINISH
                End If
            End If

            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nRtn = MakeWkData_Sir(frmStatus, PO_ErrMsg)
                If nRtn <> 0 Then
                    If nRtn = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo FINISH
                End If
            End If

            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                nRtn = MakeWkData_Sha(frmStatus, PO_ErrMsg)
                If nRtn <> 0 Then
                    If nRtn = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo FINISH
                End If
            End If

            ' Only the sales and purchase groups have an UpdateWkData step. It runs after all four
            ' groups' work data exist. Failures here always leave -255, because -100 is not
            ' checked.
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                nRtn = UpdateWkData_Uri(frmStatus, PO_ErrMsg)
                If nRtn <> 0 Then
                    GoTo FINISH
                End If
            End If

            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nRtn = UpdateWkData_Sir(frmStatus, PO_ErrMsg)
                If nRtn <> 0 Then
                    GoTo FINISH
                End If
            End If


            '売掛金の仕訳配列にレコードを追加
            '赤黒転記区分が「あり」であれば
            '通常レコードと赤黒反転レコードとに分けて転記を行う。
            Select Case g_nUriTenkiKbn
                ' When the output kind is Mi and red/black posting is Ari, the reversed pass
                ' (True) runs before the normal pass (False); otherwise only the normal pass runs.
                ' Unlike the work-data steps, only negative results stop the run here, so a
                ' positive return counts as success.
                Case genmTenkiKbn.Denpyo
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Uri_1_Denpyo(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Uri_1_Denpyo(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                ' The day-grouped variant follows the same two-pass order, with the reversed pass
                ' first and the normal pass second.
                Case genmTenkiKbn.DayGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Uri_2_DayGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Uri_2_DayGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                ' Grouping by business partner uses the same two-pass order.
                Case genmTenkiKbn.ToriskGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Uri_3_ToriskGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Uri_3_ToriskGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                ' The totals variant uses the same two-pass order.
                Case genmTenkiKbn.Gokei
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Uri_4_Gokei(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Uri_4_Gokei(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case Else
                    'ここには来ない
            End Select

            '入金金の仕訳配列にレコードを追加
            '赤黒転記区分が「あり」であれば
            '通常レコードと赤黒反転レコードとに分けて転記を行う。
            Select Case g_nNykTenkiKbn
                ' Receipts follow exactly the sales pattern. Each ReadWkData_Nyk variant runs a
                ' reversed pass first only under Mi with red/black posting Ari.
                Case genmTenkiKbn.Denpyo
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Nyk_1_Denpyo(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Nyk_1_Denpyo(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.DayGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Nyk_2_DayGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Nyk_2_DayGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.ToriskGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Nyk_3_ToriskGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Nyk_3_ToriskGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.Gokei
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Nyk_4_Gokei(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Nyk_4_Gokei(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case Else
                    'ここには来ない
            End Select

            '仕入金の仕訳配列にレコードを追加
            '赤黒転記区分が「あり」であれば
            '通常レコードと赤黒反転レコードとに分けて転記を行う。
            Select Case g_nSirTenkiKbn
                ' Purchases repeat the same four-mode, two-pass structure with the ReadWkData_Sir
                ' variants.
                Case genmTenkiKbn.Denpyo
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sir_1_Denpyo(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sir_1_Denpyo(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.DayGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sir_2_DayGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sir_2_DayGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.ToriskGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sir_3_ToriskGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sir_3_ToriskGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.Gokei
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sir_4_Gokei(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sir_4_Gokei(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case Else
                    'ここには来ない
            End Select

            '支払金の仕訳配列にレコードを追加
            '赤黒転記区分が「あり」であれば
            '通常レコードと赤黒反転レコードとに分けて転記を行う。
            Select Case g_nShaTenkiKbn
                ' Payments repeat the structure with the ReadWkData_Sha variants. This is the last
                ' read step before the empty check.
                Case genmTenkiKbn.Denpyo
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sha_1_Denpyo(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sha_1_Denpyo(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.DayGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sha_2_DayGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sha_2_DayGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.ToriskGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sha_3_ToriskGrp(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sha_3_ToriskGrp(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case genmTenkiKbn.Gokei
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = ReadWkData_Sha_4_Gokei(frmStatus, True, PO_ErrMsg)
                        If nRtn < 0 Then
                            If nRtn = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo FINISH
                        End If
                    End If
                    nRtn = ReadWkData_Sha_4_Gokei(frmStatus, False, PO_ErrMsg)
                    If nRtn < 0 Then
                        If nRtn = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo FINISH
                    End If
                Case Else
                    'ここには来ない
            End Select

            ' After ReDim (0), each array has Length 1, so Length <= 1 in all four arrays means no
            ' read step added anything. For example, if sales and receipts are enabled but both
            ' read zero rows, every length stays 1 and the result is 15. The Finally rollback then
            ' also undoes the work-table changes.
            If g_UriSiwake.Length <= 1 AndAlso g_NykSiwake.Length <= 1 AndAlso g_SirSiwake.Length <= 1 AndAlso g_ShaSiwake.Length <= 1 Then
                SiwakeProc = 15
                PO_ErrMsg = "出力対象のデータがありません。"
                GoTo FINISH
            End If

            '複合仕訳処理
            If g_bUriFukugou Then
                ' Merging runs only after the empty check has passed and before the grouping step,
                ' so the grouping works on merged lines.
                nRtn = Fukugou_KariKmk(g_UriSiwake, PO_ErrMsg)
                If nRtn <> 0 Then
                    GoTo FINISH
                End If
            End If

            If g_bNykFukugou Then
                nRtn = Fukugou_KasiKmk(g_NykSiwake, PO_ErrMsg)
                If nRtn <> 0 Then
                    GoTo FINISH
                End If
            End If

            ' The purchase and receipt arrays share Fukugou_KasiKmk. The sales and payment arrays
            ' share Fukugou_KariKmk.
            If g_bSirFukugou Then
                nRtn = Fukugou_KasiKmk(g_SirSiwake, PO_ErrMsg)
                If nRtn <> 0 Then
                    GoTo FINISH
                End If
            End If

            If g_bShaFukugou Then
                nRtn = Fukugou_KariKmk(g_ShaSiwake, PO_ErrMsg)
                If nRtn <> 0 Then
                    GoTo FINISH
                End If
            End If

            '仕訳備考で分割した仕訳行をまとめる
            nRtn = MakeSiwakeByKessan(PO_ErrMsg)
            ' The grouping runs once for all groups, after every compound merge has finished. A
            ' failure here stops the run before any source header is touched.
            If nRtn <> 0 Then
                GoTo FINISH
            End If

            '参考出力の場合は更新処理を行わない
            If g_nOutKbn = genmOutKbn.Mi Then
                '売掛金の転記区分が「しない」ではなければ...
                If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                    ' For sales with red/black posting Ari, three updates run in order: the
                    ' headers, the header log, and then the Off update. Purchases follow the same
                    ' three-step order. Receipts and payments have only the first two steps.
                    nRtn = Update_D11_URI_HD_All(frmStatus, PO_ErrMsg)
                    If nRtn <> 0 Then
                        GoTo FINISH
                    End If
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = Update_DR11_URI_HD_LOG_All(frmStatus, PO_ErrMsg)
                        If nRtn <> 0 Then
                            GoTo FINISH
                        End If
                        nRtn = Update_D11_URI_HD_All_Off(frmStatus, PO_ErrMsg)
                        If nRtn <> 0 Then
                            GoTo FINISH
                        End If
                    End If
                End If

                ' Receipts update their headers and, under red/black posting Ari, their header
                ' log. There is no Off step for receipts.
                If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                    nRtn = Update_D71_NYUKN_HD_All(frmStatus, PO_ErrMsg)
                    If nRtn <> 0 Then
                        GoTo FINISH
                    End If
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = Update_DR71_NYUKN_HD_LOG_All(frmStatus, PO_ErrMsg)
                        If nRtn <> 0 Then
                            GoTo FINISH
                        End If
                    End If
                End If

                If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                    nRtn = Update_D31_SIR_HD_All(frmStatus, PO_ErrMsg)
                    If nRtn <> 0 Then
                        GoTo FINISH
                    End If
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = Update_DR31_SIR_HD_LOG_All(frmStatus, PO_ErrMsg)
                        If nRtn <> 0 Then
                            GoTo FINISH
                        End If
                        nRtn = Update_D31_SIR_HD_All_Off(frmStatus, PO_ErrMsg)
                        If nRtn <> 0 Then
                            GoTo FINISH
                        End If
                    End If
                End If

                ' Payments update their headers and, under red/black posting Ari, their header
                ' log, with no Off step.
                If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                    nRtn = Update_D81_SHA_HD_All(frmStatus, PO_ErrMsg)
                    If nRtn <> 0 Then
                        GoTo FINISH
                    End If
                    If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        nRtn = Update_DR81_SHA_HD_LOG_All(frmStatus, PO_ErrMsg)
                        If nRtn <> 0 Then
                            GoTo FINISH
                        End If
                    End If
                End If

            End If

            ' The update-log insert and the text file creation run for every output kind, not only
            ' Mi.
            nRtn = Insert_C33_KOUSIN(frmStatus, PI_SyoriTime, PO_ErrMsg)
            If nRtn <> 0 Then
                GoTo FINISH
            End If

            '仕訳テキストファイルを作成
            nRtn = MakeSiwakeTxt(frmStatus, PI_SyoriTime, PO_ErrMsg)
            ' The text file is written before Commit, so a failure here also rolls back every
            ' database update made earlier in the run. A result of -100 from this step is passed
            ' up as the return code.
            If nRtn <> 0 Then
                If nRtn = -100 Then
                    SiwakeProc = -100
                End If
                GoTo FINISH
            End If

            ' bInTransaction is cleared right after Commit, so the Finally block skips the
            ' rollback on the success path.
            gcnnMain.Commit()
            bInTransaction = False

            SiwakeProc = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message gets the module type and the
            ' method name after the exception text. The return value stays -255, and the Finally
            ' block rolls back.
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = stk.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally

            ' A GoTo FINISH from inside the Try still runs this Finally block first. So every
            ' early exit after BeginTrans rolls back the whole run, including the work-table
            ' deletes and any header updates.
            If bInTransaction = True Then
                gcnnMain.RollBack()
                bInTransaction = False
            End If

            Try
                ' The status form is closed on every exit, successful or not. Any error raised
                ' while closing it is ignored.
                If Not frmStatus Is Nothing Then
                    frmStatus.Close()
                    frmStatus = Nothing
                End If
            Catch ex As Exception
                'すでに閉じていたりすればエラーになるが、
                'その場合は何もしない
            End Try

        End Try

' This label is reached both by GoTo and by normal fall-through after the Finally block. It
' returns whatever code was last assigned.
FINISH:
        Return SiwakeProc
    End Function

    ''' <summary>
    ''' ワークテーブル全体の削除
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUTPUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function Delete_WF22_SIWAKE_XXX_All(ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless all four deletes succeed. The caller stops the run on any
        ' nonzero value.
        Delete_WF22_SIWAKE_XXX_All = -255

        Dim com01Err As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            Dim sSql As String = ""

            'ワーク(売上)データ全部削除
            sSql = ""
            sSql += "DELETE" & " "
            sSql += "FROM WF22_SIWAKE_URI "
            com01Err = gcnnMain.RunSql(sSql, Nothing)
            Select Case com01Err
                Case Com01Def.Com01Err.Ok
                    'なにもしない
                Case Com01Def.Com01Err.LockErr
                    ' LockErr gets a message saying the data is being processed on this or another
                    ' terminal. Any other non-Ok result gets a generic update-failure message
                    ' naming the table group.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(売上))"
                    GoTo FINISH
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の更新に失敗しました。"
                    GoTo FINISH
            End Select

            'ワーク(入金)データ全部削除
            sSql = ""
            sSql += "DELETE" & " "
            sSql += "FROM WF22_SIWAKE_NYK "
            com01Err = gcnnMain.RunSql(sSql, Nothing)
            Select Case com01Err
                Case Com01Def.Com01Err.Ok
                    'なにもしない
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(入金))"
                    GoTo FINISH
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の更新に失敗しました。"
                    GoTo FINISH
            End Select


            'ワーク(仕入)データ全部削除
            sSql = ""
            sSql += "DELETE" & " "
            sSql += "FROM WF22_SIWAKE_SIR "
            com01Err = gcnnMain.RunSql(sSql, Nothing)
            Select Case com01Err
                Case Com01Def.Com01Err.Ok
                    'なにもしない
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(仕入))"
                    GoTo FINISH
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の更新に失敗しました。"
                    GoTo FINISH
            End Select

            'ワーク(支払)データ全部削除
            sSql = ""
            sSql += "DELETE" & " "
            sSql += "FROM WF22_SIWAKE_SHA "
            com01Err = gcnnMain.RunSql(sSql, Nothing)
            Select Case com01Err
                Case Com01Def.Com01Err.Ok
                    'なにもしない
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(奉行仕訳ワーク(支払))"
                    GoTo FINISH
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の更新に失敗しました。"
                    GoTo FINISH
            End Select

            ' Success is set only after the fourth delete returns Ok.
            Delete_WF22_SIWAKE_XXX_All = 0

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = stk.GetFrame(0)

            ' The message has the same format as in SiwakeProc: the exception text, a blank line,
            ' the module type and the method name. The return value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
        End Try

FINISH:
        ' Exit Function returns whatever value was last assigned to the function name, which is
        ' -255 on every failure path.
        Exit Function
    End Function

#End Region

End Module
