Option Explicit On

Namespace Utility.Opelog

    '*******************************************************************************
    '** 機能       : 操作ログ（C16_OPE_LOG）の保守
    '*******************************************************************************
    Public Module MDL_Opelog

        '''=========================================================================
        '''<summary>保持期間（運用設定 OPELOG_SAVE_MO、月数）を過ぎた処理会社の操作ログを削除する</summary>
        '''<remarks>保持期間が無い・0 の時は削除しない。失敗しても終了処理は続ける</remarks>
        '''=========================================================================
        Public Sub OpeLog_Delete()
            Dim strSaveMo As String = ""
            Dim strMsg As String = ""
            Try
                ' A nonzero return from the settings read ends the sub without deleting anything.
                If FK01_GetUnyoInfoOne("", "", "OPELOG_SAVE_MO", strSaveMo, strMsg) <> 0 Then Exit Sub
                ' Text that is not numeric, or a month count of zero or less, means no retention
                ' limit, so nothing is deleted.
                If Not IsNumeric(strSaveMo) OrElse CInt(strSaveMo) <= 0 Then Exit Sub
                ' With a value of 12, rows of the current company dated before the same day twelve
                ' months ago are removed; rows on that day or later stay. Any exception is
                ' swallowed so the caller's shutdown goes on.
                gcnnMain.RunSql("DELETE FROM C16_OPE_LOG WHERE KAISYA_CD = @p0 AND OPE_DATE < @p1", 0,
                                gstrKaiCd, Today.AddMonths(-CInt(strSaveMo)))
            Catch ex As Exception
            End Try
        End Sub

    End Module

End Namespace
