Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_D01_Mit
'*  処理     : 見積伝票（D01_MIT_HD / D02_MIT_BD）を読む
'*             契約入力（D45）が見積から契約を作るとき、見積を読み直すのに使う
'********************************************************************************
Public Class CLS_D01_Mit
    Private Const C_CLASS_NAME As String = "CLS_D01_Mit"

    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_D01_Mit初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>見積データヘッダ</summary>
    Public Structure gtypMitHd
        Public KAISYA_CD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public TAN_CD As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public FAXNO As String
        Public GOTANTOU As String
        Public KENMEI As String
        Public BUSYO_CD As String
        Public BUSYO_NM As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        ''' <summary>
        ''' Bd is a structure field, so it is Nothing until GetOneDenpyo assigns a new list.
        ''' </summary>
        Public Bd As List(Of gtypMitBd)                 '見積データ明細
    End Structure

    ''' <summary>見積データ明細</summary>
    Public Structure gtypMitBd
        Public MMEI_SEQ As Integer
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SUR As Decimal
        Public TANI_NM As String
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public KAZEI_CD As String
        Public GENTANKA As Decimal
        Public GEN_ZEIOFF As Decimal

        ''' <summary>
        ''' Sets all twelve detail fields to zero or empty. GetOneDenpyo does not call it, because
        ''' it sets every field from the row itself.
        ''' </summary>
        Public Sub Initialize()
            MMEI_SEQ = 0
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            SUR = 0
            TANI_NM = ""
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            KAZEI_CD = ""
            GENTANKA = 0
            GEN_ZEIOFF = 0
        End Sub
    End Structure

    '//=============================================================
    '//  見積伝票の読込
    '//  戻り値 : 0:正常 15:該当なし -255:エラー
    '//=============================================================
    Public Function GetOneDenpyo(ByVal PI_MDataNo As Integer, ByRef PO_Struct As gtypMitHd, ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' The output is reset before any query. On 15 or -255 the caller gets an empty header
        ' whose Bd is an empty list rather than Nothing.
        PO_Struct = New gtypMitHd
        PO_Struct.Bd = New List(Of gtypMitBd)
        Try
            ' The company code comes from FK01.gstrKaiCd, not from the caller, so only the current
            ' company's quote is read. Values bind in order to @p0 and @p1.
            Select Case m_Com01.ExecuteAdapter(
                    "SELECT KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TAN_CD, NOUNYU_CD, NOUNYU_NM1, NOUNYU_NM2, POST_NO, ADR1, ADR2, " &
                    "TELNO, FAXNO, GOTANTOU, KENMEI, BUSYO_CD, BUSYO_NM, TEKI_CD, TEKI_NM1, TEKI_NM2, MEMO " &
                    "FROM D01_MIT_HD WHERE KAISYA_CD = @p0 AND MDATA_NO = @p1", ds, "hd", FK01.gstrKaiCd, PI_MDataNo)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    ' 15 means no header row; PO_ErrMsg stays empty in this case.
                    Return 15
                Case Else
                    PO_ErrMsg = "見積データの読み込みに失敗しました。"
                    Return -255
            End Select
            ' This is reached only on Ok, since Inv already returned 15, so the first row is taken
            ' as the quote.
            Dim dr As DataRow = ds.Tables("hd").Rows(0)
            With PO_Struct
                ' Text columns are trimmed of padding. CStr throws on a database null, and the
                ' Catch turns that into -255.
                .KAISYA_CD = CStr(dr("KAISYA_CD")).Trim
                .TOKSK_CD = CStr(dr("TOKSK_CD")).Trim
                .TOKSK_NM1 = CStr(dr("TOKSK_NM1")).Trim
                .TOKSK_NM2 = CStr(dr("TOKSK_NM2")).Trim
                .TAN_CD = CStr(dr("TAN_CD")).Trim
                .NOUNYU_CD = CStr(dr("NOUNYU_CD")).Trim
                .NOUNYU_NM1 = CStr(dr("NOUNYU_NM1")).Trim
                .NOUNYU_NM2 = CStr(dr("NOUNYU_NM2")).Trim
                .POST_NO = CStr(dr("POST_NO")).Trim
                .ADR1 = CStr(dr("ADR1")).Trim
                .ADR2 = CStr(dr("ADR2")).Trim
                .TELNO = CStr(dr("TELNO")).Trim
                .FAXNO = CStr(dr("FAXNO")).Trim
                .GOTANTOU = CStr(dr("GOTANTOU")).Trim
                .KENMEI = CStr(dr("KENMEI")).Trim
                .BUSYO_CD = CStr(dr("BUSYO_CD")).Trim
                .BUSYO_NM = CStr(dr("BUSYO_NM")).Trim
                .TEKI_CD = CStr(dr("TEKI_CD")).Trim
                .TEKI_NM1 = CStr(dr("TEKI_NM1")).Trim
                .TEKI_NM2 = CStr(dr("TEKI_NM2")).Trim
                ' MEMO is the only header text that is not trimmed, so its leading and trailing
                ' spaces are kept.
                .MEMO = CStr(dr("MEMO"))
            End With
            ' Header-only callers get 0 with Bd left as an empty list.
            If PI_GetHdOnly Then Return 0

            ' This reads into the same DataSet under a new table "bd", so both tables are released
            ' by the one Dispose. Lines come sorted by LINE_NO.
            Select Case m_Com01.ExecuteAdapter(
                    "SELECT MMEI_SEQ, HIN_CD, HIN_NM1, KIKAKU, SUR, TANI_NM, TANKA, KIN, ZEIOFF, KAZEI_CD, GENTANKA, GEN_ZEIOFF " &
                    "FROM D02_MIT_BD WHERE KAISYA_CD = @p0 AND MDATA_NO = @p1 ORDER BY LINE_NO", ds, "bd", FK01.gstrKaiCd, PI_MDataNo)
                ' Inv (no lines) is accepted, so a quote with a header and no lines returns 0 with
                ' an empty Bd.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "見積データの読み込みに失敗しました。"
                    Return -255
            End Select
            For Each drBd As DataRow In ds.Tables("bd").Rows
                Dim bd As New gtypMitBd
                bd.MMEI_SEQ = CInt(drBd("MMEI_SEQ"))
                bd.HIN_CD = CStr(drBd("HIN_CD")).Trim
                bd.HIN_NM1 = CStr(drBd("HIN_NM1")).Trim
                bd.KIKAKU = CStr(drBd("KIKAKU")).Trim
                bd.SUR = CDec(drBd("SUR"))
                bd.TANI_NM = CStr(drBd("TANI_NM")).Trim
                bd.TANKA = CDec(drBd("TANKA"))
                bd.KIN = CDec(drBd("KIN"))
                bd.ZEIOFF = CDec(drBd("ZEIOFF"))
                bd.KAZEI_CD = CStr(drBd("KAZEI_CD")).Trim
                bd.GENTANKA = CDec(drBd("GENTANKA"))
                bd.GEN_ZEIOFF = CDec(drBd("GEN_ZEIOFF"))
                ' bd is a structure, so its current values are copied into the list; later changes
                ' to bd would not affect the stored line.
                PO_Struct.Bd.Add(bd)
            Next
            Return 0

        Catch ex As Exception
            ' GetFrame(0) is this method, so the message names CLS_D01_Mit and GetOneDenpyo.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        Finally
            ds.Dispose()
        End Try
    End Function

End Class
