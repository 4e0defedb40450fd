' Loads the company's enabled feature switches from the C15_UNYO settings table into the
' program-wide gkino Boolean flags. FK01_GetKinou first sets every flag to False. It then runs one
' query for rows with PG_ID 'Kinou' whose value trims to '1' for the current company code
' gstrKaiCd. For each row, it sets to True the flag whose name matches the row's UNYO_KEY. Screens
' that read these flags therefore see only the result of the most recent call, and a flag is on
' only when its key is present with value '1'. Success returns 0; any early exit or exception
' leaves the result at -255, with a message in PO_ErrMsg where one was built.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Buttons

Partial Public Module FK01

    ''' <summary>
    ''' 機能フラグ読込み
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <remarks></remarks>
    Private Function FK01_GetKinou(ByRef PO_ErrMsg As String) As Integer
        ' Starts as Nothing so the Finally block can tell whether a DataSet is still held. It goes
        ' back to Nothing only after an explicit Dispose on the success path.
        Dim ds As DataSet = Nothing
        ' Receives the status from ExecuteAdapter, which is tested twice before any row is read:
        ' once for a negative value and once for Com01Err.Inv.
        Dim impErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim strKey As String    'KEY
        Dim strVal As String    'VAL
        Dim i As Integer
        Dim uni As gtypUnyoInfo = Nothing


        ' Pessimistic default. It becomes 0 only after the loop finishes, so every GoTo to the
        ' exit label and every exception returns -255 without setting it again.
        Dim iReturnValue As Integer = -255

        Try

            ' Cleared first so a caller reusing the same string never sees a message left from an
            ' earlier call when this call succeeds or leaves through the Inv exit.
            PO_ErrMsg = ""

            '機能初期値
            gkinoHTU_USE_JYUNO = False                   '発注_受入時集計分類
            ' The whole reset runs before the query, so a flag switched off in the table since the
            ' previous call goes back to False. If the query then fails or yields no rows, every
            ' flag stays False instead of keeping older values.
            gkinoHTU_HISSU_JYUNO = False                 '発注_受入伝票数量警告
            gkinoHTU_USE_GOTANTOU = False                '発注_手入時集計分類
            gkinoHTU_USE_CHOKUSOSAKI = False             '発注_納品先
            gkinoHTU_USE_CHOKUSOSAKIADR = False          '発注_納品先住所
            gkinoHTU_COPY_JYUNOUNYUSAKI = False          '発注_受注納品先複写
            gkinoHTU_USE_TIKU = False                    '発注_地区区分
            gkinoHTU_USE_TEKIYOU = False                 '発注_適用摘要マスタ
            gkinoHTU_USE_MEMO = False                    '発注_備考入力
            gkinoHTU_PRIORITY_YUKOZAIKO = False          ' 有効在庫数優先表示
            gkinoHTU_USE_NOUKIMEISAI = False             ' 納期明細
            gkinoHTU_USE_LASTTANKA = False               ' 最終単価
            gkinoHTU_AUTO_TANKABOX = False                   '発注自動単価ボックス表示
            gkinoHTU_USE_GENKATOTANKA = False            ' 原価と単価の分離
            gkinoHTU_USE_SOKUDEN = False                 '速伝

            ' Each flag reset here pairs with exactly one ElseIf branch in the loop. A new flag
            ' needs both: without the branch it can never turn on, and without the reset it keeps
            ' a True left by an earlier call.
            gkinoSIR_USE_HTUNO = False                   '仕入_発注使用
            gkinoSIR_HISSU_HTUNO = False                 '仕入_発注必須
            gkinoSIR_USE_JYUNO = False                   '仕入_受入使用
            gkinoSIR_USE_ZEIDENPYU = False               '仕入_税抜伝票
            gkinoSIR_USE_GOTANTOU = False                '仕入_手入使用
            gkinoSIR_USE_CHOKUSOSAKI = False             '仕入_直送先
            gkinoSIR_USE_CHOKUSOSAKIADR = False          '仕入_直送先住所
            gkinoSIR_COPY_JYUNOUNYUSAKI = False          '仕入_受注納品先複写
            gkinoSIR_USE_TIKU = False                    '仕入_地区使用
            gkinoSIR_USE_TEKIYOU = False                 '仕入_適用
            gkinoSIR_USE_MEMO = False                    '仕入_メモ使用
            gkinoSIR_AUTO_SYUKKAKBN = False              '仕入_入荷区分自動表示
            gkinoSIR_PRIORITY_YUKOZAIKO = False          ' 有効在庫数優先表示
            gkinoSIR_USE_HTUNOMEISAI = False             ' 発注明細
            gkinoSIR_USE_LASTTANKA = False               ' 最終単価
            gkinoSIR_AUTO_TANKABOX = False               ' 仕入自動単価ボックス表示
            gkinoSIR_USE_DOJISEI = False                 '仕入_同時生成
            gkinoSIR_USE_GENKATOTANKA = False            ' 原価と単価の分離

            ' The SHA_ and MIT_ flags follow the same reset-then-set pattern. Nothing in this
            ' function turns any of them True except a matching row in the loop.
            gkinoSHA_USE_TEKIYOU = False                 '買掛_適用使用
            gkinoSHA_DISP_TOUGETUSIHARAI = False         '買掛_当月支払虚
            gkinoSHA_DISP_SIHARAIYOTEI = False           '買掛_支払予定
            gkinoSHA_DISP_KAIKAKEZAN = False             '買掛残表示
            gkinoSHA_USE_DOJISOUSAI = False              '買掛同時生成

            gkinoMIT_USE_GOTANTOU = False                '見積_手入使用
            gkinoMIT_USE_TEKIYOU = False                 '見積_適用使用
            gkinoMIT_USE_MEMO = False                    '見積_メモ使用
            gkinoMIT_USE_LASTTANKA = False               '見積_最終単価
            gkinoMIT_AUTO_TANKABOX = False               '見積自動単価ボックス表示
            gkinoMIT_DISP_ARARI = False                  '見積_粗利益額自動表示
            gkinoMIT_USE_SOKUDEN = False                 '速伝 ADD 2011/E/E

            gkinoJYU_USE_GOTANTOU = False                '受注_手入使用
            gkinoJYU_USE_NOUNYUSAKI = False              '受注_納品先
            gkinoJYU_USE_NOUNYUSAKIADR = False           '受注_納品先住所
            gkinoJYU_COPY_NOUNYUSAKIDOUJIHTU = False     '受注_納品先複写
            gkinoJYU_USE_TIKU = False                    '受注_地区使用
            gkinoJYU_USE_TOKSKTNO = False                '受注_得意先注文使用
            gkinoJYU_USE_TEKIYOU = False                 '受注_適用起用
            gkinoJYU_USE_OKURI = False                   '受注_送付使用
            gkinoJYU_USE_MEMO = False                    '受注_メモ使用
            gkinoJYU_PRIORITY_YUKOZAIKO = False          ' 有効在庫数優先表示
            gkinoJYU_USE_NOUKIMEISAI = False             ' 納期明細
            gkinoJYU_USE_LASTTANKA = False               ' 最終単価
            gkinoJYU_AUTO_TANKABOX = False               '受注自動単価ボックス表示    'ADD 2014/02/06 (その他No.30)
            gkinoJYU_USE_DOJIHTU = False                 '受注_同時発注
            gkinoJYU_USE_MITGENKA = False                '受注_未引落使用   200805 会発第240号
            gkinoJYU_DISP_ARARI = False                  '荒利額自動生成 2009.10.07
            gkinoJYU_USE_SOKUDEN = False                 '速伝 ADD 2011/E/E

            ' The URI_ group is the largest, and its reset lines and its ElseIf branches must stay
            ' in step one for one. Check each gkinoURI_ name here against a branch between
            ' URI_USE_JYUNO and URI_USE_KENPIN.
            gkinoURI_USE_JYUNO = False                   '売掛_受注使用
            gkinoURI_HISSU_JYUNO = False                 '売掛_受注必須
            gkinoURI_USE_ZEIDENPYU = False               '売掛_税抜伝票
            gkinoURI_USE_GOTANTOU = False                '売掛_手入使用
            gkinoURI_USE_NOUNYUSAKI = False              '売掛_納品先
            gkinoURI_USE_NOUNYUSAKIADR = False           '売掛_納品先住所
            gkinoURI_COPY_NOUNYUSAKIDOUJISIR = False     '売掛_納品先複写
            gkinoURI_USE_TIKU = False                    '売掛_地区使用
            gkinoURI_USE_TOKSKTNO = False                '売掛_得意先注文使用
            gkinoURI_USE_TEKIYOU = False                 '売掛_適用使用
            gkinoURI_USE_OKURI = False                   '売掛_送付使用
            gkinoURI_USE_MEMO = False                    '売掛_メモ使用
            gkinoURI_AUTO_SYUKKAKBN = False              '売掛_出荷区分自動表示
            gkinoURI_PRIORITY_YUKOZAIKO = False          ' 有効在庫数優先表示
            gkinoURI_USE_NOUKIMEISAI = False             '売掛_納期明細使用
            gkinoURI_USE_JYUNOMEISAI = False             ' 'ADD 2015/09/02 売掛_受注明細使用
            gkinoURI_USE_LASTTANKA = False               ' 最終単価
            gkinoURI_AUTO_TANKABOX = False               '売掛自動単価ボックス表示    'ADD 2014/02/06 (その他No.30)
            gkinoURI_USE_DOJISIR = False                 '売掛_同時仕入　'add 2015/10/05
            gkinoURI_USE_DOJISEI = False                 '売掛_同時請求使用 289 'ADD 2018/10/25
            gkinoURI_USE_JYUGENKA = False                '売掛_中元歳暮仮伝票用
            gkinoURI_DISP_ARARI = False                  '荒利額自動生成 2009.10.07
            gkinoURI_USE_SOKUDEN = False                 '速伝 ADD 2011/E/E
            gkinoURI_USE_SOKUDENOKURI = False                   '速伝送り ADD 2016/11/29
            gkinoURI_USE_KENPIN = False                  '見本検品  'ADD 2017/12/14

            gkinoNYUKN_USE_TEKIYOU = False               '入金_適用使用
            gkinoNYUKN_DISP_KAISYUYOTEI = False          '入金_回収予定
            gkinoNYUKN_DISP_TOUGETUKAISYU = False        '入金_当月回収虚
            gkinoNYUKN_DISP_URIKAKEZAN = False           '入金_売掛残
            gkinoNYUKN_USE_DOJISOUSAI = False            '入金_同時相殺

            ' The NYUSYUKO_ and PRD_ resets close the block. After this point, every flag the loop
            ' can set has been forced to False.
            gkinoNYUSYUKO_USE_TEKIYOU = False            '入出庫_適用使用　社外工程入力で使用
            gkinoNYUSYUKO_USE_JYUNOMEISAI = False        '入出庫_受注明細使用
            gkinoNYUSYUKO_HISSU_JYUNO = False            '入出庫_受注伝票数量警告
            gkinoNYUSYUKO_PRIORITY_YUKOZAIKO = False     ' 有効在庫数優先表示

            gkinoPRD_USE_DOJIHTU = False                 '生産_同時発注 'ADD 2018/10/01

            '運用設定読込み
            strSQL = "SELECT * FROM C15_UNYO "
            ' A row counts only if all four conditions hold. RTRIM removes trailing blanks only,
            ' so a stored '1  ' enables a flag while ' 1', '0' or '2' do not. TAN_CD must equal
            ' the empty string, so rows carrying a TAN_CD value are not read. The company code is
            ' embedded with each single quote doubled, so a quote inside gstrKaiCd cannot end the
            ' SQL literal early.
            strSQL += " WHERE " &
                        " PG_ID = 'Kinou' AND " &
                        " TAN_CD = '' AND " &
                        " RTRIM(UNYO_VAL) = '1' AND " &
                        " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' A fresh DataSet is created for each call. ExecuteAdapter fills it, and the loop
            ' reads only its first table.
            ds = New DataSet
            impErr = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' On a negative status the message is set and the return stays -255. All flags remain
            ' False from the reset above.
            If impErr < 0 Then
                PO_ErrMsg = "運用設定マスタの伝票機能読み込みに失敗しました。"
                GoTo Exit_FK01_GetKinou
            End If
            ' An Inv status not already caught by the negative check also skips the loop and
            ' returns -255, but leaves PO_ErrMsg empty. A caller must therefore test the return
            ' value, not just whether the message is blank.
            If impErr = Com01Def.Com01Err.Inv Then
                GoTo Exit_FK01_GetKinou
            End If

            ' Row order does not matter, because a matching row only ever sets a flag to True.
            ' Duplicate keys are harmless, and no row can turn a flag off. If the loop runs over
            ' zero rows, every flag stays False and the function still returns 0.
            For i = 0 To ds.Tables(0).Rows.Count - 1

                With ds.Tables(0).Rows(i)
                    strVal = .Item("UNYO_VAL")
                    ' The implicit conversion to String throws for a NULL UNYO_KEY. Control then
                    ' jumps to the Catch block, leaving the flags set by earlier rows True and all
                    ' the rest False.
                    strKey = .Item("UNYO_KEY")
                    ' Keys are compared as whole strings with one branch per flag. A key with no
                    ' branch, such as an unknown or misspelled name, falls through every ElseIf
                    ' and is ignored. Example: a row with UNYO_KEY 'HTU_USE_MEMO' and UNYO_VAL '1'
                    ' ends with gkinoHTU_USE_MEMO True and touches no other flag.
                    If strKey = "HTU_USE_JYUNO" Then
                        gkinoHTU_USE_JYUNO = True
                    ElseIf strKey = "HTU_HISSU_JYUNO" Then
                        gkinoHTU_HISSU_JYUNO = True
                    ElseIf strKey = "HTU_USE_GOTANTOU" Then
                        gkinoHTU_USE_GOTANTOU = True
                    ElseIf strKey = "HTU_USE_CHOKUSOSAKI" Then
                        gkinoHTU_USE_CHOKUSOSAKI = True
                    ElseIf strKey = "HTU_USE_CHOKUSOSAKIADR" Then
                        gkinoHTU_USE_CHOKUSOSAKIADR = True
                    ElseIf strKey = "HTU_COPY_JYUNOUNYUSAKI" Then
                        gkinoHTU_COPY_JYUNOUNYUSAKI = True
                    ElseIf strKey = "HTU_USE_TIKU" Then
                        gkinoHTU_USE_TIKU = True
                    ElseIf strKey = "HTU_USE_TEKIYOU" Then
                        gkinoHTU_USE_TEKIYOU = True
                    ElseIf strKey = "HTU_USE_MEMO" Then
                        gkinoHTU_USE_MEMO = True
                    ElseIf strKey = "HTU_PRIORITY_YUKOZAIKO" Then
                        gkinoHTU_PRIORITY_YUKOZAIKO = True
                    ElseIf strKey = "HTU_USE_NOUKIMEISAI" Then
                        gkinoHTU_USE_NOUKIMEISAI = True
                    ElseIf strKey = "HTU_USE_LASTTANKA" Then        '2012.05.25
                        gkinoHTU_USE_LASTTANKA = True
                    ElseIf strKey = "HTU_AUTO_TANKABOX" Then        ' ADD 2014/02/06 (その他No.30)
                        gkinoHTU_AUTO_TANKABOX = True
                    ElseIf strKey = "HTU_USE_GENKATOTANKA" Then     ' 2017/06/08
                        gkinoHTU_USE_GENKATOTANKA = True
                    ElseIf strKey = "HTU_USE_SOKUDEN" Then      'ADD 2016/06/27
                        gkinoHTU_USE_SOKUDEN = True

                    ElseIf strKey = "SIR_USE_HTUNO" Then
                        gkinoSIR_USE_HTUNO = True
                    ElseIf strKey = "SIR_HISSU_HTUNO" Then
                        gkinoSIR_HISSU_HTUNO = True
                    ElseIf strKey = "SIR_USE_JYUNO" Then
                        gkinoSIR_USE_JYUNO = True
                    ElseIf strKey = "SIR_USE_ZEIDENPYU" Then
                        gkinoSIR_USE_ZEIDENPYU = True
                    ElseIf strKey = "SIR_USE_GOTANTOU" Then
                        gkinoSIR_USE_GOTANTOU = True
                    ElseIf strKey = "SIR_USE_CHOKUSOSAKI" Then
                        gkinoSIR_USE_CHOKUSOSAKI = True
                    ElseIf strKey = "SIR_USE_CHOKUSOSAKIADR" Then
                        gkinoSIR_USE_CHOKUSOSAKIADR = True
                    ElseIf strKey = "SIR_COPY_JYUNOUNYUSAKI" Then
                        gkinoSIR_COPY_JYUNOUNYUSAKI = True
                    ElseIf strKey = "SIR_USE_TIKU" Then
                        gkinoSIR_USE_TIKU = True
                    ElseIf strKey = "SIR_USE_TEKIYOU" Then
                        gkinoSIR_USE_TEKIYOU = True
                    ElseIf strKey = "SIR_USE_MEMO" Then
                        gkinoSIR_USE_MEMO = True
                    ElseIf strKey = "SIR_AUTO_SYUKKAKBN" Then
                        gkinoSIR_AUTO_SYUKKAKBN = True
                    ElseIf strKey = "SIR_PRIORITY_YUKOZAIKO" Then
                        gkinoSIR_PRIORITY_YUKOZAIKO = True
                    ElseIf strKey = "SIR_USE_HTUNOMEISAI" Then
                        gkinoSIR_USE_HTUNOMEISAI = True
                    ElseIf strKey = "SIR_USE_LASTTANKA" Then            '2012.05.25
                        gkinoSIR_USE_LASTTANKA = True
                    ElseIf strKey = "SIR_AUTO_TANKABOX" Then            '仕入自動単価ボックス表示対応 2014/01/27
                        gkinoSIR_AUTO_TANKABOX = True
                    ElseIf strKey = "SIR_USE_DOJISEI" Then        '2014/06/08
                        gkinoSIR_USE_DOJISEI = True
                    ElseIf strKey = "SIR_USE_GENKATOTANKA" Then     ' 2017/06/08
                        gkinoSIR_USE_GENKATOTANKA = True

                    ElseIf strKey = "SHA_USE_TEKIYOU" Then
                        gkinoSHA_USE_TEKIYOU = True
                    ElseIf strKey = "SHA_DISP_TOUGETUSIHARAI" Then
                        gkinoSHA_DISP_TOUGETUSIHARAI = True
                    ElseIf strKey = "SHA_DISP_SIHARAIYOTEI" Then
                        gkinoSHA_DISP_SIHARAIYOTEI = True
                    ElseIf strKey = "SHA_DISP_KAIKAKEZAN" Then
                        gkinoSHA_DISP_KAIKAKEZAN = True
                    ElseIf strKey = "SHA_USE_DOJISOUSAI" Then
                        gkinoSHA_USE_DOJISOUSAI = True

                    ElseIf strKey = "MIT_USE_GOTANTOU" Then
                        gkinoMIT_USE_GOTANTOU = True
                    ElseIf strKey = "MIT_USE_TEKIYOU" Then
                        gkinoMIT_USE_TEKIYOU = True
                    ElseIf strKey = "MIT_USE_MEMO" Then
                        gkinoMIT_USE_MEMO = True
                    ElseIf strKey = "MIT_USE_LASTTANKA" Then            '2012.05.28
                        gkinoMIT_USE_LASTTANKA = True
                    ElseIf strKey = "MIT_AUTO_TANKABOX" Then        ' ADD 2014/02/26 (その他No.30)
                        gkinoMIT_AUTO_TANKABOX = True
                    ElseIf strKey = "MIT_DISP_ARARI" Then           ' 2009.10.07
                        gkinoMIT_DISP_ARARI = True
                    ElseIf strKey = "MIT_USE_SOKUDEN" Then          ' ADD 2011/E/E
                        gkinoMIT_USE_SOKUDEN = True

                    ElseIf strKey = "JYU_USE_GOTANTOU" Then
                        gkinoJYU_USE_GOTANTOU = True
                    ElseIf strKey = "JYU_USE_NOUNYUSAKI" Then
                        gkinoJYU_USE_NOUNYUSAKI = True
                    ElseIf strKey = "JYU_USE_NOUNYUSAKIADR" Then
                        gkinoJYU_USE_NOUNYUSAKIADR = True
                    ElseIf strKey = "JYU_COPY_NOUNYUSAKIDOUJIHTU" Then
                        gkinoJYU_COPY_NOUNYUSAKIDOUJIHTU = True
                    ElseIf strKey = "JYU_USE_TIKU" Then
                        gkinoJYU_USE_TIKU = True
                    ElseIf strKey = "JYU_USE_TOKSKTNO" Then
                        gkinoJYU_USE_TOKSKTNO = True
                    ElseIf strKey = "JYU_USE_TEKIYOU" Then
                        gkinoJYU_USE_TEKIYOU = True
                    ElseIf strKey = "JYU_USE_OKURI" Then
                        gkinoJYU_USE_OKURI = True
                    ElseIf strKey = "JYU_USE_MEMO" Then
                        gkinoJYU_USE_MEMO = True
                    ElseIf strKey = "JYU_PRIORITY_YUKOZAIKO" Then
                        gkinoJYU_PRIORITY_YUKOZAIKO = True
                    ElseIf strKey = "JYU_USE_NOUKIMEISAI" Then
                        gkinoJYU_USE_NOUKIMEISAI = True
                    ElseIf strKey = "JYU_USE_LASTTANKA" Then            '2012.05.28
                        gkinoJYU_USE_LASTTANKA = True
                    ElseIf strKey = "JYU_AUTO_TANKABOX" Then        ' 2014/02/06 (その他No.30)
                        gkinoJYU_AUTO_TANKABOX = True
                    ElseIf strKey = "JYU_USE_DOJIHTU" Then          '2014/06/10
                        gkinoJYU_USE_DOJIHTU = True
                    ElseIf strKey = "JYU_USE_MITGENKA" Then         ' 200805 会発第240号
                        gkinoJYU_USE_MITGENKA = True
                    ElseIf strKey = "JYU_DISP_ARARI" Then           ' 2009.10.07
                        gkinoJYU_DISP_ARARI = True
                    ElseIf strKey = "JYU_USE_SOKUDEN" Then          ' ADD 2011/E/E
                        gkinoJYU_USE_SOKUDEN = True

                    ElseIf strKey = "URI_USE_JYUNO" Then
                        gkinoURI_USE_JYUNO = True
                    ElseIf strKey = "URI_HISSU_JYUNO" Then
                        gkinoURI_HISSU_JYUNO = True
                    ElseIf strKey = "URI_USE_ZEIDENPYU" Then
                        gkinoURI_USE_ZEIDENPYU = True
                    ElseIf strKey = "URI_USE_GOTANTOU" Then
                        gkinoURI_USE_GOTANTOU = True
                    ElseIf strKey = "URI_USE_NOUNYUSAKI" Then
                        gkinoURI_USE_NOUNYUSAKI = True
                    ElseIf strKey = "URI_USE_NOUNYUSAKIADR" Then
                        gkinoURI_USE_NOUNYUSAKIADR = True
                    ElseIf strKey = "URI_COPY_NOUNYUSAKIDOUJISIR" Then
                        gkinoURI_COPY_NOUNYUSAKIDOUJISIR = True
                    ElseIf strKey = "URI_USE_TIKU" Then
                        gkinoURI_USE_TIKU = True
                    ElseIf strKey = "URI_USE_TOKSKTNO" Then
                        gkinoURI_USE_TOKSKTNO = True
                    ElseIf strKey = "URI_USE_TEKIYOU" Then
                        gkinoURI_USE_TEKIYOU = True
                    ElseIf strKey = "URI_USE_OKURI" Then
                        gkinoURI_USE_OKURI = True
                    ElseIf strKey = "URI_USE_MEMO" Then
                        gkinoURI_USE_MEMO = True
                    ElseIf strKey = "URI_AUTO_SYUKKAKBN" Then
                        gkinoURI_AUTO_SYUKKAKBN = True
                    ElseIf strKey = "URI_PRIORITY_YUKOZAIKO" Then
                        gkinoURI_PRIORITY_YUKOZAIKO = True
                    ElseIf strKey = "URI_USE_NOUKIMEISAI" Then
                        gkinoURI_USE_NOUKIMEISAI = True
                    ElseIf strKey = "URI_USE_JYUNOMEISAI" Then
                        gkinoURI_USE_JYUNOMEISAI = True          ''ADD 2015/09/02
                    ElseIf strKey = "URI_USE_LASTTANKA" Then    '2012.05.28
                        gkinoURI_USE_LASTTANKA = True
                    ElseIf strKey = "URI_AUTO_TANKABOX" Then        ' ADD 2014/02/06 (その他No.30)
                        gkinoURI_AUTO_TANKABOX = True
                    ElseIf strKey = "URI_USE_DOJISIR" Then       'add 2015/10/05
                        gkinoURI_USE_DOJISIR = True
                    ElseIf strKey = "URI_USE_DOJISEI" Then       'ADD 2018/10/25
                        gkinoURI_USE_DOJISEI = True
                    ElseIf strKey = "URI_USE_JYUGENKA" Then     '2013/06/26
                        gkinoURI_USE_JYUGENKA = True
                    ElseIf strKey = "URI_DISP_ARARI" Then       ' 2009.10.07
                        gkinoURI_DISP_ARARI = True
                    ElseIf strKey = "URI_USE_SOKUDEN" Then      ' ADD 2011/E/E
                        gkinoURI_USE_SOKUDEN = True
                    ElseIf strKey = "URI_USE_SOKUDENOKURI" Then      ' ADD 2016/11/29
                        gkinoURI_USE_SOKUDENOKURI = True
                    ElseIf strKey = "URI_USE_KENPIN" Then       'ADD 2017/12/14
                        gkinoURI_USE_KENPIN = True

                        '【入金、未収入金は「売掛」に含まれる機能なのであえて変数にして外には出さない】
                    ElseIf strKey = "NYUKN_USE_TEKIYOU" Then
                        gkinoNYUKN_USE_TEKIYOU = True
                    ElseIf strKey = "NYUKN_DISP_KAISYUYOTEI" Then
                        gkinoNYUKN_DISP_KAISYUYOTEI = True
                    ElseIf strKey = "NYUKN_DISP_TOUGETUKAISYU" Then
                        gkinoNYUKN_DISP_TOUGETUKAISYU = True
                    ElseIf strKey = "NYUKN_DISP_URIKAKEZAN" Then
                        gkinoNYUKN_DISP_URIKAKEZAN = True
                    ElseIf strKey = "NYUKN_USE_DOJISOUSAI" Then
                        gkinoNYUKN_USE_DOJISOUSAI = True

                    ElseIf strKey = "NYUSYUKO_USE_TEKIYOU" Then       '入出庫_適用
                        gkinoNYUSYUKO_USE_TEKIYOU = True
                    ElseIf strKey = "NYUSYUKO_USE_JYUNOMEISAI" Then       ' ADD 2015/09/02
                        gkinoNYUSYUKO_USE_JYUNOMEISAI = True
                    ElseIf strKey = "NYUSYUKO_HISSU_JYUNO" Then
                        gkinoNYUSYUKO_HISSU_JYUNO = True
                    ElseIf strKey = "NYUSYUKO_PRIORITY_YUKOZAIKO" Then
                        gkinoNYUSYUKO_PRIORITY_YUKOZAIKO = True

                    ElseIf strKey = "PRD_USE_DOJIHTU" Then
                        gkinoPRD_USE_DOJIHTU = True
                    End If

                End With

            Next

            ' Disposed and set to Nothing here so the Finally block, which disposes ds whenever it
            ' is not Nothing, does not dispose it a second time.
            ds.Dispose()
            ds = Nothing

            ' Reached only when the loop completes without an exception. This is the only place
            ' the function records success.
            iReturnValue = 0

' Both GoTo exits land here, still inside the Try, so the Finally cleanup runs on those paths as
' well.
Exit_FK01_GetKinou:

        Catch ex As Exception
            ' A StackTrace created here has this function as frame 0. The message therefore names
            ' the containing module type and FK01_GetKinou, whichever call inside the Try threw.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, then the type name and method name
            ' on separate lines. iReturnValue stays -255, and any flags set before the exception
            ' keep their values.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                  sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                                  sf.GetMethod().Name

        Finally
            ' Disposal errors are swallowed so cleanup can never replace the return value or a
            ' message already built.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        ' A return of 0 means the flags now match the table. A return of -255 means the read
        ' failed or stopped early, with PO_ErrMsg giving the reason except on the Inv exit.
        Return iReturnValue

    End Function

End Module
