Option Explicit On

'********************************************************************************
'*  モジュール名 : MDL_FK14
'*  処理         : 課税区分と施行日ごとの税率（M01_KAZEI_HD / M01_KAZEI_BD）、行別消費税の計算
'********************************************************************************
Public Module MDL_FK14

    ''' <summary>課税区分の税率 1 件（施行日 SEKOU から有効）</summary>
    Public Structure gtypFK14Kazei
        Dim KAZEI As String
        Dim KAZEI_RM As String
        Dim ZEIBUN As Integer
        ''' <summary>
        ''' Kept as yyyyMMdd text. FK14_GetZeirit compares it with the reference date as strings,
        ''' which orders correctly because both are 8-digit, fixed-length values.
        ''' </summary>
        Dim SEKOU As String         '施行日 yyyyMMdd
        Dim ZEIRIT As Integer       '税率(%)
    End Structure

    '********************************************************************************
    '*  機能   : すべての課税区分の税率を課税区分・施行日の順に読み込む
    '*  戻り値 : 0:正常 15:課税区分マスタが空 負:エラー
    '********************************************************************************
    Public Function FK14_SetKazeiInfo(ByRef PO_Kazei() As gtypFK14Kazei, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim ds As New DataSet
        ' The ORDER BY groups each KAZEI's rows in ascending SEKOU order, and FK14_GetZeirit
        ' relies on that order. An Inv result returns 15 and any other non-Ok result returns -255.
        ' In both cases PO_Kazei is left untouched.
        Select Case FK01.gcnnMain.ExecuteAdapter("SELECT HD.KAZEI, HD.KAZEI_RM, HD.ZEIBUN, BD.SEKOU, BD.ZEIRIT" &
                                                 " FROM M01_KAZEI_HD AS HD INNER JOIN M01_KAZEI_BD AS BD ON BD.KAZEI = HD.KAZEI" &
                                                 " ORDER BY HD.KAZEI, BD.SEKOU", ds, "")
            Case Com01Def.Com01Err.Ok
            Case Com01Def.Com01Err.Inv
                PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
                Return 15
            Case Else
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                Return -255
        End Select

        With ds.Tables(0)
            ' The array is re-sized to the row count, so each successful call replaces the
            ' previous contents rather than appending to them.
            ReDim PO_Kazei(.Rows.Count - 1)
            For i As Integer = 0 To .Rows.Count - 1
                ' Text columns are trimmed so they match the trimmed code and date that
                ' FK14_GetZeirit compares against.
                PO_Kazei(i).KAZEI = CStr(.Rows(i)("KAZEI")).Trim
                PO_Kazei(i).KAZEI_RM = CStr(.Rows(i)("KAZEI_RM")).Trim
                PO_Kazei(i).ZEIBUN = CInt(.Rows(i)("ZEIBUN"))
                PO_Kazei(i).SEKOU = CStr(.Rows(i)("SEKOU")).Trim
                PO_Kazei(i).ZEIRIT = CInt(.Rows(i)("ZEIRIT"))
            Next
        End With
        Return 0
    End Function

    '********************************************************************************
    '*  機能   : 課税区分の、基準日(yyyyMMdd)に施行されている税率（該当なしは 0）
    '********************************************************************************
    Public Function FK14_GetZeirit(ByRef PI_Kazei() As gtypFK14Kazei, ByVal PI_KazeiCd As String, ByVal PI_Ymd As String) As Integer
        Dim intZeirit As Integer = 0
        If PI_Kazei Is Nothing Then Return 0
        ' The whole array is scanned and each qualifying row overwrites the result. Example: one
        ' KAZEI has rows with SEKOU A at 8 and a later SEKOU B at 10. A date between A and B gives
        ' 8, B or later gives 10, and a date before A gives 0. An unknown code also gives 0.
        For Each k As gtypFK14Kazei In PI_Kazei
            '施行日の昇順なので、基準日以前で最後のものが有効
            If k.KAZEI = Trim(PI_KazeiCd) AndAlso k.SEKOU <= Trim(PI_Ymd) Then intZeirit = k.ZEIRIT
        Next
        Return intZeirit
    End Function

    '********************************************************************************
    '*  機能   : 行別消費税の自動計算（内税額と消費税額）
    '*  戻り値 : 0:正常 -255:エラー（±99,999,999,999 を超える結果を含む。出力は 0）
    '********************************************************************************
    Public Function FK14_AutoCalc_LineZei(ByVal PI_Kin As Decimal, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                          ByVal PI_Zeirit As Integer, ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Starting from the full amount means a TaxProcFl not listed below returns the whole
        ' amount as the tax-excluded value with zero tax.
        Dim decZeiOff As Decimal = PI_Kin
        Dim decZei As Decimal = 0D
        PO_Zeioff = 0D
        PO_Zei = 0D
        Try
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.DenUti
                    ' The rounding flag is cast to Com07_RoundKbn by numeric value, so the two
                    ' enums must keep matching numbers.
                    COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07_Zeikbn.Uti, CType(PI_TaxHsuFl, Com07_RoundKbn), decZeiOff, decZei)
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    ' The three exclusive-tax modes share one Soto computation.
                    COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07_RoundKbn), decZeiOff, decZei)
            End Select
            ' The limit is 99,999,999,999 (11 digits) in either sign. A value past it is turned
            ' into an exception so it follows the same path as a failure inside COM07_CalcZeiOff.
            If Math.Abs(decZei) > 99999999999D OrElse Math.Abs(decZeiOff) > 99999999999D Then Throw New OverflowException
        Catch ex As Exception
            ' Any exception lands here, not only overflow, and PO_Zeioff and PO_Zei are still 0
            ' from the start.
            PO_ErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbNewLine & "員数、重量、単価、原単価を確認して下さい。"
            Return -255
        End Try
        ' Outputs are written only after both values have passed the range check.
        PO_Zeioff = decZeiOff
        PO_Zei = decZei
        Return 0
    End Function

End Module
