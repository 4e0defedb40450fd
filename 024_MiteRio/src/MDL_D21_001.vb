' Holds program-wide shared state: a fixed item code, a mail object, memo and ship-via strings,
' closing and tax-processing defaults, and one copy-settings record that pairs old and new
' supplier details.
Option Strict Off
Option Explicit On

Namespace MiteRio
Module MDL_D21_001


    Public Const C_FUKUROU_HINCD_HANYOU As String = "9999999999999" '汎用品コード

    Public m_Mail As FRM_FK27_MAIL.Mail

    Public g_sMemo As String = "" '呼出？
    Public g_sShipVia As String = "" '呼出？

    ''' <summary>
    ''' Module-level fields start with these defaults and are shared by every caller until
    ''' reassigned.
    ''' </summary>
    Public g_nSimeType As FKDef.genmSimeType = FKDef.genmSimeType.Tuki 'FAD1_04.BAS

    Public g_nTaxProcFl As FKDef.genmTaxProcFl = FKDef.genmTaxProcFl.SeiqSoto 'FAD1_04.BAS

    ''' <summary>
    ''' Each supplier field has an Old and a New counterpart, so the source and target of a copy sit
    ''' side by side.
    ''' </summary>
    Public Structure typCopySetting
        ''' <summary>OLD伝票IDC番号</summary>
        Public Old_HDATA_NO As Integer
        ''' <summary>OLD仕入先コード</summary>
        Public Old_SIRSK_CD As String
        ''' <summary>OLD仕入先名称1</summary>
        Public Old_SIRSK_NM1 As String
        ''' <summary>OLD仕入先名称2</summary>
        Public Old_SIRSK_NM2 As String
        ''' <summary>OLD消費税処理方式</summary>
        Public Old_TAX_PROC_FL As FKDef.genmTaxProcFl

        ''' <summary>NEW仕入先コード</summary>
        Public New_SIRSK_CD As String
        ''' <summary>NEW仕入先名称1</summary>
        Public New_SIRSK_NM1 As String
        ''' <summary>NEW仕入先名称2</summary>
        Public New_SIRSK_NM2 As String
        ''' <summary>NEW消費税処理方式</summary>
        Public New_TAX_PROC_FL As FKDef.genmTaxProcFl

        ''' <summary>初期化</summary>
        Public Sub Initialize()
            ' Resets strings to empty rather than Nothing and both tax flags to Nasi.
            Old_HDATA_NO = 0
            Old_SIRSK_CD = ""
            Old_SIRSK_NM1 = ""
            Old_SIRSK_NM2 = ""
            Old_TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi

            New_SIRSK_CD = ""
            New_SIRSK_NM1 = ""
            New_SIRSK_NM2 = ""
            New_TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi
        End Sub
    End Structure
    ''' <summary>
    ''' A value-type field: its strings stay Nothing until Initialize runs, and assigning it
    ''' elsewhere copies every member.
    ''' </summary>
    Public g_CopySetting As typCopySetting
End Module
End Namespace
