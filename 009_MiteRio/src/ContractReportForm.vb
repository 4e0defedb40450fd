Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 契約明細表（LU04）の画面
'**              詳細設定（ItemOutputSearchForm）を開き、OK した抜粋条件を m_Joken に持って
'**              一覧に示す。次に開くときはその条件を戻す。帳票の抽出と出力はリポジトリに無い。
'*******************************************************************************
Public Class ContractReportForm
    Inherits FRM_COM01_001

    Private WithEvents btnSyosai As Button
    Private lstJoken As ListBox

    ''' <summary>
    ''' The base form supplies lblFrmTitle, pnl1 and SyoriBtnChg; the window caption and the title
    ''' label share C_MSGBOX_TITLE.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Text = C_MSGBOX_TITLE
        Me.lblFrmTitle.Text = C_MSGBOX_TITLE
        Me.ClientSize = New Size(900, 560)
        Me.StartPosition = FormStartPosition.CenterScreen

        btnSyosai = New Button With {.Text = "詳細設定(&S)"}
        btnSyosai.SetBounds(8, 8, 140, 28)
        lstJoken = New ListBox With {.IntegralHeight = False}
        lstJoken.SetBounds(8, 44, 600, 380)
        Me.pnl1.Controls.Add(btnSyosai)
        Me.pnl1.Controls.Add(lstJoken)

        ' F5 to F11 are set OutOfUse; other function buttons keep the base form's state.
        For Each idx As SyoriBtnIdxCom In New SyoriBtnIdxCom() {SyoriBtnIdxCom.F5, SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
        Next
        ' Gives m_Joken an empty dictionary, so the first SetJoken restores nothing and the dialog
        ' opens with its cleared inputs.
        m_Joken.Initialize()
    End Sub

    Private Sub ContractReportForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
    End Sub

    '---------------------------------------------------------------------------------
    ' 詳細設定：抜粋条件を入れてもらい、OK なら持つ
    '---------------------------------------------------------------------------------
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Using frm As New ItemOutputSearchForm
            ' Restored after the dialog's constructor has cleared its inputs, so the values from
            ' the previous OK reappear.
            SetJoken(frm, m_Joken)
            ' On Cancel, m_Joken and the list stay as they were; Using still disposes the dialog.
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            GetJoken(frm, m_Joken)
        End Using
        FK01.FK01_WriteOpeLog("詳細設定", "")

        lstJoken.Items.Clear()
        For Each kv As KeyValuePair(Of String, Object) In m_Joken.Values
            ' Hidden are Nothing, empty text, "-1" (a combo with no selection, but also any value
            ' that reads as -1) and False check boxes; e.g. {chkA: False, cmbB: -1, txtC: "abc"}
            ' lists only "txtC : abc".
            If kv.Value IsNot Nothing AndAlso CStr(kv.Value) <> "" AndAlso CStr(kv.Value) <> "-1" AndAlso Not (TypeOf kv.Value Is Boolean AndAlso CBool(kv.Value) = False) Then
                lstJoken.Items.Add(kv.Key & " : " & CStr(kv.Value))
            End If
        Next
    End Sub

End Class
