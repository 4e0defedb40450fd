' Looks up master records for the company in FK01.gstrKaiCd and returns them through public module
' fields instead of return values. Each FK02_Search_* function builds SQL text from its arguments.
' For a single-code lookup it runs the text through FK01.gcnnMain.ExecuteAdapter and copies the
' first row into the matching gusrFK02_* structure. With PI_ShowDisp True it stores the text in
' gstrFK02_Sql, sets genmFK02_Mode, and opens FRM_FK02_001 or FRM_FK02_002 modally, then reads
' gblnFK02_Select. Callers set any *CdTop or HinOut* fields first, call one search, and read its
' output before the next search of that kind overwrites it.
Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient


''' <summary>
''' All inputs and outputs sit in module-level fields shared by every caller. Each search therefore
''' overwrites the structure, mode, SQL text and selection flag left by the previous call of the
''' same kind. Read results straight after the call that produced them.
''' </summary>
Public Module FK02
    ' =========================================================================
    '     マスタ検索モジュールＩＮＴＥＲＦＡＣＥ
    '
    '       機能：マスタデータを参照する為のＩＮＴＥＲＦＡＣＥ
    '
    ' -------------------------------------------------------------------------
    '     作成: 2001.05.24
    '     更新：
    ' =========================================================================
    '-------------------------------------------------------------------------
    ' メンバー変数定義
    '-------------------------------------------------------------------------
    '   ダイアログに着ける共通題名(MDL_FK02で初期設定する)
    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"
    ''' <summary>
    ''' Every error message box below uses this constant as its caption, so the module name rather
    ''' than C_MSGBOX_TITLE appears on the dialog.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_FK02"

    '-------------------------------------------------------------------------
    ' ＩＮ・ＯＵＴデータ定義
    '-------------------------------------------------------------------------
    '   どこのマスタを参照するかを引き渡す。
    Public genmFK02_Mode As FK02Mode

    '   実行結果（ＯＫ，Ｃａｎｃｅｌ等）を受け取る。
    Public gblnFK02_Select As Boolean

    '   象徴コードを渡す
    Public gblnFK02_initCd As String

    '   参照データを引き渡す
    Public gstrFK02_Sql As String

    '   得意先,商品,仕入先,納入先,直送先データ
    Public gusrFK02_Toksk As gtypToksk_Rec
    ''' <summary>
    ''' FK02_Search_Seqsk fills this through SetTokskRec in Seqsk mode. Its SEQSK_* fields therefore
    ''' repeat the record's own TOKSK_* values instead of a joined parent's.
    ''' </summary>
    Public gusrFK02_Seqsk As gtypToksk_Rec
    ''' <summary>
    ''' FK02_Search_Sirsk fills this through SetSirskRec in Sirsk mode. Its SIHSK_* fields come from
    ''' the joined payee row aliased HR.
    ''' </summary>
    Public gusrFK02_Sirsk As gtypSirsk_Rec
    ''' <summary>
    ''' FK02_Search_Sihsk fills this through SetSirskRec with a mode other than Sirsk. Its SIHSK_*
    ''' fields are therefore copies of the row's own SIRSK_* values.
    ''' </summary>
    Public gusrFK02_Sihsk As gtypSirsk_Rec
    ''' <summary>
    ''' Besides holding a lookup result, this record carries TOKSK_CD and JIGYOU_CD to the dialog
    ''' when FK02_Search_Nounyusaki runs in show mode.
    ''' </summary>
    Public gusrFK02_Nounyu As gtypNounyu_Rec
    ''' <summary>
    ''' Besides holding a lookup result, this record carries SIRSK_CD and JIGYOU_CD to the dialog
    ''' when FK02_Search_Chokuso runs in show mode.
    ''' </summary>
    Public gusrFK02_Chokuso As gtypChokuso_Rec
    ''' <summary>
    ''' FK02_Search_Unsou fills only UNSOU_CD and UNSOU_NM here.
    ''' </summary>
    Public gusrFK02_Unsou As gtypUnsou_Rec
    ''' <summary>
    ''' FK02_Search_Soufu fills this from M36_SOUFU. SOUFU_KM is selected but not kept.
    ''' </summary>
    Public gusrFK02_Soufu As gtypSoufu_Rec
    ''' <summary>
    ''' FK02_Search_Hin fills this through SetHinRec. In show mode it instead receives the filter
    ''' settings (customer or supplier code, stock flag, currency, check and lock bits) before the
    ''' dialog opens.
    ''' </summary>
    Public gusrFK02_Hin As gtypHin_Rec
    ''' <summary>
    ''' FK02_Search_Tekiyou fills the code and two name fields here.
    ''' </summary>
    Public gusrFK02_Tekiyou As gtypTekiyou_Rec

    '更新情報データは各Clsより必要データを読み込み
    '   担当者,部門,事業所,倉庫,納品地区データ
    Public gusrFK02_Tanto As gtypTanto_Rec
    ''' <summary>
    ''' FK02_Search_Buka fills this. In show mode only JIGYOU_CD is preset, with the caller's office
    ''' code.
    ''' </summary>
    Public gusrFK02_Buka As gtypBuka_Rec
    ''' <summary>
    ''' FK02_Search_Jigyou fills the code, name and short name here.
    ''' </summary>
    Public gusrFK02_Jigyou As gtypJigyou_Rec
    ''' <summary>
    ''' FK02_Search_Souko fills this. In show mode JIGYOU_CD is preset before FRM_FK02_002 opens.
    ''' </summary>
    Public gusrFK02_Souko As gtypSouko_Rec
    ''' <summary>
    ''' Uses the generic classification record. FK02_Search_Tiku aliases TIKU_CD and TIKU_NM to
    ''' BNR_CD and BNR_NM so they fit this layout.
    ''' </summary>
    Public gusrFK02_Tiku As gtypBnr_Rec

    '   分類データ
    Public gusrFK02_TokskBnr As gtypBnr_Rec
    ''' <summary>
    ''' Filled by FK02_Search_SirskBnr from M41_SIRSK_BNR through the BNR_CD and BNR_NM aliases.
    ''' BNR_KBN is left empty.
    ''' </summary>
    Public gusrFK02_SirskBnr As gtypBnr_Rec
    ''' <summary>
    ''' Filled by FK02_Search_HinBnr. Unlike the other classification outputs, it also gets BNR_KBN,
    ''' copied from the trimmed division argument.
    ''' </summary>
    Public gusrFK02_HinBnr As gtypBnr_Rec
    ''' <summary>
    ''' Filled by FK02_Search_SoukoBnr from M49_SOUKO_BNR through the BNR_CD and BNR_NM aliases.
    ''' </summary>
    Public gusrFK02_SoukoBnr As gtypBnr_Rec

    ''' <summary>
    ''' Filled by FK02_Search_Koza, including KOZA_SYU_NM, which the query derives from KOZA_SYU.
    ''' </summary>
    Public gusrFK02_Koza As gtypKoza_Rec
    ''' <summary>
    ''' Filled by FK02_Search_Kaisyu from the LINE_NO = 1 row of M23_KAISYU for the code.
    ''' </summary>
    Public gusrFK02_Kaisyu As gtypBnr_Rec
    ''' <summary>
    ''' Filled by FK02_Search_Tuka. RATE comes from the month-matched rate row, or 1 when none
    ''' matches.
    ''' </summary>
    Public gusrFK02_Tuka As gtypTuka_Rec

    ''' <summary>
    ''' Filled by FK02_Search_Busyo, which copies BUSYO_CD and BUSYO_NM into BNR_CD and BNR_NM.
    ''' BUSYO_KM is selected but not stored.
    ''' </summary>
    Public gusrFK02_Busyo As gtypBnr_Rec

    '見積摘要マスタ
    Public gusrFK02_MitTekiyo As gtypBnr_Rec

    '商品入出力専用
    Public gusrFK02_TokskCdTop As String    '先頭データ
    ''' <summary>
    ''' Trimmed at the start of FK02_Search_Sirsk and FK02_Search_Sihsk and cleared in their Finally
    ''' blocks. A value set by a caller lasts for one supplier or payee search only.
    ''' </summary>
    Public gusrFK02_SirskCdTop As String    '先頭データ
    ''' <summary>
    ''' Trimmed at the start of FK02_Search_Nounyusaki and reset to empty when it ends, whatever the
    ''' outcome.
    ''' </summary>
    Public gusrFK02_NounyuCdTop As String   '先頭データ
    ''' <summary>
    ''' Trimmed at the start of FK02_Search_Chokuso and reset to empty when it ends, whatever the
    ''' outcome.
    ''' </summary>
    Public gusrFK02_ChokusoCdTop As String  '先頭データ
    ''' <summary>
    ''' Trimmed at the start of FK02_Search_Hin and cleared in its Finally block, so it applies to
    ''' one product search only.
    ''' </summary>
    Public gusrFK02_HinCdTop As String      '先頭データ
    ''' <summary>
    ''' When not empty, FK02_Search_Hin joins M09_TOKSK_HIN_INSATU for this customer and fills
    ''' M09_HIN_NM and M09_HIN_NM2. It takes priority over the supplier code below and is cleared
    ''' after every product search.
    ''' </summary>
    Public gusrFK02_HinOutTokskCd As String '商品出力時の得意先コード
    ''' <summary>
    ''' Used by FK02_Search_Hin only when the customer code above is empty. It joins
    ''' M10_SIRSK_HIN_INSATU and fills M10_HIN_NM and M10_HIN_NM2. It is cleared after every product
    ''' search.
    ''' </summary>
    Public gusrFK02_HinOutSirskCd As String '商品出力時の仕入先コード
    ''' <summary>
    ''' Declared Boolean despite its prefix and starts False. The searches in this module do not set
    ''' it.
    ''' </summary>
    Public gstrFK02_Top100 As Boolean = False      '先頭から100件のみ表示（商品一覧表）

    '===============================================================================
    '   関　数： SqlText
    '
    '   機　能： ＳＱＬ文字列リテラル用に引用符をエスケープする。
    '===============================================================================
    Private Function SqlText(ByVal PI_Value As String) As String
        ' Doubles each single quote so a value can sit inside a quoted SQL literal. For example,
        ' AB'C becomes AB''C. A Nothing argument is treated as an empty string rather than
        ' throwing. Company codes from FK01.gstrKaiCd are concatenated directly and do not pass
        ' through here.
        Return If(PI_Value, "").Replace("'", "''")
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Toksk
    '
    '   機　能： 得意先ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Toksk( _
            ByVal PI_TokskCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_JigyouCd As String = "", _
            Optional ByVal PI_GaikokuCheckOn As Integer = 0, _
            Optional ByVal PI_GaikokuLockOn As Integer = 0 _
        ) As Integer

        ' ofrmFK02_001 and dtstToksk start as Nothing so the Finally block can tell whether either
        ' still needs disposing after an early exit or exception.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstToksk As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn keeps -255 unless a branch below sets 0, 15 or 100. An exception or an adapter
        ' failure other than Inv therefore returns -255 together with a message box.
        Try
            '引数を変数に保存
            genmFK02_Mode = FK02Mode.Toksk
            ' Codes are trimmed before being quoted, so a padded input such as ' A1 ' matches the
            ' stored 'A1'. The trimmed copy stays local because the parameter is ByVal.
            PI_TokskCd = Trim(PI_TokskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The top-code field is trimmed here and emptied in Finally, so whatever a caller set
            ' applies to this one call.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            'FK02アウトプット領域初期化
            gusrFK02_Toksk.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' Only the code lookup gets the SELECT keyword and TK.*. In show mode,
                ' gstrFK02_Sql begins at the joined columns below, so the dialog receives text
                ' that is not a complete statement.
                strWork &= "SELECT TK.*, "
            End If

            ' SQ is the customer table joined a second time on TK.SEQSK_CD to reach the billing
            ' parent. Its kana, names and short name are renamed SEQSK_* so SetTokskRec can read
            ' them next to TK's own columns.
            strWork &= " SQ.TOKSK_KM AS SEQSK_KM, "
            strWork &= " SQ.TOKSK_NM1 AS SEQSK_NM1, "
            strWork &= " SQ.TOKSK_NM2 AS SEQSK_NM2, "
            strWork &= " SQ.TOKSK_RM AS SEQSK_RM, "
            ' IsNull turns a missing offset supplier into an empty string. Without it, the String
            ' cast in SetTokskRec would meet DBNull for customers with no linked supplier.
            strWork &= " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "
            strWork &= "FROM"
            strWork &= " M32_TOKSK AS TK "
            ' Being an INNER JOIN, this drops any customer whose SEQSK_CD matches no customer row
            ' in the same company. Such a customer cannot be returned by either mode.
            strWork &= " INNER JOIN M32_TOKSK AS SQ ON "
            strWork &= " SQ.TOKSK_CD = TK.SEQSK_CD AND SQ.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' A LEFT JOIN keeps customers that have no offset supplier. The company condition sits
            ' in the ON clause so it does not turn the join into an inner one.
            strWork &= " LEFT JOIN M42_SIRSK AS SK ON "
            strWork &= " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Each optional condition ends with AND so the company condition appended last
                ' closes the chain. Any new condition must follow the same pattern and stay before
                ' it.
                strWork &= " TK.TOKSK_CD = '" & SqlText(PI_TokskCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' SiyoOn adds SIYO_KBN = 1, SiyoOff adds 0, and SiyoOnTeisi adds 1 or 2 in
                ' parentheses. SiyoAll adds nothing, so every use-status value matches.
                strWork &= " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strWork &= " (TK.SIYO_KBN = 1 OR TK.SIYO_KBN = 2) AND"
            End If
            ' The company condition carries no trailing AND. Any filter appended after it must
            ' begin with AND, as the foreign-flag clause below does.
            strWork &= " TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The flag is reset before the dialog opens. A dialog closed without setting it is
                ' therefore reported as a cancel with 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' strWork doubles as the error message checked in Finally. Clearing it after
                ' handing the text to gstrFK02_Sql keeps the SQL from being shown in a message
                ' box.
                strWork = ""
                ' In show mode the office code and the foreign check and lock bits go into the
                ' output record for the dialog. The GAIKOKU_FL filter is not added to the SQL text
                ' in this mode.
                gusrFK02_Toksk.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Toksk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn 'add 2020/3/18
                gusrFK02_Toksk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn   'add 2020/3/18
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' ShowDialog blocks until the form closes. The form is disposed and set to Nothing
                ' at once, so the Finally block does not dispose it a second time.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' This branch does not query or copy a record itself. Only gblnFK02_Select decides
                ' between 0 and 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            '2020/3/12 引数より、外国を作成
            If PI_GaikokuCheckOn <> 0 Then
                ' The foreign filter is built only for the code lookup, after the show-mode branch
                ' has exited. A value of 0 adds no condition.
                Dim strGaik As String = ""

                ' The Soto bit, value 2, selects rows with GAIKOKU_FL = 1.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Soto) > 0 Then
                    strGaik = " TK.GAIKOKU_FL = 1"
                End If

                ' The Uti bit, value 1, selects GAIKOKU_FL = 0 and is joined with OR when Soto is
                ' also set. For example, 3 yields ( TK.GAIKOKU_FL = 1 OR  TK.GAIKOKU_FL = 0),
                ' while 1 yields only the second condition.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Uti) > 0 Then
                    If strGaik <> "" Then
                        strGaik &= " OR "
                    End If
                    strGaik &= " TK.GAIKOKU_FL = 0"
                End If
                ' The parentheses keep the OR inside one clause, so it cannot loosen the company
                ' and code conditions that precede it.
                strWork &= " AND (" & strGaik & ") "
            End If

            'レコードをデータセットに格納する
            dtstToksk = New DataSet
            ' ExecuteAdapter fills the dataset and reports the outcome as a Com01Err value instead
            ' of throwing. Only Ok lets the row copy below run.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstToksk, "")
            strWork = ""
            ' Inv is treated as not found and returns 15 without a message. Any other non-Ok code
            ' sets a message and leaves intRtn at -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "得意先マスタの読み込みに失敗しました。"
                End If
                ' Exit Try passes through Finally, which shows the message if one was set and
                ' clears the top code.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            SetTokskRec(dtstToksk.Tables(0).Rows(0), FK02.genmFK02_Mode, gusrFK02_Toksk)

            'データセットをクローズする。
            dtstToksk.Dispose()
            ' Only the first row of table 0 is copied, and the read has no count check, so it
            ' relies on Ok meaning at least one row. Disposing here and setting Nothing lets
            ' Finally skip the dataset.
            dtstToksk = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' A StackTrace created inside this method has this method as frame 0. The message
            ' therefore ends with the module type and method name. intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            ' A DBNull in any column read above makes its String or Integer cast throw. That also
            ' lands here, so a half-filled output record is left behind and -255 is returned.
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            ' Runs on every exit path (success, not found, cancel or exception), so the top code
            ' never carries over into the next customer search.
            gusrFK02_TokskCdTop = ""
            'フォームのインスタンス終了処理
            Try
                ' Catches the case where ShowDialog threw before the form was disposed above.
                ' Errors from Dispose itself are swallowed so they cannot hide the original
                ' result.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Reached with a live dataset only when the row copy or an earlier step threw. A
                ' failure while disposing is ignored.
                If dtstToksk IsNot Nothing Then dtstToksk.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' The message is shown once, after cleanup, with an exclamation icon. The caller
                ' still receives the return code and decides what to do next.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Seqsk
    '
    '   機　能： 請求先セット処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Seqsk( _
            ByVal PI_SeqskCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_JigyouCd As String = "", _
            Optional ByVal PI_GaikokuCheckOn As Integer = 0, _
            Optional ByVal PI_GaikokuLockOn As Integer = 0 _
        ) As Integer

        ' The locals follow the same pattern as the customer search. The dataset is named for
        ' customers because the billing parents live in the same M32_TOKSK table.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstToksk As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 on every path that does not explicitly set 0, 15 or 100.
        Try
            '引数を変数に保存
            genmFK02_Mode = FK02Mode.Seqsk
            ' The trimmed code is what SqlText quotes below; the caller's variable is not changed.
            PI_SeqskCd = Trim(PI_SeqskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The customer top-code field is shared with FK02_Search_Toksk. It is trimmed here and
            ' emptied in Finally.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            'FK02アウトプット領域初期化
            gusrFK02_Seqsk.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' In show mode the text handed to the dialog starts at the IsNull column, without
                ' SELECT or TK.*.
                strWork &= "SELECT TK.*, "
            End If

            ' The empty-string default keeps SetTokskRec's String cast from failing when the
            ' billing parent has no offset supplier.
            strWork &= " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "
            strWork &= "FROM"
            strWork &= " M32_TOKSK AS TK "
            ' There is no self-join here, unlike the customer search. SetTokskRec, called with
            ' Seqsk mode, copies the row's own code and names into the SEQSK_* fields.
            strWork &= " LEFT JOIN M42_SIRSK AS SK ON "
            strWork &= " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strWork &= "WHERE"
            ' OYA_FL = 1 limits both the list and the single lookup to rows flagged as parents. A
            ' child customer's code returns whatever the adapter reports for an empty result.
            strWork &= " TK.OYA_FL = 1 AND"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' In code-lookup mode the billing code is matched against TOKSK_CD, because
                ' billing parents are ordinary customer rows.
                strWork &= " TK.TOKSK_CD = '" & SqlText(PI_SeqskCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strWork &= " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                ' SiyoOnTeisi accepts use-status 1 or 2. The parentheses keep the OR from breaking
                ' the surrounding AND chain.
                strWork &= " (TK.SIYO_KBN = 1 OR TK.SIYO_KBN = 2) AND"
            End If
            ' This must stay the last condition of the base WHERE clause, since it is the only one
            ' without a trailing AND.
            strWork &= " TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The flag is cleared first, so the return code reflects only what this dialog
                ' session set.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' The SQL text has moved to gstrFK02_Sql. Emptying strWork stops Finally from
                ' mistaking it for an error message.
                strWork = ""
                ' The office code and foreign bits are handed to the dialog through the output
                ' record rather than through the SQL.
                gusrFK02_Seqsk.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Seqsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn 'add 2020/3/18
                gusrFK02_Seqsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn   'add 2020/3/18
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The modal dialog returns only after it is closed. The form is then disposed and
                ' the reference cleared.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' Maps the dialog's selection flag to 0 for a choice and 100 for a cancel; no
                ' record is read here.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            '2020/3/12 引数より、外国を作成
            If PI_GaikokuCheckOn <> 0 Then
                ' Built only for the code lookup. Each set bit of PI_GaikokuCheckOn contributes
                ' one GAIKOKU_FL condition.
                Dim strGaik As String = ""

                ' Soto (2) adds GAIKOKU_FL = 1.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Soto) > 0 Then
                    strGaik = " TK.GAIKOKU_FL = 1"
                End If

                ' Uti (1) adds GAIKOKU_FL = 0, preceded by OR when Soto already contributed. A
                ' value of 3 accepts both.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Uti) > 0 Then
                    If strGaik <> "" Then
                        strGaik &= " OR "
                    End If
                    strGaik &= " TK.GAIKOKU_FL = 0"
                End If
                ' Appended after the company condition with a leading AND, which that condition's
                ' lack of a trailing AND requires.
                strWork &= " AND (" & strGaik & ") "
            End If

            'レコードをデータセットに格納する
            dtstToksk = New DataSet
            ' The adapter's enum result decides the path; exceptions from it are caught below.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstToksk, "")
            strWork = ""
            ' Inv means the code, parent flag or status filter matched nothing, and 15 is returned
            ' without a message. Other failures set a message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "得意先マスタの読み込みに失敗しました。"
                End If
                ' Leaves through Finally, which handles the message and cleanup.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            SetTokskRec(dtstToksk.Tables(0).Rows(0), FK02.genmFK02_Mode, gusrFK02_Seqsk)

            'データセットをクローズする。
            dtstToksk.Dispose()
            ' Reached only after SetTokskRec has copied the first row. Clearing the reference
            ' stops a second dispose in Finally.
            dtstToksk = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' Frame 0 names this method, so the message shows where the exception was caught.
            ' intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            ' Empties the shared customer top code on every exit so it cannot affect a later
            ' customer or billing search.
            gusrFK02_TokskCdTop = ""
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing when ShowDialog threw, since the normal path disposes the form
                ' and clears the reference.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' A dataset left open by an exception during the row copy is released here.
                If dtstToksk IsNot Nothing Then dtstToksk.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' Displays the adapter failure text or the exception text, but not the SQL, which
                ' was cleared from strWork earlier.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： SetTokskRec
    '
    '   機　能： 得意先レコードをデータセットに設定する
    '
    '   説　明： 処理結果を返す。
    '
    '   備　考： 
    '
    '   履　歴:
    '===============================================================================
    Public Sub SetTokskRec( _
            ByRef PI_dtRow As DataRow, ByVal PI_Mode As FK02Mode, _
            ByRef PO_TokskRec As gtypToksk_Rec _
        )
        'FK02アウトプット領域初期化
        PO_TokskRec.Initialize()

        '該当レコードが存在する為、構造体にデータを格納する
        PO_TokskRec.TOKSK_CD = CType(PI_dtRow("TOKSK_CD"), String).Trim
        ' Every string column is cast and trimmed. Under Option Strict, a DBNull value makes CType
        ' throw, so the row must come from a query whose nullable joined columns are wrapped in
        ' IsNull.
        PO_TokskRec.TOKSK_NM1 = CType(PI_dtRow("TOKSK_NM1"), String).Trim
        PO_TokskRec.TOKSK_NM2 = CType(PI_dtRow("TOKSK_NM2"), String).Trim
        PO_TokskRec.TOKSK_RM = CType(PI_dtRow("TOKSK_RM"), String).Trim
        PO_TokskRec.JIGYOU_CD = CType(PI_dtRow("JIGYOU_CD"), String).Trim
        PO_TokskRec.EIG_TNT_CD = CType(PI_dtRow("EIG_TNT_CD"), String).Trim
        PO_TokskRec.TOKSK_SYUBETU = CType(PI_dtRow("TOKSK_SYUBETU"), String).Trim
        ' Cast to Integer, not trimmed. SIYO_KBN is the same column the SiyoKbnCond filters test
        ' against 0, 1 and 2.
        PO_TokskRec.SIYO_KBN = CType(PI_dtRow("SIYO_KBN"), Integer)
        ' Stored as trimmed text; the date format is whatever the column holds.
        PO_TokskRec.SEIQ_KAKUTEI_YMD = CType(PI_dtRow("SEIQ_KAKUTEI_YMD"), String).Trim

        '得意先検索の場合
        If PI_Mode = FK02Mode.Toksk Then
            ' Toksk mode reads the SEQSK_* aliases that exist only in FK02_Search_Toksk's query
            ' through the SQ join. Passing a row from another query in this mode raises an
            ' exception for the missing columns.
            PO_TokskRec.SEQSK_CD = CType(PI_dtRow("SEQSK_CD"), String).Trim
            PO_TokskRec.SEQSK_NM1 = CType(PI_dtRow("SEQSK_NM1"), String).Trim
            PO_TokskRec.SEQSK_NM2 = CType(PI_dtRow("SEQSK_NM2"), String).Trim
            PO_TokskRec.SEQSK_RM = CType(PI_dtRow("SEQSK_RM"), String).Trim
        Else
            ' In any other mode the record is treated as its own billing parent, so the SEQSK_*
            ' fields repeat the row's TOKSK_* values.
            PO_TokskRec.SEQSK_CD = CType(PI_dtRow("TOKSK_CD"), String).Trim
            PO_TokskRec.SEQSK_NM1 = CType(PI_dtRow("TOKSK_NM1"), String).Trim
            PO_TokskRec.SEQSK_NM2 = CType(PI_dtRow("TOKSK_NM2"), String).Trim
            PO_TokskRec.SEQSK_RM = CType(PI_dtRow("TOKSK_RM"), String).Trim
        End If

        ' The integer column is converted straight to the genmSimeType enum. A value with no named
        ' member is kept as a plain number.
        PO_TokskRec.SIME_TYPE = CType(PI_dtRow("SIME_TYPE"), FKDef.genmSimeType)
        PO_TokskRec.KAISYU_CD_TUDO = CType(PI_dtRow("KAISYU_CD_TUDO"), String).Trim

        ' The three SIME_YMD slots are Integers, each paired with a KAISYU code string read right
        ' after it.
        PO_TokskRec.SIME_YMD1 = CType(PI_dtRow("SIME_YMD1"), Integer)
        PO_TokskRec.KAISYU_CD1 = CType(PI_dtRow("KAISYU_CD1"), String).Trim

        PO_TokskRec.SIME_YMD2 = CType(PI_dtRow("SIME_YMD2"), Integer)
        PO_TokskRec.KAISYU_CD2 = CType(PI_dtRow("KAISYU_CD2"), String).Trim

        PO_TokskRec.SIME_YMD3 = CType(PI_dtRow("SIME_YMD3"), Integer)
        PO_TokskRec.KAISYU_CD3 = CType(PI_dtRow("KAISYU_CD3"), String).Trim

        ' The CHUKET and HONKET values are kept as trimmed strings, with no date parsing.
        PO_TokskRec.CHUKET_MD = CType(PI_dtRow("CHUKET_MD"), String).Trim
        PO_TokskRec.CHUKET_KAISYU_CD = CType(PI_dtRow("CHUKET_KAISYU_CD"), String).Trim
        PO_TokskRec.HONKET_MD = CType(PI_dtRow("HONKET_MD"), String).Trim
        PO_TokskRec.HONKET_KAISYU_CD = CType(PI_dtRow("HONKET_KAISYU_CD"), String).Trim

        ' These four code columns come from TK.* and are copied as trimmed text.
        PO_TokskRec.YAYOI_HJO = CType(PI_dtRow("YAYOI_HJO"), String).Trim
        PO_TokskRec.BUGYO_TORISK = CType(PI_dtRow("BUGYO_TORISK"), String).Trim
        PO_TokskRec.BUGYO_HJO = CType(PI_dtRow("BUGYO_HJO"), String).Trim
        PO_TokskRec.DAIJIN_HJO = CType(PI_dtRow("DAIJIN_HJO"), String).Trim

        PO_TokskRec.YSN_T_DAY = CType(PI_dtRow("YSN_T_DAY"), String).Trim
        ' The YSN amounts are cast to Decimal; the paired DAY values stay strings.
        PO_TokskRec.YSN_T_GAK = CType(PI_dtRow("YSN_T_GAK"), Decimal)
        PO_TokskRec.YSN_R_DAY = CType(PI_dtRow("YSN_R_DAY"), String).Trim
        PO_TokskRec.YSN_R_GAK = CType(PI_dtRow("YSN_R_GAK"), Decimal)

        ' The code comes from TK.* unwrapped, while the short name is the IsNull alias from the
        ' supplier join, so only the name is protected against a missing supplier.
        PO_TokskRec.SOUSAI_SIRSK_CD = CType(PI_dtRow("SOUSAI_SIRSK_CD"), String).Trim
        PO_TokskRec.SOUSAI_SIRSK_RM = CType(PI_dtRow("SOUSAI_SIRSK_RM"), String).Trim
    End Sub

    '===============================================================================
    '   関　数： FK02_Search_Sirsk
    '
    '   機　能： 仕入先ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Sirsk( _
            ByVal PI_SirskCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_JigyouCd As String = "", _
            Optional ByVal PI_GaikokuCheckOn As Integer = 0, _
            Optional ByVal PI_GaikokuLockOn As Integer = 0 _
        ) As Integer

        ' dtstSirsk and ofrmFK02_001 start as Nothing so Finally can see whether either is still
        ' live.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstSirsk As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn keeps -255 unless a branch below sets 0, 15 or 100, so exceptions and non-Inv
        ' adapter failures return -255.
        Try
            '引数を変数に保存
            genmFK02_Mode = FK02Mode.Sirsk
            ' Trimming before SqlText means surrounding spaces in user input do not stop a match.
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The supplier top code is trimmed on entry and emptied in Finally, so it lasts one
            ' call.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            'FK02アウトプット領域初期化
            gusrFK02_Sirsk.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' Code lookups get SELECT SK.*. In show mode the fragment passed to the dialog
                ' starts at the payee columns.
                strWork &= "SELECT SK.*, "
            End If

            ' HR is the supplier table joined again on SK.SIHSK_CD to reach the payee. Its columns
            ' are renamed SIHSK_* so SetSirskRec can read them in Sirsk mode.
            strWork &= " HR.SIRSK_KM AS SIHSK_KM, "
            strWork &= " HR.SIRSK_NM1 AS SIHSK_NM1, "
            strWork &= " HR.SIRSK_NM2 AS SIHSK_NM2, "
            strWork &= " HR.SIRSK_RM AS SIHSK_RM, "
            ' The customer short name for the offset link defaults to empty when no customer
            ' matches, keeping the String cast in SetSirskRec from failing.
            strWork &= " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "
            strWork &= "FROM"
            strWork &= " M42_SIRSK AS SK "
            ' An INNER JOIN excludes suppliers whose SIHSK_CD matches no supplier row in the same
            ' company.
            strWork &= " INNER JOIN M42_SIRSK AS HR ON "
            strWork &= " HR.SIRSK_CD = SK.SIHSK_CD AND HR.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' LEFT JOIN, so suppliers without an offset customer are still returned.
            strWork &= " LEFT JOIN M32_TOKSK AS TK ON "
            strWork &= " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Each optional condition ends in AND so the company condition closes the chain.
                strWork &= " SK.SIRSK_CD = '" & SqlText(PI_SirskCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' SiyoOn selects 1, SiyoOff selects 0, SiyoOnTeisi selects 1 or 2, and SiyoAll
                ' adds nothing.
                strWork &= " SK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " SK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strWork &= " (SK.SIYO_KBN = 1 OR SK.SIYO_KBN = 2) AND"
            End If
            ' The last base condition has no trailing AND, so anything appended later must start
            ' with AND.
            strWork &= " SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' Reset before the dialog so that closing without a choice reports 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' The SQL now lives in gstrFK02_Sql. Clearing strWork keeps Finally from showing
                ' it as an error.
                strWork = ""
                ' Office code and foreign bits reach the dialog through the output record; the SQL
                ' carries no GAIKOKU_FL condition in this mode.
                gusrFK02_Sirsk.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Sirsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn 'add 2020/3/18
                gusrFK02_Sirsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn   'add 2020/3/18
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' Blocks until closed, then disposes and clears the form so Finally does not
                ' repeat the dispose.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' The return code depends only on the dialog's flag; no row is copied on this
                ' path.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            '2020/3/12 引数より、外国を作成
            If PI_GaikokuCheckOn <> 0 Then
                ' Only for the code lookup. A PI_GaikokuCheckOn of 0 skips the block and adds no
                ' condition.
                Dim strGaik As String = ""

                ' Soto (2) accepts SK.GAIKOKU_FL = 1.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Soto) > 0 Then
                    strGaik = " SK.GAIKOKU_FL = 1"
                End If

                ' Uti (1) accepts SK.GAIKOKU_FL = 0, joined with OR if Soto already contributed.
                ' With 2 alone, only foreign suppliers are found.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Uti) > 0 Then
                    If strGaik <> "" Then
                        strGaik &= " OR "
                    End If
                    strGaik &= " SK.GAIKOKU_FL = 0"
                End If
                ' Wrapped in parentheses and prefixed with AND so the OR stays inside one
                ' condition.
                strWork &= " AND (" & strGaik & ") "
            End If

            'レコードをデータセットに格納する
            dtstSirsk = New DataSet
            ' The outcome is read from the returned Com01Err value. The dataset holds the rows
            ' only when the result is Ok.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstSirsk, "")
            strWork = ""
            ' Inv returns 15 quietly. Any other failure sets the supplier-master message and
            ' leaves -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "仕入先マスタの読み込みに失敗しました。"
                End If
                ' Finally still runs after Exit Try, clearing the top code and showing any
                ' message.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            SetSirskRec(dtstSirsk.Tables(0).Rows(0), FK02.genmFK02_Mode, gusrFK02_Sirsk)

            'データセットをクローズする。
            dtstSirsk.Dispose()
            ' The row has already been copied by SetSirskRec, which reads only Rows(0) of the
            ' first table.
            dtstSirsk = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The new stack trace's top frame is this method, so the message names it. intRtn
            ' stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            ' Empties the supplier top code on every exit path.
            gusrFK02_SirskCdTop = ""
            'フォームのインスタンス終了処理
            Try
                ' Non-Nothing only when ShowDialog threw before the normal dispose.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception during the row copy; dispose errors
                ' are ignored.
                If dtstSirsk IsNot Nothing Then dtstSirsk.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' The message is shown after cleanup. The caller still receives the return code.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Sihsk
    '
    '   機　能： 支払先セット処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Sihsk( _
            ByVal PI_SihskCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_JigyouCd As String = "", _
            Optional ByVal PI_GaikokuCheckOn As Integer = 0, _
            Optional ByVal PI_GaikokuLockOn As Integer = 0 _
        ) As Integer

        ' The dataset and form start as Nothing so the Finally block can tell what remains to be
        ' released.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstSirsk As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            genmFK02_Mode = FK02Mode.Sihsk
            ' The trimmed payee code is what gets quoted below.
            PI_SihskCd = Trim(PI_SihskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' Payee searches share the supplier top-code field. It is trimmed here and cleared in
            ' Finally.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            'FK02アウトプット領域初期化
            gusrFK02_Sihsk.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' Only the code lookup gets SELECT and SK.*; the dialog's text starts at the
                ' IsNull column.
                strWork &= "SELECT SK.*, "
            End If

            ' The empty-string default keeps SetSirskRec's cast working when no offset customer is
            ' linked.
            strWork &= " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "
            strWork &= "FROM"
            strWork &= " M42_SIRSK AS SK "
            ' There is no payee self-join here. SetSirskRec, called in Sihsk mode, copies the
            ' row's own SIRSK_* values into SIHSK_*.
            strWork &= " LEFT JOIN M32_TOKSK AS TK ON "
            strWork &= " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strWork &= "WHERE"
            ' OYA_FL = 1 restricts the result to parent rows in both modes.
            strWork &= " SK.OYA_FL = 1 AND"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' The payee code is matched against SIRSK_CD, since payees are rows of the
                ' supplier table.
                strWork &= " SK.SIRSK_CD = '" & SqlText(PI_SihskCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strWork &= " SK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " SK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                ' The parentheses keep the SiyoOnTeisi OR from breaking the AND chain.
                strWork &= " (SK.SIYO_KBN = 1 OR SK.SIYO_KBN = 2) AND"
            End If
            ' This must stay the last base condition because it has no trailing AND.
            strWork &= " SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' Cleared first so a dialog closed without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so the SQL text is not shown as an error message in Finally.
                strWork = ""
                ' The office code and foreign bits reach the dialog through gusrFK02_Sihsk, not
                ' through SQL.
                gusrFK02_Sihsk.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Sihsk.GAIKOKU_FL_CheckOn = PI_GaikokuCheckOn 'add 2020/3/18
                gusrFK02_Sihsk.GAIKOKU_FL_LockOn = PI_GaikokuLockOn   'add 2020/3/18
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The form is disposed as soon as it closes and the reference is set to Nothing.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' Only the selection flag is translated here; no record is read.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            '2020/3/12 引数より、外国を作成
            If PI_GaikokuCheckOn <> 0 Then
                ' The foreign filter is added only on the code-lookup path, from the bits of
                ' PI_GaikokuCheckOn.
                Dim strGaik As String = ""

                ' Soto (2) selects SK.GAIKOKU_FL = 1.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Soto) > 0 Then
                    strGaik = " SK.GAIKOKU_FL = 1"
                End If

                ' Uti (1) selects SK.GAIKOKU_FL = 0, with OR when Soto is also set.
                If (PI_GaikokuCheckOn And FK02GaikokuParam.Uti) > 0 Then
                    If strGaik <> "" Then
                        strGaik &= " OR "
                    End If
                    strGaik &= " SK.GAIKOKU_FL = 0"
                End If
                ' The leading AND continues after the company condition, and the parentheses keep
                ' the OR grouped.
                strWork &= " AND (" & strGaik & ") "
            End If

            'レコードをデータセットに格納する
            dtstSirsk = New DataSet
            ' The adapter reports the outcome as an enum. Ok lets the row copy proceed.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstSirsk, "")
            strWork = ""
            ' Inv returns 15 without a message. Other failures show the supplier-master message
            ' and return -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "仕入先マスタの読み込みに失敗しました。"
                End If
                ' Leaves through Finally for cleanup and any message.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            SetSirskRec(dtstSirsk.Tables(0).Rows(0), FK02.genmFK02_Mode, gusrFK02_Sihsk)

            'データセットをクローズする。
            dtstSirsk.Dispose()
            ' SetSirskRec has already copied the first row, so the dataset can be released and
            ' cleared here.
            dtstSirsk = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' Frame 0 identifies this method in the message; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            ' The shared supplier top code is cleared on every exit so it does not reach the next
            ' supplier or payee search.
            gusrFK02_SirskCdTop = ""
            'フォームのインスタンス終了処理
            Try
                ' Covers a ShowDialog exception that skipped the normal dispose.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' A dataset still open after an exception is released here; dispose errors are
                ' swallowed.
                If dtstSirsk IsNot Nothing Then dtstSirsk.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' Shows the adapter or exception message once, after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： SetSirskRec
    '
    '   機　能： 仕入先レコードをデータセットに設定する
    '
    '   説　明： 処理結果を返す。
    '
    '   備　考： 
    '
    '   履　歴:
    '===============================================================================
    Public Sub SetSirskRec( _
            ByRef PI_dtRow As DataRow, ByVal PI_Mode As FK02Mode, _
            ByRef PO_SirskRec As gtypSirsk_Rec _
        )
        'FK02アウトプット領域初期化
        PO_SirskRec.Initialize()

        '該当レコードが存在する為、構造体にデータを格納する
        PO_SirskRec.SIRSK_CD = CType(PI_dtRow("SIRSK_CD"), String).Trim
        ' Each string column is cast and trimmed. A DBNull in any of them throws under Option
        ' Strict, so callers must pass rows from the supplier queries above.
        PO_SirskRec.SIRSK_NM1 = CType(PI_dtRow("SIRSK_NM1"), String).Trim
        PO_SirskRec.SIRSK_NM2 = CType(PI_dtRow("SIRSK_NM2"), String).Trim
        PO_SirskRec.SIRSK_RM = CType(PI_dtRow("SIRSK_RM"), String).Trim
        ' JIGYOU_CD and EIG_TNT_CD come straight from SK.*.
        PO_SirskRec.JIGYOU_CD = CType(PI_dtRow("JIGYOU_CD"), String).Trim
        PO_SirskRec.EIG_TNT_CD = CType(PI_dtRow("EIG_TNT_CD"), String).Trim
        ' Stored as trimmed text.
        PO_SirskRec.SIRSK_SYUBETU = CType(PI_dtRow("SIRSK_SYUBETU"), String).Trim

        '仕入先検索の場合
        If PI_Mode = FK02Mode.Sirsk Then
            ' Sirsk mode reads the SIHSK_* aliases that only FK02_Search_Sirsk's HR join provides.
            ' A row without them throws when read in this mode.
            PO_SirskRec.SIHSK_CD = CType(PI_dtRow("SIHSK_CD"), String).Trim
            PO_SirskRec.SIHSK_NM1 = CType(PI_dtRow("SIHSK_NM1"), String).Trim
            PO_SirskRec.SIHSK_NM2 = CType(PI_dtRow("SIHSK_NM2"), String).Trim
            PO_SirskRec.SIHSK_RM = CType(PI_dtRow("SIHSK_RM"), String).Trim
        Else
            ' In every other mode the supplier is its own payee, so the SIHSK_* fields repeat its
            ' SIRSK_* values.
            PO_SirskRec.SIHSK_CD = CType(PI_dtRow("SIRSK_CD"), String).Trim
            PO_SirskRec.SIHSK_NM1 = CType(PI_dtRow("SIRSK_NM1"), String).Trim
            PO_SirskRec.SIHSK_NM2 = CType(PI_dtRow("SIRSK_NM2"), String).Trim
            PO_SirskRec.SIHSK_RM = CType(PI_dtRow("SIRSK_RM"), String).Trim
        End If

        ' The integer column is converted directly to genmSimeType.
        PO_SirskRec.SIME_TYPE = CType(PI_dtRow("SIME_TYPE"), FKDef.genmSimeType)
        ' The KAISYU codes here are copied as trimmed text.
        PO_SirskRec.KAISYU_CD_TUDO = CType(PI_dtRow("KAISYU_CD_TUDO"), String).Trim

        ' The three SIME_YMD values are Integers, each followed by its KAISYU code.
        PO_SirskRec.SIME_YMD1 = CType(PI_dtRow("SIME_YMD1"), Integer)
        PO_SirskRec.KAISYU_CD1 = CType(PI_dtRow("KAISYU_CD1"), String).Trim

        PO_SirskRec.SIME_YMD2 = CType(PI_dtRow("SIME_YMD2"), Integer)
        PO_SirskRec.KAISYU_CD2 = CType(PI_dtRow("KAISYU_CD2"), String).Trim

        PO_SirskRec.SIME_YMD3 = CType(PI_dtRow("SIME_YMD3"), Integer)
        PO_SirskRec.KAISYU_CD3 = CType(PI_dtRow("KAISYU_CD3"), String).Trim

        ' The four codes are copied as trimmed strings from SK.*.
        PO_SirskRec.YAYOI_HJO = CType(PI_dtRow("YAYOI_HJO"), String).Trim
        PO_SirskRec.BUGYO_TORISK = CType(PI_dtRow("BUGYO_TORISK"), String).Trim
        PO_SirskRec.BUGYO_HJO = CType(PI_dtRow("BUGYO_HJO"), String).Trim
        PO_SirskRec.DAIJIN_HJO = CType(PI_dtRow("DAIJIN_HJO"), String).Trim

        ' The code comes from SK.* without IsNull, while the short name is the IsNull alias from
        ' the customer join.
        PO_SirskRec.SOUSAI_TOKSK_CD = CType(PI_dtRow("SOUSAI_TOKSK_CD"), String).Trim
        PO_SirskRec.SOUSAI_TOKSK_RM = CType(PI_dtRow("SOUSAI_TOKSK_RM"), String).Trim
    End Sub

    '===============================================================================
    '   関　数： FK02_Search_Nounyusaki
    '
    '   機　能： 納品先アクセス処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、(CODE,KEN)の検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Nounyusaki( _
            ByVal PI_TokskCd As String, ByVal PI_NounyuCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_JigyouCd As String = "" _
        ) As Integer

        ' The locals start as Nothing so the Finally block can release whatever is still open.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstNounyu As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn keeps -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_TokskCd = Trim(PI_TokskCd)
            ' The delivery code is trimmed before it is quoted. The customer code trimmed just
            ' above is used only in show mode.
            PI_NounyuCd = Trim(PI_NounyuCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The delivery top code is trimmed here and emptied in Finally.
            gusrFK02_NounyuCdTop = Trim(gusrFK02_NounyuCdTop)

            'FK02アウトプット領域初期化
            gusrFK02_Nounyu.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' Only the code lookup gets SELECT. The dialog receives text starting at the
                ' column list.
                strWork &= "SELECT"
            End If

            ' An explicit column list rather than NN.*. Each field later copied into
            ' gusrFK02_Nounyu must appear here.
            strWork &= " NN.TOKSK_CD,"
            strWork &= " NN.NOUNYU_CD,"
            strWork &= " NN.NOUNYU_KM,"
            strWork &= " NN.NOUNYU_NM1,"
            strWork &= " NN.NOUNYU_NM2,"
            strWork &= " NN.NOUNYU_RM,"
            strWork &= " NN.POST_NO,"
            strWork &= " NN.ADR1,"
            strWork &= " NN.ADR2,"
            strWork &= " NN.ADR3,"
            strWork &= " NN.ADR4,"
            strWork &= " NN.TELNO,"
            strWork &= " NN.FAXNO,"
            strWork &= " NN.JIGYOU_CD, "
            strWork &= " NN.GOTANTOU, "
            ' The customer short name defaults to empty when the delivery row's customer is
            ' missing. It is selected but not stored by the lookup below.
            strWork &= " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM "
            strWork &= "FROM"
            strWork &= " M33_NOUNYUSAKI AS NN "
            ' The join matches on the row's own company code instead of FK01.gstrKaiCd, and the
            ' WHERE clause restricts NN to that company.
            strWork &= "LEFT JOIN M32_TOKSK AS TK ON "
            strWork &= " NN.TOKSK_CD = TK.TOKSK_CD AND NN.KAISYA_CD = TK.KAISYA_CD "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Only the delivery code is matched. The customer code is not part of the WHERE
                ' clause, so a delivery code shared by several customers can match several rows,
                ' and only the first is copied.
                strWork &= " NN.NOUNYU_CD = '" & SqlText(PI_NounyuCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' Only SiyoOn and SiyoOff add a condition here. SiyoOnTeisi behaves like SiyoAll.
                strWork &= " NN.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " NN.SIYO_KBN = 0 AND"
            End If
            ' The last base condition, without a trailing AND.
            strWork &= " NN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' genmFK02_Mode is set only on the show path. A code lookup leaves it at whatever
                ' an earlier search set.
                genmFK02_Mode = FK02Mode.Nounyu
                ' Cleared before the dialog so a close without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' The SQL text has gone to gstrFK02_Sql. Emptying strWork stops Finally from
                ' displaying it.
                strWork = ""
                ' The customer and office codes are preset in the output record for the dialog to
                ' read.
                gusrFK02_Nounyu.TOKSK_CD = PI_TokskCd
                gusrFK02_Nounyu.JIGYOU_CD = PI_JigyouCd
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The form is disposed right after the modal dialog closes, and the reference is
                ' cleared.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' The return code depends only on the dialog's selection flag.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstNounyu = New DataSet
            ' ExecuteAdapter's enum result decides whether the row copy runs.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstNounyu, "")
            strWork = ""
            ' Inv returns 15 quietly. Other failures set the delivery-master message and leave
            ' -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "納入先マスタの読み込みに失敗しました。"
                End If
                ' Leaves through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Nounyu.TOKSK_CD = CType(dtstNounyu.Tables(0).Rows(0)("TOKSK_CD"), String).Trim
            ' Only Rows(0) of the first table is copied. Each String cast throws on DBNull, and
            ' that is handled by the Catch below.
            gusrFK02_Nounyu.NOUNYU_CD = CType(dtstNounyu.Tables(0).Rows(0)("NOUNYU_CD"), String).Trim
            gusrFK02_Nounyu.NOUNYU_NM1 = CType(dtstNounyu.Tables(0).Rows(0)("NOUNYU_NM1"), String).Trim
            gusrFK02_Nounyu.NOUNYU_NM2 = CType(dtstNounyu.Tables(0).Rows(0)("NOUNYU_NM2"), String).Trim
            gusrFK02_Nounyu.NOUNYU_RM = CType(dtstNounyu.Tables(0).Rows(0)("NOUNYU_RM"), String).Trim
            gusrFK02_Nounyu.POST_NO = CType(dtstNounyu.Tables(0).Rows(0)("POST_NO"), String).Trim
            gusrFK02_Nounyu.FAXNO = CType(dtstNounyu.Tables(0).Rows(0)("FAXNO"), String).Trim
            gusrFK02_Nounyu.ADR1 = CType(dtstNounyu.Tables(0).Rows(0)("ADR1"), String).Trim
            gusrFK02_Nounyu.ADR2 = CType(dtstNounyu.Tables(0).Rows(0)("ADR2"), String).Trim
            gusrFK02_Nounyu.ADR3 = CType(dtstNounyu.Tables(0).Rows(0)("ADR3"), String).Trim
            gusrFK02_Nounyu.ADR4 = CType(dtstNounyu.Tables(0).Rows(0)("ADR4"), String).Trim
            gusrFK02_Nounyu.TELNO = CType(dtstNounyu.Tables(0).Rows(0)("TELNO"), String).Trim
            gusrFK02_Nounyu.JIGYOU_CD = CType(dtstNounyu.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim
            gusrFK02_Nounyu.GOTANTOU = CType(dtstNounyu.Tables(0).Rows(0)("GOTANTOU"), String).Trim

            'データセットをクローズする。
            dtstNounyu.Dispose()
            ' Disposing and clearing here lets Finally skip the dataset on the success path.
            dtstNounyu = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method through the top stack frame; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            ' Clears the delivery top code on every exit path.
            gusrFK02_NounyuCdTop = ""
            'フォームのインスタンス終了処理
            Try
                ' Non-Nothing only if ShowDialog threw before the normal dispose.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception; dispose errors are ignored.
                If dtstNounyu IsNot Nothing Then dtstNounyu.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' Shown once after cleanup; the caller still gets the return code.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Chokuso
    '
    '   機　能： 直送先アクセス処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、(CODE,KEN)の検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Chokuso( _
            ByVal PI_SirskCd As String, ByVal PI_ChokusoCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_JigyouCd As String = "" _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstChokuso As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_SirskCd = Trim(PI_SirskCd)
            ' Only the direct-shipment code is used in the WHERE clause. The supplier code trimmed
            ' above goes only to the dialog.
            PI_ChokusoCd = Trim(PI_ChokusoCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The direct-shipment top code is trimmed on entry and cleared in Finally.
            gusrFK02_ChokusoCdTop = Trim(gusrFK02_ChokusoCdTop)

            'FK02アウトプット領域初期化
            gusrFK02_Chokuso.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' SELECT is added only for the code lookup; the dialog gets text starting at the
                ' column list.
                strWork &= "SELECT"
            End If

            ' An explicit column list. Every field copied below must be selected here.
            strWork &= " CS.SIRSK_CD,"
            strWork &= " CS.CHOKUSO_CD,"
            strWork &= " CS.CHOKUSO_KM,"
            strWork &= " CS.CHOKUSO_NM1,"
            strWork &= " CS.CHOKUSO_NM2,"
            strWork &= " CS.CHOKUSO_RM,"
            strWork &= " CS.POST_NO,"
            strWork &= " CS.ADR1,"
            strWork &= " CS.ADR2,"
            strWork &= " CS.ADR3,"
            strWork &= " CS.ADR4,"
            strWork &= " CS.TELNO,"
            strWork &= " CS.FAXNO,"
            strWork &= " CS.JIGYOU_CD, "
            ' The supplier short name defaults to empty when no supplier matches. It is selected
            ' but not copied by the lookup.
            strWork &= " IsNull(SK.SIRSK_RM, '') AS SIRSK_RM "
            strWork &= "FROM"
            strWork &= " M34_CHOKUSOSAKI AS CS "
            strWork &= "LEFT JOIN M42_SIRSK AS SK ON "
            ' Joins on the row's own company code. The WHERE clause fixes CS to the current
            ' company.
            strWork &= " CS.SIRSK_CD = SK.SIRSK_CD AND CS.KAISYA_CD = SK.KAISYA_CD "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' The supplier code is not part of the match, so only the first row is used when
                ' several suppliers share a direct-shipment code.
                strWork &= " CS.CHOKUSO_CD = '" & SqlText(PI_ChokusoCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' Only SiyoOn and SiyoOff narrow the result. SiyoOnTeisi adds no condition here.
                strWork &= " CS.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " CS.SIYO_KBN = 0 AND"
            End If
            ' The closing base condition, without a trailing AND.
            strWork &= " CS.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the show path, where the dialog needs it.
                genmFK02_Mode = FK02Mode.Chokuso
                ' Cleared before the dialog so closing without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL text as an error.
                strWork = ""
                ' The supplier and office codes are preset for the dialog in the output record.
                gusrFK02_Chokuso.SIRSK_CD = PI_SirskCd
                gusrFK02_Chokuso.JIGYOU_CD = PI_JigyouCd
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The modal form is disposed once it closes, and the reference is cleared.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' Only the selection flag is translated; no row is read here.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstChokuso = New DataSet
            ' The enum result from the adapter decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstChokuso, "")
            strWork = ""
            ' Inv gives 15 without a message. Other codes set the direct-shipment message and keep
            ' -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "直送先マスタの読み込みに失敗しました。"
                End If
                ' Finally runs after Exit Try.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Chokuso.SIRSK_CD = CType(dtstChokuso.Tables(0).Rows(0)("SIRSK_CD"), String).Trim
            ' Only the first row is read. A DBNull in any column throws, and the Catch handles it.
            gusrFK02_Chokuso.CHOKUSO_CD = CType(dtstChokuso.Tables(0).Rows(0)("CHOKUSO_CD"), String).Trim
            gusrFK02_Chokuso.CHOKUSO_NM1 = CType(dtstChokuso.Tables(0).Rows(0)("CHOKUSO_NM1"), String).Trim
            gusrFK02_Chokuso.CHOKUSO_NM2 = CType(dtstChokuso.Tables(0).Rows(0)("CHOKUSO_NM2"), String).Trim
            gusrFK02_Chokuso.CHOKUSO_RM = CType(dtstChokuso.Tables(0).Rows(0)("CHOKUSO_RM"), String).Trim
            gusrFK02_Chokuso.POST_NO = CType(dtstChokuso.Tables(0).Rows(0)("POST_NO"), String).Trim
            gusrFK02_Chokuso.ADR1 = CType(dtstChokuso.Tables(0).Rows(0)("ADR1"), String).Trim
            gusrFK02_Chokuso.ADR2 = CType(dtstChokuso.Tables(0).Rows(0)("ADR2"), String).Trim
            gusrFK02_Chokuso.ADR3 = CType(dtstChokuso.Tables(0).Rows(0)("ADR3"), String).Trim
            gusrFK02_Chokuso.ADR4 = CType(dtstChokuso.Tables(0).Rows(0)("ADR4"), String).Trim
            gusrFK02_Chokuso.TELNO = CType(dtstChokuso.Tables(0).Rows(0)("TELNO"), String).Trim
            gusrFK02_Chokuso.FAXNO = CType(dtstChokuso.Tables(0).Rows(0)("FAXNO"), String).Trim
            gusrFK02_Chokuso.JIGYOU_CD = CType(dtstChokuso.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim

            'データセットをクローズする。
            dtstChokuso.Dispose()
            ' Disposed and cleared so Finally leaves it alone on success.
            dtstChokuso = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The method name comes from the top stack frame; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            ' Clears the direct-shipment top code on every exit.
            gusrFK02_ChokusoCdTop = ""
            'フォームのインスタンス終了処理
            Try
                ' Only set when ShowDialog threw before the normal dispose.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception, ignoring dispose errors.
                If dtstChokuso IsNot Nothing Then dtstChokuso.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup; the return code still reaches the caller.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Unsou
    '
    '   機　能： 運送会社アクセス処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Unsou( _
            ByVal PI_UnsouCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
        ) As Integer

        ' The locals start as Nothing so Finally can release only what is open.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstUnsou As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_UnsouCd = Trim(PI_UnsouCd)

            'FK02アウトプット領域初期化
            gusrFK02_Unsou.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' Code lookups get SELECT; the dialog receives text starting at the two columns.
                strWork &= "SELECT"
            End If

            ' Only the code and name are selected, matching the two fields copied later.
            strWork &= " US.UNSOU_CD,"
            strWork &= " US.UNSOU_NM "
            strWork &= "FROM"
            strWork &= " M35_UNSOU AS US "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' The trimmed, escaped carrier code is matched exactly.
                strWork &= " US.UNSOU_CD = '" & SqlText(PI_UnsouCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' SiyoOn and SiyoOff narrow the result; SiyoOnTeisi and SiyoAll add nothing.
                strWork &= " US.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " US.SIYO_KBN = 0 AND"
            End If
            ' The last base condition.
            strWork &= " US.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only for the dialog path.
                genmFK02_Mode = FK02Mode.Unsou
                ' Cleared before the dialog so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so the SQL is not shown by Finally.
                strWork = ""
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' Disposed right after the modal dialog closes, and the reference cleared.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' The selection flag alone decides 0 or 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstUnsou = New DataSet
            ' The adapter's enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstUnsou, "")
            strWork = ""
            ' Inv gives 15 quietly. Other failures set the carrier-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "運送会社マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Unsou.UNSOU_CD = CType(dtstUnsou.Tables(0).Rows(0)("UNSOU_CD"), String).Trim
            ' The name comes from the first row only, like the code above.
            gusrFK02_Unsou.UNSOU_NM = CType(dtstUnsou.Tables(0).Rows(0)("UNSOU_NM"), String).Trim

            'データセットをクローズする。
            dtstUnsou.Dispose()
            ' Cleared so Finally skips the dataset on success.
            dtstUnsou = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Non-Nothing only after a ShowDialog exception.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases the dataset if an exception left it open.
                If dtstUnsou IsNot Nothing Then dtstUnsou.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Soufu
    '
    '   機　能： 送付元アクセス処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Soufu( _
            ByVal PI_SoufuCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstSoufu As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_SoufuCd = Trim(PI_SoufuCd)

            'FK02アウトプット領域初期化
            gusrFK02_Soufu.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' SELECT is added only for the code lookup.
                strWork &= "SELECT"
            End If

            ' An explicit column list. SOUFU_KM is selected but not stored by the lookup.
            strWork &= " SF.SOUFU_CD,"
            strWork &= " SF.SOUFU_KM,"
            strWork &= " SF.SOUFU_NM1,"
            strWork &= " SF.SOUFU_NM2,"
            strWork &= " SF.SOUFU_RM,"
            strWork &= " SF.POST_NO,"
            strWork &= " SF.ADR1,"
            strWork &= " SF.ADR2,"
            strWork &= " SF.TELNO "
            strWork &= "FROM"
            strWork &= " M36_SOUFU AS SF "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped sender code.
                strWork &= " SF.SOUFU_CD = '" & SqlText(PI_SoufuCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' Only SiyoOn and SiyoOff add a status condition.
                strWork &= " SF.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " SF.SIYO_KBN = 0 AND"
            End If
            ' The closing base condition, without a trailing AND.
            strWork &= " SF.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only when the dialog is shown.
                genmFK02_Mode = FK02Mode.Soufu
                ' Reset first so closing without a choice reports 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Cleared so Finally does not display the SQL.
                strWork = ""
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The modal form is disposed as soon as it closes.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' Only the dialog flag is translated to a return code.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstSoufu = New DataSet
            ' The enum result decides whether the row is copied.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstSoufu, "")
            strWork = ""
            ' Inv means not found (15). Other codes set the sender-master message and leave -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "送付元マスタの読み込みに失敗しました。"
                End If
                ' Leaves through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Soufu.SOUFU_CD = CType(dtstSoufu.Tables(0).Rows(0)("SOUFU_CD"), String).Trim
            ' The first row only. A DBNull column throws into the Catch below.
            gusrFK02_Soufu.SOUFU_NM1 = CType(dtstSoufu.Tables(0).Rows(0)("SOUFU_NM1"), String).Trim
            gusrFK02_Soufu.SOUFU_NM2 = CType(dtstSoufu.Tables(0).Rows(0)("SOUFU_NM2"), String).Trim
            gusrFK02_Soufu.SOUFU_RM = CType(dtstSoufu.Tables(0).Rows(0)("SOUFU_RM"), String).Trim
            gusrFK02_Soufu.POST_NO = CType(dtstSoufu.Tables(0).Rows(0)("POST_NO"), String).Trim
            gusrFK02_Soufu.ADR1 = CType(dtstSoufu.Tables(0).Rows(0)("ADR1"), String).Trim
            gusrFK02_Soufu.ADR2 = CType(dtstSoufu.Tables(0).Rows(0)("ADR2"), String).Trim
            gusrFK02_Soufu.TELNO = CType(dtstSoufu.Tables(0).Rows(0)("TELNO"), String).Trim

            'データセットをクローズする。
            dtstSoufu.Dispose()
            ' Disposed and cleared on the success path.
            dtstSoufu = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The top stack frame names this method in the message.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed when ShowDialog threw.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset an exception left open.
                If dtstSoufu IsNot Nothing Then dtstSoufu.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' Shown once after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Hin
    '
    '   機　能： ＷインドウＦｒｏｍから、「商品」マスタのデータを取り出す。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Hin( _
            ByVal PI_HinCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_TokskCd As String = "", _
            Optional ByVal PI_SirskCd As String = "", _
            Optional ByVal PI_JigyouCd As String = "", _
            Optional ByVal PI_ZaikoYou As Integer = Nothing, _
            Optional ByVal PI_TaisyoCheckOn As Integer = Nothing, _
            Optional ByVal PI_TaisyoLockOn As Integer = 0, _
            Optional ByVal PI_TukaCd As String = "", _
            Optional ByVal PI_SyokeihiCheckOn As Integer = Nothing, _
            Optional ByVal PI_SyokeihiLockOn As Integer = 0 _
        ) As Integer

        ' The locals start as Nothing so Finally knows what to release.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstHin As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' The two filter builders are declared outside the Try and assigned only inside the
        ' code-lookup branches that use them.
        Dim strKousei As String
        Dim strSyokeihi As String
        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_HinCd = Trim(PI_HinCd)
            ' The customer and supplier codes are not used in the SQL. They are trimmed only to
            ' preset the dialog's record in show mode.
            PI_TokskCd = Trim(PI_TokskCd)
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The product top code is trimmed here and cleared in Finally, together with both
            ' HinOut codes.
            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop) '先頭データ
            ' The currency code is trimmed because an empty result means no currency filter below.
            PI_TukaCd = Trim(PI_TukaCd)

            'FK02アウトプット領域初期化
            gusrFK02_Hin.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' Only the code lookup gets SELECT. In show mode gstrFK02_Sql starts at the
                ' product columns.
                strWork &= "SELECT"
            End If

            ' These four columns are listed ahead of HN.*, so they lead the result's column order.
            ' HN.* then brings every product column that SetHinRec reads.
            strWork &= " HN.HIN_CD, HN.HIN_KM, HN.HIN_NM, HN.HIN_NM2,"
            strWork &= " HN.*,"

            ' Warehouse short name and office code come from the warehouse join and are renamed
            ' M50_* so they do not clash with HN's JIGYOU_CD. ISNULL gives empty strings when no
            ' warehouse matches.
            strWork &= " ISNULL(SK.SOUKO_RM, '') AS M50_SOUKO_RM,"
            strWork &= " ISNULL(SK.JIGYOU_CD, '') AS M50_JIGYOU_CD,"

            ' The print-name columns always exist in the result. They hold joined values when a
            ' customer code is set, are filled from the supplier join when only a supplier code is
            ' set, and are '' placeholders otherwise. SetHinRec reads all four in every case.
            If gusrFK02_HinOutTokskCd <> "" Then
                strWork &= " ISNULL(M09.HIN_NM, '') AS M09_HIN_NM,"
                strWork &= " ISNULL(M09.HIN_NM2, '') AS M09_HIN_NM2,"
                strWork &= " '' AS M10_HIN_NM,"
                strWork &= " '' AS M10_HIN_NM2,"
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                strWork &= " '' AS M09_HIN_NM,"
                strWork &= " '' AS M09_HIN_NM2,"
                strWork &= " ISNULL(M10.HIN_NM, '') AS M10_HIN_NM,"
                strWork &= " ISNULL(M10.HIN_NM2, '') AS M10_HIN_NM2,"
            Else
                ' With neither HinOut code set, no print-name table is joined, and literal ''
                ' values keep the column names SetHinRec expects.
                strWork &= " '' AS M09_HIN_NM,"
                strWork &= " '' AS M09_HIN_NM2,"
                strWork &= " '' AS M10_HIN_NM,"
                strWork &= " '' AS M10_HIN_NM2,"
            End If
            ' A missing customer or supplier yields a single space. SetHinRec's Trim turns it into
            ' an empty string.
            strWork &= " ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,"
            strWork &= " ISNULL(SR.SIRSK_RM, ' ') AS SIRSK_RM "

            strWork &= "FROM"
            strWork &= " M52_HIN AS HN "

            ' LEFT JOIN, so products without a matching warehouse are still returned.
            strWork &= " LEFT JOIN M50_SOUKO AS SK ON "
            strWork &= " HN.KAISYA_CD = SK.KAISYA_CD AND"
            strWork &= " HN.SOUKO_CD = SK.SOUKO_CD "

            ' The customer join uses HN's own company and customer codes; products without a
            ' customer keep their row.
            strWork &= " LEFT JOIN M32_TOKSK AS TK ON "
            strWork &= " TK.KAISYA_CD = HN.KAISYA_CD AND"
            strWork &= " TK.TOKSK_CD = HN.TOKSK_CD "

            ' The supplier join works the same way as the customer join, keyed on HN.SIRSK_CD.
            strWork &= " LEFT JOIN M42_SIRSK AS SR ON "
            strWork &= " SR.KAISYA_CD = HN.KAISYA_CD AND"
            strWork &= " SR.SIRSK_CD = HN.SIRSK_CD "

            ' The customer print-name table is joined only when a customer code was supplied. It
            ' must match the column choice made above, or the ISNULL columns would refer to an
            ' unjoined alias.
            If gusrFK02_HinOutTokskCd <> "" Then
                strWork &= " LEFT JOIN M09_TOKSK_HIN_INSATU AS M09 ON "
                ' The HinOut code is escaped because it is concatenated into the ON clause.
                strWork &= " M09.TOKSK_CD = '" & SqlText(gusrFK02_HinOutTokskCd) & "' AND "
                strWork &= " M09.HIN_CD = HN.HIN_CD AND "
                strWork &= " M09.KAISYA_CD = HN.KAISYA_CD "
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                ' Used only when no customer code is set. It mirrors the customer join for the
                ' supplier print-name table.
                strWork &= " LEFT JOIN M10_SIRSK_HIN_INSATU AS M10 ON "
                strWork &= " M10.SIRSK_CD = '" & SqlText(gusrFK02_HinOutSirskCd) & "' AND "
                strWork &= " M10.HIN_CD = HN.HIN_CD AND "
                strWork &= " M10.KAISYA_CD = HN.KAISYA_CD "
            End If

            ' "WHERE " ends with a space, so the conditions that follow start correctly either
            ' way.
            strWork &= "WHERE "

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed product code in code-lookup mode.
                strWork &= " HN.HIN_CD = '" & SqlText(PI_HinCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' Only SiyoOn and SiyoOff narrow the result here; SiyoOnTeisi adds nothing.
                strWork &= " HN.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " HN.SIYO_KBN = 0 AND"
            End If

            '在庫有りのみ検索の場合は、引数を作成
            If PI_ZaikoYou = 1 Then
                ' The stock filter is added before the show-mode branch, so it applies to the
                ' dialog's text as well as to the single lookup. Values other than 1 add no
                ' condition.
                strWork &= " HN.ZAIKO_YOUHI = 1 AND"
            End If

            '通貨
            If PI_TukaCd <> "" Then
                ' Also added before the show branch. A non-empty currency code restricts both
                ' modes to that currency.
                strWork &= " HN.TUKA_CD = '" & SqlText(PI_TukaCd) & "' AND"
            End If

            ' The final base condition, without a trailing AND.
            strWork = strWork & " HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Hin
                ' Cleared first so a dialog closed without a choice returns 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so the SQL is not shown as an error by Finally.
                strWork = ""
                ' A customer code wins; a supplier code is stored only when no customer code was
                ' given.
                If PI_TokskCd <> "" Then
                    gusrFK02_Hin.TOKSK_CD = PI_TokskCd
                ElseIf PI_SirskCd <> "" Then
                    gusrFK02_Hin.SIRSK_CD = PI_SirskCd
                End If
                ' Office, stock flag, currency and the check and lock bits reach the dialog
                ' through the output record. The KOUSEI and SYOKEIHI bits are not turned into SQL
                ' on this path.
                gusrFK02_Hin.JIGYOU_CD = PI_JigyouCd
                gusrFK02_Hin.ZAIKO_YOUHI = PI_ZaikoYou
                gusrFK02_Hin.KOSEI_FL_CheckOn = PI_TaisyoCheckOn
                gusrFK02_Hin.KOSEI_FL_LockOn = PI_TaisyoLockOn
                gusrFK02_Hin.TUKA_CD = PI_TukaCd
                gusrFK02_Hin.SYOKEIHI_FL_CheckOn = PI_SyokeihiCheckOn
                gusrFK02_Hin.SYOKEIHI_FL_LockOn = PI_SyokeihiLockOn

                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The form is disposed as soon as the modal dialog closes, and the reference is
                ' cleared.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' Only the selection flag decides 0 or 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            '2020/3/19 引数より、構成品を作成
            If PI_TaisyoCheckOn <> 0 Then
                ' Built only for the code lookup, from the bits of PI_TaisyoCheckOn. 0 or an
                ' omitted value adds no condition.
                strKousei = ""

                ' IppanHin (1) accepts KOUSEI_FL = 0.
                If (PI_TaisyoCheckOn And FK02Hin_TaisyoParam.IppanHin) > 0 Then
                    strKousei = " HN.KOUSEI_FL = 0"
                End If

                ' KanseiHin (2) accepts KOUSEI_FL = 1, after OR when an earlier bit contributed.
                If (PI_TaisyoCheckOn And FK02Hin_TaisyoParam.KanseiHin) > 0 Then
                    If strKousei <> "" Then
                        strKousei &= " OR "
                    End If
                    strKousei &= " HN.KOUSEI_FL = 1"
                End If

                ' SetHin (4) accepts KOUSEI_FL = 2. For example, 5 yields ( HN.KOUSEI_FL = 0 OR
                ' HN.KOUSEI_FL = 2).
                If (PI_TaisyoCheckOn And FK02Hin_TaisyoParam.SetHin) > 0 Then
                    If strKousei <> "" Then
                        strKousei &= " OR "
                    End If
                    strKousei &= " HN.KOUSEI_FL = 2"
                End If
                ' Prefixed with AND to follow the company condition, with the parentheses keeping
                ' the ORs together.
                strWork &= " AND (" & strKousei & ") "
            End If

            'add 2022/08/08 消耗品追加
            If PI_SyokeihiCheckOn <> 0 Then
                ' The consumable filter is also code-lookup only, built from PI_SyokeihiCheckOn
                ' bits.
                strSyokeihi = ""

                ' Normal (1) accepts SYOKEIHI_FL = 0.
                If (PI_SyokeihiCheckOn And FK02Hin_SyokeihiParam.Normal) > 0 Then
                    strSyokeihi = " HN.SYOKEIHI_FL = 0 "
                End If

                ' Syokeihi (2) accepts SYOKEIHI_FL = 1, joined with OR. With 3, both values pass.
                If (PI_SyokeihiCheckOn And FK02Hin_SyokeihiParam.Syokeihi) > 0 Then
                    If strSyokeihi <> "" Then
                        strSyokeihi &= " OR "
                    End If
                    strSyokeihi &= " HN.SYOKEIHI_FL = 1 "
                End If
                ' Appended last, after the KOUSEI clause if there is one, each with its own
                ' leading AND.
                strWork &= " AND (" & strSyokeihi & ") "
            End If
            'add end

            'レコードをデータセットに格納する
            dtstHin = New DataSet
            ' The adapter's enum result decides whether SetHinRec runs.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstHin, "")
            strWork = ""
            ' Inv returns 15 without a message. Other failures set the product-master message and
            ' keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "商品マスタの読み込みに失敗しました。"
                End If
                ' Finally still runs, clearing the top and HinOut codes.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            SetHinRec(dtstHin.Tables(0).Rows(0), gusrFK02_Hin)

            'データセットをクローズする。
            dtstHin.Dispose()
            ' SetHinRec has copied Rows(0), so the dataset can be released and cleared.
            dtstHin = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method through the top stack frame; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            ' Cleared on every exit path, so a caller must set the HinOut codes again before each
            ' product search that needs print names.
            gusrFK02_HinCdTop = "" '先頭データ
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutSirskCd = ""
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing when ShowDialog threw.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception during the copy.
                If dtstHin IsNot Nothing Then dtstHin.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： SetHinRec
    '
    '   機　能： 商品レコードをデータセットに設定する
    '
    '   説　明： 処理結果を返す。
    '
    '   備　考： 
    '
    '   履　歴:
    '===============================================================================
    Public Sub SetHinRec( _
            ByRef PI_dtRow As DataRow, _
            ByRef PO_HinRec As gtypHin_Rec _
        )
        'FK02アウトプット領域初期化
        PO_HinRec.Initialize()

        '該当レコードが存在する為、構造体にデータを格納する
        PO_HinRec.HIN_CD = CType(PI_dtRow("HIN_CD"), String).Trim
        ' The row must come from FK02_Search_Hin's query or one with the same aliases. Every
        ' string is cast and trimmed, and a DBNull in any column makes CType throw under Option
        ' Strict.
        PO_HinRec.HIN_KM = CType(PI_dtRow("HIN_KM"), String).Trim
        PO_HinRec.HIN_NM = CType(PI_dtRow("HIN_NM"), String).Trim
        PO_HinRec.HIN_RM = CType(PI_dtRow("HIN_RM"), String).Trim
        PO_HinRec.HIN_NM2 = CType(PI_dtRow("HIN_NM2"), String).Trim
        ' These columns come from HN.* and are copied as trimmed text.
        PO_HinRec.MEKAHIN = CType(PI_dtRow("MEKAHIN"), String).Trim
        PO_HinRec.JIGYOU_CD = CType(PI_dtRow("JIGYOU_CD"), String).Trim
        ' The field is spelled JAN_Cd, while the column read is JAN_CD.
        PO_HinRec.JAN_Cd = CType(PI_dtRow("JAN_CD"), String).Trim
        PO_HinRec.SOUKO_CD = CType(PI_dtRow("SOUKO_CD"), String).Trim
        PO_HinRec.HIN_BNR_CD1 = CType(PI_dtRow("HIN_BNR_CD1"), String).Trim
        PO_HinRec.HIN_BNR_CD2 = CType(PI_dtRow("HIN_BNR_CD2"), String).Trim
        PO_HinRec.HIN_BNR_CD3 = CType(PI_dtRow("HIN_BNR_CD3"), String).Trim
        PO_HinRec.HIN_BNR_CD4 = CType(PI_dtRow("HIN_BNR_CD4"), String).Trim
        PO_HinRec.HIN_BNR_CD5 = CType(PI_dtRow("HIN_BNR_CD5"), String).Trim
        PO_HinRec.HIN_BNR_CD6 = CType(PI_dtRow("HIN_BNR_CD6"), String).Trim
        ' The product's currency code from HN.*, independent of the currency filter argument.
        PO_HinRec.TUKA_CD = CType(PI_dtRow("TUKA_CD"), String).Trim
        'add 2022/07/28 
        PO_HinRec.SYOKEIHI_FL = CType(PI_dtRow("SYOKEIHI_FL"), Integer)
        ' The account and sub-account fields pair String codes with Integer flag columns.
        PO_HinRec.BUGYO_KARI_KMK = CType(PI_dtRow("BUGYO_KARI_KMK"), String).Trim
        PO_HinRec.BUGYO_KARI_HJO_FL = CType(PI_dtRow("BUGYO_KARI_HJO_FL"), Integer)
        PO_HinRec.BUGYO_KARI_HJO = CType(PI_dtRow("BUGYO_KARI_HJO"), String).Trim
        PO_HinRec.YAYOI_KARI_KMK = CType(PI_dtRow("YAYOI_KARI_KMK"), String).Trim
        PO_HinRec.YAYOI_KARI_HJO_FL = CType(PI_dtRow("YAYOI_KARI_HJO_FL"), Integer)
        PO_HinRec.YAYOI_KARI_HJO = CType(PI_dtRow("YAYOI_KARI_HJO"), String).Trim
        ''add end
        PO_HinRec.ZAIKO_YOUHI = CType(PI_dtRow("ZAIKO_YOUHI"), Integer)
        ' Integer flags cast without trimming.
        PO_HinRec.KAKERITU_YOUHI = CType(PI_dtRow("KAKERITU_YOUHI"), Integer)
        ' Seven type codes, copied as trimmed text.
        PO_HinRec.HIN_SYU_CD_HTU = CType(PI_dtRow("HIN_SYU_CD_HTU"), String).Trim
        PO_HinRec.HIN_SYU_CD_SIR = CType(PI_dtRow("HIN_SYU_CD_SIR"), String).Trim
        PO_HinRec.HIN_SYU_CD_JYU = CType(PI_dtRow("HIN_SYU_CD_JYU"), String).Trim
        PO_HinRec.HIN_SYU_CD_URI = CType(PI_dtRow("HIN_SYU_CD_URI"), String).Trim
        PO_HinRec.HIN_SYU_CD_NSK = CType(PI_dtRow("HIN_SYU_CD_NSK"), String).Trim
        PO_HinRec.HIN_SYU_CD_PRD = CType(PI_dtRow("HIN_SYU_CD_PRD"), String).Trim
        PO_HinRec.HIN_SYU_CD_AZK = CType(PI_dtRow("HIN_SYU_CD_AZK"), String).Trim
        ' The integer column is converted to genmKouseiFl. It holds the same 0, 1 and 2 values the
        ' KOUSEI filter tests.
        PO_HinRec.KOUSEI_FL = CType(PI_dtRow("KOUSEI_FL"), FKDef.genmKouseiFl)

        ' Five classification strings, trimmed.
        PO_HinRec.HIN_KBN1 = CType(PI_dtRow("HIN_KBN1"), String).Trim
        PO_HinRec.HIN_KBN2 = CType(PI_dtRow("HIN_KBN2"), String).Trim
        PO_HinRec.HIN_KBN3 = CType(PI_dtRow("HIN_KBN3"), String).Trim
        PO_HinRec.HIN_KBN4 = CType(PI_dtRow("HIN_KBN4"), String).Trim
        PO_HinRec.HIN_KBN5 = CType(PI_dtRow("HIN_KBN5"), String).Trim

        ' Tax codes are kept as trimmed strings.
        PO_HinRec.KAZEI_URICD = CType(PI_dtRow("KAZEI_URICD"), String).Trim
        PO_HinRec.KAZEI_SIRCD = CType(PI_dtRow("KAZEI_SIRCD"), String).Trim

        ' Converted straight to their FKDef enums. A number without a named member is kept as that
        ' number.
        PO_HinRec.TANA_HOU = CType(PI_dtRow("TANA_HOU"), FKDef.genmTanaHou)
        PO_HinRec.GENKA_HOU = CType(PI_dtRow("GENKA_HOU"), FKDef.genmGenkaHou)

        ' The flag becomes genmYoteiSurYouhi, and the quantity beside it is a Decimal.
        PO_HinRec.YOTEI_SUR_YOUHI = CType(PI_dtRow("YOTEI_SUR_YOUHI"), FKDef.genmYoteiSurYouhi)
        PO_HinRec.YOTEI_SUR = CType(PI_dtRow("YOTEI_SUR"), Decimal)

        ' The price columns come in NUKI and KOMI pairs, per unit and per case, all cast to
        ' Decimal.
        PO_HinRec.HGEN_TNK_NUKI = CType(PI_dtRow("HGEN_TNK_NUKI"), Decimal)
        PO_HinRec.HGEN_TNK_KOMI = CType(PI_dtRow("HGEN_TNK_KOMI"), Decimal)
        PO_HinRec.HGEN_CASE_TNK_NUKI = CType(PI_dtRow("HGEN_CASE_TNK_NUKI"), Decimal)
        PO_HinRec.HGEN_CASE_TNK_KOMI = CType(PI_dtRow("HGEN_CASE_TNK_KOMI"), Decimal)

        PO_HinRec.HSIR_TNK_NUKI = CType(PI_dtRow("HSIR_TNK_NUKI"), Decimal)
        PO_HinRec.HSIR_TNK_KOMI = CType(PI_dtRow("HSIR_TNK_KOMI"), Decimal)
        PO_HinRec.HSIR_CASE_TNK_NUKI = CType(PI_dtRow("HSIR_CASE_TNK_NUKI"), Decimal)
        PO_HinRec.HSIR_CASE_TNK_KOMI = CType(PI_dtRow("HSIR_CASE_TNK_KOMI"), Decimal)

        PO_HinRec.HURI_TNK_NUKI = CType(PI_dtRow("HURI_TNK_NUKI"), Decimal)
        PO_HinRec.HURI_TNK_KOMI = CType(PI_dtRow("HURI_TNK_KOMI"), Decimal)
        PO_HinRec.HURI_CASE_TNK_NUKI = CType(PI_dtRow("HURI_CASE_TNK_NUKI"), Decimal)
        PO_HinRec.HURI_CASE_TNK_KOMI = CType(PI_dtRow("HURI_CASE_TNK_KOMI"), Decimal)

        ' Four sale-price pairs, numbered 1 to 4, each a NUKI and KOMI Decimal.
        PO_HinRec.URI_TNK1_NUKI = CType(PI_dtRow("URI_TNK1_NUKI"), Decimal)
        PO_HinRec.URI_TNK1_KOMI = CType(PI_dtRow("URI_TNK1_KOMI"), Decimal)
        PO_HinRec.URI_TNK2_NUKI = CType(PI_dtRow("URI_TNK2_NUKI"), Decimal)
        PO_HinRec.URI_TNK2_KOMI = CType(PI_dtRow("URI_TNK2_KOMI"), Decimal)
        PO_HinRec.URI_TNK3_NUKI = CType(PI_dtRow("URI_TNK3_NUKI"), Decimal)
        PO_HinRec.URI_TNK3_KOMI = CType(PI_dtRow("URI_TNK3_KOMI"), Decimal)
        PO_HinRec.URI_TNK4_NUKI = CType(PI_dtRow("URI_TNK4_NUKI"), Decimal)
        PO_HinRec.URI_TNK4_KOMI = CType(PI_dtRow("URI_TNK4_KOMI"), Decimal)

        ' The ENDS prices are Decimals; the DAY value is kept as trimmed text.
        PO_HinRec.ENDS_TNK_NUKI = CType(PI_dtRow("ENDS_TNK_NUKI"), Decimal)
        PO_HinRec.ENDS_TNK_KOMI = CType(PI_dtRow("ENDS_TNK_KOMI"), Decimal)
        PO_HinRec.ENDS_DAY = CType(PI_dtRow("ENDS_DAY"), String).Trim

        PO_HinRec.ENDS_CASE_TNK_NUKI = CType(PI_dtRow("ENDS_CASE_TNK_NUKI"), Decimal)
        PO_HinRec.ENDS_CASE_TNK_KOMI = CType(PI_dtRow("ENDS_CASE_TNK_KOMI"), Decimal)
        PO_HinRec.ENDS_CASE_DAY = CType(PI_dtRow("ENDS_CASE_DAY"), String).Trim

        ' The ENDU pairs follow the same layout as the ENDS ones, with a trimmed DAY string per
        ' pair.
        PO_HinRec.ENDU_TNK_NUKI = CType(PI_dtRow("ENDU_TNK_NUKI"), Decimal)
        PO_HinRec.ENDU_TNK_KOMI = CType(PI_dtRow("ENDU_TNK_KOMI"), Decimal)
        PO_HinRec.ENDU_DAY = CType(PI_dtRow("ENDU_DAY"), String).Trim
        PO_HinRec.ENDU_CASE_TNK_NUKI = CType(PI_dtRow("ENDU_CASE_TNK_NUKI"), Decimal)
        PO_HinRec.ENDU_CASE_TNK_KOMI = CType(PI_dtRow("ENDU_CASE_TNK_KOMI"), Decimal)
        PO_HinRec.ENDU_CASE_DAY = CType(PI_dtRow("ENDU_CASE_DAY"), String).Trim

        PO_HinRec.TANI_NM = CType(PI_dtRow("TANI_NM"), String).Trim

        ' TOKSK_CD comes from HN.*. TOKSK_RM is the ISNULL alias from the customer join, so a
        ' missing customer gives a single space that Trim turns into "".
        PO_HinRec.TOKSK_CD = CType(PI_dtRow("TOKSK_CD"), String).Trim
        PO_HinRec.TOKSK_RM = CType(PI_dtRow("TOKSK_RM"), String).Trim
        ' The supplier columns follow the same pattern: the code from HN.*, the short name from
        ' the join alias.
        PO_HinRec.SIRSK_CD = CType(PI_dtRow("SIRSK_CD"), String).Trim
        PO_HinRec.SIRSK_RM = CType(PI_dtRow("SIRSK_RM"), String).Trim

        ' Decimal lot size and Integer lead time, cast without trimming.
        PO_HinRec.HATU_LOTTO = CType(PI_dtRow("HATU_LOTTO"), Decimal)
        PO_HinRec.LEAD_TIME = CType(PI_dtRow("LEAD_TIME"), Integer)
        PO_HinRec.TANKA_FL = CType(PI_dtRow("TANKA_FL"), Integer)

        ' Decimals for the quantity and weight values; the unit name is trimmed text.
        PO_HinRec.HIRI_SUR = CType(PI_dtRow("HIRI_SUR"), Decimal)
        PO_HinRec.TANI_JUR = CType(PI_dtRow("TANI_JUR"), Decimal)
        PO_HinRec.JUR_TANI_NM = CType(PI_dtRow("JUR_TANI_NM"), String).Trim

        ' Integer flags, including SIYO_KBN, the column the use filters test.
        PO_HinRec.KNG_HSU_FL = CType(PI_dtRow("KNG_HSU_FL"), Integer)
        PO_HinRec.SIYO_KBN = CType(PI_dtRow("SIYO_KBN"), Integer)
        PO_HinRec.HINDO = CType(PI_dtRow("HINDO"), Integer)

        ' The M50_* aliases from the warehouse join, empty when no warehouse matched.
        PO_HinRec.M50_SOUKO_RM = CType(PI_dtRow("M50_SOUKO_RM"), String).Trim
        PO_HinRec.M50_JIGYOU_CD = CType(PI_dtRow("M50_JIGYOU_CD"), String).Trim

        ' These columns exist in every result: they are '' placeholders unless a customer
        ' print-name join was made.
        PO_HinRec.M09_HIN_NM = CType(PI_dtRow("M09_HIN_NM"), String).Trim
        PO_HinRec.M09_HIN_NM2 = CType(PI_dtRow("M09_HIN_NM2"), String).Trim

        ' Empty unless only a supplier print-name code was set for the search.
        PO_HinRec.M10_HIN_NM = CType(PI_dtRow("M10_HIN_NM"), String).Trim
        PO_HinRec.M10_HIN_NM2 = CType(PI_dtRow("M10_HIN_NM2"), String).Trim

    End Sub

    '===============================================================================
    '   関　数： FK02_Search_Tekiyou
    '
    '   機　能： 摘要マスタ検索処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Tekiyou( _
            ByVal PI_TekCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing so Finally can release what is open.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstTekiyou As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_TekCd = Trim(PI_TekCd)

            'FK02アウトプット領域初期化
            gusrFK02_Tekiyou.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' SELECT is added only for the code lookup.
                strWork &= "SELECT "
            End If

            ' Three columns, matching the three fields copied below.
            strWork &= " TY.TEKI_CD,"
            strWork &= " TY.TEKI_NM1,"
            strWork &= " TY.TEKI_NM2 "
            strWork &= "FROM"
            strWork &= " M08_TEKIYOU AS TY "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped code. There is no use-status filter for this
                ' master.
                strWork &= " TY.TEKI_CD = '" & SqlText(PI_TekCd) & "' AND"
            End If

            ' The last base condition.
            strWork &= " TY.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Tekiyou
                ' Cleared first so closing without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The modal form is disposed once it closes.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' Only the selection flag is translated.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstTekiyou = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstTekiyou, "")
            strWork = ""
            ' Inv returns 15 without a message. Other failures show the note-master message and
            ' return -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "摘要マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Tekiyou.TEKI_CD = CType(dtstTekiyou.Tables(0).Rows(0)("TEKI_CD"), String).Trim
            ' The first row only, with trimmed strings. DBNull throws into the Catch.
            gusrFK02_Tekiyou.TEKI_NM1 = CType(dtstTekiyou.Tables(0).Rows(0)("TEKI_NM1"), String).Trim
            gusrFK02_Tekiyou.TEKI_NM2 = CType(dtstTekiyou.Tables(0).Rows(0)("TEKI_NM2"), String).Trim

            'データセットをクローズする。
            dtstTekiyou.Dispose()
            ' Released and cleared on success.
            dtstTekiyou = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing after a ShowDialog exception.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstTekiyou IsNot Nothing Then dtstTekiyou.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Koza
    '
    '   機　能： 口座アクセス処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Koza( _
            ByVal PI_KozaCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstKoza As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_KozaCd = Trim(PI_KozaCd)

            'FK02アウトプット領域初期化
            gusrFK02_Koza.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' Only the code lookup gets SELECT.
                strWork &= "SELECT"
            End If

            ' Every account column is selected, followed by a derived label.
            strWork &= " *, "
            ' KOZA_SYU 1 maps to the first label and any other value to the second. This matches
            ' Initialize's default pairing of Toza with the first label.
            strWork &= " CASE KO.KOZA_SYU WHEN 1 THEN '当座' ELSE '普通' END AS KOZA_SYU_NM "

            strWork &= "FROM"
            strWork &= " M24_KOZA AS KO "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' The single table allows unqualified column names. Exact match on the trimmed,
                ' escaped account code.
                strWork &= " KOZA_CD = '" & SqlText(PI_KozaCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' SiyoOn and SiyoOff narrow the result; the other settings add nothing.
                strWork &= " SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " SIYO_KBN = 0 AND"
            End If
            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only when the dialog opens.
                genmFK02_Mode = FK02Mode.Koza
                ' Reset before the dialog so a close without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Cleared so Finally does not show the SQL.
                strWork = ""
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The form is disposed right after the modal dialog closes.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' The selection flag alone decides the return code.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstKoza = New DataSet
            ' The enum result decides whether the row copy runs.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstKoza, "")
            strWork = ""
            ' Inv gives 15. Other failures set the account-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "口座マスタの読み込みに失敗しました。"
                End If
                ' Leaves through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Koza.KOZA_CD = CType(dtstKoza.Tables(0).Rows(0)("KOZA_CD"), String).Trim
            ' Every field below comes from the first row; a DBNull in any column throws.
            gusrFK02_Koza.BANK_CD = CType(dtstKoza.Tables(0).Rows(0)("BANK_CD"), String).Trim
            gusrFK02_Koza.SITEN_CD = CType(dtstKoza.Tables(0).Rows(0)("SITEN_CD"), String).Trim
            ' The integer column is converted to genmKozaSyu.
            gusrFK02_Koza.KOZA_SYU = CType(dtstKoza.Tables(0).Rows(0)("KOZA_SYU"), FKDef.genmKozaSyu)
            ' The label computed by the CASE expression, trimmed.
            gusrFK02_Koza.KOZA_SYU_NM = CType(dtstKoza.Tables(0).Rows(0)("KOZA_SYU_NM"), String).Trim
            gusrFK02_Koza.KOZA_NO = CType(dtstKoza.Tables(0).Rows(0)("KOZA_NO"), String).Trim
            gusrFK02_Koza.KOZA_NM = CType(dtstKoza.Tables(0).Rows(0)("KOZA_NM"), String).Trim
            gusrFK02_Koza.BANK_KM = CType(dtstKoza.Tables(0).Rows(0)("BANK_KM"), String).Trim
            gusrFK02_Koza.SITEN_KM = CType(dtstKoza.Tables(0).Rows(0)("SITEN_KM"), String).Trim
            gusrFK02_Koza.KANAMEIGI = CType(dtstKoza.Tables(0).Rows(0)("KANAMEIGI"), String).Trim
            ' Three accounting sub codes, copied as trimmed text.
            gusrFK02_Koza.YAYOI_HJO = CType(dtstKoza.Tables(0).Rows(0)("YAYOI_HJO"), String).Trim
            gusrFK02_Koza.BUGYO_HJO = CType(dtstKoza.Tables(0).Rows(0)("BUGYO_HJO"), String).Trim
            gusrFK02_Koza.DAIJIN_HJO = CType(dtstKoza.Tables(0).Rows(0)("DAIJIN_HJO"), String).Trim

            'データセットをクローズする。
            dtstKoza.Dispose()
            ' Released and cleared on success.
            dtstKoza = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed when ShowDialog threw.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstKoza IsNot Nothing Then dtstKoza.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Tanto
    '
    '   機　能： 担当者ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Tanto( _
            ByVal PI_TanCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_BukaCd As String = "", _
            Optional ByVal PI_JigyouCd As String = "" _
        ) As Integer

        ' This search and the ones after it use FRM_FK02_002, except FK02_Search_Busyo, which uses
        ' FRM_FK02_001.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstTanto As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_TanCd = Trim(PI_TanCd)
            ' The section and office codes are used only to preset the dialog, not in the SQL.
            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            'FK02アウトプット領域初期化
            gusrFK02_Tanto.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' SELECT is added in both modes here, so gstrFK02_Sql holds a complete statement,
            ' unlike the FRM_FK02_001 searches.
            strWork &= "SELECT"
            strWork &= " TN.TAN_CD, "
            strWork &= " TN.TAN_NM, "
            strWork &= " TN.TAN_RM, "
            strWork &= " TN.BUKA_CD, "
            ' Password and mail columns are selected and later copied into the output record in
            ' plain form.
            strWork &= " TN.PASS, "
            strWork &= " TN.MAIL, "
            'add 2021/05/28
            strWork &= " TN.MAIL_ACCOUNT, "
            strWork &= " TN.MAIL_PASS, "
            'add end
            strWork &= " TN.JYU_NOT_APPROVAL_FL, TN.JYU_NOT_APPROVAL_KIN, TN.JYU_END_APPROVER_MAIN, "
            ' Section and office values come from LEFT JOINs, so IsNull supplies empty strings
            ' when the link is missing. This keeps the String casts below from meeting DBNull.
            strWork &= " IsNull(BK.BUKA_RM, '') AS BUKA_RM, "
            strWork &= " IsNull(BK.JIGYOU_CD, '') AS JIGYOU_CD, "
            strWork &= " IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, "
            strWork &= " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
            strWork &= "FROM"
            strWork &= " M29_TANTO AS TN "

            ' The section is joined on the staff row's section and company codes.
            strWork &= " LEFT JOIN M28_BUKA AS BK ON "
            strWork &= " BK.BUKA_CD = TN.BUKA_CD AND "
            strWork &= " BK.KAISYA_CD = TN.KAISYA_CD "

            ' The office is reached through the section's JIGYOU_CD, so JIGYOU_* describe the
            ' section's office, not a column of the staff table.
            strWork &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
            strWork &= " JG.JIGYOU_CD = BK.JIGYOU_CD AND "
            strWork &= " JG.KAISYA_CD = BK.KAISYA_CD "

            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped staff code.
                strWork &= " TN.TAN_CD = '" & SqlText(PI_TanCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' Only SiyoOn and SiyoOff narrow the result here.
                strWork &= " TN.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " TN.SIYO_KBN = 0 AND"
            End If
            ' The closing base condition.
            strWork &= " TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Tanto
                ' Cleared so a close without a choice returns 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not display the SQL.
                strWork = ""
                ' Despite its prefix, gblnFK02_initCd is a String. It carries the typed staff code
                ' to FRM_FK02_002.
                gblnFK02_initCd = PI_TanCd
                ' Section and office codes are preset in the output record for the dialog.
                gusrFK02_Tanto.BUKA_CD = PI_BukaCd
                gusrFK02_Tanto.JIGYOU_CD = PI_JigyouCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed as soon as it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag decides 0 or 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstTanto = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstTanto, "")
            strWork = ""
            ' Inv gives 15. Other failures set the staff-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "担当者マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Tanto.TAN_CD = CType(dtstTanto.Tables(0).Rows(0)("TAN_CD"), String).Trim
            ' All values come from the first row. Nullable join columns are already
            ' IsNull-wrapped; the TN columns are cast directly and throw on DBNull.
            gusrFK02_Tanto.TAN_NM = CType(dtstTanto.Tables(0).Rows(0)("TAN_NM"), String).Trim
            gusrFK02_Tanto.TAN_RM = CType(dtstTanto.Tables(0).Rows(0)("TAN_RM"), String).Trim
            gusrFK02_Tanto.BUKA_CD = CType(dtstTanto.Tables(0).Rows(0)("BUKA_CD"), String).Trim
            gusrFK02_Tanto.BUKA_RM = CType(dtstTanto.Tables(0).Rows(0)("BUKA_RM"), String).Trim
            ' The office code from the section join, not from the staff row.
            gusrFK02_Tanto.JIGYOU_CD = CType(dtstTanto.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim
            gusrFK02_Tanto.JIGYOU_NM = CType(dtstTanto.Tables(0).Rows(0)("JIGYOU_NM"), String).Trim
            gusrFK02_Tanto.JIGYOU_RM = CType(dtstTanto.Tables(0).Rows(0)("JIGYOU_RM"), String).Trim
            ' Copied as trimmed text, like the other strings.
            gusrFK02_Tanto.PASS = CType(dtstTanto.Tables(0).Rows(0)("PASS"), String).Trim
            gusrFK02_Tanto.MAIL = CType(dtstTanto.Tables(0).Rows(0)("MAIL"), String).Trim
            'add 2021/05/28
            gusrFK02_Tanto.MAIL_ACCOUNT = CType(dtstTanto.Tables(0).Rows(0)("MAIL_ACCOUNT"), String).Trim
            ' Trimmed like the other string columns.
            gusrFK02_Tanto.MAIL_PASS = CType(dtstTanto.Tables(0).Rows(0)("MAIL_PASS"), String).Trim
            'add end
            gusrFK02_Tanto.JYU_NOT_APPROVAL_FL = CInt(dtstTanto.Tables(0).Rows(0)("JYU_NOT_APPROVAL_FL"))
            ' CDec converts the amount column; CInt was used for the flag just before.
            gusrFK02_Tanto.JYU_NOT_APPROVAL_KIN = CDec(dtstTanto.Tables(0).Rows(0)("JYU_NOT_APPROVAL_KIN"))
            ' Trimmed string.
            gusrFK02_Tanto.JYU_END_APPROVER_MAIN = CType(dtstTanto.Tables(0).Rows(0)("JYU_END_APPROVER_MAIN"), String).Trim
            'データセットをクローズする。
            dtstTanto.Dispose()
            ' Released and cleared on success.
            dtstTanto = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing when ShowDialog threw.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstTanto IsNot Nothing Then dtstTanto.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Buka
    '
    '   機　能： 部課ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Buka( _
            ByVal PI_BukaCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_JigyouCd As String = "" _
        ) As Integer

        ' The locals start as Nothing so Finally can release only what is open.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstBuka As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_BukaCd = Trim(PI_BukaCd)
            ' The office code is used only to preset the dialog.
            PI_JigyouCd = Trim(PI_JigyouCd)

            'FK02アウトプット領域初期化
            gusrFK02_Buka.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' SELECT is included in both modes, so the dialog receives a complete statement.
            strWork &= "SELECT"
            strWork &= " BUKA_CD, "
            strWork &= " BUKA_RM, "
            strWork &= " BUKA_NM, "
            strWork &= " JIGYOU_CD "
            strWork &= "FROM"
            strWork &= " M28_BUKA "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped section code.
                strWork &= " BUKA_CD = '" & SqlText(PI_BukaCd) & "' AND"
            End If

            ' There is no use-status filter for sections; only the company narrows the list.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Buka
                ' Cleared first so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed section code is passed to FRM_FK02_002 in this String field.
                gblnFK02_initCd = PI_BukaCd
                ' The office code is preset in the output record for the dialog.
                gusrFK02_Buka.JIGYOU_CD = PI_JigyouCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The form is disposed right after the modal dialog closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag is translated.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstBuka = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstBuka, "")
            strWork = ""
            ' Inv gives 15. Other failures set the section-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "部課マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Buka.BUKA_CD = CType(dtstBuka.Tables(0).Rows(0)("BUKA_CD"), String).Trim
            ' The first row only, with trimmed strings.
            gusrFK02_Buka.BUKA_RM = CType(dtstBuka.Tables(0).Rows(0)("BUKA_RM"), String).Trim
            gusrFK02_Buka.BUKA_NM = CType(dtstBuka.Tables(0).Rows(0)("BUKA_NM"), String).Trim
            gusrFK02_Buka.JIGYOU_CD = CType(dtstBuka.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim

            'データセットをクローズする。
            dtstBuka.Dispose()
            ' Released and cleared on success.
            dtstBuka = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed after a ShowDialog exception.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset an exception left open.
                If dtstBuka IsNot Nothing Then dtstBuka.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Jigyou
    '
    '   機　能： 事業所ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Jigyou( _
            ByVal PI_JigyouCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstJigyou As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_JigyouCd = Trim(PI_JigyouCd)

            'FK02アウトプット領域初期化
            gusrFK02_Jigyou.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' A complete SELECT is built in both modes.
            strWork &= "SELECT"
            strWork &= " JIGYOU_CD, "
            strWork &= " JIGYOU_NM, "
            strWork &= " JIGYOU_RM "
            strWork &= "FROM"
            strWork &= " M20_JIGYOUSYO "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped office code. No use-status filter exists
                ' here.
                strWork &= " JIGYOU_CD = '" & SqlText(PI_JigyouCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Jigyou
                ' Cleared so a close without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so the SQL is not shown by Finally.
                strWork = ""
                ' The typed office code reaches the dialog through this String field.
                gblnFK02_initCd = PI_JigyouCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed as soon as it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag decides the return code.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstJigyou = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstJigyou, "")
            strWork = ""
            ' Inv returns 15. Other failures show the office-master message and return -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "事業所マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Jigyou.JIGYOU_CD = CType(dtstJigyou.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim
            ' Trimmed strings from the first row.
            gusrFK02_Jigyou.JIGYOU_NM = CType(dtstJigyou.Tables(0).Rows(0)("JIGYOU_NM"), String).Trim
            gusrFK02_Jigyou.JIGYOU_RM = CType(dtstJigyou.Tables(0).Rows(0)("JIGYOU_RM"), String).Trim

            'データセットをクローズする。
            dtstJigyou.Dispose()
            ' Released and cleared on success.
            dtstJigyou = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing after a ShowDialog exception.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstJigyou IsNot Nothing Then dtstJigyou.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Souko
    '
    '   機　能： 倉庫ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Souko( _
            ByVal PI_SoukoCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
            Optional ByVal PI_JigyouCd As String = "" _
        ) As Integer

        ' The locals start as Nothing so Finally can release what is open.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstSouko As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_SoukoCd = Trim(PI_SoukoCd)
            ' The office code is used only to preset the dialog.
            PI_JigyouCd = Trim(PI_JigyouCd)

            'FK02アウトプット領域初期化
            gusrFK02_Souko.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' A complete SELECT in both modes. These seven columns match the seven fields copied
            ' below.
            strWork &= "SELECT"
            strWork &= " SO.SOUKO_CD, "
            strWork &= " SO.SOUKO_NM, "
            strWork &= " SO.SOUKO_RM, "
            strWork &= " SO.JIGYOU_CD, "
            strWork &= " SO.SOUKO_BNR_CD, "
            strWork &= " SO.EIG_TNT_CD, "
            strWork &= " SO.SOUKO_KBN "
            strWork &= "FROM"
            strWork &= " M50_SOUKO AS SO "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped warehouse code.
                strWork &= " SO.SOUKO_CD = '" & SqlText(PI_SoukoCd) & "' AND"
            End If

            '有効区分
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                ' SiyoOn and SiyoOff narrow the list; the other settings add nothing.
                strWork &= " SO.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strWork &= " SO.SIYO_KBN = 0 AND"
            End If
            ' The closing base condition.
            strWork &= " SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Souko
                ' Reset so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed warehouse code goes to FRM_FK02_002 through this String field.
                gblnFK02_initCd = PI_SoukoCd
                ' The office code is preset in the output record for the dialog.
                gusrFK02_Souko.JIGYOU_CD = PI_JigyouCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The form is disposed right after it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' The selection flag alone sets 0 or 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstSouko = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstSouko, "")
            strWork = ""
            ' Inv gives 15. Other failures set the warehouse-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "倉庫マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Souko.SOUKO_CD = CType(dtstSouko.Tables(0).Rows(0)("SOUKO_CD"), String).Trim
            ' Trimmed strings from the first row; SOUKO_KBN is also kept as text.
            gusrFK02_Souko.SOUKO_NM = CType(dtstSouko.Tables(0).Rows(0)("SOUKO_NM"), String).Trim
            gusrFK02_Souko.SOUKO_RM = CType(dtstSouko.Tables(0).Rows(0)("SOUKO_RM"), String).Trim
            gusrFK02_Souko.JIGYOU_CD = CType(dtstSouko.Tables(0).Rows(0)("JIGYOU_CD"), String).Trim
            gusrFK02_Souko.SOUKO_BNR_CD = CType(dtstSouko.Tables(0).Rows(0)("SOUKO_BNR_CD"), String).Trim
            gusrFK02_Souko.EIG_TNT_CD = CType(dtstSouko.Tables(0).Rows(0)("EIG_TNT_CD"), String).Trim
            gusrFK02_Souko.SOUKO_KBN = CType(dtstSouko.Tables(0).Rows(0)("SOUKO_KBN"), String).Trim

            'データセットをクローズする。
            dtstSouko.Dispose()
            ' Released and cleared on success.
            dtstSouko = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed when ShowDialog threw.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstSouko IsNot Nothing Then dtstSouko.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Tiku
    '
    '   機　能： 地区ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Tiku( _
            ByVal PI_TikuCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstTiku As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_TikuCd = Trim(PI_TikuCd)

            'FK02アウトプット領域初期化
            gusrFK02_Tiku.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' The area code and name are aliased to BNR_CD and BNR_NM so they fit the shared
            ' classification record.
            strWork &= "SELECT"
            strWork &= " TIKU_CD AS BNR_CD, "
            strWork &= " TIKU_NM AS BNR_NM "
            strWork &= "FROM"
            strWork &= " M27_TIKU  "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped area code. No use-status filter.
                strWork &= " TIKU_CD = '" & SqlText(PI_TikuCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Tiku
                ' Cleared so closing without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed area code is handed to the dialog in this String field.
                gblnFK02_initCd = PI_TikuCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed once it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag is translated.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstTiku = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstTiku, "")
            strWork = ""
            ' Inv gives 15. Other failures set the area-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "地区マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Tiku.BNR_CD = CType(dtstTiku.Tables(0).Rows(0)("BNR_CD"), String).Trim
            ' Read through the alias. BNR_KBN stays empty from Initialize.
            gusrFK02_Tiku.BNR_NM = CType(dtstTiku.Tables(0).Rows(0)("BNR_NM"), String).Trim

            'データセットをクローズする。
            dtstTiku.Dispose()
            ' Released and cleared on success.
            dtstTiku = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing after a ShowDialog exception.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstTiku IsNot Nothing Then dtstTiku.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_TokskBnr
    '
    '   機　能： 得意先分類ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_TokskBnr( _
            ByVal PI_TokskBnrKbn As String, ByVal PI_TokskBnrCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstTokskBnr As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_TokskBnrCd = Trim(PI_TokskBnrCd)

            'FK02アウトプット領域初期化
            gusrFK02_TokskBnr.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' The classification columns are aliased to BNR_CD and BNR_NM for the shared record.
            strWork &= "SELECT"
            strWork &= " TOKSK_BNR_CD AS BNR_CD, "
            strWork &= " TOKSK_BNR_NM AS BNR_NM "
            strWork &= "FROM"
            strWork &= " M31_TOKSK_BNR "
            strWork &= "WHERE"
            ' The division is part of the WHERE clause in both modes. It is escaped but not
            ' trimmed, so it must arrive exactly as stored.
            strWork &= " TOKSK_BNR_KBN = '" & SqlText(PI_TokskBnrKbn) & "' AND"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' In code lookups, the code is matched within the chosen division.
                strWork &= " TOKSK_BNR_CD = '" & SqlText(PI_TokskBnrCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' Divisions "1" to "5" map to TokskBnr1 to TokskBnr5. Any other string leaves
                ' genmFK02_Mode at the value an earlier search set.
                Select Case PI_TokskBnrKbn
                    Case "1"
                        genmFK02_Mode = FK02Mode.TokskBnr1
                    Case "2"
                        genmFK02_Mode = FK02Mode.TokskBnr2
                    Case "3"
                        genmFK02_Mode = FK02Mode.TokskBnr3
                    Case "4"
                        genmFK02_Mode = FK02Mode.TokskBnr4
                    Case "5"
                        genmFK02_Mode = FK02Mode.TokskBnr5
                End Select
                ' Cleared before the dialog so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed classification code is passed to the dialog in this String field.
                gblnFK02_initCd = PI_TokskBnrCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed once it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' The selection flag alone decides the return code.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstTokskBnr = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstTokskBnr, "")
            strWork = ""
            ' Inv gives 15. Other failures set the customer-classification message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "得意先分類マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_TokskBnr.BNR_CD = CType(dtstTokskBnr.Tables(0).Rows(0)("BNR_CD"), String).Trim
            ' BNR_KBN is not filled here, so it keeps the empty value from Initialize.
            gusrFK02_TokskBnr.BNR_NM = CType(dtstTokskBnr.Tables(0).Rows(0)("BNR_NM"), String).Trim

            'データセットをクローズする。
            dtstTokskBnr.Dispose()
            ' Released and cleared on success.
            dtstTokskBnr = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed when ShowDialog threw.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstTokskBnr IsNot Nothing Then dtstTokskBnr.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_SirskBnr
    '
    '   機　能： 仕入先分類ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_SirskBnr( _
            ByVal PI_SirskBnrKbn As String, ByVal PI_SirskBnrCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing so Finally can release what is open.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstSirskBnr As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_SirskBnrCd = Trim(PI_SirskBnrCd)

            'FK02アウトプット領域初期化
            gusrFK02_SirskBnr.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' The supplier classification columns are aliased to BNR_CD and BNR_NM.
            strWork &= "SELECT"
            strWork &= " SIRSK_BNR_CD AS BNR_CD, "
            strWork &= " SIRSK_BNR_NM AS BNR_NM "
            strWork &= "FROM"
            strWork &= " M41_SIRSK_BNR "
            strWork &= "WHERE"
            ' The division filter applies in both modes. The division is escaped but not trimmed.
            strWork &= " SIRSK_BNR_KBN = '" & SqlText(PI_SirskBnrKbn) & "' AND"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' The code is matched within the division in code lookups.
                strWork &= " SIRSK_BNR_CD = '" & SqlText(PI_SirskBnrCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' Divisions "1" to "5" select SirskBnr1 to SirskBnr5. Other values leave the mode
                ' unchanged.
                Select Case PI_SirskBnrKbn
                    Case "1"
                        genmFK02_Mode = FK02Mode.SirskBnr1
                    Case "2"
                        genmFK02_Mode = FK02Mode.SirskBnr2
                    Case "3"
                        genmFK02_Mode = FK02Mode.SirskBnr3
                    Case "4"
                        genmFK02_Mode = FK02Mode.SirskBnr4
                    Case "5"
                        genmFK02_Mode = FK02Mode.SirskBnr5
                End Select
                ' Cleared so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so the SQL is not shown by Finally.
                strWork = ""
                ' The typed code reaches FRM_FK02_002 through this String field.
                gblnFK02_initCd = PI_SirskBnrCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed right after it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag is translated.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstSirskBnr = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstSirskBnr, "")
            strWork = ""
            ' Inv gives 15. Other failures set the supplier-classification message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "仕入先分類マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_SirskBnr.BNR_CD = CType(dtstSirskBnr.Tables(0).Rows(0)("BNR_CD"), String).Trim
            ' BNR_KBN is left empty by this search.
            gusrFK02_SirskBnr.BNR_NM = CType(dtstSirskBnr.Tables(0).Rows(0)("BNR_NM"), String).Trim

            'データセットをクローズする。
            dtstSirskBnr.Dispose()
            ' Released and cleared on success.
            dtstSirskBnr = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing after a ShowDialog exception.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstSirskBnr IsNot Nothing Then dtstSirskBnr.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_HinBnr
    '
    '   機　能： 商品分類ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_HinBnr( _
            ByVal PI_HinBnrKbn As String, ByVal PI_HinBnrCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstHinBnr As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_HinBnrKbn = Trim(PI_HinBnrKbn)
            ' Unlike the customer and supplier classification searches, this one trims the
            ' division as well as the code.
            PI_HinBnrCd = Trim(PI_HinBnrCd)

            'FK02アウトプット領域初期化
            gusrFK02_HinBnr.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' The product classification columns are aliased to BNR_CD and BNR_NM.
            strWork &= "SELECT"
            strWork &= " HIN_BNR_CD AS BNR_CD, "
            strWork &= " HIN_BNR_NM AS BNR_NM "
            strWork &= "FROM"
            strWork &= " M51_HIN_BNR "
            strWork &= "WHERE"
            ' The trimmed division filters both modes.
            strWork &= " HIN_BNR_KBN = '" & SqlText(PI_HinBnrKbn) & "' AND"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' The code is matched within the division in code lookups.
                strWork &= " HIN_BNR_CD = '" & SqlText(PI_HinBnrCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' Six divisions are recognised here, "1" to "6" mapping to HinBnr1 to HinBnr6.
                ' Other values leave the mode unchanged.
                Select Case PI_HinBnrKbn
                    Case "1"
                        genmFK02_Mode = FK02Mode.HinBnr1
                    Case "2"
                        genmFK02_Mode = FK02Mode.HinBnr2
                    Case "3"
                        genmFK02_Mode = FK02Mode.HinBnr3
                    Case "4"
                        genmFK02_Mode = FK02Mode.HinBnr4
                    Case "5"
                        genmFK02_Mode = FK02Mode.HinBnr5
                    Case "6"
                        genmFK02_Mode = FK02Mode.HinBnr6
                End Select
                ' Cleared so a close without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed code goes to the dialog through this String field.
                gblnFK02_initCd = PI_HinBnrCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed once it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag decides 0 or 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstHinBnr = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstHinBnr, "")
            strWork = ""
            ' Inv gives 15. Other failures set the product-classification message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "商品分類マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_HinBnr.BNR_KBN = PI_HinBnrKbn
            ' BNR_KBN was just set from the trimmed argument rather than from the row, because the
            ' query does not select the division column.
            gusrFK02_HinBnr.BNR_CD = CType(dtstHinBnr.Tables(0).Rows(0)("BNR_CD"), String).Trim
            gusrFK02_HinBnr.BNR_NM = CType(dtstHinBnr.Tables(0).Rows(0)("BNR_NM"), String).Trim

            'データセットをクローズする。
            dtstHinBnr.Dispose()
            ' Released and cleared on success.
            dtstHinBnr = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed when ShowDialog threw.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstHinBnr IsNot Nothing Then dtstHinBnr.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_SoukoBnr
    '
    '   機　能： 倉庫分類ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_SoukoBnr( _
            ByVal PI_SoukoBnrCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstSoukoBnr As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_SoukoBnrCd = Trim(PI_SoukoBnrCd)

            'FK02アウトプット領域初期化
            gusrFK02_SoukoBnr.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' Warehouse classification columns are aliased to BNR_CD and BNR_NM. This master has
            ' no division argument.
            strWork &= "SELECT"
            strWork &= " SOUKO_BNR_CD AS BNR_CD, "
            strWork &= " SOUKO_BNR_NM AS BNR_NM "
            strWork &= "FROM"
            strWork &= " M49_SOUKO_BNR "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped code.
                strWork &= " SOUKO_BNR_CD = '" & SqlText(PI_SoukoBnrCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.SoukoBnr
                ' Cleared so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed code is handed to the dialog in this String field.
                gblnFK02_initCd = PI_SoukoBnrCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed right after it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag is translated.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstSoukoBnr = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstSoukoBnr, "")
            strWork = ""
            ' Inv gives 15. Other failures set the warehouse-classification message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "倉庫分類マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_SoukoBnr.BNR_CD = CType(dtstSoukoBnr.Tables(0).Rows(0)("BNR_CD"), String).Trim
            ' BNR_KBN stays empty from Initialize.
            gusrFK02_SoukoBnr.BNR_NM = CType(dtstSoukoBnr.Tables(0).Rows(0)("BNR_NM"), String).Trim

            'データセットをクローズする。
            dtstSoukoBnr.Dispose()
            ' Released and cleared on success.
            dtstSoukoBnr = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing after a ShowDialog exception.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstSoukoBnr IsNot Nothing Then dtstSoukoBnr.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Kaisyu
    '
    '   機　能： 回収方法ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:　2006/06/20 InputManからVB9へ変換
    '===============================================================================
    Public Function FK02_Search_Kaisyu( _
            ByVal PI_KaisyuCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstKaisyu As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_KaisyuCd = Trim(PI_KaisyuCd)

            'FK02アウトプット領域初期化
            gusrFK02_Kaisyu.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' Collection-method code and name are aliased to BNR_CD and BNR_NM.
            strWork &= "SELECT"
            strWork &= " KAISYU_CD AS BNR_CD, "
            strWork &= " KAISYU_NM AS BNR_NM "
            strWork &= "FROM"
            strWork &= " M23_KAISYU "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped code.
                strWork &= " KAISYU_CD = '" & SqlText(PI_KaisyuCd) & "' AND"
            End If

            ' LINE_NO = 1 keeps one row per collection code, so the list and the lookup each see a
            ' single line for every code.
            strWork &= " LINE_NO = 1 AND "
            ' The closing base condition, after the LINE_NO condition with its trailing AND.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Kaisyu
                ' Cleared so a close without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed code goes to FRM_FK02_002 in this String field.
                gblnFK02_initCd = PI_KaisyuCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed once it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag decides 0 or 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstKaisyu = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstKaisyu, "")
            strWork = ""
            ' Inv gives 15. Other failures set the collection-method message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "回収方法マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Kaisyu.BNR_CD = CType(dtstKaisyu.Tables(0).Rows(0)("BNR_CD"), String).Trim
            ' Read through the BNR_NM alias from the first row.
            gusrFK02_Kaisyu.BNR_NM = CType(dtstKaisyu.Tables(0).Rows(0)("BNR_NM"), String).Trim

            'データセットをクローズする。
            dtstKaisyu.Dispose()
            ' Released and cleared on success.
            dtstKaisyu = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed when ShowDialog threw.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstKaisyu IsNot Nothing Then dtstKaisyu.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function


    '===============================================================================
    '   関　数： FK02_Search_Tuka
    '
    '   機　能： 通貨検索処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 該当レコードは存在しない
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:
    '===============================================================================
    Public Function FK02_Search_Tuka( _
            ByVal PI_TukaCd As String, _
            ByVal PI_ShowDisp As Boolean, _
            Optional ByVal PI_Ym As String = "" _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstTuka As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_TukaCd = Trim(PI_TukaCd)
            ' The month argument is trimmed and then matched against M66_RATE.YM in the join.
            PI_Ym = Trim(PI_Ym)

            'FK02アウトプット領域初期化
            gusrFK02_Tuka.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' A complete SELECT is built in both modes.
            strWork &= "SELECT"
            strWork &= " A.TUKA_CD, "
            strWork &= " A.TUKA_NM, "
            strWork &= " A.TUKA_KIGO, "
            strWork &= " A.TANKA_KETA, "
            strWork &= " A.KIN_KETA, "
            ' When no rate row matches the currency, month and company, RATE comes back as 1, so
            ' amounts multiplied by it stay unchanged. Initialize, by contrast, sets RATE to 0.
            strWork &= " IsNull(B.RATE, 1) AS RATE "

            strWork &= "FROM"
            strWork &= " M65_TUKA AS A "

            ' A LEFT JOIN keeps currencies that have no rate for the month.
            strWork &= " LEFT JOIN M66_RATE AS B ON "
            ' The month and company are placed in the ON clause so an unmatched rate only nulls
            ' RATE instead of dropping the currency row.
            strWork &= " B.TUKA_CD = A.TUKA_CD AND B.YM = '" & SqlText(PI_Ym) & "' AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "'"

            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped currency code.
                strWork &= " A.TUKA_CD = '" & SqlText(PI_TukaCd) & "' AND"
            End If

            ' The closing base condition on the currency table.
            strWork &= " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Tuka
                ' Cleared so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed currency code goes to the dialog through this String field.
                gblnFK02_initCd = PI_TukaCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002()
                ' The modal form is disposed right after it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag is translated.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstTuka = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstTuka, "")
            strWork = ""
            ' Inv gives 15. Other failures set the currency-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "通貨マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Tuka.TUKA_CD = CType(dtstTuka.Tables(0).Rows(0)("TUKA_CD"), String).Trim
            ' Trimmed name and symbol; the two digit counts are cast to Integer.
            gusrFK02_Tuka.TUKA_NM = CType(dtstTuka.Tables(0).Rows(0)("TUKA_NM"), String).Trim
            gusrFK02_Tuka.TUKA_KIGO = CType(dtstTuka.Tables(0).Rows(0)("TUKA_KIGO"), String).Trim
            gusrFK02_Tuka.TANKA_KETA = CType(dtstTuka.Tables(0).Rows(0)("TANKA_KETA"), Integer)
            gusrFK02_Tuka.KIN_KETA = CType(dtstTuka.Tables(0).Rows(0)("KIN_KETA"), Integer)
            ' Cast to Decimal. This is the month's rate, or 1 from IsNull when none exists.
            gusrFK02_Tuka.RATE = CType(dtstTuka.Tables(0).Rows(0)("RATE"), Decimal)

            'データセットをクローズする。
            dtstTuka.Dispose()
            ' Released and cleared on success.
            dtstTuka = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing after a ShowDialog exception.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstTuka IsNot Nothing Then dtstTuka.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_Busyo
    '
    '   機　能： 部署ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:　2006/06/20 InputManからVB9へ変換
    '===============================================================================
    Public Function FK02_Search_Busyo( _
            ByVal PI_BusyoCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' This search uses FRM_FK02_001, like the trading-partner searches, rather than
        ' FRM_FK02_002.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstBusyo As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_001 As FRM_FK02_001 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_BusyoCd = Trim(PI_BusyoCd)

            'FK02アウトプット領域初期化
            gusrFK02_Busyo.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""

            '表示検索の場合
            If PI_ShowDisp = False Then
                ' SELECT only for the code lookup; the dialog receives text starting at the column
                ' list.
                strWork &= "SELECT"
            End If

            ' Three columns, of which the lookup stores only the code and name.
            strWork &= " BS.BUSYO_CD, "
            strWork &= " BS.BUSYO_NM, "
            strWork &= " BS.BUSYO_KM "
            strWork &= "FROM"
            strWork &= " M81_BUSYO AS BS "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped code. No use-status filter.
                strWork &= " BS.BUSYO_CD = '" & SqlText(PI_BusyoCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " BS.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.Busyo
                ' Cleared so a close without a choice yields 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                'フォームのインスタンス作成
                ofrmFK02_001 = New FRM_FK02_001()
                ' The modal form is disposed once it closes.
                ofrmFK02_001.ShowDialog()
                ofrmFK02_001.Dispose()
                ofrmFK02_001 = Nothing

                ' Only the selection flag decides 0 or 100.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstBusyo = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstBusyo, "")
            strWork = ""
            ' Inv gives 15. Other failures set the department-master message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "部署マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_Busyo.BNR_CD = CType(dtstBusyo.Tables(0).Rows(0)("BUSYO_CD"), String).Trim
            ' The BUSYO columns are copied into the shared BNR fields.
            gusrFK02_Busyo.BNR_NM = CType(dtstBusyo.Tables(0).Rows(0)("BUSYO_NM"), String).Trim

            'データセットをクローズする。
            dtstBusyo.Dispose()
            ' Released and cleared on success.
            dtstBusyo = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only needed when ShowDialog threw.
                If ofrmFK02_001 IsNot Nothing Then ofrmFK02_001.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstBusyo IsNot Nothing Then dtstBusyo.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

    '===============================================================================
    '   関　数： FK02_Search_MitTekiyo
    '
    '   機　能： 見積摘要ｱｸｾｽ処理を実行する。
    '
    '   説　明： 処理結果を返す。
    '               ０: 検索成功
    '              １５: 存在しないコード
    '            １００: キャンセルされた
    '           ９９９x: エラーの発生
    '
    '   備　考：  PI_ShowDisp = TRUE  のとき、「該当者の検索」
    '             PI_ShowDisp = FALSE のとき、CODEの検索を行う。
    '             検索結果は直接ディスプレイに映す。
    '
    '   履　歴:　2007/07/18 Add
    '===============================================================================
    Public Function FK02_Search_MitTekiyo( _
            ByVal PI_MitTekiCd As String, _
            ByVal PI_ShowDisp As Boolean _
        ) As Integer

        ' The locals start as Nothing for the Finally checks.
        Dim enmRtn As Com01Def.Com01Err     'ExecuteAdapter結果
        Dim intRtn As Integer               'ReturnCode
        Dim strWork As String               '作業用ワーク
        Dim dtstMitTekiyo As DataSet = Nothing   'ＦＫ02作業用データセット
        Dim ofrmFK02_002 As FRM_FK02_002 = Nothing

        '戻り値初期化
        intRtn = -255
        'エラーメッセージ初期化
        strWork = ""

        ' intRtn stays -255 unless a branch sets 0, 15 or 100.
        Try
            '引数を変数に保存
            PI_MitTekiCd = Trim(PI_MitTekiCd)

            'FK02アウトプット領域初期化
            gusrFK02_MitTekiyo.Initialize()

            'マスタ検索用ＳＱＬ分作成
            strWork = ""
            ' Quotation-note code and name are aliased to BNR_CD and BNR_NM.
            strWork &= "SELECT"
            strWork &= " MITTEKI_CD AS BNR_CD, "
            strWork &= " MITTEKI_NM AS BNR_NM "
            strWork &= "FROM"
            strWork &= " M07_MIT_TEKIYO  "
            strWork &= "WHERE"

            '表示検索の場合
            If PI_ShowDisp = True Then
            Else
                ' Exact match on the trimmed, escaped code.
                strWork &= " MITTEKI_CD = '" & SqlText(PI_MitTekiCd) & "' AND"
            End If

            ' The closing base condition.
            strWork &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '表示検索の場合は、画面を表示する
            If PI_ShowDisp = True Then
                ' The mode is set only on the dialog path.
                genmFK02_Mode = FK02Mode.MitTekiyo
                ' Cleared so a close without a choice gives 100.
                gblnFK02_Select = False
                gstrFK02_Sql = strWork
                ' Emptied so Finally does not show the SQL.
                strWork = ""
                ' The typed code is passed to the dialog in this String field.
                gblnFK02_initCd = PI_MitTekiCd
                'フォームのインスタンス作成
                ofrmFK02_002 = New FRM_FK02_002
                ' The modal form is disposed right after it closes.
                ofrmFK02_002.ShowDialog()
                ofrmFK02_002.Dispose()
                ofrmFK02_002 = Nothing

                ' Only the selection flag is translated.
                If gblnFK02_Select = True Then
                    '選択された
                    intRtn = 0
                Else
                    'キャンセルされた
                    intRtn = 100
                End If

                '処理終了
                Exit Try
            End If

            'レコードをデータセットに格納する
            dtstMitTekiyo = New DataSet
            ' The enum result decides the next step.
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strWork, dtstMitTekiyo, "")
            strWork = ""
            ' Inv gives 15. Other failures set the quotation-note message and keep -255.
            If enmRtn <> Com01Def.Com01Err.Ok Then
                '読み込みに失敗
                If enmRtn = Com01Def.Com01Err.Inv Then
                    '該当レコードが存在しない
                    intRtn = 15
                Else
                    '読み込みに失敗した
                    strWork = "見積摘要マスタの読み込みに失敗しました。"
                End If
                ' Exits through Finally.
                Exit Try
            End If

            'データセットより、出力にデータを格納する
            gusrFK02_MitTekiyo.BNR_CD = CType(dtstMitTekiyo.Tables(0).Rows(0)("BNR_CD"), String).Trim
            ' Read through the alias from the first row.
            gusrFK02_MitTekiyo.BNR_NM = CType(dtstMitTekiyo.Tables(0).Rows(0)("BNR_NM"), String).Trim

            'データセットをクローズする。
            dtstMitTekiyo.Dispose()
            ' Released and cleared on success.
            dtstMitTekiyo = Nothing

            '処理終了
            intRtn = 0

        Catch ex As Exception
            'エラーが発生した
            Dim sMSG As New System.Diagnostics.StackTrace
            ' The message names this method; intRtn stays -255.
            Dim fra As System.Diagnostics.StackFrame = sMSG.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & _
                fra.GetMethod.ReflectedType.ToString & vbCrLf & _
                fra.GetMethod.Name
        Finally
            'フォームのインスタンス終了処理
            Try
                ' Only non-Nothing after a ShowDialog exception.
                If ofrmFK02_002 IsNot Nothing Then ofrmFK02_002.Dispose()
            Catch
                'Not need process
            End Try

            'データセットをクローズする。
            Try
                ' Releases a dataset left open by an exception.
                If dtstMitTekiyo IsNot Nothing Then dtstMitTekiyo.Dispose()
            Catch
                'Not need process
            End Try
            '中間エラーが発生していれば、エラーメッセージを表示する。
            If strWork <> "" Then
                ' One message after cleanup.
                MessageBox.Show(strWork, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '関数終了
        Return intRtn
    End Function

#Region "格納域構造体定義"
    '-------------------------------------------------------------------------
    ' 格納域構造体定義
    '-------------------------------------------------------------------------
    '得意先,請求先 データの格納域構造体定義
    Public Structure gtypToksk_Rec
        ''' <summary>
        ''' The fields fall into groups: the customer's own columns, the billing parent's SEQSK_*
        ''' columns, the cut-off and collection settings, and the check and lock bits handed to the
        ''' dialog.
        ''' </summary>
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public TOKSK_RM As String

        Public JIGYOU_CD As String
        Public EIG_TNT_CD As String

        Public TOKSK_SYUBETU As String
        Public SIYO_KBN As Integer                  '使用区分
        Public SEIQ_KAKUTEI_YMD As String           '請求確定日

        ''' <summary>
        ''' In customer mode these hold the joined parent's values; in billing mode they repeat the
        ''' record's own TOKSK_* values.
        ''' </summary>
        Public SEQSK_CD As String
        Public SEQSK_NM1 As String
        Public SEQSK_NM2 As String
        Public SEQSK_RM As String

        ''' <summary>
        ''' Holds the genmSimeType value converted from the integer column.
        ''' </summary>
        Public SIME_TYPE As FKDef.genmSimeType

        Public KAISYU_CD_TUDO As String

        ''' <summary>
        ''' Integer values, each paired with the KAISYU code that follows it.
        ''' </summary>
        Public SIME_YMD1 As Integer
        Public KAISYU_CD1 As String
        Public SIME_YMD2 As Integer
        Public KAISYU_CD2 As String
        Public SIME_YMD3 As Integer
        Public KAISYU_CD3 As String

        Public CHUKET_MD As String
        Public CHUKET_KAISYU_CD As String
        Public HONKET_MD As String
        Public HONKET_KAISYU_CD As String

        Public YAYOI_HJO As String
        Public BUGYO_TORISK As String
        Public BUGYO_HJO As String
        Public DAIJIN_HJO As String

        Public YSN_T_DAY As String
        ''' <summary>
        ''' Decimal amounts, each paired with the DAY string before it.
        ''' </summary>
        Public YSN_T_GAK As Decimal
        Public YSN_R_DAY As String
        Public YSN_R_GAK As Decimal

        ''' <summary>
        ''' The offset supplier's code and short name. The short name is empty when no supplier is
        ''' linked.
        ''' </summary>
        Public SOUSAI_SIRSK_CD As String
        Public SOUSAI_SIRSK_RM As String

        'add 2020/3/12 外国
        Public GAIKOKU_FL_CheckOn As Integer
        ''' <summary>
        ''' Set from PI_GaikokuLockOn only in show mode; never used in SQL.
        ''' </summary>
        Public GAIKOKU_FL_LockOn As Integer

        ''' <summary>
        ''' Resets every field, including the dialog bits, so nothing from an earlier search
        ''' survives into the next one.
        ''' </summary>
        Sub Initialize()
            Me.TOKSK_CD = ""
            Me.TOKSK_NM1 = ""
            Me.TOKSK_NM2 = ""
            Me.TOKSK_RM = ""

            Me.JIGYOU_CD = ""
            Me.EIG_TNT_CD = ""
            Me.TOKSK_SYUBETU = ""
            Me.SIYO_KBN = 0
            Me.SEIQ_KAKUTEI_YMD = ""

            Me.SEQSK_CD = ""
            Me.SEQSK_NM1 = ""
            Me.SEQSK_NM2 = ""
            Me.SEQSK_RM = ""

            ' The default cut-off type is Tuki rather than the enum's zero value.
            Me.SIME_TYPE = FKDef.genmSimeType.Tuki

            Me.KAISYU_CD_TUDO = ""

            Me.SIME_YMD1 = 0
            Me.KAISYU_CD1 = ""

            Me.SIME_YMD2 = 0
            Me.KAISYU_CD2 = ""

            Me.SIME_YMD3 = 0
            Me.KAISYU_CD3 = ""

            Me.CHUKET_MD = ""
            Me.CHUKET_KAISYU_CD = ""
            Me.HONKET_MD = ""
            Me.HONKET_KAISYU_CD = ""


            Me.YAYOI_HJO = ""
            Me.BUGYO_TORISK = ""
            Me.BUGYO_HJO = ""
            Me.DAIJIN_HJO = ""

            Me.YSN_T_DAY = ""
            Me.YSN_T_GAK = 0.0D
            Me.YSN_R_DAY = ""
            Me.YSN_R_GAK = 0.0D

            Me.SOUSAI_SIRSK_CD = ""
            Me.SOUSAI_SIRSK_RM = ""
            'add 2020/3/12 外国
            Me.GAIKOKU_FL_CheckOn = 0
            Me.GAIKOKU_FL_LockOn = 0
        End Sub
    End Structure

    '仕入先,支払先 データ構造体定義
    Public Structure gtypSirsk_Rec
        ''' <summary>
        ''' The supplier's own columns come first, then the payee's SIHSK_* columns, which repeat
        ''' the supplier's in payee mode.
        ''' </summary>
        Public SIRSK_CD As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public SIRSK_RM As String
        Public JIGYOU_CD As String
        Public EIG_TNT_CD As String
        Public SIRSK_SYUBETU As String

        Public SIHSK_CD As String
        Public SIHSK_NM1 As String
        Public SIHSK_NM2 As String
        Public SIHSK_RM As String

        ''' <summary>
        ''' Converted from the integer column to genmSimeType.
        ''' </summary>
        Public SIME_TYPE As FKDef.genmSimeType

        Public KAISYU_CD_TUDO As String

        ''' <summary>
        ''' Integer values, each paired with the KAISYU code that follows it.
        ''' </summary>
        Public SIME_YMD1 As Integer
        Public KAISYU_CD1 As String
        Public SIME_YMD2 As Integer
        Public KAISYU_CD2 As String
        Public SIME_YMD3 As Integer
        Public KAISYU_CD3 As String

        Public YAYOI_HJO As String
        Public BUGYO_TORISK As String
        Public BUGYO_HJO As String
        Public DAIJIN_HJO As String

        ''' <summary>
        ''' Offset customer code and short name; the short name is empty when no customer is linked.
        ''' </summary>
        Public SOUSAI_TOKSK_CD As String
        Public SOUSAI_TOKSK_RM As String

        'add 2020/3/12 仕入外国 
        Public GAIKOKU_FL_CheckOn As Integer
        ''' <summary>
        ''' Dialog-only bit, set in show mode and never turned into SQL.
        ''' </summary>
        Public GAIKOKU_FL_LockOn As Integer

        ''' <summary>
        ''' Clears every field, including the dialog bits, before each search.
        ''' </summary>
        Sub Initialize()
            Me.SIRSK_CD = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.SIRSK_RM = ""
            Me.JIGYOU_CD = ""
            Me.EIG_TNT_CD = ""
            Me.SIRSK_SYUBETU = ""

            Me.SIHSK_CD = ""
            Me.SIHSK_NM1 = ""
            Me.SIHSK_NM2 = ""
            Me.SIHSK_RM = ""

            ' The default cut-off type is Tuki.
            Me.SIME_TYPE = FKDef.genmSimeType.Tuki

            Me.KAISYU_CD_TUDO = ""

            Me.SIME_YMD1 = 0
            Me.KAISYU_CD1 = ""

            Me.SIME_YMD2 = 0
            Me.KAISYU_CD2 = ""

            Me.SIME_YMD3 = 0
            Me.KAISYU_CD3 = ""

            Me.YAYOI_HJO = ""
            Me.BUGYO_TORISK = ""
            Me.BUGYO_HJO = ""
            Me.DAIJIN_HJO = ""

            Me.SOUSAI_TOKSK_CD = ""
            Me.SOUSAI_TOKSK_RM = ""

            'add 2020/3/13 仕入外国 
            Me.GAIKOKU_FL_CheckOn = 0
            Me.GAIKOKU_FL_LockOn = 0
        End Sub
    End Structure

    '納品地区 データの格納域構造体定義
    Public Structure gtypNounyu_Rec
        ''' <summary>
        ''' Holds one delivery-address row. TOKSK_CD also carries the caller's customer code to the
        ''' dialog in show mode.
        ''' </summary>
        Public TOKSK_CD As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public NOUNYU_RM As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public JIGYOU_CD As String
        Public GOTANTOU As String

        ''' <summary>
        ''' Empties every string field before each delivery search.
        ''' </summary>
        Sub Initialize()
            Me.TOKSK_CD = ""
            Me.NOUNYU_CD = ""
            Me.NOUNYU_NM1 = ""
            Me.NOUNYU_NM2 = ""
            Me.NOUNYU_RM = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.ADR3 = ""
            Me.ADR4 = ""
            Me.TELNO = ""
            Me.FAXNO = ""
            Me.JIGYOU_CD = ""
            Me.GOTANTOU = ""
        End Sub
    End Structure

    '直送元 データ構造体定義
    Public Structure gtypChokuso_Rec
        ''' <summary>
        ''' Holds one direct-shipment row. SIRSK_CD also carries the caller's supplier code to the
        ''' dialog in show mode.
        ''' </summary>
        Public SIRSK_CD As String
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public CHOKUSO_RM As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public JIGYOU_CD As String

        ''' <summary>
        ''' Empties every string field before each search.
        ''' </summary>
        Sub Initialize()
            Me.SIRSK_CD = ""
            Me.CHOKUSO_CD = ""
            Me.CHOKUSO_NM1 = ""
            Me.CHOKUSO_NM2 = ""
            Me.CHOKUSO_RM = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.ADR3 = ""
            Me.ADR4 = ""
            Me.TELNO = ""
            Me.FAXNO = ""
            Me.JIGYOU_CD = ""
        End Sub
    End Structure

    '運送会社  データ構造体定義
    Public Structure gtypUnsou_Rec
        ''' <summary>
        ''' Only a code and a name are kept for carriers.
        ''' </summary>
        Public UNSOU_CD As String
        Public UNSOU_NM As String

        ''' <summary>
        ''' Empties both fields.
        ''' </summary>
        Sub Initialize()
            Me.UNSOU_CD = ""
            Me.UNSOU_NM = ""
        End Sub
    End Structure

    '送付元  データ構造体定義
    Public Structure gtypSoufu_Rec
        ''' <summary>
        ''' The selected SOUFU_KM column has no field here.
        ''' </summary>
        Public SOUFU_CD As String
        Public SOUFU_NM1 As String
        Public SOUFU_NM2 As String
        Public SOUFU_RM As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String

        ''' <summary>
        ''' Empties every field before each sender search.
        ''' </summary>
        Sub Initialize()
            Me.SOUFU_CD = ""
            Me.SOUFU_NM1 = ""
            Me.SOUFU_NM2 = ""
            Me.SOUFU_RM = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
        End Sub
    End Structure

    '商品 データ更新データ格納域構造体定義
    Public Structure gtypHin_Rec
        ''' <summary>
        ''' Mirrors the columns SetHinRec reads, plus the check and lock bits used only to configure
        ''' the dialog.
        ''' </summary>
        Public HIN_CD As String
        Public HIN_KM As String
        Public HIN_NM As String
        Public HIN_RM As String
        Public HIN_NM2 As String
        Public MEKAHIN As String
        Public JIGYOU_CD As String
        Public JAN_Cd As String
        Public SOUKO_CD As String
        Public HIN_BNR_CD1 As String
        Public HIN_BNR_CD2 As String
        Public HIN_BNR_CD3 As String
        Public HIN_BNR_CD4 As String
        Public HIN_BNR_CD5 As String
        Public HIN_BNR_CD6 As String
        ''' <summary>
        ''' The product's own currency code, or in show mode the currency filter handed to the
        ''' dialog.
        ''' </summary>
        Public TUKA_CD As String

        'add 2022/07/30 消耗品追加
        Public SYOKEIHI_FL As Integer
        ''' <summary>
        ''' The SYOKEIHI flag comes first, then the account settings, with String codes beside
        ''' Integer flags.
        ''' </summary>
        Public BUGYO_KARI_KMK As String
        Public BUGYO_KARI_HJO_FL As Integer
        Public BUGYO_KARI_HJO As String
        Public YAYOI_KARI_KMK As String
        Public YAYOI_KARI_HJO_FL As Integer
        Public YAYOI_KARI_HJO As String
        'add end

        Public ZAIKO_YOUHI As Integer
        Public KAKERITU_YOUHI As Integer
        Public HIN_SYU_CD_HTU As String
        Public HIN_SYU_CD_SIR As String
        Public HIN_SYU_CD_JYU As String
        Public HIN_SYU_CD_URI As String
        Public HIN_SYU_CD_NSK As String
        Public HIN_SYU_CD_PRD As String
        Public HIN_SYU_CD_AZK As String
        ''' <summary>
        ''' Holds the genmKouseiFl value. Its 0, 1 and 2 match the bits of FK02Hin_TaisyoParam (1, 2
        ''' and 4) used in the filter.
        ''' </summary>
        Public KOUSEI_FL As FKDef.genmKouseiFl
        Public HIN_KBN1 As String
        Public HIN_KBN2 As String
        Public HIN_KBN3 As String
        Public HIN_KBN4 As String
        Public HIN_KBN5 As String
        Public KAZEI_URICD As String
        Public KAZEI_SIRCD As String
        ''' <summary>
        ''' The TANA, GENKA and YOTEI_SUR_YOUHI fields hold FKDef enum values converted from integer
        ''' columns.
        ''' </summary>
        Public TANA_HOU As FKDef.genmTanaHou
        Public GENKA_HOU As FKDef.genmGenkaHou
        Public YOTEI_SUR_YOUHI As FKDef.genmYoteiSurYouhi
        Public YOTEI_SUR As Decimal
        ''' <summary>
        ''' Price fields in NUKI and KOMI pairs, per unit and per case, all Decimal.
        ''' </summary>
        Public HGEN_TNK_NUKI As Decimal
        Public HGEN_TNK_KOMI As Decimal
        Public HGEN_CASE_TNK_NUKI As Decimal
        Public HGEN_CASE_TNK_KOMI As Decimal
        Public HSIR_TNK_NUKI As Decimal
        Public HSIR_TNK_KOMI As Decimal
        Public HSIR_CASE_TNK_NUKI As Decimal
        Public HSIR_CASE_TNK_KOMI As Decimal
        Public HURI_TNK_NUKI As Decimal
        Public HURI_TNK_KOMI As Decimal
        Public HURI_CASE_TNK_NUKI As Decimal
        Public HURI_CASE_TNK_KOMI As Decimal
        Public URI_TNK1_NUKI As Decimal
        Public URI_TNK1_KOMI As Decimal
        Public URI_TNK2_NUKI As Decimal
        Public URI_TNK2_KOMI As Decimal
        Public URI_TNK3_NUKI As Decimal
        Public URI_TNK3_KOMI As Decimal
        Public URI_TNK4_NUKI As Decimal
        Public URI_TNK4_KOMI As Decimal
        Public ENDS_TNK_NUKI As Decimal
        Public ENDS_TNK_KOMI As Decimal
        Public ENDS_DAY As String
        Public ENDS_CASE_TNK_NUKI As Decimal
        Public ENDS_CASE_TNK_KOMI As Decimal
        Public ENDS_CASE_DAY As String
        Public ENDU_TNK_NUKI As Decimal
        Public ENDU_TNK_KOMI As Decimal
        Public ENDU_DAY As String
        Public ENDU_CASE_TNK_NUKI As Decimal
        Public ENDU_CASE_TNK_KOMI As Decimal
        Public ENDU_CASE_DAY As String
        Public TANI_NM As String
        ''' <summary>
        ''' Customer and supplier codes from the product row, with short names from the joins, which
        ''' are empty when there is no match.
        ''' </summary>
        Public TOKSK_CD As String
        Public TOKSK_RM As String
        Public SIRSK_CD As String
        Public SIRSK_RM As String
        Public HATU_LOTTO As Decimal
        Public LEAD_TIME As Integer
        Public TANKA_FL As Integer
        Public HIRI_SUR As Decimal
        Public TANI_JUR As Decimal
        Public JUR_TANI_NM As String
        Public KNG_HSU_FL As Integer
        Public SIYO_KBN As Integer
        Public HINDO As Integer
        ''' <summary>
        ''' Warehouse short name and office code from the M50 join.
        ''' </summary>
        Public M50_SOUKO_RM As String
        Public M50_JIGYOU_CD As String

        ''' <summary>
        ''' Print names for the customer in gusrFK02_HinOutTokskCd; empty when that code was not
        ''' set.
        ''' </summary>
        Public M09_HIN_NM As String
        Public M09_HIN_NM2 As String

        ''' <summary>
        ''' Print names for the supplier in gusrFK02_HinOutSirskCd; empty unless only the supplier
        ''' code was set.
        ''' </summary>
        Public M10_HIN_NM As String
        Public M10_HIN_NM2 As String

        '商品一覧表への表示
        Public KOSEI_FL_CheckOn As Integer
        ''' <summary>
        ''' The dialog-only copy of PI_TaisyoLockOn; the CheckOn field beside it holds
        ''' PI_TaisyoCheckOn.
        ''' </summary>
        Public KOSEI_FL_LockOn As Integer

        'add 2022/08/09 消憶品
        Public SYOKEIHI_FL_CheckOn As Integer
        ''' <summary>
        ''' The dialog-only copy of PI_SyokeihiLockOn, paired with the CheckOn field before it.
        ''' </summary>
        Public SYOKEIHI_FL_LockOn As Integer

        ''' <summary>
        ''' Resets every field, including the dialog bits, so a code lookup does not inherit
        ''' settings from an earlier show-mode call.
        ''' </summary>
        Sub Initialize()
            Me.HIN_CD = ""
            Me.HIN_KM = ""
            Me.HIN_NM = ""
            Me.HIN_RM = ""
            Me.HIN_NM2 = ""
            Me.MEKAHIN = ""
            Me.JIGYOU_CD = ""
            Me.JAN_Cd = ""
            Me.SOUKO_CD = ""
            Me.HIN_BNR_CD1 = ""
            Me.HIN_BNR_CD2 = ""
            Me.HIN_BNR_CD3 = ""
            Me.HIN_BNR_CD4 = ""
            Me.HIN_BNR_CD5 = ""
            Me.HIN_BNR_CD6 = ""
            Me.TUKA_CD = ""
            'add 2022/07/30 消耗品追加
            Me.SYOKEIHI_FL = 0
            Me.BUGYO_KARI_KMK = ""
            Me.BUGYO_KARI_HJO_FL = 0
            Me.BUGYO_KARI_HJO = ""
            Me.YAYOI_KARI_KMK = ""
            Me.YAYOI_KARI_HJO_FL = 0
            Me.YAYOI_KARI_HJO = ""

            'add end
            Me.ZAIKO_YOUHI = 0
            Me.KAKERITU_YOUHI = 0
            Me.HIN_SYU_CD_HTU = ""
            Me.HIN_SYU_CD_SIR = ""
            Me.HIN_SYU_CD_JYU = ""
            Me.HIN_SYU_CD_URI = ""
            Me.HIN_SYU_CD_NSK = ""
            Me.HIN_SYU_CD_PRD = ""
            Me.HIN_SYU_CD_AZK = ""
            ' The defaults are named enum members (Nasi, StandardCost, NotNeed) rather than zero.
            Me.KOUSEI_FL = FKDef.genmKouseiFl.Nasi
            Me.HIN_KBN1 = ""
            Me.HIN_KBN2 = ""
            Me.HIN_KBN3 = ""
            Me.HIN_KBN4 = ""
            Me.HIN_KBN5 = ""
            Me.KAZEI_URICD = ""
            Me.KAZEI_SIRCD = ""
            Me.TANA_HOU = FKDef.genmTanaHou.StandardCost
            Me.GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            Me.YOTEI_SUR_YOUHI = FKDef.genmYoteiSurYouhi.NotNeed
            Me.YOTEI_SUR = 0.0D
            Me.HGEN_TNK_NUKI = 0.0D
            Me.HGEN_TNK_KOMI = 0.0D
            Me.HGEN_CASE_TNK_NUKI = 0.0D
            Me.HGEN_CASE_TNK_KOMI = 0.0D
            Me.HSIR_TNK_NUKI = 0.0D
            Me.HSIR_TNK_KOMI = 0.0D
            Me.HSIR_CASE_TNK_NUKI = 0.0D
            Me.HSIR_CASE_TNK_KOMI = 0.0D
            Me.HURI_TNK_NUKI = 0.0D
            Me.HURI_TNK_KOMI = 0.0D
            Me.HURI_CASE_TNK_NUKI = 0.0D
            Me.HURI_CASE_TNK_KOMI = 0.0D
            Me.URI_TNK1_NUKI = 0.0D
            Me.URI_TNK1_KOMI = 0.0D
            Me.URI_TNK2_NUKI = 0.0D
            Me.URI_TNK2_KOMI = 0.0D
            Me.URI_TNK3_NUKI = 0.0D
            Me.URI_TNK3_KOMI = 0.0D
            Me.URI_TNK4_NUKI = 0.0D
            Me.URI_TNK4_KOMI = 0.0D
            Me.ENDS_TNK_NUKI = 0.0D
            Me.ENDS_TNK_KOMI = 0.0D
            Me.ENDS_DAY = ""
            Me.ENDS_CASE_TNK_NUKI = 0.0D
            Me.ENDS_CASE_TNK_KOMI = 0.0D
            Me.ENDS_CASE_DAY = ""
            Me.ENDU_TNK_NUKI = 0.0D
            Me.ENDU_TNK_KOMI = 0.0D
            Me.ENDU_DAY = ""
            Me.ENDU_CASE_TNK_NUKI = 0.0D
            Me.ENDU_CASE_TNK_KOMI = 0.0D
            Me.ENDU_CASE_DAY = ""
            Me.TANI_NM = ""

            Me.TOKSK_CD = ""
            Me.TOKSK_RM = ""
            Me.SIRSK_CD = ""
            Me.SIRSK_RM = ""


            Me.HATU_LOTTO = 0.0D
            Me.LEAD_TIME = 0
            Me.TANKA_FL = 0
            Me.HIRI_SUR = 0.0D
            Me.TANI_JUR = 0.0D
            Me.JUR_TANI_NM = ""
            Me.KNG_HSU_FL = 0
            Me.SIYO_KBN = 0
            Me.HINDO = 0
            Me.M50_SOUKO_RM = ""
            Me.M50_JIGYOU_CD = ""
            Me.M09_HIN_NM = ""
            Me.M09_HIN_NM2 = ""
            Me.M10_HIN_NM = ""
            Me.M10_HIN_NM2 = ""
            Me.KOSEI_FL_CheckOn = 0
            Me.KOSEI_FL_LockOn = 0

            'add 2022/08/09 消耗品
            Me.SYOKEIHI_FL_CheckOn = 0
            Me.SYOKEIHI_FL_LockOn = 0
        End Sub
    End Structure

    '摘要 データの格納域構造体定義
    Public Structure gtypTekiyou_Rec
        ''' <summary>
        ''' Code and two names, filled from M08_TEKIYOU.
        ''' </summary>
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String

        ''' <summary>
        ''' Empties the three fields.
        ''' </summary>
        Sub Initialize()
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one account row plus the label derived from KOZA_SYU.
    ''' </summary>
    Public Structure gtypKoza_Rec
        Public KOZA_CD As String
        Public BANK_CD As String
        Public SITEN_CD As String
        ''' <summary>
        ''' The genmKozaSyu value converted from the integer column.
        ''' </summary>
        Public KOZA_SYU As FKDef.genmKozaSyu
        Public KOZA_SYU_NM As String
        Public KOZA_NO As String
        Public KOZA_NM As String
        Public BANK_KM As String
        Public SITEN_KM As String
        Public KANAMEIGI As String
        Public YAYOI_HJO As String
        Public BUGYO_HJO As String
        Public DAIJIN_HJO As String

        ''' <summary>
        ''' Clears the strings and sets the account type to Toza with its matching label, not to
        ''' empty values.
        ''' </summary>
        Sub Initialize()
            Me.KOZA_CD = ""
            Me.BANK_CD = ""
            Me.SITEN_CD = ""
            ' Paired with the label on the next line so the default record stays consistent.
            Me.KOZA_SYU = FKDef.genmKozaSyu.Toza
            Me.KOZA_SYU_NM = "当座"
            Me.KOZA_NO = ""
            Me.KOZA_NM = ""
            Me.BANK_KM = ""
            Me.SITEN_KM = ""
            Me.KANAMEIGI = ""
            Me.YAYOI_HJO = ""
            Me.BUGYO_HJO = ""
            Me.DAIJIN_HJO = ""
        End Sub
    End Structure

    '振込テーブル処理用の作業領域構造体
    '2009.04.23 会社コードを作業領域に追加。
    Public Structure gtypFuriTesuryo
        ''' <summary>
        ''' A working record with company code, account code, an amount and four fee amounts. No
        ''' search in this module fills it.
        ''' </summary>
        Public KAISYA_CD As String
        Public KOZA_CD As String

        Public TO_KIN As Decimal
        Public TESURYO_1 As Decimal
        Public TESURYO_2 As Decimal
        Public TESURYO_3 As Decimal
        Public TESURYO_4 As Decimal

        ''' <summary>
        ''' Empties both codes and zeroes the five amounts.
        ''' </summary>
        Sub Initialize()
            Me.KAISYA_CD = ""
            Me.KOZA_CD = ""
            Me.TO_KIN = 0.0D
            Me.TESURYO_1 = 0.0D
            Me.TESURYO_2 = 0.0D
            Me.TESURYO_3 = 0.0D
            Me.TESURYO_4 = 0.0D
        End Sub
    End Structure

    '担当者 データの格納域構造体定義
    Public Structure gtypTanto_Rec
        ''' <summary>
        ''' Filled from the staff row plus the section and office joins. The JIGYOU_* fields
        ''' describe the section's office.
        ''' </summary>
        Public TAN_CD As String
        Public TAN_NM As String
        Public TAN_RM As String
        Public BUKA_CD As String
        Public BUKA_RM As String
        Public JIGYOU_CD As String
        Public JIGYOU_NM As String
        Public JIGYOU_RM As String
        ''' <summary>
        ''' PASS and MAIL_PASS are copied from the staff row.
        ''' </summary>
        Public PASS As String
        Public MAIL As String
        'add 2021/05/28
        Public MAIL_ACCOUNT As String
        Public MAIL_PASS As String
        'add end
        Public JYU_NOT_APPROVAL_FL As Integer       '受注 承認不要
        Public JYU_NOT_APPROVAL_KIN As Decimal      '受注 承認不要金額
        Public JYU_END_APPROVER_MAIN As String      '受注 最終承認者
        ''' <summary>
        ''' Clears every field, zeroing the approval flag and amount.
        ''' </summary>
        Sub Initialize()
            Me.TAN_CD = ""
            Me.TAN_NM = ""
            Me.TAN_RM = ""
            Me.BUKA_CD = ""
            Me.BUKA_RM = ""
            Me.JIGYOU_CD = ""
            Me.JIGYOU_NM = ""
            Me.JIGYOU_RM = ""
            Me.PASS = ""
            Me.MAIL = ""
            'add 2021/05/28
            Me.MAIL_ACCOUNT = ""
            Me.MAIL_PASS = ""
            'add end
            Me.JYU_NOT_APPROVAL_FL = 0
            Me.JYU_NOT_APPROVAL_KIN = 0
            Me.JYU_END_APPROVER_MAIN = ""
        End Sub
    End Structure


    '倉庫 データの格納域構造体定義
    Public Structure gtypSouko_Rec
        ''' <summary>
        ''' Seven fields, matching the seven columns FK02_Search_Souko selects.
        ''' </summary>
        Public SOUKO_CD As String
        Public SOUKO_NM As String
        Public SOUKO_RM As String
        Public JIGYOU_CD As String
        Public SOUKO_BNR_CD As String
        Public EIG_TNT_CD As String
        Public SOUKO_KBN As String
        ''' <summary>
        ''' Empties every field before each warehouse search.
        ''' </summary>
        Sub Initialize()
            Me.SOUKO_CD = ""
            Me.SOUKO_NM = ""
            Me.SOUKO_RM = ""
            Me.JIGYOU_CD = ""
            Me.SOUKO_BNR_CD = ""
            Me.EIG_TNT_CD = ""
            Me.SOUKO_KBN = ""
        End Sub
    End Structure

    '分類 データの格納域構造体定義
    Public Structure gtypBnr_Rec
        ''' <summary>
        ''' Shared by the area, classification, collection, department and quotation-note searches.
        ''' Only the product classification search fills BNR_KBN.
        ''' </summary>
        Public BNR_KBN As String
        Public BNR_CD As String
        Public BNR_NM As String

        ''' <summary>
        ''' Empties the division, code and name.
        ''' </summary>
        Sub Initialize()
            Me.BNR_KBN = ""
            Me.BNR_CD = ""
            Me.BNR_NM = ""
        End Sub
    End Structure

    '事業所 データの格納域構造体定義
    Public Structure gtypJigyou_Rec
        ''' <summary>
        ''' Code, name and short name of an office.
        ''' </summary>
        Public JIGYOU_CD As String
        Public JIGYOU_NM As String
        Public JIGYOU_RM As String

        ''' <summary>
        ''' Empties the three fields.
        ''' </summary>
        Sub Initialize()
            Me.JIGYOU_CD = ""
            Me.JIGYOU_NM = ""
            Me.JIGYOU_RM = ""
        End Sub
    End Structure

    '部課 データの格納域構造体定義
    Public Structure gtypBuka_Rec
        ''' <summary>
        ''' Section code, name and short name, plus its office code. In show mode JIGYOU_CD instead
        ''' carries the caller's office filter.
        ''' </summary>
        Public BUKA_CD As String
        Public BUKA_NM As String
        Public BUKA_RM As String
        Public JIGYOU_CD As String
        ''' <summary>
        ''' Empties all four fields before each section search.
        ''' </summary>
        Sub Initialize()
            Me.BUKA_CD = ""
            Me.BUKA_RM = ""
            Me.BUKA_NM = ""
            Me.JIGYOU_CD = ""
        End Sub
    End Structure

    '通貨 データの格納域構造体定義
    Public Structure gtypTuka_Rec
        ''' <summary>
        ''' Currency code, name, symbol, two digit counts and the month's rate.
        ''' </summary>
        Public TUKA_CD As String
        Public TUKA_NM As String
        Public TUKA_KIGO As String
        Public TANKA_KETA As Integer
        Public KIN_KETA As Integer
        ''' <summary>
        ''' The month's rate, or 1 from the query's IsNull when no rate row matches.
        ''' </summary>
        Public RATE As Decimal

        ''' <summary>
        ''' Zeroes RATE. A lookup always overwrites it with at least the query's default of 1.
        ''' </summary>
        Sub Initialize()
            Me.TUKA_CD = ""
            Me.TUKA_NM = ""
            Me.TUKA_KIGO = ""
            Me.TANKA_KETA = 0
            Me.KIN_KETA = 0
            Me.RATE = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Bit flags, so 3 means both. In code lookups Uti adds GAIKOKU_FL = 0 and Soto adds GAIKOKU_FL
    ''' = 1, joined with OR.
    ''' </summary>
    Public Enum FK02GaikokuParam As Integer
        ''' <summary>
        ''' Bit value 1, mapped to GAIKOKU_FL = 0.
        ''' </summary>
        Uti = 1         '内国マスタのデータが表示される
        ''' <summary>
        ''' Bit value 2, mapped to GAIKOKU_FL = 1.
        ''' </summary>
        Soto = 2        '外国マスタのデータが表示される
    End Enum

    ''' <summary>
    ''' Bit flags for the product consumable filter. Normal maps to SYOKEIHI_FL = 0 and Syokeihi to
    ''' 1; 3 accepts both.
    ''' </summary>
    Public Enum FK02Hin_SyokeihiParam As Integer
        Normal = 1         '通常品
        Syokeihi = 2       '消耗品
    End Enum

    ''' <summary>
    ''' Powers of two, so any combination from 1 to 7 is valid. Each bit maps to one KOUSEI_FL
    ''' value: 1 to 0, 2 to 1, 4 to 2.
    ''' </summary>
    Public Enum FK02Hin_TaisyoParam As Integer
        IppanHin = 1       '一般品
        KanseiHin = 2      '完成品
        ''' <summary>
        ''' Bit 4 maps to KOUSEI_FL = 2.
        ''' </summary>
        SetHin = 4         'セット品
    End Enum

#End Region

#Region "接続定義"
    '接続定義
    '-------------------------------------------------------------------------
    ' データ接続定数定義
    '-------------------------------------------------------------------------
    Public Enum FK02Mode
        ''' <summary>
        ''' Tells the dialogs which master the query in gstrFK02_Sql belongs to. Members are
        ''' numbered from 0 in order, so inserting one in the middle renumbers every later member.
        ''' </summary>
        Toksk = 0
        Toksk_2
        Seqsk
        Sirsk
        Sihsk
        Nounyu
        Chokuso
        Unsou
        Soufu
        Hin
        Tekiyou
        Koza
        Tanto
        Buka
        Jigyou
        Souko
        Tiku
        ''' <summary>
        ''' The numbered classification members are chosen from the division string by the
        ''' classification searches.
        ''' </summary>
        TokskBnr1
        TokskBnr2
        TokskBnr3
        TokskBnr4
        TokskBnr5
        SirskBnr1
        SirskBnr2
        SirskBnr3
        SirskBnr4
        SirskBnr5
        HinBnr1
        HinBnr2
        HinBnr3
        HinBnr4
        HinBnr5
        HinBnr6
        SoukoBnr
        Kaisyu
        Tuka
        Busyo
        MitTekiyo
    End Enum

    ''' <summary>
    ''' Selects the use-status filter. SiyoAll adds none, SiyoOn adds SIYO_KBN = 1, and SiyoOff adds
    ''' 0.
    ''' </summary>
    Public Enum FK02Siyokbn As Integer
        SiyoAll = 0
        SiyoOn = 1
        SiyoOff = 2
        ''' <summary>
        ''' Accepts SIYO_KBN 1 or 2, but only in the customer, billing, supplier and payee searches.
        ''' The other searches treat it like SiyoAll.
        ''' </summary>
        SiyoOnTeisi = 3
    End Enum

#End Region

End Module
