Partial Module MDL_F22_001

    '========================================================================================
    '   共通定数・変数宣言
    '========================================================================================

    Public Const C_APPID As String = "F22"      '「MiteRio.exe」用フォルダ名

    ' 該当月
    Public g_tGetuHani As cls_Common.clsComDte

    '	------------------------------------------------------
    '	摘要
    '	------------------------------------------------------
    Public Enum genmTekiyou
        ''' <summary>
        ''' 0 is the default; the settings form treats any value other than TekiNm as DataNo.
        ''' </summary>
        DataNo = 0              '	データNo
        TekiNm                  '   摘要
    End Enum

End Module
