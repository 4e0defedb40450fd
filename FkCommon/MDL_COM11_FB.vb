Option Explicit On

'********************************************************************************
'*  モジュール名 : MDL_COM11_FB
'*  処理         : ＦＢ（全銀協フォーマット、1レコード200桁の固定長）のレコードを項目に分ける
'*                   ・入出金取引明細（種別コード 03）  gtypFB_nyusyuHd / gtypFB_nyusyuBd
'*                   ・振込入金通知  （種別コード 01）  gtypFB_furinyuHd / gtypFB_furinyuBd
'*  呼出元       : 024 MDL_D73_001（FB入金インポート）
'*  備考         : Initialize には、そのレコードから始まる文字列を渡す（先頭200桁を使う）。
'*                 日付は和暦 YYMMDD のまま持つ（西暦は呼出元が IriharaiYmd_Seireki に入れる）。
'********************************************************************************
Public Module MDL_COM11_FB

    '項目の切り出し（1始まりの桁位置、桁数）。前後の空白は除く
    Private Function FbItem(ByVal PI_Line As String, ByVal PI_Pos As Integer, ByVal PI_Len As Integer) As String
        ' Positions are 1-based, as in the record layout. A null line is treated as empty, and Mid
        ' returns only the characters that exist, so a short line gives "" or a partial item
        ' instead of an error. For example, FbItem("1", 2, 2) returns "". Trim removes the blank
        ' padding of fixed-width items.
        Return Mid(If(PI_Line, ""), PI_Pos, PI_Len).Trim
    End Function

    ''' <summary>入出金取引明細 ヘッダーレコード（データ区分 1）</summary>
    Public Structure gtypFB_nyusyuHd
        Private m_DataKbn As String
        ''' <summary>データ区分（ヘッダーを読む前は ""）</summary>
        Public ReadOnly Property DataKbn As String
            Get
                ' A structure that has not been through Initialize holds Nothing here. The
                ' property turns that into "", so callers can test for an unread header without a
                ' null check.
                Return If(m_DataKbn, "")
            End Get
        End Property
        Dim SyubetuCd As String         '種別コード（03）
        Dim BankCd As String            '銀行コード
        Dim BankKm As String            '銀行名（カナ）
        Dim SitenCd As String           '支店コード
        Dim SitenKm As String           '支店名（カナ）
        Dim YokinSyumoku As String      '預金種目
        Dim KozaNo As String            '口座番号

        ''' <summary>
        ''' Positions 4 to 22, 60 to 62 and everything after 73 are not read for this header.
        ''' </summary>
        Public Sub Initialize(ByVal PI_Line As String)
            m_DataKbn = FbItem(PI_Line, 1, 1)
            SyubetuCd = FbItem(PI_Line, 2, 2)
            BankCd = FbItem(PI_Line, 23, 4)
            BankKm = FbItem(PI_Line, 27, 15)
            SitenCd = FbItem(PI_Line, 42, 3)
            SitenKm = FbItem(PI_Line, 45, 15)
            YokinSyumoku = FbItem(PI_Line, 63, 1)
            KozaNo = FbItem(PI_Line, 64, 10)
        End Sub
    End Structure

    ''' <summary>入出金取引明細 データレコード（データ区分 2）</summary>
    Public Structure gtypFB_nyusyuBd
        Dim IriharaiYmd As String           '預入・払出日（和暦 YYMMDD）
        Dim IriharaiYmd_Seireki As String   '預入・払出日（西暦 yyyyMMdd、呼出元が設定）
        Dim IriHaraiKbn As String           '入払区分（1:入金 2:出金）
        Dim TorihikiKbn As String           '取引区分（11:振込 …）
        Dim TorihikiKin As String           '取引金額
        Dim IraininNm As String             '振込依頼人名

        ''' <summary>
        ''' Position 1, the data-division digit, is not kept, so the caller must tell record kinds
        ''' apart before calling. The western date is reset to "" on each call, so a reused variable
        ''' does not keep the previous record's converted date.
        ''' </summary>
        Public Sub Initialize(ByVal PI_Line As String)
            IriharaiYmd = FbItem(PI_Line, 16, 6)
            IriharaiYmd_Seireki = ""
            IriHaraiKbn = FbItem(PI_Line, 22, 1)
            TorihikiKbn = FbItem(PI_Line, 23, 2)
            ' The amount stays as trimmed text and is not converted to a number here.
            TorihikiKin = FbItem(PI_Line, 25, 12)
            IraininNm = FbItem(PI_Line, 82, 48)
        End Sub
    End Structure

    ''' <summary>振込入金通知 ヘッダーレコード（データ区分 1）</summary>
    Public Structure gtypFB_furinyuHd
        Private m_DataKbn As String
        ''' <summary>データ区分（ヘッダーを読む前は ""）</summary>
        Public ReadOnly Property DataKbn As String
            Get
                Return If(m_DataKbn, "")
            End Get
        End Property
        Dim SyubetuCd As String         '種別コード（01）
        Dim BankCd As String            '銀行コード
        Dim BankKm As String            '銀行名（カナ）
        Dim SitenCd As String           '支店コード
        Dim SitenKm As String           '支店名（カナ）
        Dim YokinSyumoku As String      '預金種目
        Dim KozaNo As String            '口座番号

        Public Sub Initialize(ByVal PI_Line As String)
            m_DataKbn = FbItem(PI_Line, 1, 1)
            SyubetuCd = FbItem(PI_Line, 2, 2)
            BankCd = FbItem(PI_Line, 23, 4)
            BankKm = FbItem(PI_Line, 27, 15)
            SitenCd = FbItem(PI_Line, 42, 3)
            SitenKm = FbItem(PI_Line, 45, 15)
            ' This header puts the deposit type at 60 and a 7-digit account number at 61, while
            ' the nyusyu header uses 63 and 10 digits at 64. The two header structures cannot be
            ' swapped.
            YokinSyumoku = FbItem(PI_Line, 60, 1)
            KozaNo = FbItem(PI_Line, 61, 7)
        End Sub
    End Structure

    ''' <summary>振込入金通知 データレコード（データ区分 2）</summary>
    Public Structure gtypFB_furinyuBd
        Dim IriharaiYmd As String           '起算日（和暦 YYMMDD）
        Dim IriharaiYmd_Seireki As String   '起算日（西暦 yyyyMMdd、呼出元が設定）
        Dim TorihikiKin As String           '金額
        Dim IraininNm As String             '振込依頼人名

        ''' <summary>
        ''' This body has fewer fields, at different positions: the date at 14, a 10-digit amount at
        ''' 20 and the requester name at 50. No entry/withdrawal or transaction kind is read.
        ''' </summary>
        Public Sub Initialize(ByVal PI_Line As String)
            IriharaiYmd = FbItem(PI_Line, 14, 6)
            IriharaiYmd_Seireki = ""
            TorihikiKin = FbItem(PI_Line, 20, 10)
            IraininNm = FbItem(PI_Line, 50, 48)
        End Sub
    End Structure

End Module
