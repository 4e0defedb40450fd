Option Explicit On

Partial Public Module FK01

    '運用設定（C15_UNYO）のオプション。FK01_GetUnyoInfoComm で読み込む
    Public gunyTEIKI_URI_OPTION As genmTeikiUriOption           '定期売上オプション
    Public gunyWEB_REPORT_OPTION As genmWebReportOption         'Webレポートオプション
    Public gunyGAIKOKU_RIYO As genmKyokaKbn                     '外国取引の利用
    Public gunyBTOB_OPTION As genmSiyoKbn                       'BtoBオプション
    Public gunyFB_HIKI_NYUKIN_OPTION As genmSiyoKbn             'FB入金オプション
    Public gunySYOUNIN_OPTION As genmSyouninOption              '承認オプション
    Public gunyMIT_APPROVAL_DENPYO As genmSiyoKbn               '見積伝票の承認
    Public gunyJYU_APPROVAL_DENPYO As genmSiyoKbn               '受注伝票の承認
    Public gunyURI_APPROVAL_DENPYO As genmSiyoKbn               '売上伝票の承認
    Public gunyHTU_APPROVAL_DENPYO As genmSiyoKbn               '発注伝票の承認
    Public gunySIR_APPROVAL_DENPYO As genmSiyoKbn               '仕入伝票の承認
    Public gunyDEN_SEARCH_TOP As Integer                        '伝票検索の上位件数
    Public gunyZAIKO_KAISI_YMD As String                        '在庫開始年月日
    Public gunyFB_NYUKIN_FORMAT As genmFBNyukinFormat           'FB入金ファイル形式
    Public gunyFB_NYUKIN_SEARCH_SEQSK As genmFBNyukinSeqskSearchKbn 'FB入金の請求先検索方法
    Public gunyFB_NYUKIN_TESURYO_AUTO As genmKyokaKbn           'FB入金の手数料自動計上
    Public gunyFB_NYUKIN_TESURYO_MIN As Decimal                 'FB入金の手数料とみなす差額（下限）
    Public gunyFB_NYUKIN_TESURYO_MAX As Decimal                 'FB入金の手数料とみなす差額（上限）
    Public gunyHYOJI_SETTEI_TANTO As genmKyokaKbn               '表示設定を担当者別に保存するか

    '通知から起動する時の伝票の種類（mit/jyu/uri/htu/sir）
    Public gstrTsutiDenpyo As String = ""

    'FAQ
    Public gstrFAQ_VerNo As String = ""
    ''' <summary>
    ''' GetFAQ_Url does not read these fields; it takes the version and user as parameters and reads
    ''' the address from the settings.
    ''' </summary>
    Public gstrFAQ_UserId As String = ""
    Public gstrFAQ_Url As String = ""

    '''=========================================================================
    '''<summary>FAQ のURL（運用設定 FAQ_Url のアドレスに バージョン番号・ユーザID を付けたもの）</summary>
    '''<returns>URL。FAQ_Url が無い時は ""</returns>
    '''=========================================================================
    Public Function GetFAQ_Url(ByVal PI_VerNo As String, ByVal PI_UserId As String) As String
        Dim strUrl As String = ""
        Dim strMsg As String = ""
        ' A failed read and a blank setting both give an empty result; the error message is
        ' discarded.
        If FK01_GetUnyoInfoOne("", "", "FAQ_Url", strUrl, strMsg) <> 0 OrElse strUrl.Trim = "" Then Return ""
        ' This adds & when the address already has a query string and ? otherwise. Both values are
        ' percent-encoded with Nothing treated as empty, so a user ID of "a b" becomes a%20b.
        Return strUrl.Trim & If(strUrl.Contains("?"), "&", "?") &
               "VerNo=" & Uri.EscapeDataString(If(PI_VerNo, "")) & "&UserId=" & Uri.EscapeDataString(If(PI_UserId, ""))
    End Function

    'ShowWindow のコマンド（WINDOWPLACEMENT.showCmd）
    Public Const SW_SHOWMAXIMIZED As Integer = 3
    ''' <summary>
    ''' These are passed as showCmd: 3 shows the window maximized, and 9 restores it to its normal
    ''' size and position.
    ''' </summary>
    Public Const SW_RESTORE As Integer = 9

    ''' <summary>FK01_GetSaiban の結果を受け取る</summary>
    Public Structure typSaiban
        Public DATA_NO As Integer           'データNo.
        Public SAIBANHOU As FKDef.genmSaibanHou '採番方法
        Public DEN_NO As Integer            '伝票No.
        Public MIN_NO As Integer            '取得した最小番号
        Public MAX_NO As Integer            '取得した最大番号
    End Structure

    '''=========================================================================
    '''<summary>操作ログを書き込む（C16_OPE_LOG。操作ログ照会 C16 が表示する）</summary>
    '''<param name="PI_OpeKbn">(INPUT)操作（起動、終了、追加、修正…）</param>
    '''<param name="PI_Naiyou">(INPUT)操作の内容</param>
    '''<remarks>書込みに失敗しても処理は続ける</remarks>
    '''=========================================================================
    Public Sub FK01_WriteOpeLog(ByVal PI_OpeKbn As String, ByVal PI_Naiyou As String)
        Try
            ' Without a connection nothing is logged and no error is raised.
            If gcnnMain Is Nothing Then Exit Sub
            ' The six placeholders match the six trailing arguments in order. Each Nothing is
            ' replaced by an empty string, so no column receives a null from here.
            gcnnMain.RunSql("INSERT INTO C16_OPE_LOG (KAISYA_CD, TANMATU, INPMAN, PG_ID, OPE_KBN, OPE_NAIYOU) " &
                            "VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", 0,
                            If(gstrKaiCd, ""), If(gstrTanmatu, ""), If(gstrInpMan, ""), If(gstrPgID, ""), If(PI_OpeKbn, ""), If(PI_Naiyou, ""))
        Catch ex As Exception
        End Try
    End Sub

End Module
