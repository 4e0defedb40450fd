'*******************************************************************************
'** 機能       : 会社選択（メインメニュー 処理会社 → 会社選択）
'**              会社マスタ（M02_KAISYA）から処理する会社を選び、FK01 の会社の情報
'**              （会社コード・会社名・略称・運用設定・決算期・処理年月・画面の表題）を
'**              その会社のものにする。
'*******************************************************************************
Public Class frmKaisyaSet

    Private Const C_MSGBOX_TITLE As String = "会社選択"

    ''' <summary>
    ''' Filled in the same order as lstKaisya, so the selected index picks the matching company.
    ''' </summary>
    Private m_lstKaisya As New List(Of CLS_M02_Kaisya.gtypKaisya)

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Try
            Dim clsKaisya As New CLS_M02_Kaisya(gcnnMain)
            If clsKaisya.GetKaisya(m_lstKaisya, strMsg) < 0 Then Exit Try
            For Each typKaisya As CLS_M02_Kaisya.gtypKaisya In m_lstKaisya
                lstKaisya.Items.Add(typKaisya.CD & "  " & typKaisya.NM)
                ' Preselects the company now in use; when no entry matches, nothing is selected.
                If typKaisya.CD = gstrKaiCd Then lstKaisya.SelectedIndex = lstKaisya.Items.Count - 1
            Next
        Catch ex As Exception
            strMsg = ex.Message
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking an entry works the same as pressing OK.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, lstKaisya.DoubleClick

        Dim strMsg As String = ""

        Try
            If lstKaisya.SelectedIndex < 0 Then
                strMsg = "会社を選択してください。"
                Exit Try
            End If

            ' A nonzero return leaves the old company in place and keeps the form open with the
            ' message shown.
            If SetKaisya(m_lstKaisya(lstKaisya.SelectedIndex), strMsg) <> 0 Then Exit Try
            '端末管理（C01_TANMATU）の会社も切り替える
            Call FncEntry_C01_TANMATU(strMsg)

            ' The form closes with OK whatever FncEntry_C01_TANMATU returns; a message it leaves
            ' in strMsg is still shown by Finally.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            strMsg = ex.Message
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================================
    '''<summary>会社の情報を選んだ会社に切り替える（FK01_Initialize が起動時にする会社の設定と同じ）</summary>
    '''<returns>0=正常終了、0以外=異常終了（元の会社のまま）</returns>
    '''=========================================================================
    Private Function SetKaisya(ByVal PI_Kaisya As CLS_M02_Kaisya.gtypKaisya, ByRef PO_ErrMsg As String) As Integer

        ' The old code, name and short name are saved so that a failed switch can put them back.
        Dim strOld() As String = {gstrKaiCd, gstrKaiMei, gstrKaiRyk}
        Dim strSetlYmd As String = ""
        Dim strSyoriYmd As String = ""

        ' Preset to failure, so every Exit Function before the end reports -255.
        SetKaisya = -255

        ' The company values change first, so the per-company settings read below follow the
        ' chosen company.
        gstrKaiCd = PI_Kaisya.CD
        gstrKaiMei = PI_Kaisya.NM
        gstrKaiRyk = PI_Kaisya.RM

        '運用設定・決算期（会社ごと。メッセージは FK01_Initialize と同じ）
        If FK01_GetUnyoInfoComm(PO_ErrMsg) = 0 Then
            If gunyKESSAN_MD = "" Then
                PO_ErrMsg = "運用設定マスタに決算月日が設定されていません"
            ElseIf FK01_CalcKessanYmd(Today.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo), strSetlYmd) <> 0 Then
                PO_ErrMsg = "決算年月日の設定に失敗しました。"
            End If
        End If
        If PO_ErrMsg <> "" Then
            gstrKaiCd = strOld(0)
            gstrKaiMei = strOld(1)
            gstrKaiRyk = strOld(2)
            ' The old company's settings are read again; its message and result are discarded.
            FK01_GetUnyoInfoComm("")
            Exit Function
        End If

        ' Its return value is not checked; strSyoriYmd is used as it comes back.
        Call FK01_CalcSyoriYmd(Today.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo), strSyoriYmd)
        gstrSetlYmd = strSetlYmd
        gstrSyoriYmd = strSyoriYmd
        ' An eight-character yyyyMMdd value is split into characters 1–4 for the year, 5–6 for the
        ' month and the last two for the day.
        gstrSyoriYear = Strings.Left(gstrSyoriYmd, 4)
        gstrSyoriMonth = Strings.Mid(gstrSyoriYmd, 5, 2)
        gstrSyoriDay = Strings.Right(gstrSyoriYmd, 2)

        ' The window caption is rebuilt from the new company, fiscal date, processing month and
        ' terminal.
        gstrFormCaption = gstrKaiCd & " " & Trim(gstrKaiMei) & " / 決算期 : " & gstrSetlYmd &
                 " / 処理年度 : " & gstrSyoriYear & "年" & gstrSyoriMonth & "月度" & " / 端末ID : " & Trim(gstrTanmatu)

        ' Success is reported only after every global value has been switched.
        SetKaisya = 0

    End Function

End Class
