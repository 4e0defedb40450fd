' Holds the export conditions and working records for the BI data export, and inventory checklist
' steps that work on the shared DataSet m_ds. Joken carries the output path, three date ranges and
' three on/off flags. The private structures hold closing-date, period and collection-schedule
' values, each with an Initialize that sets its defaults. The case-count and date-format routines
' walk every row of every table in m_ds and rewrite columns in place, so m_ds must be filled
' before either runs. The delete function clears this company's and this terminal's rows from the
' WBI01_ZAIKO_1 work table and reports failure through its return value and message.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Module MDL_BI01_001

#Region "定数宣言"
    Public Structure Joken

        Dim FilePath As String      '出力場所
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        Dim KaiYmdFr As String
        Dim KaiYmdTo As String
        Dim ZaiYmdFr As String
        Dim ZaiYmdTo As String
        Dim chkUri As Boolean
        Dim chkKai As Boolean
        Dim chkZai As Boolean


        ''' <summary>
        ''' Strings start empty and all three output flags start True.
        ''' </summary>
        Public Sub Initialize()
            FilePath = ""
            DenYmdFr = ""
            DenYmdTo = ""
            KaiYmdFr = ""
            KaiYmdTo = ""
            ZaiYmdFr = ""
            ZaiYmdTo = ""
            chkUri = True
            chkKai = True
            chkZai = True
        End Sub

    End Structure

#End Region

#Region "メンバー定数"

    Private Structure typResult
        Dim DATA_KBN As String
        Dim DEN_KBN As String
        Dim SIME_YMD As String
        Dim SEQSK_CD As String
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl
        Dim SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs

        ''' <summary>
        ''' Resets the closing date, customer code, rounding and tax enums, and calls the nested
        ''' check arguments' own Initialize to set their defaults.
        ''' </summary>
        Public Sub Initialize()
            SIME_YMD = ""
            SEQSK_CD = ""
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            SimeYmdChkArgs.Initialize()
        End Sub

    End Structure
    '請求書データ出力期間
    Private Structure typKikan

        Dim KIKAN_FROM As String
        Dim KIKAN_TO As String

        Public Sub Initialize()
            KIKAN_FROM = ""
            KIKAN_TO = ""
        End Sub
    End Structure

    '回収予定取得用構造体
    Private Structure typKaisyuYotei

        Dim KAISYA_CD As String
        Dim SEQSK_CD As String
        Dim DATA_NO As Integer
        Dim SIME_YMD As String
        Dim KAISYU_YMD As String
        Dim KAISYU_SYU_FL As FKDef.genmKaisyuSyuFl
        Dim KAISYU_KIN As Decimal

        ''' <summary>
        ''' Numbers start at zero and the collection kind starts at Nasi.
        ''' </summary>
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

#End Region

#Region "在庫マスタチェック関数"

    ''' <summary>
    ''' Converts each row's piece quantities into whole cases, rebuilds the case unit price and
    ''' amount, and writes per-table case totals into each table's last row. Slot 0 of each total
    ''' array is cleared at the start of every table. Slot 1 keeps summing across all tables.
    ''' </summary>
    Private Sub chkZai_EditData_CaseKei()
        Dim iKaisu As Integer
        Dim iLoop As Integer

        Dim strOrderby As String = ""

        Dim intLoop As Integer = 0

        Dim dTotalZanSu() As Decimal
        Dim dTotalSirSu() As Decimal
        Dim dTotalUriSu() As Decimal
        Dim dTotalNyuSu() As Decimal
        Dim dTotalSyuSu() As Decimal
        Dim dTotalZaiSu() As Decimal
        Dim dTotalZaiKin() As Decimal

        Dim dHiriSu As Decimal

        ReDim dTotalZanSu(1)
        ReDim dTotalSirSu(1)
        ReDim dTotalUriSu(1)
        ReDim dTotalNyuSu(1)
        ReDim dTotalSyuSu(1)
        ReDim dTotalZaiSu(1)
        ReDim dTotalZaiKin(1)
        For intLoop = 0 To 1
            dTotalZanSu(intLoop) = 0
            dTotalSirSu(intLoop) = 0
            dTotalUriSu(intLoop) = 0
            dTotalNyuSu(intLoop) = 0
            dTotalSyuSu(intLoop) = 0
            dTotalZaiSu(intLoop) = 0
            dTotalZaiKin(intLoop) = 0
        Next intLoop

        For iKaisu = 0 To m_ds.Tables.Count - 1

            With m_ds.Tables(iKaisu)

                dTotalZanSu(0) = 0
                dTotalSirSu(0) = 0
                dTotalUriSu(0) = 0
                dTotalNyuSu(0) = 0
                dTotalSyuSu(0) = 0
                dTotalZaiSu(0) = 0
                dTotalZaiKin(0) = 0
                For iLoop = 0 To .Rows.Count - 1

                    'ｹｰｽ入数計算＆単価再計算
                    '----------------------------------------------------------
                    'ケース入数が取得できている場合、計算する
                    '----------------------------------------------------------
                    If Not IsDBNull(.Rows(iLoop)("HIRI_SUR")) AndAlso CDec(.Rows(iLoop)("HIRI_SUR")) <> 0 Then

                        dHiriSu = .Rows(iLoop)("HIRI_SUR")

                        .Rows(iLoop)("CASE_ZEN_ZAN_SUR") = Com07_RoundDecimal((CDec(.Rows(iLoop)("ZEN_ZAN_SUR")) / dHiriSu), 0, Com07.Com07_RoundKbn.Down, False)
                        .Rows(iLoop)("CASE_SIR_SUR") = Com07_RoundDecimal((CDec(.Rows(iLoop)("SIR_SUR")) / dHiriSu), 0, Com07.Com07_RoundKbn.Down, False)
                        .Rows(iLoop)("CASE_URI_SUR") = Com07_RoundDecimal((CDec(.Rows(iLoop)("URI_SUR")) / dHiriSu), 0, Com07.Com07_RoundKbn.Down, False)
                        .Rows(iLoop)("CASE_NYU_SUR") = Com07_RoundDecimal((CDec(.Rows(iLoop)("NYU_SUR")) / dHiriSu), 0, Com07.Com07_RoundKbn.Down, False)
                        .Rows(iLoop)("CASE_SYU_SUR") = Com07_RoundDecimal((CDec(.Rows(iLoop)("SYU_SUR")) / dHiriSu), 0, Com07.Com07_RoundKbn.Down, False)
                        .Rows(iLoop)("CASE_KON_ZAN_SUR") = Com07_RoundDecimal((CDec(.Rows(iLoop)("KON_ZAN_SUR")) / dHiriSu), 0, Com07.Com07_RoundKbn.Down, False)
                        '単価算出
                        If CDec(.Rows(iLoop)("CASE_KON_ZAN_SUR")) = 0 Then
                            .Rows(iLoop)("CASE_TANKA") = 0
                        Else
                            .Rows(iLoop)("CASE_TANKA") = Com07_RoundDecimal((CDec(.Rows(iLoop)("CASE_KON_ZAN_KIN")) / CDec(.Rows(iLoop)("CASE_KON_ZAN_SUR"))), gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                        End If

                        '移動平均法でなかったら、単価×数量で金額を計算し、端数処理
                        If .Rows(iLoop)("TANA_HOU_NM").ToString.IndexOf("移動平均") < 0 Then
                            .Rows(iLoop)("CASE_KON_ZAN_KIN") = Com07_RoundDecimal((CDec(.Rows(iLoop)("CASE_TANKA")) * CDec(.Rows(iLoop)("CASE_KON_ZAN_SUR"))), gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                        End If

                    End If

                    'ケース小計計算
                    '----------------------------------------------------------
                    '小計か合計行のとき
                    '　⇒小計・合計計算
                    '----------------------------------------------------------
                    If iLoop >= .Rows.Count - 1 Then
                        .Rows(iLoop)("CASE_ZEN_ZAN_SUR") = dTotalZanSu(0)
                        .Rows(iLoop)("CASE_SIR_SUR") = dTotalSirSu(0)
                        .Rows(iLoop)("CASE_URI_SUR") = dTotalUriSu(0)
                        .Rows(iLoop)("CASE_NYU_SUR") = dTotalNyuSu(0)
                        .Rows(iLoop)("CASE_SYU_SUR") = dTotalSyuSu(0)
                        .Rows(iLoop)("CASE_KON_ZAN_SUR") = dTotalZaiSu(0)
                        .Rows(iLoop)("CASE_KON_ZAN_KIN") = dTotalZaiKin(0)

                    Else

                        ' Only rows that had a case conversion add to the totals, and both slots
                        ' receive the same amounts.
                        If Not IsDBNull(.Rows(iLoop)("HIRI_SUR")) AndAlso CDec(.Rows(iLoop)("HIRI_SUR")) <> 0 Then

                            For intLoop = 0 To 1
                                dTotalZanSu(intLoop) += CDec(.Rows(iLoop)("CASE_ZEN_ZAN_SUR"))
                                dTotalSirSu(intLoop) += CDec(.Rows(iLoop)("CASE_SIR_SUR"))
                                dTotalUriSu(intLoop) += CDec(.Rows(iLoop)("CASE_URI_SUR"))
                                dTotalNyuSu(intLoop) += CDec(.Rows(iLoop)("CASE_NYU_SUR"))
                                dTotalSyuSu(intLoop) += CDec(.Rows(iLoop)("CASE_SYU_SUR"))
                                dTotalZaiSu(intLoop) += CDec(.Rows(iLoop)("CASE_KON_ZAN_SUR"))
                                dTotalZaiKin(intLoop) += CDec(.Rows(iLoop)("CASE_KON_ZAN_KIN"))
                            Next intLoop

                        End If

                    End If

                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' Replaces the last purchase date and last shipment date in every row of every table with the
    ''' result of Com06_DayFmt.
    ''' </summary>
    Private Sub chkZai_EditData_DayFormat()

        Dim iKaisu As Integer
        Dim iLoop As Integer

        Dim strOrderby As String = ""

        For iKaisu = 0 To m_ds.Tables.Count - 1

            With m_ds.Tables(iKaisu)

                For iLoop = 0 To .Rows.Count - 1

                    '最終仕入日
                    .Rows(iLoop)("LAST_SIR_YMD") = Com06_DayFmt(.Rows(iLoop)("LAST_SIR_YMD"))
                    '最終出庫日
                    .Rows(iLoop)("LAST_URI_YMD") = Com06_DayFmt(.Rows(iLoop)("LAST_URI_YMD"))

                Next

            End With

        Next

    End Sub


    ''' <summary>
    ''' Returns 0 only when the delete succeeds and -255 otherwise, with PO_ErrMsg holding the
    ''' reason. The result starts at -255, so every Exit Try and any exception leave the failure
    ''' code.
    ''' </summary>
    Private Function chkZai_Delete_WBI01_ZAIKO_1(ByVal PI_KaisyaCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim sSql As String
        Dim RtnVal As Com01Def.Com01Err

        chkZai_Delete_WBI01_ZAIKO_1 = -255

        Try

            PO_ErrMsg = ""
            sSql = ""

            sSql = sSql & "DELETE FROM WBI01_ZAIKO_1 "
            sSql = sSql & "WHERE "
            ' Single quotes are doubled so the company code and terminal ID stay inside their SQL
            ' literals. The terminal ID comes from gstrTanmatu, so only this terminal's rows are
            ' removed.
            sSql = sSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' AND "
            sSql = sSql & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' "

            RtnVal = gcnnMain.RunSql(sSql, 0)

            Select Case RtnVal
                Case Com01Def.Com01Err.Ok
                ' A lock error gets its own message saying another terminal, or this one, is still
                ' processing.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(在庫一次ワーク)"
                    Exit Try
                Case Else
                    PO_ErrMsg = "在庫一次ワークの更新に失敗しました。"

                    Exit Try
            End Select

            chkZai_Delete_WBI01_ZAIKO_1 = 0

        Catch oExcept As Exception

            ' Frame 0 of a new stack trace is this function, so the message ends with the module
            ' type and the function name.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString() + vbCrLf + sf.GetMethod.Name

        Finally

        End Try

    End Function

#End Region

End Module
