' Defines the in-memory record shapes used by this class and one insert routine for the warehouse
' item stock table (M53_SOUKO_HIN). A slip header structure (gtypUriHd) holds its detail lines
' (gtypUriBd) in a list, alongside a search condition set, private helper records and the enums
' that mark what should happen to a header or line. Every structure except typSaiban has an
' Initialize method, and it should run before use: a default structure leaves its strings and
' lists as Nothing. Insert_M53_SOUKO_HIN builds one INSERT with zeroed figures, runs it through
' m_Com01.RunSql, and reports the result as 0 or -255, with the error text in PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Collections.Generic
Imports System.Text
Imports MiteRio.FuncD11
Imports MiteRio.Com01Def
Imports MiteRio.FKDef
Imports MiteRio.FuncCom1

Partial Public Class CLS_D11_Uri

    ' ================================================
    ' クラス		:	D11
    ' 機能			:	売上入力
    ' ================================================

#Region "変数及び定数定義"
#End Region

    ''' <summary>
    ''' データセット内の倉庫商品在庫マスタ(M53)を追加します。
    ''' </summary>
    ''' <param name="PI_KaisyaCd">
    '''   <para>[I ]: 会社コード</para>
    ''' </param>
    ''' <param name="PI_SoukoCd">
    '''   <para>[I ]: 倉庫コード</para>
    ''' </param>
    ''' <param name="PI_HinCd">
    '''   <para>[I ]: 品コード</para>
    ''' </param>
    ''' <param name="PI_MntYmd">
    '''   <para>[I ]: 新規作成日</para>
    ''' </param>
    ''' <param name="PO_ErrMsg">
    '''   <para>[  O]: エラーメッセージ</para>
    ''' </param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function Insert_M53_SOUKO_HIN(ByVal PI_KaisyaCd As String, _
                                           ByVal PI_SoukoCd As String, _
                                           ByVal PI_HinCd As String, _
                                           ByVal PI_MntYmd As String, _
                                           ByVal PI_InpMan As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 and becomes 0 only after RunSql returns Ok, so every error case that
        ' leaves with Exit Do, and every exception, returns -255.
        Dim RtnCode As Integer = -255
        Dim SqlStr As New Text.StringBuilder
        Dim ComErr As Com01Def.Com01Err
        Try
            ' The Do...Loop runs exactly once and works as a breakable block: each error case
            ' leaves it early with Exit Do, which skips the success assignment at its end.
            Do
                'エラーメッセージ初期化
                PO_ErrMsg = ""

                ' SQL文生成
                SqlStr.Length = 0

                ' The column list and the value list below are matched by position, so the nth
                ' value fills the nth column. A column added here needs a value at the same place
                ' in the VALUES part, or the columns shift.
                SqlStr.AppendLine("INSERT INTO M53_SOUKO_HIN ( ")
                SqlStr.AppendLine(" KAISYA_CD, ")
                SqlStr.AppendLine(" SOUKO_CD, ")
                SqlStr.AppendLine(" HIN_CD, ")
                SqlStr.AppendLine(" SAITEI_ZAI, ")
                SqlStr.AppendLine(" TEKISEI_ZAI, ")
                SqlStr.AppendLine(" SAIDAI_ZAI, ")
                SqlStr.AppendLine(" ST_KAZN_YMD, ")
                SqlStr.AppendLine(" ST_KAZN_SUR, ")
                SqlStr.AppendLine(" ST_KAZN_JUR, ")
                SqlStr.AppendLine(" ST_KAZN_KIN_NUKI, ")
                SqlStr.AppendLine(" SYR_YMD, ")
                SqlStr.AppendLine(" SYR_SUR, ")
                SqlStr.AppendLine(" SYR_JUR, ")
                SqlStr.AppendLine(" SYR_KIN_NUKI, ")
                SqlStr.AppendLine(" TRK_YMD, ")
                SqlStr.AppendLine(" MNT_YMD, ")
                SqlStr.AppendLine(" INPMAN, ")
                SqlStr.AppendLine(" CNTER ")
                SqlStr.AppendLine(") VALUES ( ")
                ' Each text argument has its single quotes doubled so that it stays inside the
                ' quoted SQL literal; for example, a code of A'B is written as 'A''B'.
                SqlStr.AppendLine(" '" & Replace(PI_KaisyaCd, "'", "''") & "', ")
                SqlStr.AppendLine(" '" & Replace(PI_SoukoCd, "'", "''") & "', ")
                SqlStr.AppendLine(" '" & Replace(PI_HinCd, "'", "''") & "', ")
                ' Minimum, proper and maximum stock all start at 0, as do the quantity, weight and
                ' amount columns of both the stocktake and the purchase groups, so a new row
                ' carries no stock history.
                SqlStr.AppendLine(" " & 0 & ", ") '最低在庫
                SqlStr.AppendLine(" " & 0 & ", ") '適正在庫
                SqlStr.AppendLine(" " & 0 & ", ") '最大在庫
                ' Date columns that have no value yet are written as empty strings rather than
                ' NULL.
                SqlStr.AppendLine(" '', ")        '最終棚卸日
                SqlStr.AppendLine(" " & 0 & ", ") '最終棚卸後数量
                SqlStr.AppendLine(" " & 0 & ", ") '最終棚卸後重量
                SqlStr.AppendLine(" " & 0 & ", ") '最終棚卸後金額抜
                SqlStr.AppendLine(" '', ")        '最終仕入日
                SqlStr.AppendLine(" " & 0 & ", ") '最終仕入後数量
                SqlStr.AppendLine(" " & 0 & ", ") '最終仕入後重量
                SqlStr.AppendLine(" " & 0 & ", ") '最終仕入後金額抜
                ' PI_MntYmd fills both TRK_YMD and MNT_YMD, so a newly added row shows the same
                ' date in both columns.
                SqlStr.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
                SqlStr.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
                SqlStr.AppendLine(" '" & Replace(PI_InpMan, "'", "''") & "', ")
                ' CNTER is the last column and is written as 0 for the new row.
                SqlStr.AppendLine(" " & 0 & " ")
                SqlStr.AppendLine(") ")

                ' The outcome is judged only by the returned Com01Err value. A duplicate primary
                ' key and a lock conflict each get their own message, and any other non-Ok value
                ' gets the generic failure text. Every message names the warehouse and item codes.
                ComErr = Me.m_Com01.RunSql(SqlStr.ToString, 0)
                Select Case ComErr
                    ' Ok falls out of the Select to the RtnCode = 0 step below.
                    Case Com01Def.Com01Err.Ok
                        '処理なし

                    Case Com01Def.Com01Err.PrKeyErr
                        'キー重複
                        PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                    "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]　商品コード[" & PI_HinCd & "])"
                        ' Leaving here keeps RtnCode at -255 with the message already set.
                        Exit Do                        '処理終了

                    Case Com01Err.LockErr
                        'Lockエラー
                        PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                    "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]　商品コード[" & PI_HinCd & "])"
                        Exit Do                        '処理終了

                    Case Else
                        'D11_Uri_BD 登録失敗(倉庫別商品在庫マスタ)
                        PO_ErrMsg = "倉庫別商品在庫マスタの追加に失敗しました。" & vbCrLf & _
                                    "(倉庫別商品在庫マスタ　倉庫コード[" & PI_SoukoCd & "]　商品コード[" & PI_HinCd & "])"
                        Exit Do                        '処理終了
                End Select

                ' Reached only through the Ok case, since every other case exits the loop first.
                RtnCode = 0
                Exit Do
            Loop

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message is the exception text
            ' followed by the reflected type and this method's name. RtnCode stays -255 in this
            ' path.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' Holds one sales detail line. Upper-case column-style fields sit next to fields prefixed Jyu,
    ''' Syukka, Hin_ and GenTnk_, plus the _RM fields, and KousinSiji marks the line as Del, Skip,
    ''' Add or Upd.
    ''' </summary>
    Public Structure gtypUriBd
        Public DelChk As Boolean
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public CNTER_Jyu As Integer
        Public JMEI_SEQ As Integer
        Public JLINE_NO As Integer
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public HIN_SYU_CD As String
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        ''' <summary>
        ''' TANKA_FL is one of the enum fields whose default is chosen in Initialize; here that
        ''' default is parSur.
        ''' </summary>
        Public TANKA_FL As FKDef.genmTankaFl
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public TANI_JUR As Decimal
        Public SUR As Decimal
        Public TANI_NM As String
        Public JUR As Decimal
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public GENTANKA As Decimal
        Public GENKA As Decimal
        Public GEN_ZEIOFF As Decimal
        Public GEN_ZEI As Decimal
        Public NOUKI_YMD As String
        Public GAI_TANKA As Decimal
        Public GAI_KIN As Decimal
        Public BIKOU As String
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public JyuSur As Decimal
        Public JyuJur As Decimal
        Public JyuKin As Decimal
        Public SYUKKA_FL As FKDef.genmSyukkaFl
        Public SyukkaCnt_Other As Integer
        Public SyukkaSur_Other As Decimal
        Public SyukkaJur_Other As Decimal
        Public SyukkaKin_Other As Decimal
        Public TANKA_UPD_FL As FKDef.genmTankaUpdFl
        ''' <summary>
        ''' Uses the enmKouSiji enum declared at the end of this class.
        ''' </summary>
        Public KousinSiji As CLS_D11_Uri.enmKouSiji
        Public DENKU_RM As String
        Public SOUKO_RM As String
        Public Sou_JIGYOU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Public KAZEI_RM As String
        Public UriRelaySirMeiCnt As Integer
        Public JyuRelayHtuMeiCnt As Integer
        Public JyuRelaySirMeiCnt As Integer
        Public SIRSK_CD As String
        Public SIRSK_RM As String
        Public Hin_TUKA_CD As String
        Public Hin_JIGYOU_CD As String
        Public Hin_KAZEI_URICD As String
        Public Hin_KAZEI_SIRCD As String
        Public Hin_HGEN_TNK_NUKI As Decimal
        Public Hin_HGEN_TNK_KOMI As Decimal
        Public Hin_TANI_JUR As Decimal
        Public Hin_HIRI_SUR As Decimal
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Public Hin_GENKA_HOU As FKDef.genmGenkaHou
        Public Hin_YOTEI_SUR_YOUHI As FKDef.genmYoteiSurYouhi
        Public Hin_YOTEI_SUR As Decimal
        Public GenTnk_Standard As Decimal
        Public GenTnk_LastSir As Decimal
        Public GenTnk_SoukoAvg As Decimal
        Public KYK_DATA_NO As Integer                       '契約データNo（契約から作った売上）
        Public KYK_NO As String                             '契約No
        Public KYK_URI_TYPE_FL As FKDef.genmKykUriTypeFl    '契約売上区分
        Public KYK_MEI_SEQ As Integer                       '契約明細SEQ

        ''' <summary>
        ''' Run this on each new line before use. It sets every String field to an empty string,
        ''' every numeric field to 0 (apart from the two counters) and each enum field to a chosen
        ''' default, so later concatenation and comparison never meet Nothing in a string.
        ''' </summary>
        Public Sub Initialize()
            DelChk = False
            KYK_DATA_NO = 0
            KYK_NO = ""
            KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri
            KYK_MEI_SEQ = 0
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            JDATA_NO = 0
            JYU_NO = ""
            ' CNTER_Jyu starts at -1 rather than 0, the value Insert_M53_SOUKO_HIN writes into
            ' CNTER for a new row.
            CNTER_Jyu = -1
            JMEI_SEQ = 0
            JLINE_NO = 0
            SOUKO_CD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            HIN_SYU_CD = ""
            KAZEI_CD = ""
            ZEIRIT = 0
            TANKA_FL = FKDef.genmTankaFl.parSur
            IRI_SUR = 0
            CASE_SUR = 0
            TANI_JUR = 0
            SUR = 0
            TANI_NM = ""
            JUR = 0
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            GENTANKA = 0
            GENKA = 0
            GEN_ZEIOFF = 0
            GEN_ZEI = 0
            NOUKI_YMD = ""
            GAI_TANKA = 0
            GAI_KIN = 0
            BIKOU = ""
            CHECK_MK = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' CNTER also starts at -1, so code that tests for 0 will not match a line that has
            ' just been initialized.
            CNTER = -1
            JyuSur = 0
            JyuJur = 0
            JyuKin = 0
            SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            SyukkaCnt_Other = 0
            SyukkaSur_Other = 0
            SyukkaJur_Other = 0
            SyukkaKin_Other = 0
            TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi
            ' A fresh line starts as Skip, the zero member of enmKouSiji, so it matches a line
            ' whose KousinSiji was never set.
            KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
            DENKU_RM = ""
            SOUKO_RM = ""
            Sou_JIGYOU_CD = ""
            HIN_SYU_RM = ""
            ' Assigning Nothing to an enum field gives it the enum's zero value.
            HIN_SYU_BNR = Nothing
            KAZEI_RM = ""
            UriRelaySirMeiCnt = 0
            JyuRelayHtuMeiCnt = 0
            JyuRelaySirMeiCnt = 0
            SIRSK_CD = ""
            SIRSK_RM = ""
            Hin_TUKA_CD = ""
            Hin_JIGYOU_CD = ""
            Hin_KAZEI_URICD = ""
            Hin_KAZEI_SIRCD = ""
            Hin_HGEN_TNK_NUKI = 0
            Hin_HGEN_TNK_KOMI = 0
            Hin_TANI_JUR = 0
            Hin_HIRI_SUR = 0
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            Hin_YOTEI_SUR_YOUHI = FKDef.genmYoteiSurYouhi.NotNeed
            Hin_YOTEI_SUR = 0
            GenTnk_Standard = 0
            GenTnk_LastSir = 0
            GenTnk_SoukoAvg = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one sales slip header; its detail lines live in Bd.
    ''' </summary>
    Public Structure gtypUriHd
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public SETL_YMD As String
        Public MON_SIMYMD As String
        Public DEN_YMD As String
        Public HAIT_YMD As String
        Public NOUKI_YMD As String
        Public TIKU_CD As String
        Public DEN_NO As Integer
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public UNSOU_CD As String
        Public SOUFU_CD As String
        Public KOSUU As Integer
        Public MAISUU As Integer
        Public GOTANTOU As String
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public TOKSK_TNO As String
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public PROJ_CD As String
        Public KENMEI As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public NOUNYU_GOTANTOU As String
        Public BUSYO_CD As String
        Public BUSYO_NM As String
        Public SIME_YMD As String
        Public KEIJO_FL As FKDef.genmKeijoFl
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TUKA_CD As String
        Public RATE As Decimal
        Public SHIP_VIA As String
        Public VESSEL_NAME_TITLE As String
        Public VESSEL_NAME As String
        Public MEMO As String
        Public CHECK_FL As Integer
        Public DEN_FL As Integer
        Public OKURI_FL As Integer
        Public RABEL_FL As Integer
        Public PACKLIST_FL As Integer
        Public INVOICE_FL As Integer
        Public TENSO_FL As FKDef.genmTensoFl
        Public SEIQ_FL As Integer
        Public YAYOI_IMPORT_NO As String
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public CNTER_Jyu As Integer
        Public KNG_HSU_FL As FKDef.genmKngHsuFl
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl
        Public CNTER_Tok As Integer
        ''' <summary>
        ''' Because Bd holds structures, reading Bd(i) returns a copy. A changed line only takes
        ''' effect when it is written back, for example Bd(i) = line.
        ''' </summary>
        Public Bd As List(Of CLS_D11_Uri.gtypUriBd)
        Public KousinSiji As CLS_D11_Uri.enmKouSiji
        Public TIKU_NM As String
        Public TOKSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public Max_MEI_SEQ As Integer
        Public AutoMake_KaisyuYoteiData As CLS_D11_Uri.enmAutoMakeKaisyuYotei
        Public GokeiKin_for_KaisyuYoteiData As Decimal
        ''' <summary>
        ''' This nested record comes from another class and is reset through its own Initialize at
        ''' the end of this structure's Initialize.
        ''' </summary>
        Public KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu
        Public APPROVAL_FL As FKDef.genmApprovalFl          '承認フラグ
        Public APPROVER_CD As String                        '承認者
        Public IMPORT_FL As Integer                         '取込区分
        Public KYK_DATA_NO As Integer                       '契約データNo（契約から作った売上）
        Public KYK_NO As String                             '契約No
        Public KYK_URI_TYPE_FL As FKDef.genmKykUriTypeFl    '契約売上区分
        Public KYK_MEI_SEQ As Integer                       '契約明細SEQ

        ''' <summary>
        ''' Creates a new empty Bd list, so calling it on a header that already has lines drops
        ''' them. Any copy of the header made earlier keeps the old list, because copying a
        ''' structure copies only the list reference.
        ''' </summary>
        Public Sub Initialize()
            ' A new header starts with APPROVAL_FL set to Save and an empty APPROVER_CD.
            APPROVAL_FL = FKDef.genmApprovalFl.Save
            APPROVER_CD = ""
            IMPORT_FL = 0
            KYK_DATA_NO = 0
            KYK_NO = ""
            KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri
            KYK_MEI_SEQ = 0
            KAISYA_CD = ""
            DATA_NO = 0
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            HAIT_YMD = ""
            NOUKI_YMD = ""
            TIKU_CD = ""
            DEN_NO = 0
            SEQSK_CD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            UNSOU_CD = ""
            SOUFU_CD = ""
            KOSUU = 0
            MAISUU = 0
            GOTANTOU = ""
            ' A new header starts with GENKAKE_FL set to Kake and TAX_PROC_FL set to SeiqSoto.
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            JDATA_NO = 0
            JYU_NO = ""
            TOKSK_TNO = ""
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            PROJ_CD = ""
            KENMEI = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""
            TELNO = ""
            FAXNO = ""
            NOUNYU_GOTANTOU = ""
            BUSYO_CD = ""
            BUSYO_NM = ""
            SIME_YMD = ""
            KEIJO_FL = FKDef.genmKeijoFl.Mi
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            ' The currency defaults to JPY with RATE 1, so a new slip starts at a 1:1 rate.
            TUKA_CD = "JPY"
            RATE = 1
            SHIP_VIA = ""
            ' Together with TUKA_CD, this is the only String field here that starts non-empty; it
            ' holds the label text Vessel Name.
            VESSEL_NAME_TITLE = "Vessel Name"
            VESSEL_NAME = ""
            MEMO = ""
            CHECK_FL = 0
            DEN_FL = 0
            OKURI_FL = 0
            RABEL_FL = 0
            PACKLIST_FL = 0
            INVOICE_FL = 0
            TENSO_FL = FKDef.genmTensoFl.Mi
            SEIQ_FL = 0
            YAYOI_IMPORT_NO = ""
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' CNTER, CNTER_Jyu and CNTER_Tok all start at -1, not 0.
            CNTER = -1
            CNTER_Jyu = -1
            ' Both rounding flags for amounts and tax start at Down.
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            CNTER_Tok = -1
            Bd = New List(Of CLS_D11_Uri.gtypUriBd)
            Bd.Clear()
            KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
            TIKU_NM = ""
            TOKSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
            Max_MEI_SEQ = 0
            ' A new header starts with no automatic action for collection schedule data (None) and
            ' a total of 0.
            AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.None
            GokeiKin_for_KaisyuYoteiData = 0
            ' A structure field needs no New, so the nested record can be initialized in place.
            ' The call works on the field itself, not on a copy.
            KaisyuMstRec.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Holds search conditions. The _Fr and _To fields come in pairs. Initialize sets the numeric
    ''' pairs to 0, the text pairs to empty strings, GenkakeFl to None and Yayoi_Import_Fl to False.
    ''' </summary>
    Public Structure gtypSearch
        Public DataNo_Fr As Integer
        Public DataNo_To As Integer
        Public DenNo_Fr As String
        Public DenNo_To As String
        Public GenkakeFl As FKDef.genmGenKakeFl
        Public JDataNo_Fr As Integer
        Public JDataNo_To As Integer
        Public JyuNo_Fr As String
        Public JyuNo_To As String
        Public SeqskCd As String
        Public TokskCd As String
        Public TanCd As String
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        Public SimeYmd_Fr As String
        Public SimeYmd_To As String
        Public Inpman As String
        Public OrderBy As String
        Public Yayoi_Import_No As String
        Public Yayoi_Import_Fl As Boolean

        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            DenNo_Fr = ""
            DenNo_To = ""
            GenkakeFl = FKDef.genmGenKakeFl.None
            JDataNo_Fr = 0
            JDataNo_To = 0
            JyuNo_Fr = ""
            JyuNo_To = ""
            SeqskCd = ""
            TokskCd = ""
            TanCd = ""
            DenYmd_Fr = ""
            DenYmd_To = ""
            SimeYmd_Fr = ""
            SimeYmd_To = ""
            Inpman = ""
            OrderBy = ""
            Yayoi_Import_No = ""
            Yayoi_Import_Fl = False
        End Sub
    End Structure

    ''' <summary>
    ''' A private record keyed by company, customer and item, with price and tax rate fields. Its
    ''' Initialize uses parSur as the TANKA_FL default, the same default the detail line uses.
    ''' </summary>
    Private Structure typEndTnk
        Public KAISYA_CD As String
        Public TOKSK_CD As String
        Public HIN_CD As String
        Public TANKA_FL As FKDef.genmTankaFl
        Public TANKA As Decimal
        Public ZEIRIT As Integer
        Public ENDU_TNK_NUKI As Decimal
        Public ENDU_TNK_KOMI As Decimal
        Public ENDU_DAY As String

        Public Sub Initialize()
            KAISYA_CD = ""
            TOKSK_CD = ""
            HIN_CD = ""
            TANKA_FL = FKDef.genmTankaFl.parSur
            TANKA = 0
            ZEIRIT = 0
            ENDU_TNK_NUKI = 0
            ENDU_TNK_KOMI = 0
            ENDU_DAY = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Adds NOUNYU_CD, SUR and TO_SUR to the same keys and price fields as typEndTnk, with the same
    ''' parSur default for TANKA_FL.
    ''' </summary>
    Private Structure typTokNouHinSurArg
        Public KAISYA_CD As String
        Public TOKSK_CD As String
        Public NOUNYU_CD As String
        Public HIN_CD As String
        Public TANKA_FL As FKDef.genmTankaFl
        Public SUR As Decimal
        Public TANKA As Decimal
        Public ZEIRIT As Integer
        Public TO_SUR As Decimal
        Public ENDU_TNK_NUKI As Decimal
        Public ENDU_TNK_KOMI As Decimal
        Public ENDU_DAY As String

        Public Sub Initialize()
            KAISYA_CD = ""
            TOKSK_CD = ""
            NOUNYU_CD = ""
            HIN_CD = ""
            TANKA_FL = FKDef.genmTankaFl.parSur
            SUR = 0
            ZEIRIT = 0
            TANKA = 0
            ENDU_TNK_NUKI = 0
            ENDU_TNK_KOMI = 0
            ENDU_DAY = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Groups one JDATA_NO with its CNTER and a list of JMEI_SEQ values.
    ''' </summary>
    Private Structure typJyuUpd
        Public JDATA_NO As Integer
        Public CNTER As Integer
        Public JMEI_SEQ As List(Of Integer)

        ''' <summary>
        ''' Must run before JMEI_SEQ is used, because it is the only place the list is created; on a
        ''' default structure the list is Nothing.
        ''' </summary>
        Public Sub Initialize()
            JDATA_NO = 0
            CNTER = -1
            JMEI_SEQ = New List(Of Integer)
            JMEI_SEQ.Clear()
        End Sub
    End Structure

    ''' <summary>
    ''' Holds company, SEQSK_CD, DATA_NO, two dates, a kind flag and an amount. Initialize sets the
    ''' kind flag to Nasi and the amount to 0.
    ''' </summary>
    Private Structure typKaisyuYotei
        Public KAISYA_CD As String
        Public SEQSK_CD As String
        Public DATA_NO As Integer
        Public SIME_YMD As String
        Public KAISYU_YMD As String
        Public KAISYU_SYU_FL As FKDef.genmKaisyuSyuFl
        Public KAISYU_KIN As Decimal

        Public Sub Initialize()
            KAISYA_CD = ""
            SEQSK_CD = ""
            DATA_NO = 0
            SIME_YMD = ""
            KAISYU_YMD = ""
            KAISYU_SYU_FL = FKDef.genmKaisyuSyuFl.Nasi
            KAISYU_KIN = 0
        End Sub
    End Structure

    ''' <summary>
    ''' A header starts with None. The other members are DeleteOnly (1) and ReMake (2).
    ''' </summary>
    Public Enum enmAutoMakeKaisyuYotei As Integer
        None = 0
        DeleteOnly = 1
        ReMake = 2
    End Enum

    ''' <summary>
    ''' Skip is 0, so any enmKouSiji field in a structure that was never initialized also reads as
    ''' Skip. Del is the only negative member.
    ''' </summary>
    Public Enum enmKouSiji As Integer
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>
    ''' Has no Initialize. Every field is a value type, so a default instance already holds 0 in
    ''' each number and the zero member in SAIBANHOU.
    ''' </summary>
    Private Structure typSaiban
        Public DATA_NO As Integer
        Public SAIBANHOU As FKDef.genmSaibanHou
        Public DEN_NO As Integer
        Public MIN_NO As Integer
        Public MAX_NO As Integer
    End Structure

End Class
