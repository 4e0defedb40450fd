' Loads one contract record for editing or deletion, fills the screen from it, and decides which
' operations the screen still allows. ErrCheck_Edit_1 reads the record by m_Target.DATA_NO and
' clones it into m_KykNew. It copies header values into m_Target and the controls, then calls
' GetTokskStruct to fill m_Toksk, m_Seqsk and m_SimeYmdChkArgs, which feed the unit-price
' arguments and the later checks. ResetKjnDate then sets the reference date and recalculates
' totals when that date changes, while the mode checks clear flags in m_GamenKyoka and warn the
' user. The other helpers format numeric labels, build a contract header from a quote detail line,
' and show a contract picker.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Windows.Forms

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   画面名定数
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   画面処理モード
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   遷移前情報
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   データセットモジュールのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   契約データ
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   得意先構造体
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   請求先構造体
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   採番管理マスタデータ
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   変更前の値を保持するため項目毎の入力チェックで使用する値を保持
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   処理日付
    ''' </summary>
    ''' <remarks>画面起動時と起票日・契約日が変更された都度処理日付を採番に投げる
    '''          すべて数字形式で保持ex.20110531</remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   請求書発行されているか？
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   売上単価計算ロジック用の引数
    ''' </summary>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   契約データ入力チェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラー時フォーカス対象</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <param name="PI_IsQuickEdit">True:クイック入力、False:一括入力</param>
    ''' <returns>0:正常、15:該当なし、-255:エラー</returns>
    ''' <remarks></remarks>
    '---------------------------------------------------------------------------------------------------
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control _
                                   , ByRef PO_ErrMsg As String _
                                   , Optional ByVal PI_IsQuickEdit As Boolean = False) As Integer

        ' Starts as the failure code, so every Exit Try taken before the final assignment returns
        ' -255; only running through to the end of the Try block returns 0.
        Dim ret As Integer = -255
        Dim sts As Integer
        ' Set when DATA_NO lies outside the numbering range held in m_Saiban; each mode branch
        ' recomputes it from False before use.
        Dim bIsEviredSaiban As Boolean

        Try
            '----------------------
            ' 変数の初期化
            '----------------------
            PO_FocusCtl = Nothing
            ' Both outputs are reset first, so a focus target or message left over from an earlier
            ' call cannot be mistaken for this call's result.
            PO_ErrMsg = ""

            '-------------------
            ' 運用情報の取得
            '-------------------
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '-------------------------
            ' 契約Noの必須チェック
            '-------------------------
            If PI_IsQuickEdit = False Then
                ' Only bulk input requires a typed contract number; quick input loads by
                ' m_Target.DATA_NO and writes the number into the box afterwards.
                If txtKykNo.Text = "" Then
                    PO_FocusCtl = txtKykNo
                    PO_ErrMsg = "契約Noを入力して下さい。"
                    ' Leaves the Try with ret still -255, so the caller receives the focus target
                    ' and the message.
                    Exit Try
                End If
            End If

            '-------------------------
            ' データの読込み
            '-------------------------
            sts = m_clsKyk.GetOneDenpyo(m_Target.DATA_NO, m_KykOld, PO_ErrMsg, False, -1)
            ' Any nonzero status aborts the load. Only status 15 (not found) gets a message
            ' written here; for other statuses PO_ErrMsg stays as the read call left it.
            If sts <> 0 Then
                PO_FocusCtl = txtKykNo
                If sts = 15 Then
                    ' The wording depends on how the record was chosen. Quick input picked an
                    ' existing data number, so a miss means the slip was deleted and the DATA_NO
                    ' is shown; bulk input means the typed contract number does not exist.
                    If PI_IsQuickEdit = True Then
                        PO_ErrMsg = "指定された契約伝票は既に削除されています。" & vbCrLf & _
                                    "（契約データ　データNo[" & CStr(m_Target.DATA_NO) & "]）"
                    Else
                        PO_ErrMsg = "入力された契約Noは存在しません。"
                    End If
                End If

                Exit Try
            End If

            ' クイック入力の場合の設定
            If PI_IsQuickEdit = True Then
                ' Quick input shows the loaded record's contract number; clearing Modified keeps
                ' this programmatic fill from counting as a user edit.
                txtKykNo.Text = m_KykOld.KYK_NO
                txtKykNo.Modified = False
            End If

            '-------------------------------------------
            ' 契約データを画面表示用に複製に設定
            '-------------------------------------------
            m_KykNew = m_KykOld.Clone

            '-------------------------------------------
            ' 画面へ表示
            '-------------------------------------------
            ' ヘッダー部
            m_Target.TAX_PROC_FL = m_KykNew.TAX_PROC_FL                       ' 税金計算区分
            ' Header values are copied into m_Target because later steps read them from there: the
            ' tax flag drives ZeiType and the master comparison, and the quote number and SEQ feed
            ' MakeKykData_From_MitData.
            m_Target.MEMO = m_KykNew.MEMO                                   ' 備考
            m_Target.KYK_URI_TYPE_FL = m_KykNew.KYK_URI_TYPE_FL               ' 契約売上形態
            m_Target.MDATA_NO = m_KykNew.MDATA_NO                               ' 見積データNo
            m_Target.MMEI_SEQ = m_KykNew.MMEI_SEQ                               ' 見積明細SEQ

            ' Controls are filled from the clone m_KykNew, so m_KykOld keeps the values exactly as
            ' they were read.
            With m_KykNew
                txtMitNo.Text = .MIT_NO
                ' Each Modified flag is reset right after its Text is set, so the loaded values
                ' are not treated as user changes.
                txtMitNo.Modified = False

                ' A line number of 0 is shown as a blank label rather than "0".
                If .MIT_LINE_NO = 0 Then
                    lblMitLineNo.Text = ""
                Else
                    lblMitLineNo.Text = CStr(.MIT_LINE_NO)
                End If

                txtTokskCd.Text = .TOKSK_CD
                txtTokskCd.Modified = False
                txtTokskNm1.Text = .TOKSK_NM1
                txtTokskNm1.Modified = False
                txtTokskNm2.Text = .TOKSK_NM2
                txtTokskNm2.Modified = False

                ' 契約請求形態
                If .KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri Then
                    ' Only TeikiUri selects the first radio button; any other value of
                    ' KYK_URI_TYPE_FL, including an unset one, selects MaeSeiq.
                    radKykUriType_TeikiUri.Checked = True
                Else
                    radKykUriType_MaeSeiq.Checked = True
                End If

                ' 請求先
                lblSeqskCd.Text = .SEQSK_CD.Trim()

                ' 税金設定区分
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
            End With

            '-------------------------------------------
            ' 得意先・請求先構造体取得
            '-------------------------------------------
            sts = GetTokskStruct(m_KykNew.TOKSK_CD, m_KykNew.SEQSK_CD, MstDef.defFindSiyoKbn.All)
            ' The lookup uses defFindSiyoKbn.All, so a customer that is no longer in use still
            ' loads and can be checked below. Status 15 means the saved contract points to a
            ' customer code missing from the master, which is reported as a system error; other
            ' failures keep the message and any box GetTokskStruct already showed.
            If sts <> 0 Then
                PO_FocusCtl = txtKykNo
                If sts = 15 Then
                    ' システムエラー（本来あるはずの得意先データが無い）
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                "指定伝票の得意先コード（" & m_KykNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf & _
                                "処理を続行できません"
                End If

                Exit Try
            End If

            '-------------------------------------------
            ' 運用区分をデータの区分に変更
            '-------------------------------------------
            ' 得意先マスタの運用区分とデータの区分が異なる場合以下の処理を行う
            If m_Toksk.TAX_PROC_FL <> m_Target.TAX_PROC_FL Then
                Select Case m_Toksk.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                    Case FKDef.genmTaxProcFl.DenSoto
                    Case FKDef.genmTaxProcFl.DenUti
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                End Select
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                    Case FKDef.genmTaxProcFl.DenSoto
                    Case FKDef.genmTaxProcFl.DenUti
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                End Select
            End If

            '-------------------------------------------
            ' 売上単価計算ロジックの引数設定        # 20090409 #
            '-------------------------------------------
            With m_FK08UriTnkArg
                ' The price arguments come from the customer master, but the tax type comes from
                ' the record's own tax flag in m_Target, not from the master's flag.
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE

                ' Only DenUti maps to Komi. SeiqSoto, DenSoto, DenMeisaiSoto and any other value
                ' map to Nuki.
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If

                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TOKHIN_TANKA_KBN = gunyTOKHIN_TANKA_KBN
            End With


            '-------------------------------------------
            ' 画面処理日付初期値
            '-------------------------------------------
            ResetKjnDate(m_KykNew.DEN_YMD, m_KykNew.KYK_YMD)

            '-------------------------------------------
            ' ログ出力
            '-------------------------------------------
            Call FK01_WriteOpeLog("表示", "契約No: " & txtKykNo.Text & _
                                        ", 得意先コード: " & txtTokskCd.Text & _
                                        ", 契約日: " & m_KykNew.KYK_YMD)

            '--------------------------------------------------------
            ' モード別チェック
            '--------------------------------------------------------
            Select Case m_Mode
                ' Both edit modes share these checks. Every other mode falls to Case Else, whose
                ' messages refer to deletion.
                Case MyMode.Edit_1, MyMode.Edit_2
                    '-------------------------------------------
                    ' 編集権が無い場合はチェックしない
                    '-------------------------------------------
                    If m_Kengen.Edit = False Then
                        ' Without edit permission none of the checks run and no warning appears;
                        ' the record stays displayed and ret still becomes 0.
                        Exit Select
                    End If

                    '---------------------------------------------------------------
                    ' 採番管理マスタ
                    '---------------------------------------------------------------
                    bIsEviredSaiban = False
                    ' A MAX_NO of 0 is treated as having no upper bound, so only MIN_NO is tested.
                    ' Example: with MIN_NO 1000 and MAX_NO 1999, DATA_NO 2500 and 999 are both out
                    ' of range; with MAX_NO 0, 2500 is in range and 999 is out.
                    If m_Saiban.MAX_NO <> 0 Then
                        ' 採番管理マスタの番号範囲外の場合
                        If m_Saiban.MIN_NO > m_KykNew.DATA_NO OrElse m_Saiban.MAX_NO < m_KykNew.DATA_NO Then

                            bIsEviredSaiban = True
                        End If
                    Else
                        ' 採番管理マスタの最小番号のデータより小さい場合
                        If m_Saiban.MIN_NO > m_KykNew.DATA_NO Then

                            bIsEviredSaiban = True
                        End If

                    End If

                    ' Out of range, the screen loses value editing, row add, row delete and DB
                    ' update, but the record stays displayed. In quick input the form is shown
                    ' first so the warning appears over it. None of these checks makes the
                    ' function fail.
                    If bIsEviredSaiban Then
                        ' 採番管理マスタの番号範囲外
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .DbKousin = False
                        End With
                        ' クイック入力の場合強制的に画面を前面に表示
                        If PI_IsQuickEdit Then Me.Show()
                        '-------------------------------------------
                        '編集する伝票は、採番管理マスタで定義されている
                        'データ番号範囲外です。
                        'このマスタデータは、編集出来ません。
                        '-------------------------------------------
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" + vbCrLf + vbCrLf + _
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" + vbCrLf + _
                                        "　拠点間で採番範囲が重複しないように設定されています。）", _
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    '-----------------------------------------------------------------------
                    ' 得意先使用区分は「使用する」になっているか？
                    '-----------------------------------------------------------------------
                    If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' A customer whose SIYO_KBN is anything other than SiyoOn gets the same
                        ' full lock as an out-of-range number. Several checks can fire in one
                        ' call, each with its own warning.
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .DbKousin = False
                        End With
                        ' クイック入力の場合強制的に画面を前面に表示
                        If PI_IsQuickEdit Then Me.Show()
                        '-------------------------------------------
                        '指定データの得意先使用区分は使用するになっていないため、修正は出来ません。
                        '-------------------------------------------
                        MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If


                    '-------------------------------------------
                    ' 請求確定済み判定
                    '-------------------------------------------
                    Dim strTmpErrMsg As String = ""

                    ' A status of 100 from Check_SeiqKakutei for the record's closing date means
                    ' billing is already confirmed. In the edit modes this only warns and leaves
                    ' m_GamenKyoka unchanged; strTmpErrMsg is not read afterwards.
                    sts = Check_SeiqKakutei(m_KykNew.SIME_YMD, strTmpErrMsg)

                    ' データが存在した場合、エラー
                    If sts = 100 Then
                        ' クイック入力の場合強制的に画面を前面に表示
                        If PI_IsQuickEdit Then Me.Show()
                        MessageBox.Show("請求確定済みのため、請求にかかわる項目の変更はできません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                ' This is the deletion path. It repeats the range and customer checks and adds the
                ' sales and billing checks, each fully locking the screen except the range check.
                Case Else
                    '---------------------------------------------------------------
                    ' 採番管理マスタ
                    '---------------------------------------------------------------
                    bIsEviredSaiban = False
                    If m_Saiban.MAX_NO <> 0 Then
                        ' 採番管理マスタの番号範囲外の場合
                        If m_Saiban.MIN_NO > m_KykNew.DATA_NO OrElse m_Saiban.MAX_NO < m_KykNew.DATA_NO Then

                            bIsEviredSaiban = True
                        End If
                    Else
                        ' 採番管理マスタの最小番号のデータより小さい場合
                        If m_Saiban.MIN_NO > m_KykNew.DATA_NO Then

                            bIsEviredSaiban = True
                        End If

                    End If

                    ' Here only DbKousin is cleared, so value editing and row flags keep their
                    ' current state. Unlike the other warnings in this branch, the form is not
                    ' shown before this message box.
                    If bIsEviredSaiban Then
                        ' 採番管理マスタの番号範囲外
                        m_GamenKyoka.DbKousin = False
                        '-------------------------------------------
                        '削除する伝票は、採番管理マスタで定義されている
                        'データ番号範囲外です。
                        'このデータは、削除出来ません。
                        '-------------------------------------------
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" + vbCrLf + vbCrLf + _
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" + vbCrLf + _
                                        "　拠点間で採番範囲が重複しないように設定されています。）", _
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    '-----------------------------------------------------------------------
                    ' 得意先使用区分は「使用する」になっているか？
                    '-----------------------------------------------------------------------
                    If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .DbKousin = False
                        End With
                        ' クイック入力の場合強制的に画面を前面に表示
                        If PI_IsQuickEdit Then Me.Show()
                        '-------------------------------------------
                        '指定データの得意先使用区分は使用するになっていないため、削除は出来ません。
                        '-------------------------------------------
                        MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    '-------------------------------------------
                    ' 売上済みの予定があれば抹消は出来ない
                    '-------------------------------------------
                    If m_KykNew.ExistUriden = True Then
                        ' ExistUriden set on the record means some schedule already has sales
                        ' booked, so deletion is locked.
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .DbKousin = False
                        End With

                        ' クイック入力の場合強制的に画面を前面に表示
                        If PI_IsQuickEdit Then Me.Show()
                        MessageBox.Show("指定されたデータは、売上済みの予定があるため、削除できません。", _
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If


                    '-------------------------------------------
                    ' 請求確定済み判定
                    '-------------------------------------------
                    Dim strTmpErrMsg As String = ""

                    ' Confirmed billing blocks deletion by clearing all four flags, while the edit
                    ' branch only warns.
                    sts = Check_SeiqKakutei(m_KykNew.SIME_YMD, strTmpErrMsg)

                    ' データが存在した場合、エラー
                    If sts = 100 Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .DbKousin = False
                        End With

                        ' クイック入力の場合強制的に画面を前面に表示
                        If PI_IsQuickEdit Then Me.Show()
                        MessageBox.Show("請求確定済みのため削除できません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

            End Select

            ' This point is reached even when warnings locked the screen; those restrictions exist
            ' only in m_GamenKyoka, not in the return value.
            ret = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message ends with this
            ' form's type name and the method name below the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                       sf.GetMethod.Name

        Finally
        End Try

        ' Returns 0 on success, or -255 with PO_ErrMsg and possibly PO_FocusCtl set. A not-found
        ' customer also yields -255, because GetTokskStruct's 15 is turned into a message here.
        Return ret

    End Function

    '-------------------------------------------------------------------------------
    ' 数値型のラベルに数値を表示(マイナス値は赤に変更)
    '
    '   Parameter : PI_Label ... 対象のラベル
    '               PI_Value... 設定する値
    '   Return    : None
    '-------------------------------------------------------------------------------
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, _
                                    ByVal PI_Value As Object)

        ' A missing label is ignored, so callers can pass an optional label without testing it.
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            ' マイナス値は赤で表示する
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' The text is cleared before the numeric test, so a non-numeric value never leaves the
            ' previous amount showing.
            .Text = ""
            ' 数値なら千区切り表示
            If IsNumeric(PI_Value) = True Then
                ' 粗利率
                If PI_Label.Name = lblArariRitu.Name Then
                    ' The label is matched by Name. CInt rounds half to even, so 12.5 shows "12%",
                    ' while -3.7 shows "-4%" in red.
                    .Text = CInt(PI_Value) & "%"
                    ' その他金額類
                Else
                    ' Other amounts get thousands separators and no decimals. Example: 1234567.6
                    ' shows "1,234,568", and -500 shows "-500" in red.
                    .Text = Format(CDec(PI_Value), "#,##0")
                End If
            End If

        End With

    End Sub

    '-------------------------------------------------------------------------------
    ' 画面処理日付情報を最新にする      # 20080316 #
    '
    '   Parameter : PI_DenYmd ..... 伝票起票日
    '               PI_KykYmd ..... 契約日
    '   Return    : None
    '-------------------------------------------------------------------------------
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, ByVal PI_KykYmd As String)

        ' Stays empty unless an exception occurs; Finally shows it only when it is filled.
        Dim strMsg As String = ""

        ' Set only when the chosen date differs from the one held in m_PreVal, which is the sole
        ' trigger for recalculation.
        Dim bIsChengedKjnYmd As Boolean = False

        Try
            '--------------------
            ' 初期処理
            '--------------------
            PI_DenYmd = PI_DenYmd.Trim()
            ' Both are trimmed so that whitespace-only dates count as empty in the tests below. A
            ' Nothing argument raises an exception here, which is caught and shown in a message
            ' box.
            PI_KykYmd = PI_KykYmd.Trim()

            '----------------------------------------------------------
            ' 売掛計上基準日をセット
            '----------------------------------------------------------
            With m_KjnDate
                ' The priority is contract date, then slip date, then the startup system date.
                ' Example: KykYmd "" and DenYmd "20110531" give TaxKjnYmd "20110531"; both empty
                ' give StartUpSysYmd.
                If PI_KykYmd <> "" Then
                    .TaxKjnYmd = PI_KykYmd
                ElseIf PI_DenYmd <> "" Then
                    .TaxKjnYmd = PI_DenYmd
                Else
                    .TaxKjnYmd = .StartUpSysYmd
                End If

                ' m_PreVal remembers the last reference date, so repeated calls with the same
                ' dates skip the recalculation and only a real change runs RefreshTotal.
                If m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd Then
                    m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd
                    bIsChengedKjnYmd = True
                End If

            End With

            ' 処理日付が変わっていたら
            If bIsChengedKjnYmd = True Then

                ' 表示当該欄がある場合は再計算
                ' 但し伝票単位なので行番号は-1を渡す
                RefreshTotal(-1)
            End If

            ' Leaving here still runs Finally, which shows nothing because strMsg is empty on the
            ' normal path.
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
            Exit Sub

        Finally
            If strMsg <> "" Then
                ' The exception text is reported here because this Sub has no return value or
                ' message parameter for a caller to inspect.
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' 見積データを契約データに変換
    '
    '   Parameter : PI_MitData .... 見積データ
    '               PO_KykData .... 契約データ
    '               PO_ErrMsg ..... エラー内容
    '   Return    : 0：正常 , -255：エラー
    '-------------------------------------------------------------------------------
    Private Function MakeKykData_From_MitData(ByRef PI_MitData As CLS_D01_Mit.gtypMitHd _
                                             , ByRef PO_KykData As CLS_D45_Kyk.gtypKykHd _
                                             , ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the copy completes, so an exception while copying fields returns
        ' failure with PO_ErrMsg filled.
        Dim ret As Integer = -255

        ' Initialized before the search so that, when no detail matches m_Target.MMEI_SEQ, the
        ' item, quantity and price fields receive initial values instead of failing.
        Dim MitBd As CLS_D01_Mit.gtypMitBd = New CLS_D01_Mit.gtypMitBd

        Try

            ' 変数の初期化
            PO_ErrMsg = ""

            ' The output is reset first, so every field not assigned below, such as the contract
            ' number and dates, keeps its initial value.
            PO_KykData.Initialize()
            MitBd.Initialize()

            ' 該当の明細データを取得
            For i As Integer = 0 To PI_MitData.Bd.Count - 1
                ' The loop does not stop at a match, so if several details share the same MMEI_SEQ
                ' the last one wins.
                If PI_MitData.Bd(i).MMEI_SEQ = m_Target.MMEI_SEQ Then
                    MitBd = PI_MitData.Bd(i)
                End If
            Next

            ' Most header fields come from the quote header. MDATA_NO, MMEI_SEQ and TAX_PROC_FL
            ' come from m_Target and MIT_NO from the text box, so these must be set before this
            ' call.
            With PO_KykData
                .KAISYA_CD = PI_MitData.KAISYA_CD                       ' 会社コード
                .MDATA_NO = m_Target.MDATA_NO                              ' 見積データNo
                ' Trim then PadLeft(9) right-aligns the number in nine characters with spaces, for
                ' example "123" becomes six spaces followed by "123"; input longer than nine
                ' characters is left as is.
                .MIT_NO = txtMitNo.Text.Trim.PadLeft(9)                               ' 見積No
                .MMEI_SEQ = m_Target.MMEI_SEQ                              ' 見積明細SEQ
                .TOKSK_CD = PI_MitData.TOKSK_CD                         ' 得意先コード
                .TOKSK_NM1 = PI_MitData.TOKSK_NM1                        ' 得意先名称１
                .TOKSK_NM2 = PI_MitData.TOKSK_NM2                        ' 得意先名称２
                .TAX_PROC_FL = m_Target.TAX_PROC_FL                          ' 税金計算区分 # 20090920 add #
                .HIN_CD = MitBd.HIN_CD                      ' 品名コード
                .HIN_NM1 = MitBd.HIN_NM1                     ' 品名名称１
                .KIKAKU = MitBd.KIKAKU                         ' 規格
                .SUR = MitBd.SUR                             ' 数量
                .TANI_NM = MitBd.TANI_NM                       ' 単位名称
                .TANKA = MitBd.TANKA                          ' 単価
                .KIN = MitBd.KIN                             ' 金額
                .ZEIOFF = MitBd.ZEIOFF                         ' 税抜金額
                .KAZEI_CD = MitBd.KAZEI_CD                       ' 課税区分コード
                .GENTANKA = MitBd.GENTANKA                  ' 原単価 # 20090409 #
                .GEN_ZEIOFF = MitBd.GEN_ZEIOFF           ' 原価-抜  ==> 原単価 * 数量 # 20090616 # 20090409 #
                ' The tax rate and lump-sum tax are set to 0 whatever the quote held.
                .ZEIRIT = 0                            ' 税率                     # 20090920 #
                .IKKATUZEI = 0                         ' 対象金額に対する一括税金 # 20090920 #
                .TAN_CD = PI_MitData.TAN_CD                            ' 担当者コード
                .NOUNYU_CD = PI_MitData.NOUNYU_CD                       ' 納入先コード
                .NOUNYU_NM1 = PI_MitData.NOUNYU_NM1                      ' 納入先名称１
                .NOUNYU_NM2 = PI_MitData.NOUNYU_NM2                      ' 納入先名称２
                .POST_NO = PI_MitData.POST_NO                          ' 郵便番号
                .ADR1 = PI_MitData.ADR1                           ' 住所１
                .ADR2 = PI_MitData.ADR2                           ' 住所２
                .TELNO = PI_MitData.TELNO                          ' TEL番号
                .FAXNO = PI_MitData.FAXNO                          ' FAX番号
                .GOTANTOU = PI_MitData.GOTANTOU                       ' 御担当
                .KENMEI = PI_MitData.KENMEI                          ' 件名
                .BUSYO_CD = PI_MitData.BUSYO_CD                         ' 部署コード
                .BUSYO_NM = PI_MitData.BUSYO_NM                         ' 部署名称
                .TEKI_CD = PI_MitData.TEKI_CD                          ' 摘要コード
                .TEKI_NM1 = PI_MitData.TEKI_NM1                         ' 摘要名称１
                .TEKI_NM2 = PI_MitData.TEKI_NM2                         ' 摘要名称２
                .MEMO = PI_MitData.MEMO                             ' 備考
            End With

            ' 終了処理

            ret = 0
            ' ret is set just before this exit, so the function returns 0 with PO_ErrMsg empty.
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                       sf.GetMethod.Name

        Finally
        End Try

        Return ret

    End Function

    '-------------------------------------------------------------------------------
    ' 契約伝票一覧画面表示
    '
    '   Parameter : PI_DataLst -- 契約データリスト
    '               PO_SelIdx --- 選択されたインデックス
    '   Return    : 0:正常、-255:エラー
    '-------------------------------------------------------------------------------
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of CLS_D45_Kyk.gtypKykHd) _
                                      , ByRef PO_SelIdx As Integer) As Integer

        ' Stays -255 when the picker returns nonzero or an exception occurs; only a successful
        ' display sets 0.
        Dim ret As Integer = -255
        Dim strErrMsg As String = ""
        Dim stFK05ColStyles As FK05.gtypFK05ColStyles = Nothing
        Dim LstFK05Data As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        Dim stFK05Data As FK05.gtypFK05Data = Nothing


        Try
            '----------------------------------------------
            '初期処理
            '----------------------------------------------
            PO_SelIdx = 0

            ' グリッドの見せ方を設定
            stFK05ColStyles.Initialize()

            ' データNo
            stFK05ColStyles.FrozenColCnt = 3      ' 固定する列数-列
            ' The data-number column is Visible but has Width 0, so each row carries DATA_NO
            ' without showing it. FrozenColCnt 3 freezes this hidden column together with contract
            ' number and slip date.
            With stFK05ColStyles.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            ' 契約No
            With stFK05ColStyles.Col_1
                .Title = "契約No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            ' 起票日
            With stFK05ColStyles.Col_2
                .Title = "起票日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            ' 契約日付
            With stFK05ColStyles.Col_3
                .Title = "契約日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            ' 得意先名１
            With stFK05ColStyles.Col_4
                .Title = "得意先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            ' 見積No
            With stFK05ColStyles.Col_5
                .Title = "見積No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            ' 期間FROM
            With stFK05ColStyles.Col_6
                .Title = "期間FROM"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            ' 期間TO
            With stFK05ColStyles.Col_7
                .Title = "期間TO"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            ' 件名
            With stFK05ColStyles.Col_8
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With

            '----------------------------------------------
            ' 契約データを編集
            '----------------------------------------------
            With LstFK05Data
                .Clear()
                ' Rows are added in list order, one per contract, so the selected index lines up
                ' with the position in PI_DataLst. Dates are formatted by Com06_DayFmt and the
                ' period bounds by Com06_DayFmt2.
                For ii As Integer = 0 To PI_DataLst.Count - 1
                    ' The shared row variable is reset on every pass so no field carries over from
                    ' the previous contract.
                    stFK05Data.Initialize()
                    stFK05Data.Fld_0 = CStr(PI_DataLst(ii).DATA_NO)  'データNo
                    stFK05Data.Fld_1 = PI_DataLst(ii).KYK_NO
                    stFK05Data.Fld_2 = Com06.Com06_DayFmt(PI_DataLst(ii).DEN_YMD) ' 起票日付
                    stFK05Data.Fld_3 = Com06.Com06_DayFmt(PI_DataLst(ii).KYK_YMD) ' 契約日付
                    stFK05Data.Fld_4 = PI_DataLst(ii).TOKSK_NM1
                    stFK05Data.Fld_5 = PI_DataLst(ii).MIT_NO ' 見積No
                    stFK05Data.Fld_6 = Com06.Com06_DayFmt2(PI_DataLst(ii).KIKAN_YM_FROM)    ' 期間FROM
                    stFK05Data.Fld_7 = Com06.Com06_DayFmt2(PI_DataLst(ii).KIKAN_YM_TO) ' 期間TO
                    stFK05Data.Fld_8 = PI_DataLst(ii).KENMEI ' 件名

                    .Add(stFK05Data)

                Next
            End With

            '----------------------------------------------
            ' 契約伝票一覧表示
            '----------------------------------------------
            If FK05.ShowSansyo(Me, "伝票No", stFK05ColStyles, LstFK05Data, PO_SelIdx) <> 0 Then
                ' そもそも存在しない場合は参照に来た時点で弾かれる
                Exit Try
            End If

            ' A nonzero result from the picker leaves ret at -255 without a message, since
            ' strErrMsg is filled only by the Catch block.
            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name

        Finally
            ' Only an exception fills strErrMsg, so the box appears for unexpected errors and not
            ' for a cancelled or failed selection.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret

    End Function


    '-------------------------------------------------------------------------------
    ' 得意先構造体取得
    '
    '   Parameter : PI_TokskCd ... 得意先コード
    '               PI_SeqskCd ... 請求先コード
    '               PI_FindSiyoKbn ... 使用区分
    '   Return    : 0:正常、15:該当なし、-255:エラー
    '-------------------------------------------------------------------------------
    Private Function GetTokskStruct(ByVal PI_TokskCd As String, _
                                    ByVal PI_SeqskCd As String, _
                                    Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer

        ' The return codes are 0 on success, 15 only when the customer itself is not found, and
        ' -255 otherwise, including a missing billing record.
        Dim ret As Integer = -255
        Dim sts As Integer
        Dim strErrMsg As String = ""

        Try

            '-------------------------------------------------------
            ' 引数初期化
            '-------------------------------------------------------
            m_Toksk.Initialize(False)
            ' All three are reset before the lookup, so after a failure they hold initial values
            ' rather than the previous customer's data.
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize(False)

            '-------------------------------------------------------
            ' 得意先コードから得意先情報を取得
            '-------------------------------------------------------
            sts = m_clsToksk.GetOneToksk(PI_TokskCd, strErrMsg, PI_FindSiyoKbn)
            ' On success the customer is copied from myData before any second lookup, because a
            ' later GetOneToksk call for the billing code can replace myData.
            If sts = 0 Then
                m_Toksk = m_clsToksk.myData
            Else
                If sts = 15 Then
                    ' Any nonzero status other than 15 leaves ret at -255. A message the lookup
                    ' wrote into strErrMsg is shown by Finally.
                    ret = 15
                End If
                Exit Try
            End If

            '----------------------------------------------------------------------
            ' 請求先
            '----------------------------------------------------------------------
            If PI_SeqskCd.Trim() = "" Then
                ' 得意先の親を請求先に設定
                m_Seqsk = m_clsToksk.OyaData
            ElseIf PI_SeqskCd.Trim() = PI_TokskCd.Trim() Then
                ' 自身が請求先の時自己セット
                m_Seqsk = m_Toksk
            ElseIf PI_SeqskCd.Trim() = m_Toksk.SEQSK_CD.Trim() Then
                ' 得意先マスタの請求先と一致する場合は得意先の親を設定
                m_Seqsk = m_clsToksk.OyaData
            Else
                ' 請求先コードから請求先情報を取得
                sts = m_clsToksk.GetOneToksk(PI_SeqskCd, strErrMsg, MstDef.defFindSiyoKbn.All)
                ' Reached only for a non-blank billing code that differs from both the customer
                ' code and the customer's own SEQSK_CD. Earlier branches use OyaData for a blank
                ' or matching master code and the customer itself for a self-billing code.
                If sts = 0 Then
                    m_Seqsk = m_clsToksk.myData
                Else
                    ' A missing billing record gives -255, not 15, with a system-error message
                    ' shown in Finally. ErrCheck_Edit_1 then aborts without a message of its own.
                    If sts = 15 Then
                        strErrMsg = "システムエラーです。" & vbCrLf & _
                                    "処理対象の売上データの請求先のマスタのデータが削除されています。"
                    End If
                    Exit Try
                End If
            End If

            ' 請求書発行有無チェック構造体に請求先情報を渡す
            With m_SimeYmdChkArgs
                ' Copies the billing party's closing and collection settings for the billing
                ' checks. Closing days are padded to two digits, so 5 becomes "05" and 31 stays
                ' "31". Index 0 of KAISYU holds the TUDO fields, with no SIME_YMD(0); in KET,
                ' index 0 is CHUKET and index 1 is HONKET.
                .SIME_TYPE = m_Seqsk.SIME_TYPE
                .KAISYU_CD(0) = Trim(m_Seqsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Seqsk.KAISYU_NM_TUDO)
                .SIME_YMD(1) = CStr(m_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Seqsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Seqsk.KAISYU_NM1)
                .SIME_YMD(2) = CStr(m_Seqsk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(m_Seqsk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(m_Seqsk.KAISYU_NM2)
                .SIME_YMD(3) = CStr(m_Seqsk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(m_Seqsk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(m_Seqsk.KAISYU_NM3)
                .KET_MD(0) = Trim(m_Seqsk.CHUKET_MD)
                .KET_KAISYU_CD(0) = Trim(m_Seqsk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(0) = Trim(m_Seqsk.CHUKET_KAISYU_NM)
                .KET_MD(1) = Trim(m_Seqsk.HONKET_MD)
                .KET_KAISYU_CD(1) = Trim(m_Seqsk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(1) = Trim(m_Seqsk.HONKET_KAISYU_NM)
            End With

            ret = 0
            ' Success leaves strErrMsg as the last lookup left it, so Finally can still show a
            ' message here when that lookup wrote one.
            Exit Try

        Catch ex As Exception

            ' Frame 0 names this method, so the shown message identifies the form type and
            ' GetTokskStruct.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                       sf.GetMethod.Name

        Finally
            ' Errors are shown here instead of being returned, so ErrCheck_Edit_1 gets only the
            ' status and must write its own text for status 15.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' m_Toksk, m_Seqsk and m_SimeYmdChkArgs hold the loaded values only when this returns 0.
        Return ret

    End Function


End Class
End Namespace
