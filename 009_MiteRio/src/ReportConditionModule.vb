Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 契約明細表（LU04）の抜粋条件
'**              詳細設定（ItemOutputSearchForm）で OK した入力値をコントロール名ごとに
'**              持ち（m_Joken）、次に開いたときその値を戻す。
'*******************************************************************************
Public Module ReportConditionModule

    ''' <summary>詳細設定の入力値（コントロール名 → 値）</summary>
    Public Structure Joken
        ''' <summary>
        ''' Keyed by control Name alone, so two controls with the same Name in different containers
        ''' share one entry and the one read last wins.
        ''' </summary>
        Public Values As Dictionary(Of String, Object)

        Public Sub Initialize()
            ' Replaces any existing dictionary, dropping earlier values.
            Values = New Dictionary(Of String, Object)
        End Sub
    End Structure

    ''' <summary>コンテナ内の入力コントロールの値を PO_Joken に入れる</summary>
    Public Sub GetJoken(ByVal PI_Container As Control, ByRef PO_Joken As Joken)
        ' PO_Joken is ByRef so this lazy Initialize reaches the caller's copy of the structure.
        If PO_Joken.Values Is Nothing Then PO_Joken.Initialize()
        For Each ctl As Control In PI_Container.Controls
            ' The first matching Case wins; only controls that match none of the input types and
            ' have children are recursed into.
            Select Case True
                Case TypeOf ctl Is Ctl_GcColorNum
                    PO_Joken.Values(ctl.Name) = CType(ctl, Ctl_GcColorNum).Value
                Case TypeOf ctl Is Ctl_GcColorDate
                    PO_Joken.Values(ctl.Name) = CType(ctl, Ctl_GcColorDate).Value
                Case TypeOf ctl Is Ctl_GcColorCombo
                    ' The index is stored, -1 when nothing is chosen; ContractReportForm hides -1.
                    PO_Joken.Values(ctl.Name) = CType(ctl, Ctl_GcColorCombo).SelectedIndex
                Case TypeOf ctl Is CheckBox
                    PO_Joken.Values(ctl.Name) = CType(ctl, CheckBox).Checked
                Case TypeOf ctl Is GrapeCity.Win.Editors.GcTextBox
                    PO_Joken.Values(ctl.Name) = ctl.Text
                Case ctl.HasChildren
                    GetJoken(ctl, PO_Joken)
            End Select
        Next
    End Sub

    ''' <summary>PI_Joken の値をコンテナ内の入力コントロールに戻す</summary>
    Public Sub SetJoken(ByVal PI_Container As Control, ByVal PI_Joken As Joken)
        ' A Joken that was never initialized restores nothing.
        If PI_Joken.Values Is Nothing Then Exit Sub
        For Each ctl As Control In PI_Container.Controls
            ' Matching by Name comes first, so a container whose Name is a key is given the value
            ' instead of being searched.
            If PI_Joken.Values.ContainsKey(ctl.Name) Then
                Dim objValue As Object = PI_Joken.Values(ctl.Name)
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorNum
                        CType(ctl, Ctl_GcColorNum).Value = objValue
                    Case TypeOf ctl Is Ctl_GcColorDate
                        CType(ctl, Ctl_GcColorDate).Value = objValue
                    Case TypeOf ctl Is Ctl_GcColorCombo
                        ' Skipped when the stored index is not below the current item count, e.g.
                        ' 5 with 3 items; -1 passes and clears the selection.
                        If CInt(objValue) < CType(ctl, Ctl_GcColorCombo).Items.Count Then CType(ctl, Ctl_GcColorCombo).SelectedIndex = CInt(objValue)
                    Case TypeOf ctl Is CheckBox
                        CType(ctl, CheckBox).Checked = CBool(objValue)
                    Case Else
                        ' Any other control with a matching Name gets the value as text;
                        ' CStr(Nothing) is empty.
                        ctl.Text = CStr(objValue)
                End Select
            ElseIf ctl.HasChildren Then
                SetJoken(ctl, PI_Joken)
            End If
        Next
    End Sub

End Module
