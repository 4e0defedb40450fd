' Loads the operational settings for the current company from the C15_UNYO table into shared
' module-level globals, and returns 0 on success or -255 with a message in PO_ErrMsg on failure.
' It first resets every global to a default, then reads the rows whose PG_ID and TAN_CD are empty
' and KAISYA_CD equals gstrKaiCd. It then walks the rows and matches each UNYO_KEY to the global
' that receives its UNYO_VAL. For decimal-place keys it also builds a numeric format string for
' that count. Because Option Strict is Off, the string values are converted implicitly when they
' are assigned to numeric and enum globals.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports BaseDll
Imports BaseDllPsl
Imports FarPoint.Win.Spread

Partial Public Module FK01

    '######################################################################################################
    '   機能      : グローバル変数への運用設定値
    '               の読み込み
    '   返り値    : 処理終了コード
    '######################################################################################################
    Public Function FK01_GetUnyoInfoComm( _
                ByRef PO_ErrMsg As String _
            ) As Integer

        ' The SQL text is built in several steps and passed to gcnnMain.ExecuteAdapter.
        Dim SQLcmd As String
        ' myDS starts as Nothing so the Finally block can tell whether a DataSet was created that
        ' still needs disposing.
        Dim myDS As DataSet = Nothing
        ' Holds the UNYO_KEY of the current row and chooses which global the row's value goes to.
        Dim strUNYO_KEY As String
        ' Holds the raw UNYO_VAL text of the current row. It is assigned to globals of various
        ' types and converted implicitly on each assignment.
        Dim strUNYO_VAL As String
        ' Receives the status code from ExecuteAdapter. The code tests it twice: first for any
        ' negative value, then for the Inv member.
        Dim ret As Com01Def.Com01Err
        ' Row index for walking Tables(0) of the filled DataSet.
        Dim i As Integer
        Dim typUnyoInfo As gtypUnyoInfo

        typUnyoInfo = New gtypUnyoInfo

        '初期値を「-255」にしておく
        FK01_GetUnyoInfoComm = -255

        ' Every failure path leaves the return value at -255. Only the assignment after the row
        ' loop sets it to 0.
        Try
            ' Cleared first, so the caller sees an empty message whenever the function returns 0.
            PO_ErrMsg = ""

            ' From here to the SQL build, each global gets a default before the table is read. A
            ' key that has no row therefore keeps this default, and a repeated call does not keep
            ' a value that a previous call loaded for these globals.
            gunyKAISI_YMD = ""
            gunyKESSAN_MD = ""
            ' Tax defaults are enum members. A ZEI_SANSYUTU or ZEI_KEISAN row replaces them with
            ' the implicitly converted number stored in the table.
            gunyZEI_SANSYUTU = genmZeiSansyutu.Gyou
            gunyZEI_KEISAN = genmZeiKeisan.Ikkatu
            gunyZEI_CD = ""
            gunyTAX_LAST_LINE_NO = GC_KENGEN_MASK_SYOKAI
            gunyKAZEI_URI_CD = ""                                           'ADD 2013/02/08
            gunyKAZEI_SIR_CD = ""                                           'ADD 2013/02/08
            gunyHIKZI_URI_CD = ""                                           'ADD 2013/02/08
            gunyHIKZI_SIR_CD = ""                                           'ADD 2013/02/08
            gunyINP_MIN_YMD = ""
            gunyINP_MAX_YMD = ""
            gunyINP_MIN_YMD_JYUHTU = ""                                     'ADD 2010/08/31
            gunyINP_MAX_YMD_JYUHTU = ""                                     'ADD 2010/08/31
            ' The input, stock and unit-price classifications default to fixed enum members, and a
            ' matching row overrides each one.
            gunyINP_TAN_KBN = genmInpTanKbn.Master
            gunyYUKOUZAIKO_KBN = genmYukoZaikoKbn.Yes
            gunyDLT_LOG_YMD = ""
            gunyDLT_SETL_YMD = ""
            gunyTOKHIN_TANKA_KBN = genmTokhinTankaKbn.TokNouHin
            gunySIRHIN_TANKA_KBN = genmSirhinTankaKbn.SirHin
            ' The usage flags default to genmKyokaKbn.Ari, so they count as allowed unless a row
            ' sets another value.
            gunyUSE_SOUKO = genmKyokaKbn.Ari
            gunyUSE_IRISU_CASE = genmKyokaKbn.Ari
            gunyUSE_KENMEI = genmKyokaKbn.Ari
            'ADD 2010/04/22 START -------------------------------------------------------------------------->>>>>
            gunyCHECK_GENKAWARE = genmCheck3Type.Warning
            gunyCHECK_ZAIKO = genmCheck3Type.Warning
            gunyCHECK_YOSINGAKU = genmCheck3Type.Warning
            'ADD 2010/04/22  END  -------------------------------------------------------------------------<<<<<
            gunyJYU_YOSHIN_CHECK = genmKyokaKbn.Nasi                            'ADD 2010/06/03
            gunyUSE_RELAY_SOUKO_HENKO = genmKyokaKbn.Nasi                       'ADD 2012/09/21
            gunyUSE_NYUKN_KESI = genmKyokaKbn.Ari                               'ADD 2014/04/21
            gunyUSE_SHA_KESI = genmKyokaKbn.Ari                                 'ADD 2018/08/09
            ' The stock-taking, history, costing-method and stock-basis settings default to fixed
            ' enum members. Each is replaced only when its key is present.
            gunyTANA_SUR_KBN = genmTanaSurKbn.Sur                               'ADD 2010/08/27
            gunyRIREKI_KBN = genmRirekiKbn.Yes                                  'ADD 2010/12/10
            gunyTANA_HOU = genmTanaHou.StandardCost                             'ADD 2012/01/26
            gunyGENKA_HOU = genmGenkaHou.StandardCost                           'ADD 2012/01/26
            gunyZAIKO_KJN = genmZaikoKjn.DenYmd                                 'ADD 2012/08/21
            ' The accounting-link settings default to Nasi.
            gunyKAIKEI_SOFT = genmKaikeiSoft.Nasi                               'ADD 2012/06/04
            gunySIWAKE_BMN = genmSiwakeBmn.Nasi                                 'ADD 2012/06/04
            gunyMIHARAI_OPTION = genmMiharaiOption.Nasi                         'ADD 2014/10/28
            ' 1988 is also the value used when the BUGYO_21_WAREKI_HOSEI row exists but is empty,
            ' so an empty row and a missing row give the same result.
            gunyBUGYO_21_WAREKI_HOSEI = 1988                                    'ADD 2012/10/12
            ' The five digit-count settings default to 1. As with the offset above, an empty
            ' stored value also falls back to 1 in the row loop.
            gunyBUGYO_I_KETA_KMK_CD = 1                                         'ADD 2012/10/12
            gunyBUGYO_I_KETA_HJO_CD = 1                                         'ADD 2012/10/12
            gunyBUGYO_I_KETA_BMN_CD = 1                                         'ADD 2012/10/12
            gunyBUGYO_I_KETA_TORSK_CD = 1                                       'ADD 2012/10/12
            gunyBUGYO_I_KETA_DEN_NO = 1                                         'ADD 2012/10/12
            ' The transfer and permission classifications default to allowed (Ari).
            gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari                      'ADD 2013/10/26
            gunyTENKIKYOKA_KBN = genmKyokaKbn.Ari                               'ADD 2013/10/26
            gunySIHAKYOKA_KBN = genmKyokaKbn.Ari                                'ADD 2015/01/23
            gunyTANAKYOKA_KBN = genmKyokaKbn.Ari                                'ADD 2015/11/26
            ' The initial search-condition settings default to Nasi, while DENPYO_KENSAKU_INIT_ON
            ' defaults to Ari.
            gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.Nasi                      'ADD 2021/01/21
            gunyKNSK_INIT_URI_NOUNYU = genmKnskInitUriNounyu.Nasi               'ADD 2021/01/27
            gunyKNSK_INIT_URI_HIN = genmKnskInitUriHin.Nasi                     'ADD 2021/01/27
            gunyKNSK_INIT_SIR_CHOKUSO = genmKnskInitSirChokuso.Nasi             'ADD 2021/01/28
            gunyKNSK_INIT_SIR_HIN = genmKnskInitSirHin.Nasi                     'ADD 2021/01/28
            gunyDENPYO_KENSAKU_INIT_ON = genmKyokaKbn.Ari                       'ADD 2021/01/22

            ' Port 0 is the default and also the value stored when MAIL_PORT holds text that
            ' IsNumeric rejects.
            gunyMAIL_PORT = 0                                                   'ADD 2013/10/02
            ' The SMTP server and mail recipient default to empty. When loaded they are trimmed.
            gunySMTP_SERVER = ""                                                'ADD 2013/10/02
            gunyPRD_MAIL_TO = ""                                                'ADD 2013/10/02
            ' PRD_KAISO_COUNT defaults to 1.
            gunyPRD_KAISO_COUNT = 1                                             'ADD 2014/05/12
            ' The optional-feature switches default to off (Nasi or SiyoOff). A row must be
            ' present to turn one on.
            gunyTEIKI_URI_OPTION = genmTeikiUriOption.Nasi
            gunyWEB_REPORT_OPTION = genmWebReportOption.Nasi
            gunyGAIKOKU_RIYO = genmKyokaKbn.Nasi
            gunyBTOB_OPTION = genmSiyoKbn.SiyoOff
            gunyFB_HIKI_NYUKIN_OPTION = genmSiyoKbn.SiyoOff
            ' The approval option and the five per-slip approval switches all default to off.
            gunySYOUNIN_OPTION = genmSyouninOption.Nasi
            gunyMIT_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff
            gunyJYU_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff
            gunyURI_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff
            gunyHTU_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff
            gunySIR_APPROVAL_DENPYO = genmSiyoKbn.SiyoOff
            ' DEN_SEARCH_TOP defaults to 100 when no row provides it.
            gunyDEN_SEARCH_TOP = 100
            gunyZAIKO_KAISI_YMD = ""
            ' The FB deposit format, search and fee settings default to zero or Nasi.
            gunyFB_NYUKIN_FORMAT = 0
            gunyFB_NYUKIN_SEARCH_SEQSK = 0
            gunyFB_NYUKIN_TESURYO_AUTO = genmKyokaKbn.Nasi
            gunyFB_NYUKIN_TESURYO_MIN = 0
            gunyFB_NYUKIN_TESURYO_MAX = 0
            gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Nasi

            ' Every decimal-place count starts at zero. This matches the integer-only format
            ' strings set just below.
            gKetaTANKA_SYOSU_DISP = 0                                           'ADD 2017/02/20
            gKetaSUR_SYOSU_DISP = 0                                             'ADD 2017/02/20
            gKetaJUR_SYOSU_DISP = 0                                             'ADD 2017/02/20
            gKetaNAGASA_SYOSU_DISP = 0                                          'ADD 2017/02/20
            gKetaTANKA_SYOSU_CALC = 0                                           'ADD 2017/02/20
            gKetaSUR_SYOSU_CALC = 0                                             'ADD 2017/02/20
            gKetaJUR_SYOSU_CALC = 0                                             'ADD 2017/02/20
            gKetaNAGASA_SYOSU_CALC = 0                                          'ADD 2017/02/20
            gKetaJUR_YUKO_CALC = 0                                              'ADD 2017/02/20
            gKetaHINMST_TANKA_SYOSU_DISP = 0                                    'ADD 2017/02/20
            gKetaHINMST_SUR_SYOSU_DISP = 0                                      'ADD 2017/02/20
            gKetaHINMST_JUR_SYOSU_DISP = 0                                      'ADD 2017/02/20
            gKetaHINMST_NAGASA_SYOSU_DISP = 0                                   'ADD 2017/02/20


            ' Each format starts as "#,##0", meaning thousands separators and no decimals, so 1234
            ' formats as "1,234". A format is replaced only when its decimal-place key is read
            ' with a nonzero count.
            gstrFmtTankaSyosuDisp = "#,##0"                                     'ADD 2017/02/20
            gstrFmtSurSyosuDisp = "#,##0"                                       'ADD 2017/02/20
            gstrFmtJurSyosuDisp = "#,##0"                                       'ADD 2017/02/20
            gstrFmtNagasaSyosuDisp = "#,##0"                                    'ADD 2017/02/20
            gstrFmtTankaSyosuCalc = "#,##0"                                     'ADD 2017/02/20
            gstrFmtSurSyosuCalc = "#,##0"                                       'ADD 2017/02/20
            gstrFmtJurSyosuCalc = "#,##0"                                       'ADD 2017/02/20
            gstrFmtNagasaSyosuCalc = "#,##0"                                    'ADD 2017/02/20
            gstrFmtJurYukoCalc = "#,##0"                                        'ADD 2017/02/20
            gstrFmtHinMstTankaSyosuDisp = "#,##0"                               'ADD 2017/02/20
            gstrFmtHinMstSurSyosuDisp = "#,##0"                                 'ADD 2017/02/20
            gstrFmtHinMstJurSyosuDisp = "#,##0"                                 'ADD 2017/02/20
            gstrFmtHinMstNagasaSyosuDisp = "#,##0"                              'ADD 2017/02/20

            ' The spec/model title label has a fixed default text, which a KIKAKU_TITLE row
            ' replaces.
            gstrKIKAKU_TITLE = "規格・型番"
            ' The customer, supplier and item classification labels, and the six item category
            ' labels, default to empty strings.
            gstrTOKSK_KBN1 = ""
            gstrTOKSK_KBN2 = ""
            gstrTOKSK_KBN3 = ""
            gstrTOKSK_KBN4 = ""
            gstrTOKSK_KBN5 = ""
            gstrSIRSK_KBN1 = ""
            gstrSIRSK_KBN2 = ""
            gstrSIRSK_KBN3 = ""
            gstrSIRSK_KBN4 = ""
            gstrSIRSK_KBN5 = ""
            gstrHIN_KBN1 = ""
            gstrHIN_KBN2 = ""
            gstrHIN_KBN3 = ""
            gstrHIN_KBN4 = ""
            gstrHIN_KBN5 = ""
            gstrHIN_BNR1 = ""
            gstrHIN_BNR2 = ""
            gstrHIN_BNR3 = ""
            gstrHIN_BNR4 = ""
            gstrHIN_BNR5 = ""
            gstrHIN_BNR6 = ""

            '運用設定検索用SQL設定
            SQLcmd = ""
            ' Selects every column, but the loop reads only UNYO_KEY and UNYO_VAL.
            SQLcmd = SQLcmd & "SELECT * FROM C15_UNYO "
            SQLcmd = SQLcmd & " WHERE "
            ' Only rows whose PG_ID and TAN_CD are empty strings are read. Rows with a value in
            ' either column are not loaded by this function.
            SQLcmd = SQLcmd & " PG_ID = '' AND "
            SQLcmd = SQLcmd & " TAN_CD = '' AND "
            ' Single quotes in the company code are doubled before it is embedded in the literal.
            ' A code such as A'B is sent as 'A''B', so the quote cannot end the string early.
            SQLcmd = SQLcmd & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' データセット取得
            myDS = New DataSet
            ' Fills myDS from the query. The status code drives the two early exits below.
            ret = gcnnMain.ExecuteAdapter(SQLcmd, myDS, "")
            ' A negative status means the read failed. Exit Try jumps to Finally, which disposes
            ' myDS, and the function returns -255 with this message.
            If ret < 0 Then
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "運用設定データがありません。"
                Exit Try
            End If

            ' Only the first table is walked. If it has no rows and the status was not Inv, the
            ' loop body never runs, every global keeps its default, and the function still returns
            ' 0.
            For i = 0 To myDS.Tables(0).Rows.Count - 1
                With myDS.Tables(0).Rows(i)
                    ' The column value is converted to String on assignment. The value and key are
                    ' then used for the rest of this row.
                    strUNYO_VAL = .Item("UNYO_VAL")
                    strUNYO_KEY = .Item("UNYO_KEY")

                    ' There is no Case Else, so a key not listed here is silently ignored. If the
                    ' same key appears in more than one row, the row read last wins.
                    Select Case strUNYO_KEY
                        Case "KAISI_YMD"
                            gunyKAISI_YMD = strUNYO_VAL
                        Case "KESSAN_MD"
                            gunyKESSAN_MD = strUNYO_VAL
                        Case "ZEI_SANSYUTU"
                            ' The text is converted implicitly to the global's type. If the text
                            ' cannot be converted, the exception goes to the Catch block, the
                            ' function returns -255, and the globals assigned so far keep their
                            ' new values.
                            gunyZEI_SANSYUTU = strUNYO_VAL
                        Case "ZEI_KEISAN"
                            gunyZEI_KEISAN = strUNYO_VAL
                        Case "ZEI_CD"
                            gunyZEI_CD = strUNYO_VAL
                        Case "TAX_LAST_LINE_NO"
                            ' The same implicit conversion applies here. The stored text must be
                            ' convertible to the type of gunyTAX_LAST_LINE_NO.
                            gunyTAX_LAST_LINE_NO = strUNYO_VAL
                        Case "KAZEI_URI_CD"                                     'ADD 2013/02/08
                            gunyKAZEI_URI_CD = strUNYO_VAL                      'ADD 2013/02/08
                        Case "KAZEI_SIR_CD"                                     'ADD 2013/02/08
                            gunyKAZEI_SIR_CD = strUNYO_VAL                      'ADD 2013/02/08
                        Case "HIKZI_URI_CD"                                     'ADD 2013/02/08
                            gunyHIKZI_URI_CD = strUNYO_VAL                      'ADD 2013/02/08
                        Case "HIKZI_SIR_CD"                                     'ADD 2013/02/08
                            gunyHIKZI_SIR_CD = strUNYO_VAL                      'ADD 2013/02/08
                        Case "INP_MIN_YMD"
                            gunyINP_MIN_YMD = strUNYO_VAL
                        Case "INP_MAX_YMD"
                            gunyINP_MAX_YMD = strUNYO_VAL
                        Case "INP_MIN_YMD_JYUHTU"                               'ADD 2010/08/31
                            gunyINP_MIN_YMD_JYUHTU = strUNYO_VAL                'ADD 2010/08/31
                        Case "INP_MAX_YMD_JYUHTU"                               'ADD 2010/08/31
                            gunyINP_MAX_YMD_JYUHTU = strUNYO_VAL                'ADD 2010/08/31
                        Case "INP_TAN_KBN"
                            ' The classification keys from here on store the table text into enum
                            ' or numeric globals. Their defaults from the reset block stay in
                            ' place only when a key is absent.
                            gunyINP_TAN_KBN = strUNYO_VAL
                        Case "YUKOUZAIKO_KBN"
                            gunyYUKOUZAIKO_KBN = strUNYO_VAL
                        Case "DLT_LOG_YMD"
                            gunyDLT_LOG_YMD = strUNYO_VAL
                        Case "DLT_SETL_YMD"
                            gunyDLT_SETL_YMD = strUNYO_VAL
                        Case "TOKHIN_TANKA_KBN"
                            gunyTOKHIN_TANKA_KBN = strUNYO_VAL
                        Case "SIRHIN_TANKA_KBN"
                            gunySIRHIN_TANKA_KBN = strUNYO_VAL
                        Case "USE_SOUKO"
                            gunyUSE_SOUKO = strUNYO_VAL
                        Case "USE_IRISU_CASE"
                            gunyUSE_IRISU_CASE = strUNYO_VAL
                        Case "USE_KENMEI"
                            gunyUSE_KENMEI = strUNYO_VAL
                        Case "CHECK_GENKAWARE"                                  'ADD 2010/04/22
                            gunyCHECK_GENKAWARE = strUNYO_VAL                   'ADD 2010/04/22
                        Case "CHECK_ZAIKO"                                      'ADD 2010/04/22
                            gunyCHECK_ZAIKO = strUNYO_VAL                       'ADD 2010/04/22
                        Case "CHECK_YOSINGAKU"                                  'ADD 2010/04/22
                            gunyCHECK_YOSINGAKU = strUNYO_VAL                   'ADD 2010/04/22
                        Case "JYU_YOSHIN_CHECK"                                 'ADD 2010/06/03
                            gunyJYU_YOSHIN_CHECK = strUNYO_VAL                  'ADD 2010/06/03
                        Case "USE_RELAY_SOUKO_HENKO"                            'ADD 2012/09/21
                            gunyUSE_RELAY_SOUKO_HENKO = strUNYO_VAL             'ADD 2012/09/21
                        Case "USE_NYUKN_KESI"                                   'ADD 2014/04/21
                            gunyUSE_NYUKN_KESI = strUNYO_VAL                    'ADD 2014/04/21
                        Case "USE_SHA_KESI"                                     'ADD 2018/08/09
                            gunyUSE_SHA_KESI = strUNYO_VAL                      'ADD 2018/08/09
                        Case "TANA_SUR_KBN"                                     'ADD 2010/08/27
                            gunyTANA_SUR_KBN = strUNYO_VAL                      'ADD 2010/08/27
                        Case "RIREKI_KBN"                                       'ADD 2010/12/10
                            gunyRIREKI_KBN = strUNYO_VAL                        'ADD 2010/12/10
                        Case "TANA_HOU"                                         'ADD 2012/01/26
                            gunyTANA_HOU = strUNYO_VAL                          'ADD 2012/01/26
                        Case "GENKA_HOU"                                        'ADD 2012/01/26
                            gunyGENKA_HOU = strUNYO_VAL                         'ADD 2012/01/26
                        Case "ZAIKO_KJN"                                        'ADD 2012/08/21
                            gunyZAIKO_KJN = strUNYO_VAL                         'ADD 2012/08/21
                        Case "KAIKEI_SOFT"                                      'ADD 2012/06/04
                            gunyKAIKEI_SOFT = strUNYO_VAL                       'ADD 2012/06/04
                        Case "SIWAKE_BMN"                                       'ADD 2012/06/04
                            gunySIWAKE_BMN = strUNYO_VAL                        'ADD 2012/06/04
                        Case "MIHARAI_OPTION"                                   'ADD 2014/10/28
                            gunyMIHARAI_OPTION = strUNYO_VAL                    'ADD 2014/10/28
                        Case "MOBILE_SYUKKA_OPTION"                             'ADD 2017/07/20
                            ' Unlike the other keys in this Select, this global is given no
                            ' default in the reset block above. It changes only when this key's
                            ' row is present.
                            gunyMOBILE_SYUKKA_OPTION = strUNYO_VAL              'ADD 2017/07/20
                        Case "BUGYO_21_WAREKI_HOSEI"                            'ADD 2012/10/12
                            ' An empty value falls back to 1988 instead of being converted.
                            ' Converting an empty string to a number would throw and abort the
                            ' whole load.
                            If strUNYO_VAL = "" Then                            'ADD 2012/10/12
                                gunyBUGYO_21_WAREKI_HOSEI = 1988                'ADD 2012/10/12
                            Else                                                'ADD 2012/10/12
                                gunyBUGYO_21_WAREKI_HOSEI = strUNYO_VAL         'ADD 2012/10/12
                            End If                                              'ADD 2012/10/12
                        Case "BUGYO_I_KETA_KMK_CD"                              'ADD 2012/10/12
                            ' The empty-value fallback to 1 works the same way here and for the
                            ' other four digit-count keys below.
                            If strUNYO_VAL = "" Then                            'ADD 2012/10/12
                                gunyBUGYO_I_KETA_KMK_CD = 1                     'ADD 2012/10/12
                            Else                                                'ADD 2012/10/12
                                ' A non-empty value is converted implicitly, so text that is not
                                ' numeric raises the exception that the Catch block handles.
                                gunyBUGYO_I_KETA_KMK_CD = strUNYO_VAL           'ADD 2012/10/12
                            End If                                              'ADD 2012/10/12
                        Case "BUGYO_I_KETA_HJO_CD"                              'ADD 2012/10/12
                            If strUNYO_VAL = "" Then                            'ADD 2012/10/12
                                gunyBUGYO_I_KETA_HJO_CD = 1                     'ADD 2012/10/12
                            Else                                                'ADD 2012/10/12
                                gunyBUGYO_I_KETA_HJO_CD = strUNYO_VAL           'ADD 2012/10/12
                            End If                                              'ADD 2012/10/12
                        Case "BUGYO_I_KETA_BMN_CD"                              'ADD 2012/10/12
                            If strUNYO_VAL = "" Then                            'ADD 2012/10/12
                                gunyBUGYO_I_KETA_BMN_CD = 1                     'ADD 2012/10/12
                            Else                                                'ADD 2012/10/12
                                gunyBUGYO_I_KETA_BMN_CD = strUNYO_VAL           'ADD 2012/10/12
                            End If                                              'ADD 2012/10/12
                        Case "BUGYO_I_KETA_TORSK_CD"                            'ADD 2012/10/12
                            If strUNYO_VAL = "" Then                            'ADD 2012/10/12
                                gunyBUGYO_I_KETA_TORSK_CD = 1                   'ADD 2012/10/12
                            Else                                                'ADD 2012/10/12
                                gunyBUGYO_I_KETA_TORSK_CD = strUNYO_VAL         'ADD 2012/10/12
                            End If                                              'ADD 2012/10/12
                        Case "BUGYO_I_KETA_DEN_NO"                              'ADD 2012/10/12
                            If strUNYO_VAL = "" Then                            'ADD 2012/10/12
                                gunyBUGYO_I_KETA_DEN_NO = 1                     'ADD 2012/10/12
                            Else                                                'ADD 2012/10/12
                                gunyBUGYO_I_KETA_DEN_NO = strUNYO_VAL           'ADD 2012/10/12
                            End If                                              'ADD 2012/10/12
                        Case "AKAKUROTENKI_KBN"                                 'ADD 2013/10/26
                            gunyAKAKUROTENKI_KBN = strUNYO_VAL                  'ADD 2013/10/26
                        Case "TENKIKYOKA_KBN"                                   'ADD 2013/10/26
                            gunyTENKIKYOKA_KBN = strUNYO_VAL                    'ADD 2013/10/26
                        Case "SIHAKYOKA_KBN"                                    'ADD 2015/01/23
                            gunySIHAKYOKA_KBN = strUNYO_VAL                     'ADD 2015/01/23
                        Case "TANAKYOKA_KBN"                                    'ADD 2015/11/26
                            gunyTANAKYOKA_KBN = strUNYO_VAL                     'ADD 2015/11/26
                        Case "KNSK_INIT_JIGYOU"                                 'ADD 2021/01/21
                            gunyKNSK_INIT_JIGYOU = strUNYO_VAL                  'ADD 2021/01/21
                        Case "KNSK_INIT_URI_NOUNYU"                             'ADD 2021/01/27
                            gunyKNSK_INIT_URI_NOUNYU = strUNYO_VAL              'ADD 2021/01/27
                        Case "KNSK_INIT_URI_HIN"                                'ADD 2021/01/27
                            gunyKNSK_INIT_URI_HIN = strUNYO_VAL                 'ADD 2021/01/27
                        Case "KNSK_INIT_SIR_CHOKUSO"                            'ADD 2021/01/28
                            gunyKNSK_INIT_SIR_CHOKUSO = strUNYO_VAL             'ADD 2021/01/28
                        Case "KNSK_INIT_SIR_HIN"                                'ADD 2021/01/28
                            gunyKNSK_INIT_SIR_HIN = strUNYO_VAL                 'ADD 2021/01/28
                        Case "DENPYO_KENSAKU_INIT_ON"                           'ADD 2021/01/22
                            gunyDENPYO_KENSAKU_INIT_ON = strUNYO_VAL            'ADD 2021/01/22

                        Case "TANKA_SYOSU_DISP"                                 'ADD 2017/02/20
                            ' The raw count is kept as is, and the format string below is derived
                            ' from it.
                            gKetaTANKA_SYOSU_DISP = strUNYO_VAL                 'ADD 2017/02/20
                            ' CInt throws on text that is not numeric, which sends control to the
                            ' Catch block. A count of 0 leaves the "#,##0" format from the reset
                            ' block in place.
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                ' Appends as many zeros as the count after the decimal point. For
                                ' example, "2" gives "#,##0.00", so 1234.5 displays as "1,234.50".
                                ' A negative count makes the String constructor throw, which ends
                                ' the load in Catch.
                                gstrFmtTankaSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "SUR_SYOSU_DISP"                                   'ADD 2017/02/20
                            ' The quantity display count follows the same rule: it is stored, and
                            ' a nonzero value builds a format such as "#,##0.000" for "3".
                            gKetaSUR_SYOSU_DISP = strUNYO_VAL                   'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtSurSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "JUR_SYOSU_DISP"                                   'ADD 2017/02/20
                            ' Same pattern for this display count: zero keeps the integer format,
                            ' and N gives N zeros after the point.
                            gKetaJUR_SYOSU_DISP = strUNYO_VAL                   'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtJurSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "NAGASA_SYOSU_DISP"                                'ADD 2017/02/20
                            gKetaNAGASA_SYOSU_DISP = strUNYO_VAL                'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtNagasaSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "TANKA_SYOSU_CALC"                                 'ADD 2017/02/20
                            ' The CALC keys fill the separate Calc format strings, so the display
                            ' and calculation precisions for the same kind of value can differ.
                            gKetaTANKA_SYOSU_CALC = strUNYO_VAL                 'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtTankaSyosuCalc = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "SUR_SYOSU_CALC"                                   'ADD 2017/02/20
                            gKetaSUR_SYOSU_CALC = strUNYO_VAL                   'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtSurSyosuCalc = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "JUR_SYOSU_CALC"                                   'ADD 2017/02/20
                            gKetaJUR_SYOSU_CALC = strUNYO_VAL                   'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtJurSyosuCalc = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "NAGASA_SYOSU_CALC"                                'ADD 2017/02/20
                            gKetaNAGASA_SYOSU_CALC = strUNYO_VAL                'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtNagasaSyosuCalc = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "JUR_YUKO_CALC"                                    'ADD 2019/09/18
                            ' Same derivation for the JUR_YUKO_CALC count. For example, "4" yields
                            ' "#,##0.0000" in gstrFmtJurYukoCalc.
                            gKetaJUR_YUKO_CALC = strUNYO_VAL                    'ADD 2019/09/18
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2019/09/18
                                gstrFmtJurYukoCalc = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2019/09/18
                            End If                                              'ADD 2019/09/18

                        Case "HINMST_TANKA_SYOSU_DISP"                          'ADD 2017/02/20
                            ' The HINMST keys fill their own format strings, separate from the
                            ' non-HINMST display formats above.
                            gKetaHINMST_TANKA_SYOSU_DISP = strUNYO_VAL          'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtHinMstTankaSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "HINMST_SUR_SYOSU_DISP"                            'ADD 2017/02/20
                            gKetaHINMST_SUR_SYOSU_DISP = strUNYO_VAL            'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtHinMstSurSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "HINMST_JUR_SYOSU_DISP"                            'ADD 2017/02/20
                            gKetaHINMST_JUR_SYOSU_DISP = strUNYO_VAL            'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtHinMstJurSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "HINMST_NAGASA_SYOSU_DISP"                         'ADD 2017/02/20
                            gKetaHINMST_NAGASA_SYOSU_DISP = strUNYO_VAL         'ADD 2017/02/20
                            If CInt(strUNYO_VAL) <> 0 Then                      'ADD 2017/02/20
                                gstrFmtHinMstNagasaSyosuDisp = "#,##0." & New String("0"c, CInt(strUNYO_VAL)) 'ADD 2017/02/20
                            End If                                              'ADD 2017/02/20

                        Case "MAIL_PORT"                                        'ADD 2013/10/02
                            ' IsNumeric guards the conversion, so "587" is stored as 587 and
                            ' non-numeric text such as "abc" becomes 0 instead of throwing.
                            If IsNumeric(strUNYO_VAL) = True Then               'ADD 2013/10/02
                                gunyMAIL_PORT = strUNYO_VAL                     'ADD 2013/10/02
                            Else                                                'ADD 2013/10/02
                                gunyMAIL_PORT = 0                               'ADD 2013/10/02
                            End If                                              'ADD 2013/10/02
                        Case "SMTP_SERVER"                                      'ADD 2013/10/02
                            ' Trimmed, so leading or trailing spaces in the stored server name or
                            ' recipient are not kept in the globals.
                            gunySMTP_SERVER = strUNYO_VAL.Trim                  'ADD 2013/10/02
                        Case "PRD_MAIL_TO"                                      'ADD 2013/10/02
                            gunyPRD_MAIL_TO = strUNYO_VAL.Trim                  'ADD 2013/10/02
                        Case "PRD_KAISO_COUNT"                                  'ADD 2014/05/12
                            ' Converted implicitly with no empty-value fallback, unlike the BUGYO
                            ' keys. An empty value here goes through the same conversion as any
                            ' other text.
                            gunyPRD_KAISO_COUNT = strUNYO_VAL                   'ADD 2014/05/12
                        Case "TEIKI_URI_OPTION"
                            gunyTEIKI_URI_OPTION = strUNYO_VAL
                        Case "WEB_REPORT_OPTION"
                            gunyWEB_REPORT_OPTION = strUNYO_VAL
                        Case "GAIKOKU_RIYO"
                            gunyGAIKOKU_RIYO = strUNYO_VAL
                        Case "BTOB_OPTION"
                            gunyBTOB_OPTION = strUNYO_VAL
                        Case "FB_HIKI_NYUKIN_OPTION"
                            gunyFB_HIKI_NYUKIN_OPTION = strUNYO_VAL
                        Case "SYOUNIN_OPTION"
                            gunySYOUNIN_OPTION = strUNYO_VAL
                        Case "MIT_APPROVAL_DENPYO"
                            gunyMIT_APPROVAL_DENPYO = strUNYO_VAL
                        Case "JYU_APPROVAL_DENPYO"
                            gunyJYU_APPROVAL_DENPYO = strUNYO_VAL
                        Case "URI_APPROVAL_DENPYO"
                            gunyURI_APPROVAL_DENPYO = strUNYO_VAL
                        Case "HTU_APPROVAL_DENPYO"
                            gunyHTU_APPROVAL_DENPYO = strUNYO_VAL
                        Case "SIR_APPROVAL_DENPYO"
                            gunySIR_APPROVAL_DENPYO = strUNYO_VAL
                        Case "DEN_SEARCH_TOP"
                            ' Replaces the default of 100. The value must be convertible, or the
                            ' load ends in the Catch block.
                            gunyDEN_SEARCH_TOP = strUNYO_VAL
                        Case "ZAIKO_KAISI_YMD"
                            gunyZAIKO_KAISI_YMD = strUNYO_VAL
                        Case "FB_NYUKIN_FORMAT"
                            ' The FB deposit settings are converted implicitly in the same way,
                            ' with no guard against empty or non-numeric text.
                            gunyFB_NYUKIN_FORMAT = strUNYO_VAL
                        Case "FB_NYUKIN_SEARCH_SEQSK"
                            gunyFB_NYUKIN_SEARCH_SEQSK = strUNYO_VAL
                        Case "FB_NYUKIN_TESURYO_AUTO"
                            gunyFB_NYUKIN_TESURYO_AUTO = strUNYO_VAL
                        Case "FB_NYUKIN_TESURYO_MIN"
                            gunyFB_NYUKIN_TESURYO_MIN = strUNYO_VAL
                        Case "FB_NYUKIN_TESURYO_MAX"
                            gunyFB_NYUKIN_TESURYO_MAX = strUNYO_VAL
                        Case "HYOJI_SETTEI_TANTO"
                            gunyHYOJI_SETTEI_TANTO = strUNYO_VAL

                        Case "KIKAKU_TITLE"
                            ' The label strings are stored exactly as read, without trimming,
                            ' unlike SMTP_SERVER and PRD_MAIL_TO.
                            gstrKIKAKU_TITLE = strUNYO_VAL
                        Case "TOKSK_KBN1"
                            ' Each classification and category label key replaces only its own
                            ' empty default.
                            gstrTOKSK_KBN1 = strUNYO_VAL
                        Case "TOKSK_KBN2"
                            gstrTOKSK_KBN2 = strUNYO_VAL
                        Case "TOKSK_KBN3"
                            gstrTOKSK_KBN3 = strUNYO_VAL
                        Case "TOKSK_KBN4"
                            gstrTOKSK_KBN4 = strUNYO_VAL
                        Case "TOKSK_KBN5"
                            gstrTOKSK_KBN5 = strUNYO_VAL
                        Case "SIRSK_KBN1"
                            gstrSIRSK_KBN1 = strUNYO_VAL
                        Case "SIRSK_KBN2"
                            gstrSIRSK_KBN2 = strUNYO_VAL
                        Case "SIRSK_KBN3"
                            gstrSIRSK_KBN3 = strUNYO_VAL
                        Case "SIRSK_KBN4"
                            gstrSIRSK_KBN4 = strUNYO_VAL
                        Case "SIRSK_KBN5"
                            gstrSIRSK_KBN5 = strUNYO_VAL
                        Case "HIN_KBN1"
                            gstrHIN_KBN1 = strUNYO_VAL
                        Case "HIN_KBN2"
                            gstrHIN_KBN2 = strUNYO_VAL
                        Case "HIN_KBN3"
                            gstrHIN_KBN3 = strUNYO_VAL
                        Case "HIN_KBN4"
                            gstrHIN_KBN4 = strUNYO_VAL
                        Case "HIN_KBN5"
                            gstrHIN_KBN5 = strUNYO_VAL
                        Case "HIN_BNR1"
                            gstrHIN_BNR1 = strUNYO_VAL
                        Case "HIN_BNR2"
                            gstrHIN_BNR2 = strUNYO_VAL
                        Case "HIN_BNR3"
                            gstrHIN_BNR3 = strUNYO_VAL
                        Case "HIN_BNR4"
                            gstrHIN_BNR4 = strUNYO_VAL
                        Case "HIN_BNR5"
                            gstrHIN_BNR5 = strUNYO_VAL
                        Case "HIN_BNR6"
                            gstrHIN_BNR6 = strUNYO_VAL

                    End Select

                End With
            Next

            ' Disposed and set to Nothing here, so the Finally block finds Nothing on the success
            ' path and skips a second Dispose.
            myDS.Dispose()
            myDS = Nothing

            ' Reached only after every row has been processed without an exception. This is the
            ' only place the result becomes 0.
            FK01_GetUnyoInfoComm = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message gets the exception text
            ' followed by the declaring type name and the method name. The return value stays
            ' -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                  New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                                  New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' The inner Try ignores any error from Dispose, so cleanup cannot replace the result
            ' or the message already set.
            Try
                ' myDS is still set after an early Exit Try or an exception, and only then is it
                ' disposed here.
                If Not myDS Is Nothing Then
                    myDS.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


End Module
