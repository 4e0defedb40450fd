' Holds the contract-slip form's display and function settings, a few header-field rules, and the
' move to the previous or next contract. Visibility, function and font settings are read from the
' usage-info store into g_Settei, applied to the form, and written back key by key, with values
' stored as "1" or "0". MoveDenpyo finds the neighbouring contract number with SQL, loads its
' header through m_clsKyk, fills the header controls, records the loaded header in m_Target, and
' then switches the spread mode. Each method catches its own exceptions and reports them once,
' from its Finally block.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Imports System.Reflection
Imports System.Text

Imports FarPoint.Win.SpreadJ
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win


Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "定数・変数"
    Private Structure typGamenKyoka
        Public EditValue As Boolean
        Public RowAdd As Boolean
        Public RowDel As Boolean
        Public DbKousin As Boolean

        ''' <summary>
        ''' Sets all four flags to True, so a fresh instance allows editing values, adding rows,
        ''' deleting rows and updating the database.
        ''' </summary>
        Public Sub Initialize()
            Me.EditValue = True
            Me.RowAdd = True
            Me.RowDel = True
            Me.DbKousin = True
        End Sub
    End Structure
    Private Structure typBdTotal
        Public LineCnt As Integer
        Public GEN_ZEIOFF As Decimal
        Public KIN As Decimal

        ''' <summary>
        ''' Resets the row count and both amount totals to zero.
        ''' </summary>
        Public Sub Initialize()
            Me.LineCnt = 0
            Me.GEN_ZEIOFF = 0
            Me.KIN = 0
        End Sub
    End Structure

    Private Structure typTarget
        Public DATA_NO As Integer
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public MEMO As String
        Public KYK_URI_TYPE_FL As FKDef.genmKykUriTypeFl
        Public MDATA_NO As Integer
        Public MMEI_SEQ As Integer

        ''' <summary>
        ''' Resets to the zero/empty state, with the tax and sales-type fields set to the SeiqSoto
        ''' and TeikiUri members.
        ''' </summary>
        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.MEMO = ""
            Me.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri
            Me.MDATA_NO = 0
            Me.MMEI_SEQ = 0
        End Sub

        ''' <summary>
        ''' KYK_URI_TYPE_FL is not copied and keeps its previous value; MoveDenpyo sets it
        ''' separately from the loaded header.
        ''' </summary>
        Public Sub Copy_FromHd(ByRef PI_kykHd As CLS_D45_Kyk.gtypKykHd)
            Me.DATA_NO = PI_kykHd.DATA_NO
            Me.TAX_PROC_FL = PI_kykHd.TAX_PROC_FL
            Me.MEMO = PI_kykHd.MEMO
            Me.MDATA_NO = PI_kykHd.MDATA_NO
            Me.MMEI_SEQ = PI_kykHd.MMEI_SEQ
        End Sub
    End Structure

    Private Structure typKjnDate
        Public StartUpSysYmd As String '起動時システム年月日
        Public TaxKjnYmd As String '計上日付（税用年月日）
        Public DefaultDenYmd As String '既定伝票日付
        ''' <summary>
        ''' Clears only TaxKjnYmd and DefaultDenYmd; StartUpSysYmd keeps whatever value it already
        ''' had.
        ''' </summary>
        Public Sub Initialize()
            Me.TaxKjnYmd = ""
            Me.DefaultDenYmd = ""
        End Sub
    End Structure

    Partial Private Structure typPreVal
        Dim TaxKjnYmd As String
    End Structure
#End Region

#Region " 設定画面からの読込、保存 表示関連"
    ''' <summary>
    ''' Applies g_Settei.Hyoji_ItemValue by index: indexes 0 to 9 each show or hide a fixed group of
    ''' controls. Every item, including any index past 9, is also written to the usage-info store.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()
        Dim WK_ERR_STR As String = ""
        Try
            Dim ctl As Control
            With g_Settei
                For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                    Dim PI_Value As Boolean = .Hyoji_ItemValue(i)
                    ctl = Nothing
                    Select Case i
                        Case 0 '見出し.印
                            Me.lblGotantou_Title.Visible = PI_Value
                            Me.lblGotantou_Sama.Visible = PI_Value
                            Me.txtGotantou.Visible = PI_Value
                            ctl = Me.lblGotantou_Title
                        Case 1 '見出し.納入先
                            Me.lblNounyu_Title.Visible = PI_Value
                            Me.txtNounyuCd.Visible = PI_Value
                            Me.txtNounyuNm1.Visible = PI_Value
                            Me.txtNounyuNm2.Visible = PI_Value
                            ctl = Me.lblNounyu_Title
                        Case 2 '見出し.TEL/FAX
                            Me.lblTelFaxNo_Title.Visible = PI_Value
                            Me.txtTelNo.Visible = PI_Value
                            Me.txtFaxNo.Visible = PI_Value
                            ctl = Me.lblTelFaxNo_Title
                        Case 3 '見出し.住所
                            Me.lblAdr_Title.Visible = PI_Value
                            Me.txtPostNo.Visible = PI_Value
                            Me.txtAdr1.Visible = PI_Value
                            Me.txtAdr2.Visible = PI_Value
                            ctl = Me.lblAdr_Title
                        Case 4 '見出し.部署
                            Me.lblBusyo_Title.Visible = PI_Value
                            Me.txtBusyoCd.Visible = PI_Value
                            Me.txtBusyoNm.Visible = PI_Value
                            ctl = Me.lblBusyo_Title
                        Case 5 '見出し.地区
                            Me.lblTiku_Title.Visible = PI_Value
                            Me.txtTikuCd.Visible = PI_Value
                            Me.lblTikuNm.Visible = PI_Value
                            ctl = Me.lblTiku_Title
                        Case 6 '見出し.工事名
                            Me.lblKenmei_Title.Visible = PI_Value
                            Me.txtKenmei.Visible = PI_Value
                            ctl = Me.lblKenmei_Title
                        Case 7 '見出し.特積伝票区分
                            Me.lblTokskTno_Title.Visible = PI_Value
                            Me.txtTokskTno.Visible = PI_Value
                            ctl = Me.lblTokskTno_Title
                        Case 8 '見出し.摘要
                            Me.lblTekiyou_Title.Visible = PI_Value
                            Me.txtTekiCd.Visible = PI_Value
                            Me.txtTekiNm1.Visible = PI_Value
                            Me.txtTekiNm2.Visible = PI_Value
                            ctl = Me.lblTekiyou_Title
                        Case 9 '明細.メモ
                            Me.btnMemo.Visible = PI_Value
                            Me.lblMemo.Visible = PI_Value
                            ctl = Me.btnMemo
                    End Select
                    ' ctl is the group's title label or button. Showing the group also shows its
                    ' parent container, but hiding the group never hides the parent.
                    If ctl IsNot Nothing Then
                        If PI_Value Then ctl.Parent.Visible = True
                    End If
                    Dim WK_ITEM As String = .Hyoji_ItemName(i)
                    ' When per-operator display settings are enabled, the value is stored under
                    ' the operator code; otherwise it goes under the shared code "9999".
                    ' ReadUnyo_Settei reads from the same place.
                    If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                        FK01_WriteUnyoInfo("D45", gstrInpMan, WK_ITEM, If(PI_Value, "1", "0"), "", True, True)
                    Else
                        FK01_WriteUnyoInfo("D45", "9999", WK_ITEM, If(PI_Value, "1", "0"), "", True, True)
                    End If
                Next

                ' Each record spans DanSuu spread rows, so this visits only the first row of each
                ' record. For example, with DanSuu 2 it visits rows 0, 2, 4 and so on, letting
                ' cell states follow the new visibility.
                For i As Integer = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                    SpdSetCellState_OneLine(i)
                Next
            End With
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method that failed.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_STR = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the display items, function items are always stored under the current operator code,
    ''' which is where ReadUnyo_Settei reads them from.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()
        Dim WK_ERR_STR As String = ""
        Try
            With g_Settei
                For i As Integer = 0 To .Kinou_ItemName.Count - 1
                    Dim PI_Value As Boolean = .Kinou_ItemValue(i)
                    Dim WK_ITEM As String = .Kinou_ItemName(i)
                    FK01_WriteUnyoInfo("D45", gstrInpMan, WK_ITEM, If(PI_Value, "1", "0"), "", True, True)
                Next

            End With
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_STR = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '明細行文字サイズ変更
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Dim WK_ERR_STR As String = ""
        Try
            ' Ends any open cell edit and puts the active cell on the current row's first field
            ' column before the font changes.
            Me.HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
            Dim WK_Font As Font = Me.Font
            ' Keeps the font family and replaces only the size. The size actually applied is what
            ' gets stored under FormFontSize.
            Me.Font = New Font(WK_Font.Name, PI_fontSize)
            FK01_WriteUnyoInfo("D45", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_STR = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '明細列幅のクリア
    Private Sub SetspdWidthClear()
        Dim WK_ERR_STR As String = ""
        Try
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The flag is cleared before the saved widths are blanked to an empty string in the
            ' program's ini file. The message asks the user to reopen the screen for the default
            ' widths to take effect.
            m_saveSpdWidth = False
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_STR = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads saved settings into g_Settei in two passes. The first pass fills the display items
    ''' from the same operator or "9999" source that ChangeFromSettei_Hyoji writes to. The second
    ''' pass always reads the operator's own entries for the font size and function items.
    ''' </summary>
    Private Sub ReadUnyo_Settei()
        Dim WK_ERR_STR As String = ""
        Dim WK_UnyoInfo As New List(Of gtypUnyoInfo)
        Try
            With g_Settei
                If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                    FK01_GetUnyoInfo("D45", gstrInpMan, "", WK_UnyoInfo, WK_ERR_STR)
                Else
                    FK01_GetUnyoInfo("D45", "9999", "", WK_UnyoInfo, WK_ERR_STR)
                End If
                For i As Integer = 0 To WK_UnyoInfo.Count - 1
                    Dim wkKey As String = WK_UnyoInfo(i).UNYO_KEY
                    ' Only the exact value "1" means True; any other stored value turns the item
                    ' off.
                    Dim wkValue As Boolean = WK_UnyoInfo(i).UNYO_VAL = "1"
                    For j As Integer = 0 To .Hyoji_ItemName.Count - 1
                        ' Keys that match no item name are ignored, and the first matching name
                        ' wins.
                        If wkKey = .Hyoji_ItemName(j) Then
                            .Hyoji_ItemValue(j) = wkValue
                            Exit For
                        End If
                    Next
                Next
                FK01_GetUnyoInfo("D45", gstrInpMan, "", WK_UnyoInfo, WK_ERR_STR)
                For i As Integer = 0 To WK_UnyoInfo.Count - 1
                    Dim wkKey As String = WK_UnyoInfo(i).UNYO_KEY
                    Dim wkValue As Boolean = WK_UnyoInfo(i).UNYO_VAL = "1"

                    ' FormFontSize holds a number rather than a flag, so it is converted with CSng
                    ' instead of being compared to "1".
                    If wkKey = "FormFontSize" Then
                        .FromFontSize = CSng(WK_UnyoInfo(i).UNYO_VAL)
                    Else
                        For j As Integer = 0 To .Kinou_ItemName.Count - 1
                            If wkKey = .Kinou_ItemName(j) Then
                                .Kinou_ItemValue(j) = wkValue
                                Exit For
                            End If
                        Next
                    End If
                Next
            End With
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_STR = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

#Region " 画面項目"


    Private Sub txtKeijoDD_Validated(sender As Object, e As EventArgs) Handles txtKeijoDD.Validated
        ' Only two-character entries are checked. Values from 01 to 27 and the value 99 are kept;
        ' any other value, such as "28", is cleared. Entries of other lengths are left as typed.
        If Me.txtKeijoDD.Text.Length = 2 Then
            If CInt(Me.txtKeijoDD.Text) >= 1 AndAlso CInt(Me.txtKeijoDD.Text) <= 27 Then
            ElseIf CInt(Me.txtKeijoDD.Text) <> 99 Then
                'ダメ
                Me.txtKeijoDD.Text = ""
            End If
        End If
    End Sub

    Private Sub chkChangeSeiq_CheckedChanged(sender As Object, e As EventArgs) Handles chkChangeSeiq.CheckedChanged
        If chkChangeSeiq.Checked Then
            Call SetSeiqItemEnabled(True)
        Else
            ' Unchecking while editing an advance-billing contract puts back the header saved in
            ' m_KykOld, discarding edits, and locks the billing items again. In other modes,
            ' unchecking changes nothing.
            If (m_Mode = MyMode.Edit_2) AndAlso (m_KykNew.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq) Then
                Call SetHd_FromStruct(m_KykOld, False)
                Call SetSeiqItemEnabled(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Date fields are disabled, while the item, quantity, price, amount and tax fields become
    ''' read-only. The tax-class combo box is disabled instead.
    ''' </summary>
    Private Sub SetSeiqItemEnabled(ByVal PI_Enabled As Boolean)
        '請求項目
        Me.txtKykYmd.Enabled = PI_Enabled
        Me.txtKikanYmFrom.Enabled = PI_Enabled
        Me.txtKikanYmTo.Enabled = PI_Enabled
        Me.txtSimeYmd.Enabled = PI_Enabled

        txtHinCd.ReadOnly = Not PI_Enabled
        txtHinNm1.ReadOnly = Not PI_Enabled
        txtKikaku.ReadOnly = Not PI_Enabled
        txtSur.ReadOnly = Not PI_Enabled
        cboTaniNm.ReadOnly = Not PI_Enabled
        txtTanka.ReadOnly = Not PI_Enabled
        txtKin.ReadOnly = Not PI_Enabled
        Me.cboKazei.Enabled = PI_Enabled
        txtZei.ReadOnly = Not PI_Enabled

    End Sub

    ''' <summary>
    ''' Decides whether billing items may be changed. Outside Edit_2, for the type-0 sales type, or
    ''' with no closing date, they are editable and the checkbox is hidden. If billing is confirmed
    ''' up to or past the closing date, they are locked with no way to unlock them. If the closing
    ''' date is not after the billing close date, they start locked, but the checkbox is shown so
    ''' the user can unlock them. Otherwise they are editable.
    ''' </summary>
    Private Sub Hyoji_chkChangeSeiq(ByVal PI_Mode As MyMode)
        If PI_Mode <> MyMode.Edit_2 _
        OrElse m_KykNew.KYK_URI_TYPE_FL = 0 _
        OrElse m_KykNew.SIME_YMD.Trim = "" Then
            Me.chkChangeSeiq.Visible = False
            ' Setting Checked raises CheckedChanged when the value actually changes, so the
            ' handler above can run before the explicit SetSeiqItemEnabled call that follows.
            Me.chkChangeSeiq.Checked = True
            Call SetSeiqItemEnabled(True)  '請求項目を有効
        ElseIf m_Seqsk.SEIQ_KAKUTEI_YMD.Trim <> "" _
        AndAlso m_KykNew.SIME_YMD <= m_Seqsk.SEIQ_KAKUTEI_YMD Then
            '請求確定がある場合は、◎請求変更が不可なため、請求項目を無効に
            Me.chkChangeSeiq.Visible = False
            Me.chkChangeSeiq.Checked = False
            Call SetSeiqItemEnabled(False)  '請求項目を無効
        ElseIf m_KykNew.SIME_YMD <= m_Seqsk.SEIQ_SIM_YMD Then
            Me.chkChangeSeiq.Visible = True
            Me.chkChangeSeiq.BackColor = Color.Transparent
            Me.chkChangeSeiq.Checked = False
            Call SetSeiqItemEnabled(False)  '請求項目を無効
        Else
            Me.chkChangeSeiq.Visible = False
            Me.chkChangeSeiq.Checked = True
            Call SetSeiqItemEnabled(True)  '請求項目を有効
        End If
    End Sub

#End Region

#Region " 伝票移動"
    ''' <summary>
    ''' PI_ZengoFl 0 moves to the previous contract number; any other value moves to the next one.
    ''' </summary>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)
        Dim WK_ERR_STR As String = ""
        Dim WK_ERR_NUM As Integer
        Dim WK_DATA As New List(Of CLS_D45_Kyk.gtypKykHd)
        Dim SB As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim WK_IN_KYK_NO As String = ""  '再表示のときに画面上の情報をさがす為に使う
        Dim WK_KYK_NO As String = ""

        Try

            WK_IN_KYK_NO = Me.txtKykNo.Text
            ' An empty number becomes "999999999", so "previous" finds the highest contract number
            ' and "next" looks above it.
            If WK_IN_KYK_NO.Trim = "" Then
                WK_IN_KYK_NO = "999999999"
            End If
            If PI_ZengoFl = 0 Then
                'データの取得
                SB.Length = 0
                SB.AppendLine("SELECT ")
                SB.AppendLine("KYK_NO ")
                SB.AppendLine("FROM ")
                SB.AppendLine("D45_KYK_HD ")
                SB.AppendLine("WHERE ")
                ' The number is left-padded to nine characters so that string comparison follows
                ' numeric order. For example, "123" becomes six spaces followed by "123", which
                ' sorts after the padded "99". The descending order makes the first row the
                ' nearest lower number.
                SB.AppendLine("KYK_NO < '" & Com06_ForSql(WK_IN_KYK_NO.Trim.PadLeft(9), False) & "' AND ")
                SB.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                SB.AppendLine("ORDER BY ")
                SB.AppendLine("KYK_NO DESC ")
                ds = New DataSet
                Select Case gcnnMain.ExecuteAdapter(SB.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok
                        WK_KYK_NO = CStr(ds.Tables(0).Rows(0).Item("KYK_NO"))
                    ' Inv is treated as "no neighbouring contract". Exit Sub still runs the
                    ' Finally block, which shows the message.
                    Case Com01Def.Com01Err.Inv
                        WK_ERR_STR = "一番前の伝票です。"
                        Exit Sub
                    Case Else
                        WK_ERR_STR = "契約データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            Else
                SB.Length = 0
                SB.AppendLine("SELECT ")
                SB.AppendLine("KYK_NO ")
                SB.AppendLine("FROM ")
                SB.AppendLine("D45_KYK_HD ")
                SB.AppendLine("WHERE ")
                ' Same query as above, mirrored: a strictly higher number in ascending order, so
                ' row 0 is the nearest higher number.
                SB.AppendLine("KYK_NO > '" & Com06_ForSql(WK_IN_KYK_NO.Trim.PadLeft(9), False) & "' AND ")
                SB.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                SB.AppendLine("ORDER BY ")
                SB.AppendLine("KYK_NO ASC ")
                ds = New DataSet
                Select Case gcnnMain.ExecuteAdapter(SB.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok
                        WK_KYK_NO = CStr(ds.Tables(0).Rows(0).Item("KYK_NO"))
                    Case Com01Def.Com01Err.Inv
                        WK_ERR_STR = "一番後の伝票です。"
                        Exit Sub
                    Case Else
                        WK_ERR_STR = "契約データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            End If
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2, MyMode.Edit_1, MyMode.Edit_2
                    ' The discard confirmation appears only while btnF5 is enabled. Answering No
                    ' leaves both the mode and the screen unchanged, with no message.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    ' The mode is reset to the first step of edit or delete before loading, and
                    ' SubModeEdit_2 below then advances it.
                    m_Mode = MyMode.Edit_1
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1
            End Select

            With m_clsKyk.m_Joken
                ' Initializes the search conditions, then sets the range to a single contract
                ' number. Several header rows can still match; they come back newest first by slip
                ' date and data number.
                .Initialize()
                .KykNo_Fr = WK_KYK_NO
                .KykNo_To = WK_KYK_NO
                .OrderBy = "H.DEN_YMD DESC, H.DATA_NO DESC"
            End With
            WK_ERR_NUM = m_clsKyk.GetDenpyoLst(WK_DATA, WK_ERR_STR, True)
            If WK_ERR_NUM = 0 Then
                ' Index 0 is the newest match. When there are several matches, ShowSansyoForDenNo
                ' is given WK_No along with the list.
                Dim WK_No As Integer = 0
                If WK_DATA.Count > 1 Then
                    '表示したら、元の伝票をアクティブにする
                    ShowSansyoForDenNo(WK_DATA, WK_No)
                End If
                With WK_DATA(WK_No)
                    Me.txtKykNo.Text = .KYK_NO
                    Me.txtMitNo.Text = .MIT_NO
                    ' Modified is reset after each programmatic load so that loaded values do not
                    ' count as user edits.
                    CType(txtMitNo, GrapeCity.Win.Editors.EditBase).Modified = False
                    If .MIT_LINE_NO = 0 Then Me.lblMitLineNo.Text = "" Else Me.lblMitLineNo.Text = CStr(.MIT_LINE_NO)

                    Me.txtTokskCd.Text = .TOKSK_CD
                    CType(txtTokskCd, EditBase).Modified = False
                    Me.txtTokskNm1.Text = .TOKSK_NM1
                    CType(txtTokskNm1, EditBase).Modified = False
                    Me.txtTokskNm2.Text = .TOKSK_NM2
                    CType(txtTokskNm2, EditBase).Modified = False

                    Me.lblSeqskCd.Text = .SEQSK_CD
                    Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                    ' Type 0 selects the regular-sales button; any other value selects advance
                    ' billing.
                    Select Case .KYK_URI_TYPE_FL
                        Case 0
                            Me.radKykUriType_TeikiUri.Checked = True
                        Case Else
                            Me.radKykUriType_MaeSeiq.Checked = True
                    End Select
                End With
                ' m_Target keeps the identity, tax, memo and linkage fields of the header just
                ' loaded, for use after the move.
                With m_Target
                    .DATA_NO = WK_DATA(WK_No).DATA_NO
                    .TAX_PROC_FL = WK_DATA(WK_No).TAX_PROC_FL
                    .MEMO = WK_DATA(WK_No).MEMO
                    .KYK_URI_TYPE_FL = WK_DATA(WK_No).KYK_URI_TYPE_FL
                    .MDATA_NO = WK_DATA(WK_No).MDATA_NO
                    .MMEI_SEQ = WK_DATA(WK_No).MMEI_SEQ
                End With

            Else
                Call DenNo_Clear()
                ' Error number 15 clears the slip without a message (GetDenpyoLst leaves
                ' WK_ERR_STR empty). Any other error's WK_ERR_STR is shown once, by Finally.
            End If
            ' Both the success and failure paths end here: the number field is marked unchanged
            ' and the title is reset before the mode switch.
            Me.txtKykNo.Modified = False
            Me.lblDenNo_Title.Text = "契約No"

            ' Edit-type modes continue as Edit_2 and delete-type modes as Delete_2. Because the
            ' mode was reset above, one of these branches normally applies.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    'スプレッドをテーブルに限定しない状態にする
                    Call SubModeEdit_2(MyMode.Edit_2)
                Case MyMode.Delete_1, MyMode.Delete_2
                    'スプレッドをテーブルに限定しない状態にする
                    Call SubModeEdit_2(MyMode.Delete_2)

            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WK_ERR_STR = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If WK_ERR_STR <> "" Then
                MessageBox.Show(WK_ERR_STR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class

End Namespace
