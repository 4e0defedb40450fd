' Imports bank-transfer (FB) files from one folder into a review table, then posts the selected
' rows as payment slips. GetData picks a reader by the configured FB format. The reader splits
' each file into 200-character records and hands each header-and-detail block to a SetShowData_
' method, which matches a customer. GetData then fills expected amounts, fees, the target flag and
' a note for each row, and stores the table in m_dtFB. FncKousin later walks m_dtFB inside one
' database transaction, building, checking and inserting each slip, so GetData must run first.
Option Strict On
Option Explicit On

Imports VBReport10
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.Com01Def
Imports MiteRio.FKDef
Imports MiteRio.MstDef
Imports System.IO
Imports System.Text
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win

Namespace MiteRio
Module MDL_D73_001
    ''' <summary>
    ''' The customer, account, era-conversion and payment-slip helpers are not instantiated in this
    ''' module. The methods below call them and reuse their shared m_Joken search conditions, so
    ''' instances must be assigned before GetData or FncKousin runs.
    ''' </summary>
    Public m_clsToksk As CLS_M32_Toksk
    Public m_clsKoza As CLS_M24_Koza
    Public m_clsNengo As CLS_C21_Nengo
    Public m_clsNyk As CLS_D71_Nyk
    ''' <summary>
    ''' Tax-category table loaded by FncKousin through FK14_SetKazeiInfo. Make_NyuknDenpyo reads tax
    ''' rates from it for fee and discount lines, so it holds data only after FncKousin has started.
    ''' </summary>
    Dim m_Kazei() As MDL_FK14.gtypFK14Kazei     '//課税区分マスター配列
    ''' <summary>
    ''' The whole account master, loaded once per FncKousin run. Make_NyuknDenpyo filters it in
    ''' memory to find the account code for each slip.
    ''' </summary>
    Private m_dtKoza As DataTable

    ''' <summary>
    ''' Cleared at the start of FncKousin and given each slip header right after that header's
    ''' insert succeeds.
    ''' </summary>
    Public m_NykHdList As New List(Of CLS_D71_Nyk.gtypNykHd)
    ''' <summary>
    ''' Review table built by GetData, with one row per imported transfer. FncKousin reads it and
    ''' posts only rows whose TAISYO_FL is non-zero.
    ''' </summary>
    Public m_dtFB As DataTable

    ''' <summary>
    ''' Search condition holding a collection month; Initialize resets it to an empty string.
    ''' </summary>
    Public Structure Joken
        Dim KaisyuYm As String

        Sub Initialize()
            KaisyuYm = ""
        End Sub
    End Structure

    Public Enum TyohyoSyu
        Yotei
        Jissi
    End Enum

    Public Enum enmTenken
        Tenken12
        Teki_1
        Teki_2
    End Enum

    '********************************************************************************
    '機能      : ＦＢデータからデータを取得する
    '
    '引数      : PI_DirPath  - （In)FBファイルが入っているフォルダパス
    '            PO_ds       - （Out)画面表示用のデータセット
    '            PO_ErrMsg   - （Out)エラーメッセージ（エラーの場合）
    '
    '戻り値    : True - 正常終了、False - エラー
    '
    '備考      : 
    '********************************************************************************
    Public Function GetData(ByVal PI_DirPath As String, ByRef PO_ds As DataSet, _
        ByRef PO_ErrMsg As String) As Integer

        Dim SQLstr As New StringBuilder
        Dim iRet As Integer

        ' RTN_ERR is preset so every early Exit Function reports failure; only the assignment
        ' after the row loop returns RTN_OK.
        GetData = RTN_ERR
        Try
            PO_ErrMsg = ""

            Dim dtShowData As New DataTable
        
            ' The column layout must exist before either reader runs. The SetShowData_ methods
            ' call NewRow on this table and rely on its column defaults for the columns they leave
            ' unset.
            If MakeDt_ForShowData(dtShowData, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            'FBファイルを読み込む
            If gunyFB_NYUKIN_FORMAT = genmFBNyukinFormat.NyusyuData Then
                ' The configured FB format chooses the reader. The two readers differ in the
                ' header type code they accept, the detail filter and the customer search options,
                ' but both append rows to dtShowData.
                If ReadFbFile_nyusyu(PI_DirPath, dtShowData, PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            Else
                If ReadFbFile_furinyu(PI_DirPath, dtShowData, PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            Dim wheikin As Decimal
            For i As Integer = 0 To dtShowData.Rows.Count - 1
                Dim dr As DataRow = dtShowData.Rows(i)

                ' Without the periodic-sales option, a row is compared with the collection
                ' expected up to its transfer date. With the option, it is compared with the
                ' billed amount and is flagged only when the two match exactly.
                If gunyTEIKI_URI_OPTION <> genmTeikiUriOption.Ari Then
                    ' In this mode every row with a matched customer is flagged for posting,
                    ' whatever the difference between the amounts.
                    dr("TAISYO_FL") = If(CStr(dr("TOKSK_CD")).Trim <> "", 1, 0)
                    '回収予定額取得
                    wheikin = 0
                    ' Rows without a customer skip the lookup and keep an expected amount of 0.
                    If CStr(dr("TOKSK_CD")).Trim <> "" Then
                        iRet = Read_YouKaisyuKin(CStr(dr("TOKSK_CD")).Trim, CStr(dr("FURI_YMD")).Trim, wheikin, PO_ErrMsg)
                        If iRet < 0 Then
                            Exit Function
                        End If
                    End If
                    ' Written even when no customer matched, so the column always holds either the
                    ' looked-up value or 0.
                    dr("KAISYU_KIN") = wheikin
                    '手数料設定
                    If gunyFB_NYUKIN_TESURYO_AUTO = genmKyokaKbn.Ari Then
                        ' The shortfall counts as a bank fee only when it falls inside the
                        ' configured range. Example: expected 10,440 and transferred 10,000 give
                        ' 440; with a range of 0 to 660, TESU_KIN becomes 440, the total becomes
                        ' 10,440 and SA_KIN ends at 0. Outside the range, TESU_KIN keeps the 0
                        ' written by the SetShowData_ method.
                        Dim sa As Decimal = wheikin - CDec(dr("FURI_KIN"))

                        If gunyFB_NYUKIN_TESURYO_MIN <= sa AndAlso sa <= gunyFB_NYUKIN_TESURYO_MAX Then
                            dr("TESU_KIN") = sa
                        End If
                    Else
                        dr("TESU_KIN") = 0
                    End If

                    ' The payment total that Set_BikouString compares with the expected amount
                    ' includes the fee and the discount. NEBI_KIN is 0 for rows created by both
                    ' SetShowData_ methods.
                    dr("NYU_TOTAL_KIN") = CDec(dr("FURI_KIN")) + CDec(dr("TESU_KIN")) + CDec(dr("NEBI_KIN"))
                Else
                    ' This mode uses no expected collection and no fee; the payment total is the
                    ' transferred amount alone.
                    dr("KAISYU_KIN") = 0

                    dr("NYU_TOTAL_KIN") = CDec(dr("FURI_KIN"))
                    '請求金額設定
                    Dim wseiq_kake_kin As Decimal = 0
                    Dim wseiq_mae_kin As Decimal = 0
                    If CStr(dr("TOKSK_CD")).Trim <> "" Then
                        ' The billed amount comes back split into a receivable part and an
                        ' advance-billing part. Make_NyuknDenpyo later turns each part into its
                        ' own slip line.
                        iRet = Read_SeiqKin_R12(CStr(dr("TOKSK_CD")).Trim, wseiq_kake_kin, wseiq_mae_kin, PO_ErrMsg)
                        If iRet < 0 Then
                            Exit Function
                        End If
                    End If
                    dr("SEIQ_KAKE_KIN") = wseiq_kake_kin
                    dr("SEIQ_MAE_KIN") = wseiq_mae_kin
                    dr("SEIQ_KIN") = CDec(dr("SEIQ_KAKE_KIN")) + CDec(dr("SEIQ_MAE_KIN"))

                    dr("NYU_TOTAL_KIN") = CDec(dr("FURI_KIN"))

                    ' Example: a 33,000 transfer against a receivable of 30,000 and an advance of
                    ' 3,000 gives SEIQ_KIN 33,000, so the row is flagged. A transfer of 32,999
                    ' would leave the flag at 0 for the user to decide.
                    If CStr(dr("TOKSK_CD")).Trim <> "" AndAlso CDec(dr("FURI_KIN")) = CDec(dr("SEIQ_KIN")) Then
                        dr("TAISYO_FL") = 1
                    Else
                        dr("TAISYO_FL") = 0
                    End If
                End If

                ' Runs for every row in both modes, after all the amounts it reads have been set.
                Call Set_BikouString(dr)

            Next
            ' m_dtFB is replaced only on success; any earlier exit leaves the previous table in
            ' place.
            m_dtFB = dtShowData

            GetData = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' module's type and method along with the exception text. Every method below builds
            ' its error message the same way.
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Creates a new table with every column the review screen and FncKousin use, each with a
    ''' default, so rows made by NewRow start with empty strings and zero amounts. The ByRef
    ''' parameter is replaced by the new table, and any table passed in is discarded.
    ''' </summary>
    Private Function MakeDt_ForShowData(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        MakeDt_ForShowData = RTN_ERR
        Try
            PO_ErrMsg = ""
            PO_dt = New DataTable

            '得意先コード------------------------------------------------------------------------------------------------------
            With PO_dt.Columns
                '得意先コード
                .Add("TOKSK_CD", GetType(String))
                .Item("TOKSK_CD").DefaultValue = ""
                '得意先名
                .Add("TOKSK_NM", GetType(String))
                .Item("TOKSK_NM").DefaultValue = ""
                '対象フラグ
                .Add("TAISYO_FL", GetType(Integer))
                .Item("TAISYO_FL").DefaultValue = 0

                .Add("FURI_YMD", GetType(String))       '７ 振込日
                .Item("FURI_YMD").DefaultValue = ""

                .Add("FURI_KIN", GetType(Decimal))  '11 振込金額
                .Item("FURI_KIN").DefaultValue = 0
                .Add("TESU_KIN", GetType(Decimal))  '11 手数料金額
                .Item("TESU_KIN").DefaultValue = 0
                .Add("NEBI_KIN", GetType(Decimal))  '11 値引金額
                .Item("NEBI_KIN").DefaultValue = 0

                .Add("NYU_TOTAL_KIN", GetType(Decimal))  '11 振込金額
                .Item("NYU_TOTAL_KIN").DefaultValue = 0

                '回収予定額
                .Add("KAISYU_KIN", GetType(Decimal))
                .Item("KAISYU_KIN").DefaultValue = 0

                '請求掛残高
                .Add("SEIQ_KAKE_KIN", GetType(Decimal))
                .Item("SEIQ_KAKE_KIN").DefaultValue = 0
                '請求前受残高
                .Add("SEIQ_MAE_KIN", GetType(Decimal))
                .Item("SEIQ_MAE_KIN").DefaultValue = 0
                '請求金額
                .Add("SEIQ_KIN", GetType(Decimal))
                .Item("SEIQ_KIN").DefaultValue = 0
                '差額計算
                .Add("SA_KIN", GetType(Decimal))
                .Item("SA_KIN").DefaultValue = 0
                '振込依頼人
                .Add("IRAININ_NM", GetType(String))
                .Item("IRAININ_NM").DefaultValue = ""

                '詳細（入出金明細のみ）のデータを保持
                .Add("BANK_CD", GetType(String))        '銀行コード
                .Item("BANK_CD").DefaultValue = ""
                .Add("BANK_KM", GetType(String))        '銀行名
                .Item("BANK_KM").DefaultValue = ""
                .Add("SITEN_CD", GetType(String))       '支店コード
                .Item("SITEN_CD").DefaultValue = ""
                .Add("SITEN_KM", GetType(String))       '支店名
                .Item("SITEN_KM").DefaultValue = ""
                .Add("KOZA_SYU_FL", GetType(Integer)) '預金種目
                ' The account type defaults to genmKozaSyu.Toza. Rows matched by remitter name
                ' keep this default, because neither builder writes the account columns on that
                ' path.
                .Item("KOZA_SYU_FL").DefaultValue = genmKozaSyu.Toza
                .Add("KOZA_NO", GetType(String))        '口座番号
                .Item("KOZA_NO").DefaultValue = ""

                .Add("BIKOU", GetType(String))          '備考
                .Item("BIKOU").DefaultValue = ""
                .Add("FB_FILE_NM", GetType(String))     'FBファイル名
                .Item("FB_FILE_NM").DefaultValue = ""

            End With
            MakeDt_ForShowData = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try
    End Function

    '********************************************************************************
    '機能      : ＦＢファイルを読み込んでテーブルに展開する
    '
    '
    '引数      : PI_DirPath  - （In)FBファイルが入っているフォルダパス
    '            PO_dt       - （Out)テーブル
    '            PO_ErrMsg   - （Out)エラーメッセージ（エラーの場合）
    '
    '戻り値    : True - 正常終了、False - エラー
    '
    '備考      : 
    '********************************************************************************
    Private Function ReadFbFile_nyusyu(ByVal PI_DirPath As String, _
                    ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' PI_lineData holds the text from the current offset to the end of the file, not a single
        ' record. Only its first character is tested here, and the whole remainder is passed to
        ' the record's Initialize.
        Dim PI_lineData As String
        Dim offset As Integer
        ' recHD carries the current block's header across iterations, and recBdList collects that
        ' block's accepted details until the trailer arrives. Both are declared outside the file
        ' loop, so their contents carry over from one file to the next.
        Dim recHD As New MDL_COM11_FB.gtypFB_nyusyuHd
        Dim recBdList As New List(Of MDL_COM11_FB.gtypFB_nyusyuBd)
        Dim recBd As MDL_COM11_FB.gtypFB_nyusyuBd
        ReadFbFile_nyusyu = RTN_ERR
        Try
            PO_ErrMsg = ""

            Dim fList() As String
            ' Every file directly inside the folder is read, whatever its extension. Subfolders
            ' are ignored, and files are processed in the order GetFiles returns them.
            fList = Directory.GetFiles(PI_DirPath, "*", SearchOption.TopDirectoryOnly)
            If fList.Length = 0 Then
                PO_ErrMsg = "指定されたフォルダにはファイルがありません"
                Exit Function
            End If

            ' The progress bar is sized to the file count and advanced once per file.
            m_frmSyori.SetBarValue(fList.Length, 0, 0)
            Dim PI_fcody As System.Text.Encoding
            With PI_fcody
                PI_fcody = System.Text.Encoding.GetEncoding(932)            '932は シフトJIS
            End With

            For j As Integer = 0 To fList.Length - 1

                Dim fReadText As String = System.IO.File.ReadAllText(fList(j), PI_fcody)
                ' Line breaks are removed, so the text becomes one stream of fixed 200-character
                ' records whether or not the file put each record on its own line.
                fReadText = fReadText.Replace(vbCrLf, "")

                ' A file that is empty or holds only line breaks is skipped without an error.
                If fReadText.Length = 0 Then
                    Continue For
                End If

                'FB入金のインポート機能は、取り込みファイルが全て同じフォーマットであることが条件であり、
                '同一ディレクトリにファイルがあった場合すべて同じフォーマットと判定する処理となっていた
                If fReadText.Length Mod 200 <> 0 Then
                    ' Reached when the length is not a multiple of 200, for example 401
                    ' characters. The whole import stops, so rows already read from earlier files
                    ' never reach m_dtFB.
                    PO_ErrMsg = "ファイル内の文字数が中途半端です。ファイルを確認してください" & vbCrLf & vbCrLf & _
                                "ファイル : " & fList(j)
                    Exit Function
                End If
                ' index counts records within the file and is used only to report positions in
                ' error messages. A position is index * 200 characters after line breaks are
                ' removed, so the third record is reported at 400.
                Dim index As Integer = 0
                ' Steps through record starts 0, 200, 400 and so on. Because the length was
                ' checked to be a multiple of 200, each start falls on a record boundary.
                For offset = 0 To fReadText.Length - 1 Step 200
                    PI_lineData = fReadText.Substring(offset)
                    If PI_lineData.Length = 0 Then
                        Exit For
                    End If
                    ' The first character gives the record kind: 1 header, 2 detail, 8 trailer, 9
                    ' end. Any other character stops the import.
                    If PI_lineData.StartsWith("1") Then    'ヘッダレコード（先頭１文字）
                        '１ヘッダレコード
                        recHD = New MDL_COM11_FB.gtypFB_nyusyuHd
                        recHD.Initialize(PI_lineData)
                        ' Only header type code 03 is accepted in this format. A header of any
                        ' other type stops the import rather than skipping its block.
                        If recHD.SyubetuCd <> "03" Then     '振込入金通知 のみ読み込む
                            PO_ErrMsg = "運用設定の「FB入金データフォーマット」には「入出金明細」が設定されていますがヘッダレコードの種別コードが  03 （振込入金通知）ではありません。" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)

                            Exit Function
                        End If
                    ElseIf PI_lineData.StartsWith("2") Then     '明細レコード
                        ' A detail record needs a preceding header. The trailer branch refills
                        ' recHD from a blank 200-character record, and this test compares the
                        ' trimmed DataKbn with an empty string.
                        If recHD.DataKbn.Trim = "" Then
                            PO_ErrMsg = "データレコードの前にヘッダレコードがありません（データ位置＝" & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)
                            Exit Function
                        End If
                        '４データレコード
                        recBd = New MDL_COM11_FB.gtypFB_nyusyuBd
                        recBd.Initialize(PI_lineData)

                        '和暦の日付を西暦に変換
                        If m_clsNengo.WarekiYmd_ToSeirekiYmd(recBd.IriharaiYmd, recBd.IriharaiYmd_Seireki, PO_ErrMsg) < 0 Then
                            PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                        "（データレコードの開始位置 = " & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)
                            Exit Function
                        End If

                        '振込額が数値変換可能か調べる
                        Try
                            ' Decimal.Parse serves only as a check before the later CDec in
                            ' SetShowData_byNyusyu. The check runs before the kind filter, so a
                            ' bad amount on any detail record stops the import.
                            Decimal.Parse(recBd.TorihikiKin)
                        Catch ex As Exception
                            PO_ErrMsg = "振込額を数値に変換できませんでした（データレコードの開始位置＝" & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)
                            Exit Function
                        End Try
                        ' Detail records of any other deposit or transaction kind pass validation
                        ' but are dropped without a message.
                        If recBd.IriHaraiKbn = "1" AndAlso recBd.TorihikiKbn = "11" Then
                            '入払区分=1、入払取引区分=11のデータのみ表示の対象とする
                            recBdList.Add(recBd)
                        End If
                    ElseIf PI_lineData.StartsWith("8") Then     'トレーラレコード
                        ' The trailer closes a block: its accepted details become rows tagged with
                        ' the file name, and a block with no accepted details adds nothing. Any
                        ' non-zero return from the row builder, not only a negative one, ends the
                        ' import.
                        If recBdList.Count > 0 Then
                            '５トレーラーレコード
                            If SetShowData_byNyusyu(recHD, recBdList, System.IO.Path.GetFileName(fList(j)), PO_dt, PO_ErrMsg) <> 0 Then
                                Exit Function
                            End If
                        End If

                        recHD.Initialize(New String(" "c, 200))
                        ' A fresh list means details that follow this trailer belong only to the
                        ' next header.
                        recBdList = New List(Of MDL_COM11_FB.gtypFB_nyusyuBd)
                    ElseIf PI_lineData.StartsWith("9") Then     'エンドレコード
                    Else
                        PO_ErrMsg = "データ区分が不正です。（位置＝" & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                    "ファイル : " & fList(j)
                        Exit Function
                    End If

                    index += 1
                Next

                ' After each file the bar advances and DoEvents processes pending UI messages so
                ' the cancel button can register. Cancelling therefore takes effect only between
                ' files.
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                '中止ボタン押下チェック
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ReadFbFile_nyusyu = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Turns one header-and-detail block into review rows, one per detail. Depending on the
    ''' configured search kind, the customer is found either by each detail's remitter name or
    ''' through the account master, using the header's bank, branch, account type and number. A
    ''' customer is assigned only when exactly one match is returned; otherwise TOKSK_CD stays
    ''' empty. Both lists are reused for every detail and cleared before each search.
    ''' </summary>
    Public Function SetShowData_byNyusyu(ByRef PI_recHD As MDL_COM11_FB.gtypFB_nyusyuHd, _
                    ByRef PI_recBdList As List(Of MDL_COM11_FB.gtypFB_nyusyuBd), _
                    ByVal PI_fileNm As String, _
                    ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        Dim tokskList As New List(Of CLS_M32_Toksk.gtypToksk)
        Dim kozaList As New List(Of CLS_M24_Koza.gtypKoza)

        SetShowData_byNyusyu = RTN_ERR
        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To PI_recBdList.Count - 1
                Dim recBD As MDL_COM11_FB.gtypFB_nyusyuBd = PI_recBdList(i)
                Dim rowShowData As DataRow = PO_dt.NewRow

                If gunyFB_NYUKIN_SEARCH_SEQSK = genmFBNyukinSeqskSearchKbn.IraininNm Then
                    '入金データから得意先マスタを検索
                    m_clsToksk.m_Joken.Initialize()
                    m_clsToksk.m_Joken.IraininNm = recBD.IraininNm
                    ' In this builder the name search is limited to parent customers;
                    ' SetShowData_byFurinyu does not set this restriction.
                    m_clsToksk.m_Joken.OyaFl = CLS_M32_Toksk.enmFindOyaFl.Oya           '親のみ検索
                    tokskList.Clear()
                    ret = m_clsToksk.GetToksk(tokskList, PO_ErrMsg)
                    If ret < 0 Then
                        Exit Function
                    End If
                    ' Zero matches or several matches leave the row unassigned. For example, two
                    ' customers sharing one remitter name leave the row without a customer, and
                    ' GetData later leaves it unflagged.
                    If tokskList.Count = 1 Then
                        rowShowData("TOKSK_CD") = tokskList(0).CD
                        rowShowData("TOKSK_NM") = tokskList(0).NM1.Trim & " " & tokskList(0).NM2.Trim   '得意先名表示用(全角半角空白区切り)
                    End If
                Else
                    ' The account search uses header fields, so every detail in the block resolves
                    ' to the same customer. The header's account type value is cast directly to
                    ' the search enum.
                    m_clsKoza.m_Joken.Initialize()
                    m_clsKoza.m_Joken.BankCd = PI_recHD.BankCd
                    m_clsKoza.m_Joken.SitenCd = PI_recHD.SitenCd
                    m_clsKoza.m_Joken.KozaSyu = CType(PI_recHD.YokinSyumoku, CLS_M24_Koza.enmFindKozaSyu)
                    m_clsKoza.m_Joken.KozaNo = PI_recHD.KozaNo
                    kozaList.Clear()
                    ret = m_clsKoza.GetKoza(kozaList, PO_ErrMsg)
                    If ret < 0 Then
                        Exit Function
                    End If
                    ' Only the first matching account is used to find the customer, and that
                    ' customer must again be the only match.
                    If kozaList.Count > 0 Then
                        '口座マスタを通して請求先を検索
                        m_clsToksk.m_Joken.Initialize()
                        m_clsToksk.m_Joken.KozaCd = kozaList(0).KOZA_CD
                        tokskList.Clear()
                        ret = m_clsToksk.GetToksk(tokskList, PO_ErrMsg)
                        If ret < 0 Then
                            Exit Function
                        End If
                        If tokskList.Count = 1 Then
                            rowShowData("TOKSK_CD") = tokskList(0).CD
                            rowShowData("TOKSK_NM") = tokskList(0).NM1.Trim & " " & tokskList(0).NM2.Trim   '得意先名表示用(全角半角空白区切り)
                        End If
                    End If
                    ' Bank details are copied only on the account-search path. Make_NyuknDenpyo
                    ' uses them to look up the account code, which it does only in that same
                    ' search mode.
                    rowShowData("BANK_CD") = PI_recHD.BankCd
                    rowShowData("BANK_KM") = PI_recHD.BankKm
                    rowShowData("SITEN_CD") = PI_recHD.SitenCd
                    rowShowData("SITEN_KM") = PI_recHD.SitenKm
                    rowShowData("KOZA_SYU_FL") = PI_recHD.YokinSyumoku
                    rowShowData("KOZA_NO") = PI_recHD.KozaNo
                End If

                rowShowData("FURI_YMD") = recBD.IriharaiYmd_Seireki     '振込日（西暦）
                ' The reader has already passed TorihikiKin through Decimal.Parse before adding
                ' the record to the list.
                rowShowData("FURI_KIN") = CDec(recBD.TorihikiKin)       '振込金額
                rowShowData("TESU_KIN") = 0       '手数料
                rowShowData("NEBI_KIN") = 0       '値引
                ' The payment total starts equal to the transferred amount; GetData recomputes it
                ' once the fee is known.
                rowShowData("NYU_TOTAL_KIN") = CDec(rowShowData("FURI_KIN"))      '手数料
                rowShowData("KAISYU_KIN") = 0
                rowShowData("SEIQ_KAKE_KIN") = 0
                rowShowData("SEIQ_MAE_KIN") = 0
                rowShowData("SEIQ_KIN") = 0
                rowShowData("SA_KIN") = 0
                rowShowData("IRAININ_NM") = recBD.IraininNm
                rowShowData("BIKOU") = ""             '備考
                rowShowData("FB_FILE_NM") = PI_fileNm    'FBファイル名
                PO_dt.Rows.Add(rowShowData)
            Next

            SetShowData_byNyusyu = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Walks the records the same way as ReadFbFile_nyusyu, but for the transfer-detail format.
    ''' Headers must carry type code 01, and every validated detail record is kept, with no
    ''' deposit-kind filter, before each block goes to SetShowData_byFurinyu.
    ''' </summary>
    Private Function ReadFbFile_furinyu(ByVal PI_DirPath As String, _
                    ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim PI_lineData As String
        Dim offset As Integer
        Dim recHD As New MDL_COM11_FB.gtypFB_furinyuHd
        Dim recBdList As New List(Of MDL_COM11_FB.gtypFB_furinyuBd)
        Dim recBd As MDL_COM11_FB.gtypFB_furinyuBd
        ReadFbFile_furinyu = RTN_ERR
        Try
            PO_ErrMsg = ""

            Dim fList() As String
            fList = Directory.GetFiles(PI_DirPath, "*", SearchOption.TopDirectoryOnly)
            If fList.Length = 0 Then
                PO_ErrMsg = "指定されたフォルダにはファイルがありません"
                Exit Function
            End If

            m_frmSyori.SetBarValue(fList.Length, 0, 0)
            Dim PI_fcody As System.Text.Encoding
            With PI_fcody
                PI_fcody = System.Text.Encoding.GetEncoding(932)            '932は シフトJIS
            End With

            For j As Integer = 0 To fList.Length - 1

                Dim fReadText As String = System.IO.File.ReadAllText(fList(j), PI_fcody)
                fReadText = fReadText.Replace(vbCrLf, "")

                If fReadText.Length = 0 Then
                    Continue For
                End If

                'FB入金のインポート機能は、取り込みファイルが全て同じフォーマットであることが条件であり、
                '同一ディレクトリにファイルがあった場合すべて同じフォーマットと判定する処理となっていた
                If fReadText.Length Mod 200 <> 0 Then
                    PO_ErrMsg = "ファイル内の文字数が中途半端です。ファイルを確認してください" & vbCrLf & vbCrLf & _
                                "ファイル : " & fList(j)
                    Exit Function
                End If
                Dim index As Integer = 0
                For offset = 0 To fReadText.Length - 1 Step 200
                    PI_lineData = fReadText.Substring(offset)
                    If PI_lineData.Length = 0 Then
                        Exit For
                    End If
                    If PI_lineData.StartsWith("1") Then    'ヘッダレコード（先頭１文字）
                        '１ヘッダレコード
                        recHD = New MDL_COM11_FB.gtypFB_furinyuHd
                        recHD.Initialize(PI_lineData)
                        ' A header with any type other than 01 stops the whole import, with a
                        ' message naming the file.
                        If recHD.SyubetuCd <> "01" Then     '種別コードがこの値のものみ読み込む
                            PO_ErrMsg = "運用設定の「FB入金データフォーマット」には「振込入金明細」が設定されていますがヘッダレコードの種別コードが  01 （振込入金明細）ではありません。" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)
                            Exit Function
                        End If
                    ElseIf PI_lineData.StartsWith("2") Then     '明細レコード
                        If recHD.DataKbn.Trim = "" Then
                            PO_ErrMsg = "データレコードの前にヘッダレコードがありません（データ位置＝" & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)
                            Exit Function
                        End If
                        '４データレコード
                        recBd = New MDL_COM11_FB.gtypFB_furinyuBd
                        recBd.Initialize(PI_lineData)

                        '和暦の日付を西暦に変換
                        If m_clsNengo.WarekiYmd_ToSeirekiYmd(recBd.IriharaiYmd, recBd.IriharaiYmd_Seireki, PO_ErrMsg) < 0 Then
                            PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                        "（データレコードの開始位置 = " & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)
                            Exit Function
                        End If

                        '振込額が数値変換可能か調べる
                        Try
                            Decimal.Parse(recBd.TorihikiKin)
                        Catch ex As Exception
                            PO_ErrMsg = "振込額を数値に変換できませんでした（データレコードの開始位置＝" & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                        "ファイル : " & fList(j)
                            Exit Function
                        End Try

                        ' Unlike the other format, every validated detail becomes a row.
                        recBdList.Add(recBd)

                    ElseIf PI_lineData.StartsWith("8") Then     'トレーラレコード
                        If recBdList.Count > 0 Then
                            '５トレーラーレコード
                            If SetShowData_byFurinyu(recHD, recBdList, System.IO.Path.GetFileName(fList(j)), PO_dt, PO_ErrMsg) <> 0 Then
                                Exit Function
                            End If
                        End If

                        recHD.Initialize(New String(" "c, 200))
                        recBdList = New List(Of MDL_COM11_FB.gtypFB_furinyuBd)
                    ElseIf PI_lineData.StartsWith("9") Then     'エンドレコード
                    Else
                        PO_ErrMsg = "データ区分が不正です。（位置＝" & index * 200 & "バイト）" & vbCrLf & vbCrLf & _
                                    "ファイル : " & fList(j)
                        Exit Function
                    End If

                    index += 1
                Next

                ' As in the other reader, cancelling is checked only after a whole file.
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                '中止ボタン押下チェック
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ReadFbFile_furinyu = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Builds review rows for one transfer-detail block the same way as SetShowData_byNyusyu, with
    ''' two differences: the name search is not limited to parent customers, and the billing columns
    ''' are left at their table defaults of 0.
    ''' </summary>
    Public Function SetShowData_byFurinyu(ByRef PI_recHD As MDL_COM11_FB.gtypFB_furinyuHd, _
                    ByRef PI_recBdList As List(Of MDL_COM11_FB.gtypFB_furinyuBd), _
                    ByVal PI_fileNm As String, _
                    ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        Dim tokskList As New List(Of CLS_M32_Toksk.gtypToksk)
        Dim kozaList As New List(Of CLS_M24_Koza.gtypKoza)

        SetShowData_byFurinyu = RTN_ERR
        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To PI_recBdList.Count - 1
                Dim recBD As MDL_COM11_FB.gtypFB_furinyuBd = PI_recBdList(i)
                Dim rowShowData As DataRow = PO_dt.NewRow

                If gunyFB_NYUKIN_SEARCH_SEQSK = genmFBNyukinSeqskSearchKbn.IraininNm Then
                    '入金データから得意先マスタを検索
                    m_clsToksk.m_Joken.Initialize()
                    ' No OyaFl is set after Initialize, so the search uses whatever parent filter
                    ' Initialize leaves.
                    m_clsToksk.m_Joken.IraininNm = recBD.IraininNm
                    tokskList.Clear()
                    ret = m_clsToksk.GetToksk(tokskList, PO_ErrMsg)
                    If ret < 0 Then
                        Exit Function
                    End If
                    If tokskList.Count = 1 Then
                        rowShowData("TOKSK_CD") = tokskList(0).CD
                        rowShowData("TOKSK_NM") = tokskList(0).NM1.Trim & " " & tokskList(0).NM2.Trim   '得意先名表示用(全角半角空白区切り)
                    End If
                Else
                    m_clsKoza.m_Joken.Initialize()
                    m_clsKoza.m_Joken.BankCd = PI_recHD.BankCd
                    m_clsKoza.m_Joken.SitenCd = PI_recHD.SitenCd
                    m_clsKoza.m_Joken.KozaSyu = CType(PI_recHD.YokinSyumoku, CLS_M24_Koza.enmFindKozaSyu)
                    m_clsKoza.m_Joken.KozaNo = PI_recHD.KozaNo
                    kozaList.Clear()
                    ret = m_clsKoza.GetKoza(kozaList, PO_ErrMsg)
                    If ret < 0 Then
                        Exit Function
                    End If
                    If kozaList.Count > 0 Then
                        '口座マスタを通して請求先を検索
                        m_clsToksk.m_Joken.Initialize()
                        m_clsToksk.m_Joken.KozaCd = kozaList(0).KOZA_CD
                        tokskList.Clear()
                        ret = m_clsToksk.GetToksk(tokskList, PO_ErrMsg)
                        If ret < 0 Then
                            Exit Function
                        End If
                        If tokskList.Count = 1 Then
                            rowShowData("TOKSK_CD") = tokskList(0).CD
                            rowShowData("TOKSK_NM") = tokskList(0).NM1.Trim & " " & tokskList(0).NM2.Trim   '得意先名表示用(全角半角空白区切り)
                        End If
                    End If
                    ' As in the other builder, the account columns are filled only when matching
                    ' by account.
                    rowShowData("BANK_CD") = PI_recHD.BankCd
                    rowShowData("BANK_KM") = PI_recHD.BankKm
                    rowShowData("SITEN_CD") = PI_recHD.SitenCd
                    rowShowData("SITEN_KM") = PI_recHD.SitenKm
                    rowShowData("KOZA_SYU_FL") = PI_recHD.YokinSyumoku
                    rowShowData("KOZA_NO") = PI_recHD.KozaNo
                End If

                rowShowData("FURI_YMD") = recBD.IriharaiYmd_Seireki     '振込日（西暦）
                rowShowData("FURI_KIN") = CDec(recBD.TorihikiKin)       '振込金額
                rowShowData("TESU_KIN") = 0       '手数料
                rowShowData("NEBI_KIN") = 0       '値引
                rowShowData("NYU_TOTAL_KIN") = CDec(rowShowData("FURI_KIN"))      '手数料
                rowShowData("KAISYU_KIN") = 0
                rowShowData("SA_KIN") = 0
                rowShowData("IRAININ_NM") = recBD.IraininNm
                rowShowData("BIKOU") = ""             '備考
                rowShowData("FB_FILE_NM") = PI_fileNm    'FBファイル名
                PO_dt.Rows.Add(rowShowData)
            Next

            SetShowData_byFurinyu = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try

    End Function

    '--------------------------------------------------------------------------------
    '
    '   機能    : 有回収金額を取得
    '
    '   返り    : 0以上：正常終了 / 0未満：エラー
    '   備考    : なし
    '--------------------------------------------------------------------------------
    Public Function Read_YouKaisyuKin(ByVal PI_SeqskCd As String, _
                                     ByVal PI_KijunYmd As String, _
                                     ByRef PO_KaisyuKin As Decimal, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Computes the amount expected from a billing customer up to a reference date: opening
        ' balance plus scheduled collections plus posted payments dated after the balance start
        ' date. The three derived tables each yield at most one row and are cross-joined. If the
        ' customer has no balance row, the result is empty and PO_KaisyuKin stays 0.
        Dim SQLstr As New StringBuilder
        Dim iRet As Integer
        Dim wdataset As DataSet = Nothing

        Read_YouKaisyuKin = RTN_ERR

        Try

            PO_ErrMsg = ""
            PO_KaisyuKin = 0
            ' Single quotes are doubled because the code is embedded as a SQL string literal; the
            ' reference date below is treated the same way.
            Dim wSeqskCd As String = Replace(PI_SeqskCd, "'", "''")
            SQLstr.Length = 0
            SQLstr.AppendLine("SELECT ")
            ' IsNull turns a missing part into 0, so one empty part does not null the total.
            ' Example: a balance of 50,000, scheduled collections of 30,000 and no payments give
            ' 80,000.
            SQLstr.AppendLine(" (IsNull(M63.ST_SEZN_KIN, 0) + IsNull(R13.KAISYU_KIN, 0) + IsNull(R11.NYU_KIN, 0)) AS YOU_KAISYU_KIN ")
            SQLstr.AppendLine("FROM ")
            SQLstr.AppendLine("")
            SQLstr.AppendLine("( -- 請求残高")
            SQLstr.AppendLine(" SELECT ST_SEZN_KIN ")
            SQLstr.AppendLine(" FROM ")
            SQLstr.AppendLine("  M63_SEQSK_ZAN ")
            SQLstr.AppendLine(" WHERE ")
            SQLstr.AppendLine("  SEQSK_CD = '" & wSeqskCd & "' ")
            SQLstr.AppendLine("  AND KAISYA_CD = '" & gstrKaiCd & "'")
            SQLstr.AppendLine(") AS M63, ")
            ' -----------------------------------------------------------------------------------------------------------
            SQLstr.AppendLine("")
            SQLstr.AppendLine("( -- 回収予定額集計")
            SQLstr.AppendLine(" SELECT IsNull(SUM(KAISYU_KIN), 0) AS KAISYU_KIN ")
            SQLstr.AppendLine(" FROM  ")
            SQLstr.AppendLine("  R13_KAISYU_YOTEI AS R13 ")
            SQLstr.AppendLine(" WHERE ")
            SQLstr.AppendLine("  R13.SEQSK_CD = '" & wSeqskCd & "' ")
            SQLstr.AppendLine("  AND R13.KAISYU_YMD <= '" & Replace(Com06_DDto99(PI_KijunYmd), "'", "''") & "' ")
            ' Only schedules collected on or before the reference date and closed after the
            ' balance row's start date are summed.
            SQLstr.AppendLine("  AND R13.SIME_YMD > (SELECT ST_SEZN_YMD FROM M63_SEQSK_ZAN WHERE SEQSK_CD = '" & wSeqskCd & "' AND KAISYA_CD = '" & gstrKaiCd & "') ")
            SQLstr.AppendLine("  AND R13.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLstr.AppendLine(") AS R13, ")
            ' -----------------------------------------------------------------------------------------------------------
            SQLstr.AppendLine("")
            SQLstr.AppendLine("( -- 入金額集計")
            SQLstr.AppendLine(" SELECT SUM(ZEIOFF + ZEI) AS NYU_KIN ")
            SQLstr.AppendLine(" FROM  ")
            SQLstr.AppendLine("  R11_URINYUKN AS R11 ")
            SQLstr.AppendLine(" WHERE ")
            SQLstr.AppendLine("  R11.SEQSK_CD = '" & wSeqskCd & "' ")
            ' Only records with slip kind 6 are summed as payments, within the same date window as
            ' the schedules.
            SQLstr.AppendLine("  AND R11.DEN_BNR_CD = '6' ")
            SQLstr.AppendLine("  AND R11.DEN_YMD <= '" & Replace(Com06_DDto99(PI_KijunYmd), "'", "''") & "' ")
            SQLstr.AppendLine("  AND R11.DEN_YMD > (SELECT ST_SEZN_YMD FROM M63_SEQSK_ZAN WHERE SEQSK_CD = '" & wSeqskCd & "' AND KAISYA_CD = '" & gstrKaiCd & "') ")
            SQLstr.AppendLine("  AND R11.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLstr.AppendLine(") AS R11 ")

            wdataset = New DataSet
            iRet = gcnnMain.ExecuteAdapter(SQLstr.ToString, wdataset, "")

            ' A failed query is an error. An empty result is not an error and leaves the amount at
            ' 0.
            If iRet < RTN_OK Then
                PO_ErrMsg = "回収予定データの取得に失敗しました"
                Exit Function
            ElseIf wdataset.Tables(0).Rows.Count > 0 Then
                PO_KaisyuKin = CDec(wdataset.Tables(0).Rows(0)("YOU_KAISYU_KIN"))
            End If

            Read_YouKaisyuKin = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name
            Exit Function
        End Try

    End Function

    '********************************************************************************
    '機能      : 差額と備考を設定する
    '
    '引数      : PO_dr    - （In/Out)表示用データ行
    '
    '備考      : 
    '********************************************************************************
    Public Sub Set_BikouString(ByRef PO_dr As DataRow)

        ' Sets SA_KIN to the payment total minus the comparison amount. That amount is the
        ' expected collection, or in periodic-sales mode the billed amount. Example: a total of
        ' 9,500 against 10,000 gives -500 and the note 入金不足.
        Dim kingaku As Decimal
        Dim nyu_kin As Decimal
        '回収予定額
        '請求額
        If gunyTEIKI_URI_OPTION <> genmTeikiUriOption.Ari Then
            kingaku = CDec(PO_dr("KAISYU_KIN"))
        Else
            kingaku = CDec(PO_dr("SEIQ_KIN"))
        End If
        nyu_kin = CDec(PO_dr("NYU_TOTAL_KIN"))
        PO_dr("SA_KIN") = nyu_kin - kingaku

        ' The customer check comes first, so an unmatched row never shows a shortfall or excess
        ' note, even though SA_KIN is still computed.
        If CStr(PO_dr("TOKSK_CD")).Trim = "" Then
            PO_dr("BIKOU") = "請求先自動引当不能"
        ElseIf nyu_kin < kingaku Then
            PO_dr("BIKOU") = "入金不足"
        ElseIf nyu_kin > kingaku Then
            PO_dr("BIKOU") = "入金超過"
        Else
            PO_dr("BIKOU") = ""
        End If
    End Sub

    '********************************************************************************
    '機能      : 入金データ更新処理
    '
    '
    '引数      : なし
    '
    '戻り値    : 終了コード  - 0:正常　0以外：エラー
    '
    '備考      : 得意先マスタオープン後にコールしてください
    '********************************************************************************
    Public Function FncKousin(ByRef PO_ErrMsg As String) As Integer

        ' Posts every flagged row of m_dtFB as a payment slip inside one transaction. Any failure,
        ' a refusal at the closing prompt or an exception rolls back all slips of the run. Tax
        ' categories and the account master are loaded first because Make_NyuknDenpyo reads both.
        ' The user may be asked, row by row, about duplicates and about billing periods already
        ' closed.
        Dim SQLstr As New StringBuilder
        Dim iRet As Integer
        Dim NykHd As CLS_D71_Nyk.gtypNykHd
        Dim wsvrtime As String
        Dim wTableNm As String
        Dim wDataSet As DataSet
        FncKousin = RTN_ERR

        Try
            PO_ErrMsg = ""
            '****課税区分マスタ読込****
            m_NykHdList.Clear()

            ' RTN_INV from the tax loader means the master is empty and gets its own message;
            ' other failures keep the loader's message.
            iRet = MDL_FK14.FK14_SetKazeiInfo(m_Kazei, PO_ErrMsg)
            If iRet <> RTN_OK Then
                If iRet = RTN_INV Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（課税区分マスタのデータが空です。）"
                End If
                Exit Function
            End If

            '口座マスタ読込
            wDataSet = New DataSet
            m_clsKoza.m_Joken.Initialize()
            iRet = m_clsKoza.GetKoza(wDataSet, "kozaMaster", PO_ErrMsg)
            If iRet < 0 Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました"
                Exit Function
            End If
            m_dtKoza = wDataSet.Tables("kozaMaster")

            ' The transaction starts after the master reads, so only the per-row checks and the
            ' slip inserts run inside it.
            If gcnnMain.BeginTrans <> RTN_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If

            ' One server timestamp is taken and passed to every insert, so all slips from this run
            ' share it.
            wsvrtime = gcnnMain.GetSvrTime(False)

            For i As Integer = 0 To m_dtFB.Rows.Count - 1
                Dim dr As DataRow = m_dtFB.Rows(i)
                ' Rows with TAISYO_FL 0 are skipped without a message; this includes every
                ' unmatched row.
                If CInt(dr("TAISYO_FL")) <> 0 Then
                    m_clsNyk.m_Joken.Initialize()
                    m_clsNyk.m_Joken.SeqskCd = CStr(dr("TOKSK_CD"))
                    m_clsNyk.m_Joken.DenYmd_Fr = CStr(dr("FURI_YMD"))
                    m_clsNyk.m_Joken.DenYmd_To = CStr(dr("FURI_YMD"))
                    ' The duplicate search looks for slips of the same customer on the same date
                    ' with the same total.
                    m_clsNyk.m_Joken.TotalKin = CStr(CDec(dr("NYU_TOTAL_KIN")))
                    Dim NykHd_lst As New List(Of CLS_D71_Nyk.gtypNykHd)
                    iRet = m_clsNyk.GetDenpyoLst(NykHd_lst, PO_ErrMsg, True)
                    If iRet < 0 Then
                        PO_ErrMsg = "入金伝票の重複チェックに失敗しました"
                        Exit Function
                    ElseIf iRet = 0 Then
                        If MessageBox.Show(CStr(dr("TOKSK_NM")).Trim & "（請求先ｺｰﾄﾞ" & CStr(dr("TOKSK_CD")).Trim & ") には同じ日付、同じ金額の入金伝票がありますが登録してもよろしいですか？" & vbCrLf & vbCrLf & _
                                            "(「はい」をクリックすると登録します。「いいえ」をクリックするとこの伝票は登録されません）", _
                                            "登録確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                            MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            Continue For
                        End If
                    End If

                    '入金する得意先を取得
                    iRet = m_clsToksk.GetOneToksk(CStr(dr("TOKSK_CD")).Trim, PO_ErrMsg, defFindSiyoKbn.All)
                    ' The customer loaded here into m_clsToksk.myData is what the slip builder and
                    ' checker read. RTN_INV means the code is not in the customer master.
                    If iRet <> RTN_OK Then
                        If iRet = RTN_INV Then
                            PO_ErrMsg = "得意先マスタに得意先ﾃﾞｰﾀが見つかりませんでした。（得意先コード=" & CStr(dr("TOKSK_CD")) & "）"
                        End If
                        Exit Function
                    End If

                    ' The check for an advance-billing sales slip dated on or after the payment
                    ' date runs only in periodic-sales mode. Such a slip stops the whole run, not
                    ' just this row.
                    If gunyTEIKI_URI_OPTION = genmTeikiUriOption.Ari Then
                        '前受請求大金計上ありの場合の処理
                        iRet = Read_MaeUri_D11(m_clsToksk.myData.CD, CStr(dr("FURI_YMD")), PO_ErrMsg)
                        ' RTN_OK from Read_MaeUri_D11 means a matching sales slip exists, and that
                        ' blocks the whole import. RTN_INV lets this row continue.
                        If iRet < RTN_OK Then
                            Exit Function
                        ElseIf iRet = RTN_OK Then
                            PO_ErrMsg = "前受請求の契約伝票から作られた、入金日以降の売上日の売上伝票があるため入金伝票を作成できません。"
                            PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & _
                                        "先に該当の売上伝票を削除してください。"
                            PO_ErrMsg = PO_ErrMsg & vbCrLf & "(" & m_clsToksk.myData.RM & "、請求先ｺｰﾄﾞ= " & m_clsToksk.myData.CD.Trim & " )"
                            Exit Function
                        End If
                    End If
                    ' The slip is built, checked and inserted in this order. A refusal by the
                    ' checker or a failed insert ends the loop, and the Finally block rolls back
                    ' slips already inserted in this run.
                    NykHd = New CLS_D71_Nyk.gtypNykHd
                    iRet = Make_NyuknDenpyo(dr, m_clsToksk.myData, NykHd, PO_ErrMsg)            '入金伝票明細設定
                    If iRet <> RTN_OK Then
                        Exit Function
                    End If
                    iRet = Check_NyuknDenpyo(m_clsToksk.myData, NykHd, PO_ErrMsg)                '入金情報検証処理
                    If iRet <> RTN_OK Then
                        Exit Function
                    End If

                    wTableNm = ""
                    iRet = m_clsNyk.InsertOneDenpyo(NykHd, wsvrtime, False, PO_ErrMsg, wTableNm)     '入金伝票更新処理
                    If iRet <> RTN_OK Then
                        Exit Function
                    End If
                    ' A header is recorded only after its insert succeeds.
                    m_NykHdList.Add(NykHd)
                End If
            Next
            ' Commit is reached only when every flagged row was either inserted or skipped by the
            ' user.
            gcnnMain.Commit()
            FncKousin = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name
            Exit Function
        Finally
            ' FncKousin is still RTN_ERR after any early exit or exception, so every failure path
            ' ends in a rollback.
            If FncKousin <> RTN_OK Then
                gcnnMain.RollBack()
            End If
        End Try

    End Function

    '********************************************************************************
    '機能      : 入金伝票明細設定
    '
    '引数      : PI_showDr   - 表示用データ行
    '            PI_tokskRec - 得意先データ
    '            PO_nykHd    - (Out)入金伝票
    '            PO_ErrMsg   - (Out)エラーメッセージ（エラーの場合）
    '
    '戻り値    : True - 正常終了、False - エラー
    '
    '備考      : 
    '********************************************************************************
    Private Function Make_NyuknDenpyo(ByRef PI_showDr As DataRow, _
                                     ByRef PI_tokskRec As CLS_M32_Toksk.gtypToksk, _
                                     ByRef PO_nykHd As CLS_D71_Nyk.gtypNykHd, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Builds one payment slip header and its detail lines from a review row and the loaded
        ' customer. The customer's closing settings go into typSkimeYmdChkArgs, which
        ' FK01_CalcSimeYmd uses to derive the billing closing date from the payment date. Detail
        ' lines are added only for non-zero amounts, in this order: 610 transfer, 611 fee, 617
        ' discount, 680 advance billing.
        Dim typSkimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
        Dim NykBd As CLS_D71_Nyk.gtypNykBd
        Dim kozaCd As String = ""
        Dim wFurikaeKin As Decimal
        Make_NyuknDenpyo = RTN_ERR
        Try
            PO_ErrMsg = ""

            PO_nykHd = New CLS_D71_Nyk.gtypNykHd
            PO_nykHd.Initialize()

            typSkimeYmdChkArgs = New FK01.gtypSimeYmdChkArgs
            typSkimeYmdChkArgs.Initialize()
            typSkimeYmdChkArgs.SIME_TYPE = PI_tokskRec.SIME_TYPE
            typSkimeYmdChkArgs.KAISYU_CD(0) = Trim(PI_tokskRec.KAISYU_CD_TUDO)
            typSkimeYmdChkArgs.KAISYU_NM(0) = Trim(PI_tokskRec.KAISYU_NM_TUDO)
            ' Closing days are padded to two digits, so 5 becomes 05.
            typSkimeYmdChkArgs.SIME_YMD(1) = CStr(PI_tokskRec.SIME_YMD1).PadLeft(2, "0"c)
            typSkimeYmdChkArgs.KAISYU_CD(1) = Trim(PI_tokskRec.KAISYU_CD1)
            typSkimeYmdChkArgs.KAISYU_NM(1) = Trim(PI_tokskRec.KAISYU_NM1)
            typSkimeYmdChkArgs.SIME_YMD(2) = CStr(PI_tokskRec.SIME_YMD2).PadLeft(2, "0"c)
            typSkimeYmdChkArgs.KAISYU_CD(2) = Trim(PI_tokskRec.KAISYU_CD2)
            typSkimeYmdChkArgs.KAISYU_NM(2) = Trim(PI_tokskRec.KAISYU_NM2)
            typSkimeYmdChkArgs.SIME_YMD(3) = CStr(PI_tokskRec.SIME_YMD3).PadLeft(2, "0"c)
            typSkimeYmdChkArgs.KAISYU_CD(3) = Trim(PI_tokskRec.KAISYU_CD3)
            typSkimeYmdChkArgs.KAISYU_NM(3) = Trim(PI_tokskRec.KAISYU_NM3)
            typSkimeYmdChkArgs.KET_MD(0) = Trim(PI_tokskRec.CHUKET_MD)
            typSkimeYmdChkArgs.KET_KAISYU_CD(0) = Trim(PI_tokskRec.CHUKET_KAISYU_CD)
            typSkimeYmdChkArgs.KET_KAISYU_NM(0) = Trim(PI_tokskRec.CHUKET_KAISYU_NM)
            typSkimeYmdChkArgs.KET_MD(1) = Trim(PI_tokskRec.HONKET_MD)
            typSkimeYmdChkArgs.KET_KAISYU_CD(1) = Trim(PI_tokskRec.HONKET_KAISYU_CD)
            typSkimeYmdChkArgs.KET_KAISYU_NM(1) = Trim(PI_tokskRec.HONKET_KAISYU_NM)

            ' The account code is looked up only when customers are matched by account; in
            ' name-search mode kozaCd stays empty on every line.
            If gunyFB_NYUKIN_SEARCH_SEQSK <> genmFBNyukinSeqskSearchKbn.IraininNm Then
                '請求先が口座マスタからの検索の場合、口座コードを取得する
                Dim KazeiRow() As DataRow
                ' The account number is matched both as written and with its leading zeros
                ' removed, so a file value of 0012345 also finds a master row holding 12345.
                KazeiRow = m_dtKoza.Select("BANK_CD = '" & CStr(PI_showDr("BANK_CD")) & _
                                           "' AND SITEN_CD = '" & CStr(PI_showDr("SITEN_CD")) & _
                                           "' AND KOZA_SYU = " & CInt(PI_showDr("KOZA_SYU_FL")) & _
                                           " AND  (KOZA_NO = '" & CStr(PI_showDr("KOZA_NO")) & _
                                           "' OR KOZA_NO = '" & CStr(PI_showDr("KOZA_NO")).Trim.TrimStart("0"c) & "')")

                ' The first matching account supplies the code; no match leaves it empty.
                If KazeiRow.Length > 0 Then
                    kozaCd = CStr(KazeiRow(0)("KOZA_CD")).Trim
                End If
            End If

            PO_nykHd.Initialize()
            PO_nykHd.KAISYA_CD = gstrKaiCd
            PO_nykHd.TOKSK_CD = PI_tokskRec.CD.Trim                          '請求締め得意先コード
            ' On this slip the billing customer code equals the customer code.
            PO_nykHd.SEQSK_CD = PO_nykHd.TOKSK_CD.Trim.Trim                  '請求先コード
            PO_nykHd.TOKSK_NM1 = PI_tokskRec.NM1.Trim                 '請求締め得意先名称1
            PO_nykHd.TOKSK_NM2 = PI_tokskRec.NM2.Trim                 '請求締め得意先名称2

            ' Staff, section and business unit come from the logged-in user. Otherwise they come
            ' from the customer's sales representative, whose section and unit are read from
            ' FK02.gusrFK02_Tanto after FK02_Search_Tanto.
            If gunyINP_TAN_KBN = genmInpTanKbn.Login Then
                PO_nykHd.TAN_CD = gstrInpMan
                PO_nykHd.BUKA_CD = gstrInpBuka
                PO_nykHd.JIGYOU_CD = gstrInpJigyou
            Else
                FK02.FK02_Search_Tanto(PI_tokskRec.EIG_TNT_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                PO_nykHd.TAN_CD = PI_tokskRec.EIG_TNT_CD

                PO_nykHd.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD
                PO_nykHd.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD
            End If

            PO_nykHd.TEKI_NM1 = "FB入金ｲﾝﾎﾟｰﾄによる"
            PO_nykHd.TEKI_NM2 = "自動作成"
            PO_nykHd.IMPORT_FL = genmNyuImportFl.fb_import
            PO_nykHd.DEN_YMD = CStr(PI_showDr("FURI_YMD"))
            ' The settlement date, monthly close date and billing closing date are all derived
            ' from the payment date; only the billing closing date can fail the slip.
            Call FK01_CalcKessanYmd(PO_nykHd.DEN_YMD, PO_nykHd.SETL_YMD)    '決済日
            Call FK01_CalcMonSimYmd(PO_nykHd.DEN_YMD, PO_nykHd.MON_SIMYMD)       '月次処理締め日
            If FK01_CalcSimeYmd(PO_nykHd.DEN_YMD, typSkimeYmdChkArgs.SIME_TYPE, typSkimeYmdChkArgs.SIME_YMD, typSkimeYmdChkArgs.KET_MD, PO_nykHd.SIME_YMD) <> RTN_OK Then
                PO_ErrMsg = "自動作成する入金データの請求締日の算出に失敗しました"
                Exit Function
            End If
            ' The closing date is passed through Com06_DDto99 before it is stored.
            ' Check_NyuknDenpyo compares the customer's confirmed and closed dates with this
            ' stored value.
            PO_nykHd.SIME_YMD = Com06_DDto99(PO_nykHd.SIME_YMD)      '請求締日
            PO_nykHd.INPMAN = gstrInpMan    'Username
            PO_nykHd.KousinSiji = CLS_D71_Nyk.enmKouSiji.Add

            ' In periodic-sales mode the transfer line carries only the receivable part of the
            ' bill, and the advance part gets its own 680 line. For a row GetData flagged, the two
            ' lines add up to the transferred amount, for example 30,000 plus 3,000 for a 33,000
            ' transfer.
            If gunyTEIKI_URI_OPTION <> genmTeikiUriOption.Ari Then
                wFurikaeKin = CDec(PI_showDr("FURI_KIN"))
            Else
                wFurikaeKin = CDec(PI_showDr("SEIQ_KAKE_KIN"))
            End If

            If wFurikaeKin <> 0 Then
                NykBd = New CLS_D71_Nyk.gtypNykBd
                NykBd.Initialize()
                ' MEI_SEQ counts the lines actually added, so skipped zero amounts leave no gaps;
                ' a slip with only a transfer and a discount gets 1 and 2.
                NykBd.MEI_SEQ = PO_nykHd.Bd.Count + 1
                NykBd.LINE_NO = NykBd.MEI_SEQ
                NykBd.DENKU_CD = "610"          '入金
                NykBd.KIN = wFurikaeKin

                NykBd.ZEIOFF = NykBd.KIN    '端数設定は元消費税課税率の端数処理が課税の場合有効だが、
                '入金の場合、元消費税課税率=0 のため起きない
                NykBd.ZEI = 0
                NykBd.KOZA_CD = kozaCd      '口座コードを得意先自動選択されたものの 口座コードを設定
                NykBd.KAZEI_CD = "" 'FkCom00
                ' The remitter name is stored as a note only in name-search mode, cut to 20 by
                ' Com06_StrCut.
                If gunyFB_NYUKIN_SEARCH_SEQSK = genmFBNyukinSeqskSearchKbn.IraininNm Then
                    NykBd.BIKOU = Com06_StrCut(CStr(PI_showDr("IRAININ_NM")), 20, "L", False)
                End If
                NykBd.INPMAN = gstrInpMan
                NykBd.KousinSiji = CLS_D71_Nyk.enmKouSiji.Add
                PO_nykHd.Bd.Add(NykBd)
            End If

            ' The fee line uses the configured purchase tax code and splits its amount as
            ' tax-inclusive, using the customer's rounding setting. COM07_CalcZeiOff therefore
            ' overwrites the ZEIOFF and ZEI values set just before it.
            If CDec(PI_showDr("TESU_KIN")) <> 0 Then
                NykBd = New CLS_D71_Nyk.gtypNykBd
                NykBd.Initialize()
                NykBd.MEI_SEQ = PO_nykHd.Bd.Count + 1
                NykBd.LINE_NO = NykBd.MEI_SEQ
                NykBd.DENKU_CD = "611"          '入金手数料
                NykBd.KIN = CDec(PI_showDr("TESU_KIN"))

                NykBd.ZEIOFF = NykBd.KIN    '端数設定は元消費税課税率の端数処理が課税の場合有効だが、
                '入金の場合、元消費税課税率=0 のため起きない
                NykBd.ZEI = 0
                NykBd.KOZA_CD = kozaCd      '口座コードを得意先自動選択されたものの 口座コードを設定
                NykBd.KAZEI_CD = gunyKAZEI_SIR_CD
                ' The rate is looked up in m_Kazei for the payment date, so it follows the rate
                ' valid on that day.
                NykBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_Kazei, NykBd.KAZEI_CD, PO_nykHd.DEN_YMD)
                COM07_CalcZeiOff(NykBd.KIN, _
                                 CDec(NykBd.ZEIRIT), _
                                 Com07_Zeikbn.Uti, _
                                 CType(PI_tokskRec.TAX_HSU_FL, Com07_RoundKbn), _
                                 NykBd.ZEIOFF, NykBd.ZEI)

                NykBd.INPMAN = gstrInpMan
                NykBd.KousinSiji = CLS_D71_Nyk.enmKouSiji.Add
                PO_nykHd.Bd.Add(NykBd)
            End If
            If CDec(PI_showDr("NEBI_KIN")) <> 0 Then
                NykBd = New CLS_D71_Nyk.gtypNykBd
                NykBd.Initialize()
                NykBd.MEI_SEQ = PO_nykHd.Bd.Count + 1
                NykBd.LINE_NO = NykBd.MEI_SEQ
                NykBd.DENKU_CD = "617"
                NykBd.KIN = CDec(PI_showDr("NEBI_KIN"))

                NykBd.ZEIOFF = NykBd.KIN    '端数設定は元消費税課税率の端数処理が課税の場合有効だが、
                '入金の場合、元消費税課税率=0 のため起きない
                NykBd.ZEI = 0
                NykBd.KOZA_CD = ""
                ' Discount lines carry no account code. Their tax code is the taxable or the
                ' non-taxable sales code, depending on the customer's tax processing flag.
                If PI_tokskRec.TAX_PROC_FL <> genmTaxProcFl.Nasi Then
                    NykBd.KAZEI_CD = gunyKAZEI_URI_CD
                Else
                    NykBd.KAZEI_CD = gunyHIKZI_URI_CD
                End If
                NykBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_Kazei, NykBd.KAZEI_CD, PO_nykHd.DEN_YMD)
                COM07_CalcZeiOff(NykBd.KIN, _
                                 CDec(NykBd.ZEIRIT), _
                                 Com07_Zeikbn.Uti, _
                                 CType(PI_tokskRec.TAX_HSU_FL, Com07_RoundKbn), _
                                 NykBd.ZEIOFF, NykBd.ZEI)
                NykBd.INPMAN = gstrInpMan
                NykBd.KousinSiji = CLS_D71_Nyk.enmKouSiji.Add
                PO_nykHd.Bd.Add(NykBd)
            End If
            ' This line is non-zero only in periodic-sales mode, because only that path in GetData
            ' fills SEIQ_MAE_KIN.
            If CDec(PI_showDr("SEIQ_MAE_KIN")) <> 0 Then
                NykBd = New CLS_D71_Nyk.gtypNykBd
                NykBd.Initialize()
                NykBd.MEI_SEQ = PO_nykHd.Bd.Count + 1
                NykBd.LINE_NO = NykBd.MEI_SEQ
                NykBd.DENKU_CD = "680"          '請求前受金（入金）
                NykBd.KIN = CDec(PI_showDr("SEIQ_MAE_KIN"))
                NykBd.ZEIOFF = NykBd.KIN    '端数設定は元消費税課税率の端数処理が課税の場合有効だが、
                '入金の場合、元消費税課税率=0 のため起きない
                NykBd.ZEI = 0

                NykBd.KOZA_CD = kozaCd      '口座コードを得意先自動選択されたものの 口座コードを設定
                NykBd.KAZEI_CD = "" 'FkCom00
                If gunyFB_NYUKIN_SEARCH_SEQSK = genmFBNyukinSeqskSearchKbn.IraininNm Then
                    NykBd.BIKOU = Com06_StrCut(CStr(PI_showDr("IRAININ_NM")), 20, "L", False)
                End If
                NykBd.INPMAN = gstrInpMan
                NykBd.KousinSiji = CLS_D71_Nyk.enmKouSiji.Add
                PO_nykHd.Bd.Add(NykBd)
            End If
            Make_NyuknDenpyo = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try

    End Function

    '********************************************************************************
    '機能      : 入金情報検証処理
    '
    '
    '引数      : PI_tokskRec - 得意先データ
    '            PO_nykHd    - 入金伝票
    '            PO_ErrMsg   - (Out)エラーメッセージ（エラーの場合）
    '
    '戻り値    : True - 正常終了、False - エラー
    '
    '備考      : 
    '********************************************************************************
    Private Function Check_NyuknDenpyo(ByRef PI_tokskRec As CLS_M32_Toksk.gtypToksk, _
                                 ByRef PO_nykHd As CLS_D71_Nyk.gtypNykHd,
                                 ByRef PO_ErrMsg As String) As Integer

        ' Validates a built slip against the allowed input date range and the customer's billing
        ' state, returning RTN_OK when it may be inserted. Dates are compared as strings, so the
        ' checks rely on all dates having the same width and digit format. A confirmed billing
        ' period rejects the slip. A closed but unconfirmed period asks the user, and a No answer
        ' aborts the whole run through FncKousin.
        Check_NyuknDenpyo = RTN_ERR
        '***************************************************************************
        Try
            PO_ErrMsg = ""
            '『入金日』
            '　「運用設定（入金日外部機能フォーマット）」の
            '　[入力可能年月日自]が入力されている場合、[入力可能年月日自]の日付より前の日付の場合はエラーとします
            If Trim(gunyINP_MIN_YMD) <> "" AndAlso gunyINP_MIN_YMD > PO_nykHd.DEN_YMD Then
                PO_ErrMsg = String.Concat("入金日が入力可能年月日自(", ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD), ")より前のため登録できません")
                PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & _
                        "請求先名：" & PO_nykHd.TOKSK_NM1 + " " + PO_nykHd.TOKSK_NM2 & _
                        "（" & PO_nykHd.SEQSK_CD & "　" & "）"
                Exit Function
            End If
            '　「運用設定（入金日外部機能フォーマット）」の
            '　[入力可能年月日至]が入力されている場合、[入力可能年月日至]の日付より後の日付の場合はエラーとします
            If Trim(gunyINP_MAX_YMD) <> "" AndAlso gunyINP_MAX_YMD < PO_nykHd.DEN_YMD Then
                PO_ErrMsg = String.Concat("入金日が入力可能年月日至(", ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD), ")より後ため登録できません")
                PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & _
                        "請求先名：" & PO_nykHd.TOKSK_NM1 + " " + PO_nykHd.TOKSK_NM2 & _
                        "（" & PO_nykHd.SEQSK_CD & "　" & "）"
                Exit Function
            End If

            '　[請求確定年月日]が入力されている場合
            'ならば　[請求確定日]の日付より後の日付の場合は以下を表示しエラーとします。
            If Trim(PI_tokskRec.SEIQ_KAKUTEI_YMD) <> "" AndAlso PI_tokskRec.SEIQ_KAKUTEI_YMD >= PO_nykHd.SIME_YMD Then
                PO_ErrMsg = String.Concat(Com06_DayFmt(Com06_99toDD(PI_tokskRec.SEIQ_KAKUTEI_YMD)),
                                          "の請求確定済みのため登録できません。")
                PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & _
                        "請求先名：" & PO_nykHd.TOKSK_NM1 + " " + PO_nykHd.TOKSK_NM2 & _
                        "（" & PO_nykHd.SEQSK_CD & "　" & "）"
                Exit Function
            End If

            'ならば　[請求締処理年月日]の日付より後の日付の場合は以下を表示以降処理を続行するか
            If Trim(PI_tokskRec.SEIQ_SIM_YMD) <> "" AndAlso PI_tokskRec.SEIQ_SIM_YMD >= PO_nykHd.SIME_YMD Then
                PO_ErrMsg = String.Concat(Com06_DayFmt(Com06_99toDD(PI_tokskRec.SEIQ_SIM_YMD)),
                                          "の請求締切済みです。入金伝票作成後に再度請求締切処理を行ってください")
                PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & _
                        "請求先名：" & PO_nykHd.TOKSK_NM1 + " " + PO_nykHd.TOKSK_NM2 & _
                        "（" & PO_nykHd.SEQSK_CD & "　" & "）"
                PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "登録処理を続行してもよろしいですか？"
                If MessageBox.Show(PO_ErrMsg, "FB入金インポート", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    PO_ErrMsg = "処理を中止しました"
                    Exit Function
                End If
            End If

            Check_NyuknDenpyo = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name

        End Try

    End Function

    '--------------------------------------------------------------------------------
    '
    '   機能    : D11（チェック用）読込
    '
    '   返り    : 0以上：正常終了 / 0未満：エラー
    '   備考    : なし
    '--------------------------------------------------------------------------------
    Public Function Read_MaeUri_D11(ByVal PI_SekskCd As String, _
                             ByVal PI_NykYmd As String, _
                             ByRef PO_ErrMsg As String) As Integer

        ' Checks for a contract-based advance-billing sales slip for this billing customer dated
        ' on or after the payment date. The result depends only on the ExecuteAdapter return code:
        ' Com01Err.Inv becomes RTN_INV, RTN_OK is passed through, and any other code is an error.
        Dim iRet As Com01Err
        Dim SQLstr As New StringBuilder
        Dim wDataSet As DataSet = Nothing

        Read_MaeUri_D11 = RTN_ERR
        Try

            PO_ErrMsg = ""

            SQLstr.Length = 0
            SQLstr.AppendLine("SELECT ")
            SQLstr.AppendLine(" TOP 1 D11.DATA_NO ")
            SQLstr.AppendLine("FROM ")
            SQLstr.AppendLine(" D11_URI_HD AS D11 ")
            SQLstr.AppendLine("WHERE ")
            SQLstr.AppendLine(" D11.SEQSK_CD = '" & Replace(PI_SekskCd, "'", "''") & "' AND ")
            SQLstr.AppendLine(" D11.DEN_YMD >= '" & Replace(PI_NykYmd, "'", "''") & "' AND ")
            ' Only sales slips tied to a contract, meaning a non-zero contract number, with
            ' contract sales type 1 are considered.
            SQLstr.AppendLine(" D11.KYK_DATA_NO <> 0 AND  ")
            SQLstr.AppendLine(" D11.KYK_URI_TYPE_FL = 1 AND ")      '前受
            SQLstr.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")

            wDataSet = New DataSet

            iRet = gcnnMain.ExecuteAdapter(SQLstr.ToString, wDataSet, "")

            If iRet <> RTN_OK Then
                If iRet = Com01Err.Inv Then
                    Return RTN_INV
                Else
                    PO_ErrMsg = "前受請求の売上データの読み込みに失敗しました。"
                    Exit Function
                End If
            Else
                Return RTN_OK
            End If

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name
            Exit Function

        Finally
            'データセットの解放
            Try
                ' The dataset is disposed in Finally on every path, including the early Return
                ' statements.
                If wDataSet IsNot Nothing Then
                    wDataSet.Dispose()
                    wDataSet = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    '--------------------------------------------------------------------------------
    '
    '   機能    : 請求金額の取得
    '
    '   返り    : 0以上：正常終了 / 0未満：エラー
    '   備考    : なし
    '--------------------------------------------------------------------------------
    Public Function Read_SeiqKin_R12(ByRef PI_seqskCd As String, _
                                     ByRef PO_UrikSeiqKin As Decimal, _
                                     ByRef PO_MaeuSeiqKin As Decimal, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Sums the amounts billed to a billing customer for closing dates whose collection falls
        ' in the month m_Joken.KaisyuYm, split into a receivable part and an advance-billing part.
        ' Each half of the UNION ALL yields at most one row for the customer, and the outer query
        ' adds them, so a customer with only one kind still gets both columns. No rows leaves both
        ' outputs at 0.
        Dim SQLstr As New StringBuilder
        Dim iRet As Integer
        Dim wdataset As DataSet

        Read_SeiqKin_R12 = RTN_ERR

        Try

            PO_ErrMsg = ""
            PO_UrikSeiqKin = 0
            PO_MaeuSeiqKin = 0
            Dim wSeqskCd As String = Replace(PI_seqskCd, "'", "''")
            ' Single quotes in the code and in the month are doubled before both are embedded in
            ' the SQL.
            Dim wKaisyuYm As String = Replace(m_Joken.KaisyuYm, "'", "''")
            SQLstr.Length = 0
            SQLstr.AppendLine("SELECT ")
            SQLstr.AppendLine("A.SEQSK_CD, ")
            SQLstr.AppendLine("SUM(A.URIK_SEIQ_KIN) AS URIK_SEIQ_KIN, ")
            SQLstr.AppendLine("SUM(A.MAEU_SEIQ_KIN) AS MAEU_SEIQ_KIN ")
            SQLstr.AppendLine("FROM ")
            SQLstr.AppendLine(" ( ")
            SQLstr.AppendLine("SELECT  ")
            SQLstr.AppendLine(" R12.SEQSK_CD , ")
            SQLstr.AppendLine(" (SUM(R12.ZEIOFF) + SUM(R12.IKKATUZEI)) AS URIK_SEIQ_KIN, ")
            SQLstr.AppendLine(" 0 AS MAEU_SEIQ_KIN ")
            SQLstr.AppendLine("FROM ")
            SQLstr.AppendLine("R12_SEIQ AS R12 ")
            SQLstr.AppendLine("LEFT JOIN C06_DENKU AS C06 ON  ")
            SQLstr.AppendLine("　C06.DENKU_CD = R12.DENKU_CD AND ")
            SQLstr.AppendLine("　C06.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLstr.AppendLine("LEFT JOIN R13_KAISYU_YOTEI AS R13 ON  ")
            SQLstr.AppendLine("  R13.SEQSK_CD = '" & wSeqskCd & "' AND  ")
            ' The month becomes a day range by appending 01 and 99, so for a month value YYYYMM
            ' any KAISYU_YMD from YYYYMM01 to YYYYMM99 matches.
            SQLstr.AppendLine("  R13.KAISYU_YMD >= '" & wKaisyuYm & "01' AND  ")
            SQLstr.AppendLine("  R13.KAISYU_YMD <= '" & wKaisyuYm & "99' AND  ")
            SQLstr.AppendLine("　R13.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLstr.AppendLine("WHERE ")
            SQLstr.AppendLine(" R12.SEQSK_CD = '" & wSeqskCd & "' AND  ")
            ' Although R13 is joined with LEFT JOIN, this condition keeps only billing rows whose
            ' billing date equals a schedule's closing date in that month.
            SQLstr.AppendLine(" R12.SEIQ_YMD = R13.SIME_YMD AND  ")
            ' Receivable part: slip kinds 5 and 9 whose slip category has a non-zero URIK_FUGO,
            ' with the amount taken as net plus lump-sum tax.
            SQLstr.AppendLine(" (R12.DEN_BNR_CD = '5' OR  ")
            SQLstr.AppendLine("  R12.DEN_BNR_CD = '9') AND ")
            SQLstr.AppendLine(" C06.URIK_FUGO <> 0 AND ")       'その他
            SQLstr.AppendLine(" R12.KAISYA_CD = '" & gstrKaiCd & "'  ")
            SQLstr.AppendLine("GROUP BY ")
            SQLstr.AppendLine(" R12.SEQSK_CD ")
            SQLstr.AppendLine("")
            SQLstr.AppendLine("")
            SQLstr.AppendLine("UNION ALL ")
            SQLstr.AppendLine("")
            SQLstr.AppendLine("")
            SQLstr.AppendLine("SELECT  ")
            SQLstr.AppendLine(" R12.SEQSK_CD , ")
            SQLstr.AppendLine(" 0 AS URIK_SEIQ_KIN, ")
            SQLstr.AppendLine(" (SUM(R12.ZEIOFF) + SUM(R12.IKKATUZEI)) AS MAEU_SEIQ_KIN ")
            SQLstr.AppendLine("FROM ")
            SQLstr.AppendLine("R12_SEIQ AS R12 ")
            SQLstr.AppendLine("LEFT JOIN C06_DENKU AS C06 ON  ")
            SQLstr.AppendLine("　C06.DENKU_CD = R12.DENKU_CD AND ")
            SQLstr.AppendLine("　C06.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLstr.AppendLine("LEFT JOIN R13_KAISYU_YOTEI AS R13 ON  ")
            SQLstr.AppendLine("  R13.SEQSK_CD = '" & wSeqskCd & "' AND  ")
            SQLstr.AppendLine("  R13.KAISYU_YMD >= '" & wKaisyuYm & "01' AND  ")
            SQLstr.AppendLine("  R13.KAISYU_YMD <= '" & wKaisyuYm & "99' AND  ")
            SQLstr.AppendLine("　R13.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQLstr.AppendLine("WHERE ")
            SQLstr.AppendLine(" R12.SEQSK_CD = '" & wSeqskCd & "' AND  ")
            SQLstr.AppendLine(" R12.SEIQ_YMD = R13.SIME_YMD AND  ")
            ' Advance part: slip kind H whose slip category has a non-zero MUKE_FUGO, using the
            ' same amount formula.
            SQLstr.AppendLine(" (R12.DEN_BNR_CD = 'H' ) AND  ")
            SQLstr.AppendLine(" C06.MUKE_FUGO <> 0 AND ")       'その他
            SQLstr.AppendLine(" R12.KAISYA_CD = '" & gstrKaiCd & "'  ")
            SQLstr.AppendLine("GROUP BY ")
            SQLstr.AppendLine(" R12.SEQSK_CD ")
            SQLstr.AppendLine(") AS A ")
            SQLstr.AppendLine("GROUP BY A.SEQSK_CD  ")

            wdataset = New DataSet
            iRet = gcnnMain.ExecuteAdapter(SQLstr.ToString, wdataset, "")

            ' A query failure is an error. A customer with nothing billed in that month returns
            ' RTN_OK with zeros, which GetData then compares with the transfer.
            If iRet < RTN_OK Then
                PO_ErrMsg = "請求データの読み込みに失敗しました"
                Exit Function
            ElseIf wdataset.Tables(0).Rows.Count > 0 Then
                PO_UrikSeiqKin = CDec(wdataset.Tables(0).Rows(0)("URIK_SEIQ_KIN"))
                PO_MaeuSeiqKin = CDec(wdataset.Tables(0).Rows(0)("MAEU_SEIQ_KIN"))
            End If

            Read_SeiqKin_R12 = RTN_OK

        Catch ex As Exception
            Dim objErr As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objErr.GetMethod.ReflectedType.ToString _
                        & vbCrLf & objErr.GetMethod.Name
            Exit Function
        End Try

    End Function

End Module
End Namespace
