Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_D45_011
'*  処理     : 契約入力－伝票設定（メニュー 伝票設定(D)）。g_Settei の表示項目・機能項目を
'*             チェックで選ばせ、OK で g_Settei に戻す（保存は呼出し元が FK01_WriteUnyoInfo で行う）
'********************************************************************************
Namespace MiteRio
''' <summary>
''' Lets the user turn each display item and function item in g_Settei on or off with one check box
''' per item, and copies the ticks back to g_Settei only on OK. The constructor calls AddGroup once
''' per group with g_Settei's name and value lists. AddGroup returns the next free top, so the
''' buttons and the client height follow the number of items. lstHyoji and lstKinou keep the boxes
''' in list order, and btnOk_Click writes them back by index.
''' </summary>
Public Class FRM_D45_011
    Inherits Form

    Private Const C_GAMEN_NAME As String = "契約入力－伝票設定"

    Private lstHyoji As New List(Of CheckBox)
    Private lstKinou As New List(Of CheckBox)
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Font = New Font("ＭＳ ゴシック", 9.75!)

        Dim intTop As Integer = 10
        ' Both name lists and both value lists must exist, and each value list must be at least as
        ' long as its name list, or AddGroup throws while building the boxes.
        intTop = AddGroup("表示する項目", g_Settei.Hyoji_ItemName, g_Settei.Hyoji_ItemValue, lstHyoji, intTop)
        intTop = AddGroup("機能", g_Settei.Kinou_ItemName, g_Settei.Kinou_ItemValue, lstKinou, intTop + 10)

        btnOk.Text = "OK"
        btnOk.SetBounds(110, intTop + 10, 100, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(220, intTop + 10, 100, 30)
        Me.Controls.AddRange(New Control() {btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
        ' The size follows the last top. With ten display items and one function item, the first
        ' group ends at 10+22+220 = 252 and the second at 262+22+22 = 306, which puts the buttons
        ' at 316 and gives a client height of 356.
        Me.ClientSize = New Size(330, intTop + 50)
    End Sub

    '見出しと、項目ごとのチェックボックス（項目名のまま）を縦に並べる。戻り値は次の位置
    Private Function AddGroup(ByVal PI_Title As String, ByVal PI_Names As List(Of String), ByVal PI_Values As List(Of Boolean),
                              ByVal PO_Checks As List(Of CheckBox), ByVal PI_Top As Integer) As Integer
        Me.Controls.Add(New Label With {.Text = PI_Title, .AutoSize = False, .Bounds = New Rectangle(10, PI_Top, 300, 18)})
        PI_Top += 22
        For ii As Integer = 0 To PI_Names.Count - 1
            Dim chk As New CheckBox With {.Text = PI_Names(ii), .Checked = PI_Values(ii), .Bounds = New Rectangle(25, PI_Top, 290, 20)}
            PO_Checks.Add(chk)
            Me.Controls.Add(chk)
            PI_Top += 22
        Next
        Return PI_Top
    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Box ii matches value ii because AddGroup added the boxes in list order. The value lists
        ' are changed in place, and Cancel skips this step, leaving g_Settei as it was.
        For ii As Integer = 0 To lstHyoji.Count - 1
            g_Settei.Hyoji_ItemValue(ii) = lstHyoji(ii).Checked
        Next
        For ii As Integer = 0 To lstKinou.Count - 1
            g_Settei.Kinou_ItemValue(ii) = lstKinou(ii).Checked
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
