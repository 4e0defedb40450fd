' Copies one sales-slip header row and its detail rows from DataRows into a gtypUriHd structure,
' converting each column to the field's type. SetToStructHd resets the header structure and fills
' its fields. SetToStructBd is called once per detail row; it builds a gtypUriBd from a joined row
' that also carries order, shipment, supplier and item-master columns, and appends it to the
' header's Bd list. SetToStructBd also keeps the header's Max_MEI_SEQ at the highest detail
' sequence seen. The expected order is to fill the header first, then make one detail call per
' row.
Option Strict Off
Option Explicit On


Partial Public Class CLS_D11_Uri

    '------------------------------------
    '完成伝票構造体へ格納
    '------------------------------------
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypUriHd)

        ' Initialize runs before any column is read, so a structure reused for a second slip
        ' starts from its reset state instead of keeping values from the previous row.
        PO_Struct.Initialize()

        ' CStr, CInt and CDec raise InvalidCastException on DBNull, so every column read here must
        ' come back non-null from the query, for example through defaults supplied in the SQL.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.UNSOU_CD = CStr(PI_dr("UNSOU_CD")).Trim
        PO_Struct.SOUFU_CD = CStr(PI_dr("SOUFU_CD")).Trim
        PO_Struct.KOSUU = CInt(PI_dr("KOSUU"))
        PO_Struct.MAISUU = CInt(PI_dr("MAISUU"))
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        ' The numeric column value is cast straight to the enum, and nothing checks that it
        ' matches a defined member.
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), genmTaxProcFl)
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.TOKSK_TNO = CStr(PI_dr("TOKSK_TNO")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.PROJ_CD = CStr(PI_dr("PROJ_CD")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.ADR3 = CStr(PI_dr("ADR3")).Trim
        PO_Struct.ADR4 = CStr(PI_dr("ADR4")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim
        PO_Struct.NOUNYU_GOTANTOU = CStr(PI_dr("NOUNYU_GOTANTOU")).Trim
        PO_Struct.BUSYO_CD = CStr(PI_dr("BUSYO_CD")).Trim
        PO_Struct.BUSYO_NM = CStr(PI_dr("BUSYO_NM")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim
        PO_Struct.KEIJO_FL = CType(PI_dr("KEIJO_FL"), genmKeijoFl)
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.TUKA_CD = CStr(PI_dr("TUKA_CD")).Trim
        ' The rate is read as Decimal, so the exchange rate is not rounded through floating point.
        PO_Struct.RATE = CDec(PI_dr("RATE"))
        PO_Struct.SHIP_VIA = CStr(PI_dr("SHIP_VIA")).Trim
        PO_Struct.VESSEL_NAME_TITLE = CStr(PI_dr("VESSEL_NAME_TITLE")).Trim
        PO_Struct.VESSEL_NAME = CStr(PI_dr("VESSEL_NAME")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr("DEN_FL"))
        PO_Struct.OKURI_FL = CInt(PI_dr("OKURI_FL"))
        PO_Struct.RABEL_FL = CInt(PI_dr("RABEL_FL"))
        PO_Struct.PACKLIST_FL = CInt(PI_dr("PACKLIST_FL"))
        PO_Struct.INVOICE_FL = CInt(PI_dr("INVOICE_FL"))
        PO_Struct.TENSO_FL = CType(PI_dr("TENSO_FL"), genmTensoFl)
        PO_Struct.SEIQ_FL = CInt(PI_dr("SEIQ_FL"))
        ' Timestamps are kept as text in the fixed pattern yyyy/MM/dd HH:mm:ss. The invariant
        ' format info keeps the separators as '/' and ':' whatever the machine's culture is, so
        ' the strings compare and parse the same everywhere.
        PO_Struct.TRK_YMD = CDate((PI_dr("TRK_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate((PI_dr("MNT_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate((PI_dr("CHG_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        PO_Struct.CNTER_Jyu = CInt(PI_dr("CNTER_Jyu"))
        PO_Struct.KNG_HSU_FL = CType(PI_dr("KNG_HSU_FL"), genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr("TAX_HSU_FL"), genmTaxHsuFl)
        PO_Struct.CNTER_Tok = CInt(PI_dr("CNTER_Tok"))

        ' These name columns come from the same row as the codes and are trimmed the same way, so
        ' trailing padding from fixed-width columns is dropped.
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim

    End Sub

    ''' <summary>
    ''' PO_Struct is the header that is being built up. Each call converts one detail row into a new
    ''' gtypUriBd and appends it, so n rows mean n calls and n entries in PO_Struct.Bd.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypUriHd)

        '完了伝票構造体
        Dim Bd As New gtypUriBd
        Bd.Initialize()

        Bd.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        Bd.LINE_NO = CInt(PI_dr("LINE_NO"))
        Bd.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        ' Detail columns that share a name with a header column are read under a Bd_ prefix,
        ' because both sets sit in the same joined row.
        Bd.JDATA_NO = CInt(PI_dr("Bd_JDATA_NO"))
        Bd.JYU_NO = CStr(PI_dr("Bd_JYU_NO")).Trim
        Bd.CNTER_Jyu = CInt(PI_dr("Bd_CNTER_Jyu"))
        Bd.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
        Bd.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        Bd.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        Bd.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        Bd.HIN_NM1 = CStr(PI_dr("HIN_NM1")) ' ""(空白)をTrimすると「全角、半角」も消えるため、ＮＧ
        Bd.KIKAKU = CStr(PI_dr("KIKAKU")) ' ""(空白)をTrimすると「全角、半角」も消えるため、ＮＧ
        Bd.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        Bd.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        Bd.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        Bd.TANKA_FL = CType(PI_dr("TANKA_FL"), genmTankaFl)
        Bd.IRI_SUR = CDec(PI_dr("IRI_SUR"))
        Bd.CASE_SUR = CDec(PI_dr("CASE_SUR"))
        Bd.TANI_JUR = CDec(PI_dr("TANI_JUR"))         '標準重量対応
        Bd.SUR = CDec(PI_dr("SUR"))
        Bd.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        Bd.JUR = CDec(PI_dr("JUR"))
        Bd.TANKA = CDec(PI_dr("TANKA"))
        Bd.KIN = CDec(PI_dr("KIN"))
        Bd.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        Bd.ZEI = CDec(PI_dr("ZEI"))
        Bd.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
        Bd.GENTANKA = CDec(PI_dr("GENTANKA"))
        Bd.GENKA = CDec(PI_dr("GENKA"))
        Bd.GEN_ZEIOFF = CDec(PI_dr("GEN_ZEIOFF"))
        Bd.GEN_ZEI = CDec(PI_dr("GEN_ZEI"))
        Bd.NOUKI_YMD = CStr(PI_dr("Bd_NOUKI_YMD")).Trim
        Bd.GAI_TANKA = CDec(PI_dr("GAI_TANKA"))
        Bd.GAI_KIN = CDec(PI_dr("GAI_KIN"))
        Bd.BIKOU = CStr(PI_dr("BIKOU")) '改行コードが引っかかるので、Trimしない。
        Bd.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        ' The detail timestamps use the same fixed invariant pattern as the header, so header and
        ' detail strings have the same format.
        Bd.TRK_YMD = CDate((PI_dr("Bd_TRK_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Bd.MNT_YMD = CDate((PI_dr("Bd_MNT_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Bd.CHG_YMD = CDate((PI_dr("Bd_CHG_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Bd.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim
        Bd.CNTER = CInt(PI_dr("Bd_CNTER"))

        Bd.JyuSur = CDec(PI_dr("JyuSur"))           '納品書データ対応
        Bd.JyuJur = CDec(PI_dr("JyuJur"))           '納品書データ対応
        Bd.JyuKin = CDec(PI_dr("JyuKin"))           '納品書データ対応

        Bd.SYUKKA_FL = CType(PI_dr("SYUKKA_FL"), genmSyukkaFl)

        ' The shipment totals count this line as well, so its own quantity, weight and amount are
        ' taken away to leave only the other lines. For example, SyukkaCnt 3, SyukkaSur 30 and SUR
        ' 10 give SyukkaCnt_Other 2 and SyukkaSur_Other 20. When the count is zero, the _Other
        ' fields keep the values set by Initialize.
        If CDec(PI_dr("SyukkaCnt")) <> 0 Then   'frmFk_HB154出荷データ更新対応
            Bd.SyukkaCnt_Other = CInt(PI_dr("SyukkaCnt")) - 1
            Bd.SyukkaSur_Other = CDec(PI_dr("SyukkaSur")) - CDec(PI_dr("SUR"))
            Bd.SyukkaJur_Other = CDec(PI_dr("SyukkaJur")) - CDec(PI_dr("JUR"))
            Bd.SyukkaKin_Other = CDec(PI_dr("SyukkaKin")) - CDec(PI_dr("KIN"))
        End If

        ' As with the header enums, the update flag is cast from its stored number without a range
        ' check.
        Bd.TANKA_UPD_FL = CType(PI_dr("TANKA_UPD_FL"), genmTankaUpdFl)

        Bd.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        Bd.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        Bd.Sou_JIGYOU_CD = CStr(PI_dr("Sou_JIGYOU_CD")).Trim
        Bd.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        Bd.HIN_SYU_BNR = CType(PI_dr("HIN_SYU_BNR"), genmHinSyuBnr)
        Bd.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim

        ' These counts are copied as they are; the code that reads them elsewhere decides how
        ' related purchase and ledger lines are treated.
        Bd.UriRelaySirMeiCnt = CInt(PI_dr("UriRelaySirMeiCnt"))  '入力紐付。
        Bd.JyuRelayHtuMeiCnt = CInt(PI_dr("JyuRelayHtuMeiCnt"))  'リレーションデータの台帳データ(HMEI)の数
        Bd.JyuRelaySirMeiCnt = CInt(PI_dr("JyuRelaySirMeiCnt"))  'リレーションデータの仕入データ(SMEI)の数

        '仕入先もしくは台帳どちらかに設定されている。
        If CStr(PI_dr("Htu_SIRSK_CD")).Trim <> "" Then
            ' A supplier code that is non-blank after trimming on the ledger side wins. Only when
            ' it is empty or all spaces are the purchase-side code and name used, and the code and
            ' name are always taken from the same side.
            Bd.SIRSK_CD = CStr(PI_dr("Htu_SIRSK_CD")).Trim
            Bd.SIRSK_RM = CStr(PI_dr("Htu_SIRSK_RM")).Trim
        Else
            Bd.SIRSK_CD = CStr(PI_dr("Sir_SIRSK_CD")).Trim  '購入マスタ検索対応 ※入力紐付時に書き換わる
            Bd.SIRSK_RM = CStr(PI_dr("Sir_SIRSK_RM")).Trim  '購入マスタ検索対応
        End If

        '品名マスタ
        Bd.Hin_TUKA_CD = CStr(PI_dr("Hin_TUKA_CD")).Trim
        ' These item-master values are copied as stored and are not compared with the slip's own
        ' tax, unit-weight or pack-quantity values at this point.
        Bd.Hin_JIGYOU_CD = CStr(PI_dr("Hin_JIGYOU_CD")).Trim
        Bd.Hin_KAZEI_URICD = CStr(PI_dr("Hin_KAZEI_URICD")).Trim
        Bd.Hin_KAZEI_SIRCD = CStr(PI_dr("Hin_KAZEI_SIRCD")).Trim
        Bd.Hin_HGEN_TNK_NUKI = CDec(PI_dr("Hin_HGEN_TNK_NUKI"))
        Bd.Hin_HGEN_TNK_KOMI = CDec(PI_dr("Hin_HGEN_TNK_KOMI"))
        Bd.Hin_TANI_JUR = CDec(PI_dr("Hin_TANI_JUR"))
        Bd.Hin_HIRI_SUR = CDec(PI_dr("Hin_HIRI_SUR"))
        Bd.Hin_ZAIKO_YOUHI = CType(PI_dr("Hin_ZAIKO_YOUHI"), genmZaikoYouhi)
        Bd.Hin_GENKA_HOU = CType(PI_dr("Hin_GENKA_HOU"), genmGenkaHou)
        Bd.Hin_YOTEI_SUR_YOUHI = CType(PI_dr("Hin_YOTEI_SUR_YOUHI"), genmYoteiSurYouhi)
        Bd.Hin_YOTEI_SUR = CDec(PI_dr("Hin_YOTEI_SUR"))

        ' Detail rows may arrive in any order, so the maximum is kept rather than the last value.
        ' For example, MEI_SEQ values 1, 3 and 2 leave Max_MEI_SEQ at 3, provided it started
        ' lower.
        If PO_Struct.Max_MEI_SEQ < Bd.MEI_SEQ Then PO_Struct.Max_MEI_SEQ = Bd.MEI_SEQ

        ' The detail is appended only after every field has been set, so an exception on any
        ' column leaves PO_Struct.Bd without a partly filled entry for this row.
        PO_Struct.Bd.Add(Bd)

    End Sub

End Class
