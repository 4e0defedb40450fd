' Defines the grid column layout and the search options of the FRM_LU54_001 form, and keeps those
' options consistent with each other. The enmCol enum fixes each column's index: ten columns for
' the base slip, then nine for each of seven related slip kinds, with ListEnd as the count.
' Choosing one of four base radio buttons does four things: it relabels the slip number and date
' captions, sets which related-kind check boxes are enabled and ticked, and switches between the
' customer and supplier code boxes. WriteIni stores that radio choice and the check boxes under
' the form's name in the program INI file. A helper enables drag-drop on text boxes that show a
' reference button, even inside nested containers, and a full-width space typed in the slip number
' boxes is passed on as a Space key-down.
Option Strict Off
Option Explicit On

Imports VBReport
Imports GrapeCity.Win.Editors
Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナーで生成されたコード"

#End Region

#Region "メンバー変数・定数定義"

    '画面情報

#Region "区分定義(画面)"
    Private Enum enmSht
        Main = 0
    End Enum
#End Region


    '区分定義(INI参照を管理)
    Private Enum MyMode
        InitErr = 0     '初期化エラー
        Init = 1        '初期化
        Hyoji = 2       '一覧表示
    End Enum


#Region "列定義"
    ''' <summary>
    ''' Members carry no explicit values, so they count up from 0: KijunDataNo is 0 and KijunSur is
    ''' 9. Each following group of nine starts nine higher: RelayDataNo_Jyu is 10, _Uri 19, _Htu 28,
    ''' _Sir 37, _Kyk 46, _Syukko 55 and _Prd 64. Inserting or reordering a member shifts every
    ''' later index.
    ''' </summary>
    Private Enum enmCol
        KijunDataNo   'データ№
        GoukeiFl      '合計フラグ
        KijunDenNo    '基準の伝票
        KijunDenLineNo '行№
        KijunDenYmd    '基準日   
        NoukiYmd       '納期   
        KijunTokSirRm  '先方（発注先）
        KijunHinNm1    '品名   
        KijunZanSur
        KijunSur '数量      
        RelayDataNo_Jyu      ' データ番号
        RelayDenNo_Jyu
        RelayDenLineNo_Jyu
        RelayDenYmd_Jyu       '売上日 
        RelayDenTokSir_Jyu    ' 得意先
        RelayDenHinNm1_Jyu    ' 品名 
        RelayDenSur_Jyu       ' 数量
        RelayDenTanka_Jyu     '単価
        RelayDenKin_Jyu       '金額

        RelayDataNo_Uri      ' データ番号
        RelayDenNo_Uri
        RelayDenLineNo_Uri
        RelayDenYmd_Uri       '売上日 
        RelayDenTokSir_Uri    ' 得意先
        RelayDenHinNm1_Uri    ' 品名 
        RelayDenSur_Uri       ' 数量
        RelayDenTanka_Uri     '単価
        RelayDenKin_Uri       '金額

        RelayDataNo_Htu      ' データ番号
        RelayDenNo_Htu
        RelayDenLineNo_Htu
        RelayDenYmd_Htu       '売上日 
        RelayDenTokSir_Htu    ' 得意先
        RelayDenHinNm1_Htu    ' 品名 
        RelayDenSur_Htu       ' 数量
        RelayDenTanka_Htu     '単価
        RelayDenKin_Htu       '金額

        RelayDataNo_Sir      ' データ番号
        RelayDenNo_Sir
        RelayDenLineNo_Sir
        RelayDenYmd_Sir       '売上日 
        RelayDenTokSir_Sir    ' 得意先
        RelayDenHinNm1_Sir    ' 品名 
        RelayDenSur_Sir       ' 数量
        RelayDenTanka_Sir     '単価
        RelayDenKin_Sir       '金額

        RelayDataNo_Kyk      ' データ番号
        RelayDenNo_Kyk
        RelayDenLineNo_Kyk
        RelayDenYmd_Kyk       '売上日 
        RelayDenTokSir_Kyk    ' 得意先
        RelayDenHinNm1_Kyk    ' 品名 
        RelayDenSur_Kyk       ' 数量
        RelayDenTanka_Kyk     '単価
        RelayDenKin_Kyk       '金額

        RelayDataNo_Syukko      ' データ番号
        RelayDenNo_Syukko
        RelayDenLineNo_Syukko
        RelayDenYmd_Syukko       '売上日 
        RelayDenTokSir_Syukko    ' 得意先
        RelayDenHinNm1_Syukko    ' 品名 
        RelayDenSur_Syukko       ' 数量
        RelayDenTanka_Syukko     '単価
        RelayDenKin_Syukko       '金額

        RelayDataNo_Prd      ' データ番号
        RelayDenNo_Prd
        RelayDenLineNo_Prd
        RelayDenYmd_Prd       '売上日 
        RelayDenTokSir_Prd    ' 得意先
        RelayDenHinNm1_Prd    ' 品名 
        RelayDenSur_Prd       ' 数量
        RelayDenTanka_Prd     '単価
        RelayDenKin_Prd       '金額

        ''' <summary>
        ''' Evaluates to 73, one past the last column, so it can serve as the column count as long
        ''' as it stays last.
        ''' </summary>
        ListEnd     'この値が列挙の最大数
    End Enum
#End Region


#End Region


#Region "一覧表示"

    ''' <summary>
    ''' ini保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer

        Dim StrErr As String = ""
        ' Starts at -255 and becomes 0 only after every INI write has run without an exception, so
        ' any failure leaves -255 as the result.
        WriteIni = -255

        Try
            ' Select Case True runs the first Case whose radio button is checked. With none
            ' checked, no Kijun entry is written and the value already in the file stays.
            Select Case True
                Case radJyu.Checked
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Jyu")
                Case radUri.Checked
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Uri")
                Case radHtu.Checked
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Htu")
                Case radSir.Checked
                    Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Kijun", "Sir")
            End Select

            ' Each check box is stored as "1" or "0" under its own key in the section named by
            ' Me.Name. A check box without such a pair is not saved.
            If chkJyu.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayJyu", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayJyu", "0")
            End If
            If chkUri.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayUri", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayUri", "0")
            End If
            If chkHtu.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayHtu", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayHtu", "0")
            End If
            If chkSir.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelaySir", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelaySir", "0")
            End If
            If chkKyk.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayKyk", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayKyk", "0")
            End If
            If chkSyukko.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelaySyukko", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelaySyukko", "0")
            End If
            If chkPrd.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayPrd", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RelayPrd", "0")
            End If
            If chkHyoji_HdTokSir.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HdTokSir", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HdTokSir", "0")
            End If
            If chkHyoji_HinNm.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HinNm", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_HinNm", "0")
            End If
            If chkHyoji_LineNo.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_LineNo", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_LineNo", "0")
            End If
            If chkHyoji_Sur.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_Sur", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_Sur", "0")
            End If
            If chkHyoji_TankaKin.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_TankaKin", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Hyoji_TankaKin", "0")
            End If

            WriteIni = 0

        Catch ex As Exception
            Dim st As New StackTrace() '現在の呼び出し元を含まないスタックトレース
            ' Frame 0 of a StackTrace built here is WriteIni itself, so the message names this
            ' class and this method.
            Dim sf As StackFrame = st.GetFrame(0)
            StrErr = ex.Message + vbNewLine + vbNewLine _
                   + sf.GetMethod.ReflectedType.ToString + vbNewLine _
                   + sf.GetMethod.Name

        Finally
            ' The message box is shown from Finally, and only when the Catch filled StrErr. The
            ' function then returns -255 without rethrowing.
            If StrErr <> "" Then
                MessageBox.Show(StrErr, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' All four radio buttons share this handler, so it also runs for the button being unchecked.
    ''' It reads only the current Checked states, so repeated runs give the same result. The check
    ''' box matching the chosen base kind is always disabled and cleared.
    ''' </summary>
    Private Sub radJyuNoGokei_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSir.CheckedChanged, radHtu.CheckedChanged, radUri.CheckedChanged, radJyu.CheckedChanged
        ' Example: with radHtu chosen, chkJyu and chkSir end up ticked and chkPrd is enabled but
        ' clear. chkUri, chkKyk, chkHtu and chkSyukko end up disabled.
        If radJyu.Checked = True Then
            lblDenNo_Title.Text = "受注No"
            lblDenYmd_Title.Text = "受注日"
            chkJyu.Enabled = False
            chkJyu.Checked = False
            chkUri.Enabled = True
            chkUri.Checked = True
            chkKyk.Enabled = False
            chkKyk.Checked = False
            chkHtu.Enabled = True
            chkHtu.Checked = False
            chkSir.Enabled = True
            chkSir.Checked = False
            chkPrd.Enabled = True
            chkPrd.Checked = False
            chkSyukko.Enabled = True
            chkSyukko.Checked = False
            ' The slip number format depends on the base kind: "Aa9" for radJyu and radHtu, "9"
            ' for radUri and radSir.
            txtDenNoFr.Format = "Aa9"
            txtDenNoTo.Format = "Aa9"


        ElseIf radUri.Checked = True Then
            lblDenNo_Title.Text = "売上No"
            lblDenYmd_Title.Text = "売上日"
            chkJyu.Enabled = True
            chkJyu.Checked = True
            chkUri.Enabled = False
            chkUri.Checked = False
            chkKyk.Enabled = True
            chkKyk.Checked = False
            chkHtu.Enabled = False
            chkHtu.Checked = False
            chkSir.Enabled = True
            chkSir.Checked = False
            chkPrd.Enabled = False
            chkPrd.Checked = False
            chkSyukko.Enabled = False
            chkSyukko.Checked = False
            txtDenNoFr.Format = "9"
            txtDenNoTo.Format = "9"


        ElseIf radHtu.Checked = True Then
            lblDenNo_Title.Text = "発注No"
            lblDenYmd_Title.Text = "発注日"
            chkJyu.Enabled = True
            chkJyu.Checked = True
            chkUri.Enabled = False
            chkUri.Checked = False
            chkKyk.Enabled = False
            chkKyk.Checked = False
            chkHtu.Enabled = False
            chkHtu.Checked = False
            chkSir.Enabled = True
            chkSir.Checked = True
            chkPrd.Enabled = True
            chkPrd.Checked = False
            chkSyukko.Enabled = False
            chkSyukko.Checked = False
            txtDenNoFr.Format = "Aa9"
            txtDenNoTo.Format = "Aa9"


        Else
            lblDenNo_Title.Text = "仕入No"
            lblDenYmd_Title.Text = "仕入日"
            chkJyu.Enabled = True
            chkJyu.Checked = False
            chkUri.Enabled = True
            chkUri.Checked = False
            chkKyk.Enabled = False
            chkKyk.Checked = False
            chkHtu.Enabled = True
            chkHtu.Checked = True
            chkSir.Enabled = False
            chkSir.Checked = False
            chkPrd.Enabled = False
            chkPrd.Checked = False
            chkSyukko.Enabled = False
            chkSyukko.Checked = False
            txtDenNoFr.Format = "9"
            txtDenNoTo.Format = "9"

        End If


        ' Only one of the two partner code boxes stays editable: radHtu and radSir use the
        ' supplier box, while radJyu and radUri use the customer box. The other box is made
        ' read-only, dropped from the tab order and emptied, and CdCheck is run on the empty
        ' value. If no radio button is checked, neither case runs and both boxes keep their state.
        Select Case True
            Case radHtu.Checked, radSir.Checked
                txtTokskCd.ReadOnly = True
                txtTokskCd.TabStop = False
                txtTokskCd.Text = ""
                txtTokskCd.CdCheck()
                txtSirskCd.ReadOnly = False
                txtSirskCd.TabStop = True
            Case radJyu.Checked, radUri.Checked
                txtSirskCd.ReadOnly = True
                txtSirskCd.TabStop = False
                txtSirskCd.Text = ""
                txtSirskCd.CdCheck()
                txtTokskCd.ReadOnly = False
                txtTokskCd.TabStop = True
        End Select

        ' The range is cleared after every switch because the Format has just changed and the old
        ' numbers came from the previous base kind.
        txtDenNoFr.Text = ""
        txtDenNoTo.Text = ""

    End Sub

    ''' <summary>
    ''' ドロップ可能にする
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        ' Only direct children of each container are examined. Nesting is reached by recursion
        ' through Panel and GroupBox only, so controls inside other container types are not
        ' visited.
        For i As Integer = 0 To PI_Container.Length - 1

            For Each objChildCtrl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf objChildCtrl Is Ctl_GcColorText
                        ' The SideButtons count is checked before Item(0) is read, so a text box
                        ' with no side buttons is skipped instead of raising an error.
                        If DirectCast(objChildCtrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If DirectCast(objChildCtrl, Ctl_GcColorText).SideButtons.Item(0).Visible <> 0 Then
                                '参照ボタンが表示されていればDropイベントを発生させる
                                DirectCast(objChildCtrl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf objChildCtrl Is Panel, _
                         TypeOf objChildCtrl Is GroupBox
                        ' HasChildren skips empty containers, and the recursive call passes the
                        ' single child as a one-element ParamArray.
                        If objChildCtrl.HasChildren = True Then
                            '子コントロール再帰で初期化
                            InitChildCtrlAllowDrop(objChildCtrl)
                        End If
                End Select
            Next

        Next

    End Sub


#End Region

    Private Sub txtDenNoFr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDenNoFr.KeyPress, txtDenNoTo.KeyPress


        ' Compares against the full-width space character. A half-width space is not handled here
        ' and reaches the box as typed.
        If e.KeyChar = "　" Then
            ' Setting Handled keeps the full-width space out of the text. A synthetic Space
            ' KeyEventArgs then lets txtDenNo_KeyDown process it as a Space key.
            e.Handled = True
            Dim e2 As New KeyEventArgs(Keys.Space)

            ' The name check matches both boxes this handler is attached to, so each full-width
            ' space typed in either box is forwarded.
            Select Case DirectCast(sender, Control).Name
                Case txtDenNoFr.Name, txtDenNoTo.Name
                    txtDenNo_KeyDown(sender, e2)

            End Select

        End If

    End Sub

End Class
