' Shows a shared lookup form for received-order data and reads order header rows, current and
' history, into gtypFK03Jyu structures. ShowSansyo builds the form once and keeps it in
' m_SansyoForm. It shows the form modally, then reads the outcome from the shared m_SansyoInfo.
' EndSansyo closes and drops the form so that the next ShowSansyo builds a new one.
' GetOneDenpyoWithLog and GetDenpyoLstWithLog both run the query from MakeSqlRead through
' FK01.gcnnMain and map each row with SetToStruct. Results are 0 on success, 15 when the adapter
' returns Inv, 100 when nothing is selected, and -255 on error.
Option Strict Off
Option Explicit On

Public Module FK03Jyu

    ''' <summary>
    ''' Used as the caption of the error message box in ShowSansyo.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Jyu"

    ''' <summary>
    ''' One form instance is kept between calls: ShowSansyo reuses it while it is not Nothing, and
    ''' only EndSansyo or an error result in ShowSansyo sets it back to Nothing.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_JYU
    ''' <summary>
    ''' Shared between this module and the shown form: ShowSansyo resets it before showing the form
    ''' and reads IsSelected and SelLst after ShowDialog returns.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03JyuInfo

'-------------------------------------------------------------------------------
'　処理概要：一覧参照フォームを起動する
'　引数　 ：PI_OwnerForm:                  (I)  オーナーフォーム
'　　　 ：PO_SelLst:                     (O)  選択された一覧データ抜粋
'　　　 ：PI_CanMultiSelect：複数選択指定(I)  編集ボタンは複数選択の場合無効
'　戻り値 ：=0 :一覧を表示し、選択された場合
'　　　　　 ：>0 :一覧を表示したが、選択されなかった場合
'　　　　　 ：<0 :エラーが発生した場合.
'-------------------------------------------------------------------------------
    Public Function ShowSansyo( _
                ByRef PI_OwnerForm As Form, _
                ByRef PO_SelLst As List(Of gtypFK03Jyu), _
                Optional ByVal PI_InitialCond_SyukkaFl As genmFK03InitialCond_SyukkaFl = genmFK03InitialCond_SyukkaFl.Any, _
                Optional ByVal PI_InitialCond_JyuState As genmFK03JyuStateBit = genmFK03JyuStateBit.Any, _
                Optional ByVal PI_CanMultiSelect As Boolean = False, _
                Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False, _
                Optional ByVal PI_InitialCond_LogData As genmFK03JyuInitialCond_LogData = genmFK03JyuInitialCond_LogData.OutOfUse _
            ) As Integer

        Dim strErrMsg As String = ""
        ' Stays -255 on every path that does not set it: an exception, a form built with
        ' DialogResult Abort, or PO_SelLst being Nothing so that Clear throws.
        Dim intRtn As Integer = -255

        Try

            strErrMsg = ""
            ' The caller's list is emptied first, but on success the ByRef parameter is then
            ' replaced by m_SansyoInfo.SelLst rather than filled.
            PO_SelLst.Clear()

            ' Initialize gives SelLst a new list on every call, so a list returned by an earlier
            ' call is not changed by later selections.
            m_SansyoInfo.Initialize()

            '一覧参照フォームのインスタンス生成
            If m_SansyoForm Is Nothing Then

                'インスタンス生成
                Dim initialCond As New gtypFK03JyuInitialCond
                ' The initial conditions reach the form only when it is built here; while
                ' m_SansyoForm survives from an earlier call, the arguments of later calls are not
                ' applied.
                initialCond.Default_SyukkaFl = PI_InitialCond_SyukkaFl
                initialCond.Default_JyuState = PI_InitialCond_JyuState
                initialCond.CanMultiSelect = PI_CanMultiSelect
                initialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                initialCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_JYU(initialCond)
                ' A new form whose DialogResult is already Abort counts as a failure: intRtn stays
                ' -255, so Finally disposes it, and no message shows because strErrMsg is still
                ' empty.
                If m_SansyoForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    Exit Try
                End If
            End If
                'フォーム表示
                m_SansyoForm.ShowDialog(PI_OwnerForm)
                '閉じずに隠した参照画面から戻ったら呼出し元を使えるようにする（mono は隠しただけのモーダル画面の呼出し元を使用不可のまま残す）
                If PI_OwnerForm IsNot Nothing Then PI_OwnerForm.Enabled = True

                ' IsSelected is read after the dialog returns; it was reset to False by
                ' Initialize, so the form's handling of the dialog is the only thing in this flow
                ' that can turn it True.
                If m_SansyoInfo.IsSelected = True Then
                    'フォームでセットされた情報をPO_〜に出力する。
                    PO_SelLst = m_SansyoInfo.SelLst

                    intRtn = 0
                    Exit Try
                Else
                    ' 100 means the dialog was shown and closed without a selection; PO_SelLst is
                    ' left as the cleared caller list.
                    intRtn = 100
                    Exit Try
                End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the module type
            ' name and the method name.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With

        Finally

            'エラーならば、フォームを破棄
            If intRtn < 0 Then
                ' Runs only for results below zero. If m_SansyoForm is still Nothing, Dispose
                ' throws and the empty Catch hides it.
                Try
                    'フォームを破棄
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If

            'エラーがあればメッセージ表示
            If strErrMsg <> "" Then
                ' Shown only for exceptions; the Abort path and the 100 result return without a
                ' message.
                MessageBox.Show(strErrMsg, _
                                C_MODULE_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

'-------------------------------------------------------------------------------
'　処理概要：一覧参照フォームを起動する（承認状態を渡す呼出し。受注状態はすべて）
'　引数　 ：PI_ApprovalState: (I)  承認状態（すべて。画面に承認状態の条件はない）
'　　　 ：ほかは上の ShowSansyo と同じ
'-------------------------------------------------------------------------------
    Public Function ShowSansyo( _
                ByRef PI_OwnerForm As Form, _
                ByRef PO_SelLst As List(Of gtypFK03Jyu), _
                ByVal PI_InitialCond_SyukkaFl As genmFK03InitialCond_SyukkaFl, _
                ByVal PI_CanMultiSelect As Boolean, _
                ByVal PI_CanUseDenpyoHyouji As Boolean, _
                ByVal PI_InitialCond_LogData As genmFK03JyuInitialCond_LogData, _
                ByVal PI_ApprovalState As genmFK03JyuApprovalStateBit _
            ) As Integer

        ' PI_ApprovalState is not passed on. This overload always forwards genmFK03JyuStateBit.Any
        ' (15, all four state bits), so its result codes and side effects are those of the main
        ' ShowSansyo.
        Return ShowSansyo(PI_OwnerForm, PO_SelLst, PI_InitialCond_SyukkaFl, genmFK03JyuStateBit.Any, _
                          PI_CanMultiSelect, PI_CanUseDenpyoHyouji, PI_InitialCond_LogData)

    End Function

'-------------------------------------------------------------------------------
'　処理概要：一覧参照フォームを閉じる
'-------------------------------------------------------------------------------
    Public Sub EndSansyo()

        Try
            ' Does nothing when no form exists, so it can be called repeatedly; any exception from
            ' Close is swallowed.
            If m_SansyoForm IsNot Nothing Then
                ' Set before Close, so the flag is already True while the form runs its closing.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                ' Clearing the reference makes the next ShowSansyo build a new form with that
                ' call's initial conditions.
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception

        End Try

    End Sub

'-------------------------------------------------------------------------------
'　処理概要：データ番号で受注データ（履歴含む）を１件取得する
'-------------------------------------------------------------------------------
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, _
                                        ByRef PO_Struct As gtypFK03Jyu, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim enmRtn As Com01Def.Com01Err
        Dim wkDs As DataSet = Nothing
        Dim intRtn As Integer = -255
        Dim strSql As String

        Try

            PO_ErrMsg = ""

            ' An empty order number adds no JYU_NO filter, so only JDATA_NO and the company code
            ' narrow the query. PI_DataNo 0 adds no JDATA_NO filter either, and the first row of
            ' all the company's rows is returned.
            strSql = MakeSqlRead(PI_DataNo, "")

            wkDs = New DataSet
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strSql, wkDs, "")
            ' Ok falls through to the mapping. Inv returns 15 with no message, and any other
            ' result returns -255 with a message.
            Select Case enmRtn
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    intRtn = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "受注データ、受注履歴データの読み込みに失敗しました。"
                    Exit Try
            End Select

            ' Only the first row is used. The union can hold a current row and history rows for
            ' one JDATA_NO, and the ORDER BY decides which row wins. For example, if a history row
            ' has a later DEN_YMD than the current row, it is returned. With no rows, Rows(0)
            ' throws and the Catch returns -255 with the exception text.
            SetToStruct(wkDs.Tables(0).Rows(0), PO_Struct)

            intRtn = 0
            Exit Try

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With

        Finally
            Try
                ' The DataSet is disposed on every path, including Exit Try and exceptions; errors
                ' during disposal are ignored.
                If wkDs IsNot Nothing Then
                    wkDs.Dispose()
                    wkDs = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        Return intRtn

    End Function

'-------------------------------------------------------------------------------
'　処理概要：受注番号で受注データ（履歴含む）の一覧を取得する
'-------------------------------------------------------------------------------
    Public Function GetDenpyoLstWithLog(ByVal PI_JyuNo As String, _
                                        ByRef PO_DataList As List(Of gtypFK03Jyu), _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim enmRtn As Com01Def.Com01Err
        Dim wkDs As DataSet = Nothing
        Dim intRtn As Integer = -255
        Dim wkStruct As gtypFK03Jyu = Nothing
        Dim strSql As String
        Dim i As Integer

        Try

            PO_ErrMsg = ""

            ' A Nothing list is refused with a message and -255 before any query runs.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "受注データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared before the query, so on any failure after this point the caller gets an
            ' empty list rather than stale rows.
            PO_DataList.Clear()

            ' PI_DataNo 0 turns off the JDATA_NO filter. An empty PI_JyuNo turns off the JYU_NO
            ' filter, and all current and history rows for the company are then returned.
            strSql = MakeSqlRead(0, PI_JyuNo)

            wkDs = New DataSet
            enmRtn = FK01.gcnnMain.ExecuteAdapter(strSql, wkDs, "")
            Select Case enmRtn
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    intRtn = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "受注データ、受注履歴データの読み込みに失敗しました。"
                    Exit Try
            End Select

            With wkDs.Tables(0)
                ' wkStruct is a structure, so Add stores a copy, and refilling the same variable
                ' on the next pass does not change rows already added. The list keeps the query
                ' order: newest DEN_YMD first.
                For i = 0 To .Rows.Count - 1
                    SetToStruct(.Rows(i), wkStruct)
                    PO_DataList.Add(wkStruct)
                Next
            End With

            intRtn = 0
            Exit Try

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With

        Finally
            Try
                If wkDs IsNot Nothing Then
                    wkDs.Dispose()
                    wkDs = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        Return intRtn

    End Function

'-------------------------------------------------------------------------------
'　処理概要：受注データ（履歴含む）読込用SQLを作成する
'-------------------------------------------------------------------------------
    Private Function MakeSqlRead(ByVal PI_DataNo As Integer, ByVal PI_JyuNo As String) As String

        ' The query is one UNION ALL of the current header table and the history table. Both
        ' halves must list the same columns in the same order, because SetToStruct reads the
        ' combined rows by column name.
        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" JHA.* ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" (")
        sbSql.AppendLine("(")
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" JH.KAISYA_CD, ")
        sbSql.AppendLine(" JH.JDATA_NO, ")
        sbSql.AppendLine(" JH.JYU_NO, ")
        sbSql.AppendLine(" JH.SETL_YMD, ")
        sbSql.AppendLine(" JH.DEN_YMD, ")
        sbSql.AppendLine(" JH.NOUKI_YMD, ")
        sbSql.AppendLine(" JH.TIKU_CD, ")
        sbSql.AppendLine(" JH.TOKSK_TNO, ")
        sbSql.AppendLine(" JH.SEQSK_CD, ")
        sbSql.AppendLine(" JH.TOKSK_CD, ")
        sbSql.AppendLine(" JH.TOKSK_NM1, ")
        sbSql.AppendLine(" JH.TOKSK_NM2, ")
        sbSql.AppendLine(" JH.GOTANTOU, ")
        sbSql.AppendLine(" JH.GENKAKE_FL, ")
        sbSql.AppendLine(" JH.TAX_PROC_FL, ")
        sbSql.AppendLine(" JH.TAN_CD, ")
        sbSql.AppendLine(" JH.BUKA_CD, ")
        sbSql.AppendLine(" JH.JIGYOU_CD, ")
        sbSql.AppendLine(" JH.PROJ_CD, ")
        sbSql.AppendLine(" JH.KENMEI, ")
        sbSql.AppendLine(" JH.NOUNYU_CD, ")
        sbSql.AppendLine(" JH.NOUNYU_NM1, ")
        sbSql.AppendLine(" JH.NOUNYU_NM2, ")
        sbSql.AppendLine(" JH.POST_NO, ")
        sbSql.AppendLine(" JH.ADR1, ")
        sbSql.AppendLine(" JH.ADR2, ")
        sbSql.AppendLine(" JH.ADR3, ")
        sbSql.AppendLine(" JH.ADR4, ")
        sbSql.AppendLine(" JH.TELNO, ")
        sbSql.AppendLine(" JH.FAXNO, ")
        sbSql.AppendLine(" JH.NOUNYU_GOTANTOU, ")
        sbSql.AppendLine(" JH.BUSYO_CD, ")
        sbSql.AppendLine(" JH.BUSYO_NM, ")
        sbSql.AppendLine(" JH.JYU_STATE, ")
        sbSql.AppendLine(" JH.TEKI_CD, ")
        sbSql.AppendLine(" JH.TEKI_NM1, ")
        sbSql.AppendLine(" JH.TEKI_NM2, ")
        sbSql.AppendLine(" JH.TUKA_CD, ")
        sbSql.AppendLine(" JH.RATE, ")
        sbSql.AppendLine(" JH.SHIP_VIA, ")
        sbSql.AppendLine(" JH.VESSEL_NAME_TITLE, ")
        sbSql.AppendLine(" JH.VESSEL_NAME, ")
        sbSql.AppendLine(" JH.MEMO, ")
        sbSql.AppendLine(" JH.CHECK_FL, ")
        sbSql.AppendLine(" JH.DENHA_FL, ")
        sbSql.AppendLine(" JH.QUOTATION_FL, ")
        sbSql.AppendLine(" JH.ORD_CONF_FL, ")
        sbSql.AppendLine(" JH.PROF_INV_FL, ")
        sbSql.AppendLine(" JH.TRK_YMD, ")
        sbSql.AppendLine(" JH.MNT_YMD, ")
        sbSql.AppendLine(" JH.CHG_YMD, ")
        sbSql.AppendLine(" JH.INPMAN, ")
        sbSql.AppendLine(" JH.CNTER, ")
        ' Current rows get a constant LOG_FL of 0, which is the same value gtypFK03Jyu.Initialize
        ' uses, so current rows and history rows can be told apart after the union.
        sbSql.AppendLine(" 0 AS LOG_FL, ")
        ' ISNULL turns a missing master row from the LEFT JOIN into an empty string. Without it
        ' the column would be DBNull, and CStr in SetToStruct would throw.
        sbSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        sbSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sbSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" D06_JYU_HD AS JH ")
        sbSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        sbSql.AppendLine("  (JH.KAISYA_CD = TI.KAISYA_CD AND ")
        sbSql.AppendLine("   JH.TIKU_CD = TI.TIKU_CD) ")
        sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sbSql.AppendLine("  (JH.KAISYA_CD = TK.KAISYA_CD AND ")
        sbSql.AppendLine("   JH.TOKSK_CD = TK.TOKSK_CD) ")
        sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sbSql.AppendLine("  (JH.KAISYA_CD = TN.KAISYA_CD AND ")
        sbSql.AppendLine("   JH.TAN_CD = TN.TAN_CD) ")
        sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sbSql.AppendLine("  (JH.KAISYA_CD = JG.KAISYA_CD AND ")
        sbSql.AppendLine("   JH.JIGYOU_CD = JG.JIGYOU_CD) ")
        sbSql.AppendLine("WHERE ")
        ' Each optional condition ends with AND, and the company-code condition is always appended
        ' last to close the WHERE. Moving it or removing it would leave a dangling AND.
        If PI_DataNo <> 0 Then
            sbSql.AppendLine(" JH.JDATA_NO = " & CStr(PI_DataNo) & " AND ")
        End If
        If PI_JyuNo <> "" Then
            ' The order number is trimmed and left-padded with spaces to 9 characters, so "123"
            ' becomes six spaces followed by "123". SetToStruct trims stored numbers, so a value
            ' read back can be passed in again.
            sbSql.AppendLine(" JH.JYU_NO = '" & Com06.Com06_ForSql(PI_JyuNo.Trim().PadLeft(9), False) & "' AND ")
        End If
        ' The company code is always applied, so only rows of FK01.gstrKaiCd are returned.
        sbSql.AppendLine(" JH.KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' ")
        sbSql.AppendLine(")")
        sbSql.AppendLine(" UNION ALL ")
        sbSql.AppendLine("(")
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" JHL.KAISYA_CD, ")
        sbSql.AppendLine(" JHL.JDATA_NO, ")
        sbSql.AppendLine(" JHL.JYU_NO, ")
        sbSql.AppendLine(" JHL.SETL_YMD, ")
        sbSql.AppendLine(" JHL.DEN_YMD, ")
        sbSql.AppendLine(" JHL.NOUKI_YMD, ")
        sbSql.AppendLine(" JHL.TIKU_CD, ")
        sbSql.AppendLine(" JHL.TOKSK_TNO, ")
        sbSql.AppendLine(" JHL.SEQSK_CD, ")
        sbSql.AppendLine(" JHL.TOKSK_CD, ")
        sbSql.AppendLine(" JHL.TOKSK_NM1, ")
        sbSql.AppendLine(" JHL.TOKSK_NM2, ")
        sbSql.AppendLine(" JHL.GOTANTOU, ")
        sbSql.AppendLine(" JHL.GENKAKE_FL, ")
        sbSql.AppendLine(" JHL.TAX_PROC_FL, ")
        sbSql.AppendLine(" JHL.TAN_CD, ")
        sbSql.AppendLine(" JHL.BUKA_CD, ")
        sbSql.AppendLine(" JHL.JIGYOU_CD, ")
        sbSql.AppendLine(" JHL.PROJ_CD, ")
        sbSql.AppendLine(" JHL.KENMEI, ")
        sbSql.AppendLine(" JHL.NOUNYU_CD, ")
        sbSql.AppendLine(" JHL.NOUNYU_NM1, ")
        sbSql.AppendLine(" JHL.NOUNYU_NM2, ")
        sbSql.AppendLine(" JHL.POST_NO, ")
        sbSql.AppendLine(" JHL.ADR1, ")
        sbSql.AppendLine(" JHL.ADR2, ")
        sbSql.AppendLine(" JHL.ADR3, ")
        sbSql.AppendLine(" JHL.ADR4, ")
        sbSql.AppendLine(" JHL.TELNO, ")
        sbSql.AppendLine(" JHL.FAXNO, ")
        sbSql.AppendLine(" JHL.NOUNYU_GOTANTOU, ")
        sbSql.AppendLine(" JHL.BUSYO_CD, ")
        sbSql.AppendLine(" JHL.BUSYO_NM, ")
        sbSql.AppendLine(" JHL.JYU_STATE, ")
        sbSql.AppendLine(" JHL.TEKI_CD, ")
        sbSql.AppendLine(" JHL.TEKI_NM1, ")
        sbSql.AppendLine(" JHL.TEKI_NM2, ")
        sbSql.AppendLine(" JHL.TUKA_CD, ")
        sbSql.AppendLine(" JHL.RATE, ")
        sbSql.AppendLine(" JHL.SHIP_VIA, ")
        sbSql.AppendLine(" JHL.VESSEL_NAME_TITLE, ")
        sbSql.AppendLine(" JHL.VESSEL_NAME, ")
        sbSql.AppendLine(" JHL.MEMO, ")
        sbSql.AppendLine(" JHL.CHECK_FL, ")
        sbSql.AppendLine(" JHL.DENHA_FL, ")
        sbSql.AppendLine(" JHL.QUOTATION_FL, ")
        sbSql.AppendLine(" JHL.ORD_CONF_FL, ")
        sbSql.AppendLine(" JHL.PROF_INV_FL, ")
        sbSql.AppendLine(" JHL.TRK_YMD, ")
        sbSql.AppendLine(" JHL.MNT_YMD, ")
        sbSql.AppendLine(" JHL.CHG_YMD, ")
        sbSql.AppendLine(" JHL.INPMAN, ")
        sbSql.AppendLine(" JHL.CNTER, ")
        sbSql.AppendLine(" JHL.LOG_FL, ")
        sbSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        sbSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sbSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" DR06_JYU_HD_LOG AS JHL ")
        sbSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        sbSql.AppendLine("  (JHL.KAISYA_CD = TI.KAISYA_CD AND ")
        sbSql.AppendLine("   JHL.TIKU_CD = TI.TIKU_CD) ")
        sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sbSql.AppendLine("  (JHL.KAISYA_CD = TK.KAISYA_CD AND ")
        sbSql.AppendLine("   JHL.TOKSK_CD = TK.TOKSK_CD) ")
        sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sbSql.AppendLine("  (JHL.KAISYA_CD = TN.KAISYA_CD AND ")
        sbSql.AppendLine("   JHL.TAN_CD = TN.TAN_CD) ")
        sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sbSql.AppendLine("  (JHL.KAISYA_CD = JG.KAISYA_CD AND ")
        sbSql.AppendLine("   JHL.JIGYOU_CD = JG.JIGYOU_CD) ")
        sbSql.AppendLine("WHERE ")
        ' Same optional filters as the current-table half; the two halves must stay in step, or a
        ' lookup could match current rows but not their history.
        If PI_DataNo <> 0 Then
            sbSql.AppendLine(" JHL.JDATA_NO = " & CStr(PI_DataNo) & " AND ")
        End If
        If PI_JyuNo <> "" Then
            sbSql.AppendLine(" JHL.JYU_NO = '" & Com06.Com06_ForSql(PI_JyuNo.Trim().PadLeft(9), False) & "' AND ")
        End If
        ' Only history rows whose LOG_FL equals 4 take part; history rows with any other LOG_FL
        ' value are never returned.
        sbSql.AppendLine(" JHL.LOG_FL = " & CStr(4) & " AND ")
        sbSql.AppendLine(" JHL.KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' ")
        sbSql.AppendLine(")")
        sbSql.AppendLine(" ) AS JHA ")
        sbSql.AppendLine("ORDER BY ")
        ' Newest slip date first, then higher data number, then latest maintenance time. Callers
        ' that take Rows(0) depend on this order.
        sbSql.AppendLine(" JHA.DEN_YMD DESC, JHA.JDATA_NO DESC, JHA.MNT_YMD DESC ")

        Return sbSql.ToString()

    End Function

'-------------------------------------------------------------------------------
'　処理概要：DataRowの内容を構造体にセットする
'-------------------------------------------------------------------------------
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Jyu)

        ' Initialize runs first, so no field keeps a value from the previous row when the same
        ' structure is reused in a loop.
        PO_Struct.Initialize()

        ' CStr and CInt throw on DBNull, so every column read here must be non-null in the result;
        ' only the four name columns are guarded by ISNULL in the SQL.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim()
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim()
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim()
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim()
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim()
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim()
        PO_Struct.TOKSK_TNO = CStr(PI_dr("TOKSK_TNO")).Trim()
        PO_Struct.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim()
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim()
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim()
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim()
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim()
        ' Integer columns are cast to enums without a range check; a value outside the enum is
        ' kept as is.
        PO_Struct.GENKAKE_FL = CType(CInt(PI_dr("GENKAKE_FL")), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr("TAX_PROC_FL")), FKDef.genmTaxProcFl)
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim()
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim()
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim()
        PO_Struct.PROJ_CD = CStr(PI_dr("PROJ_CD")).Trim()
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim()
        PO_Struct.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim()
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim()
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim()
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim()
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim()
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim()
        PO_Struct.ADR3 = CStr(PI_dr("ADR3")).Trim()
        PO_Struct.ADR4 = CStr(PI_dr("ADR4")).Trim()
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim()
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim()
        PO_Struct.NOUNYU_GOTANTOU = CStr(PI_dr("NOUNYU_GOTANTOU")).Trim()
        PO_Struct.BUSYO_CD = CStr(PI_dr("BUSYO_CD")).Trim()
        PO_Struct.BUSYO_NM = CStr(PI_dr("BUSYO_NM")).Trim()
        PO_Struct.JYU_STATE = CType(CInt(PI_dr("JYU_STATE")), FKDef.genmJyuState)
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim()
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim()
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim()
        PO_Struct.TUKA_CD = CStr(PI_dr("TUKA_CD")).Trim()
        PO_Struct.RATE = CDec(PI_dr("RATE"))
        PO_Struct.SHIP_VIA = CStr(PI_dr("SHIP_VIA")).Trim()
        PO_Struct.VESSEL_NAME_TITLE = CStr(PI_dr("VESSEL_NAME_TITLE")).Trim()
        PO_Struct.VESSEL_NAME = CStr(PI_dr("VESSEL_NAME")).Trim()
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim()
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DENHA_FL = CInt(PI_dr("DENHA_FL"))
        PO_Struct.QUOTATION_FL = CInt(PI_dr("QUOTATION_FL"))
        PO_Struct.ORD_CONF_FL = CInt(PI_dr("ORD_CONF_FL"))
        PO_Struct.PROF_INV_FL = CInt(PI_dr("PROF_INV_FL"))
        ' Timestamps become 19-character strings in the form yyyy/MM/dd HH:mm:ss. The invariant
        ' culture keeps the "/" and ":" separators fixed whatever the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim()
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' For current-table rows this is 0 from the SQL constant; for history rows it is the
        ' stored LOG_FL, which the query limits to 4.
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), FKDef.genmLogKbn)
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim()
        PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim()
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim()
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim()

    End Sub

    '受注データ
    Public Structure gtypFK03Jyu
        Public KAISYA_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public SETL_YMD As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String
        Public TIKU_CD As String
        Public TOKSK_TNO As String
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public GOTANTOU As String
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public PROJ_CD As String
        Public KENMEI As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public NOUNYU_GOTANTOU As String
        Public BUSYO_CD As String
        Public BUSYO_NM As String
        Public JYU_STATE As FKDef.genmJyuState
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TUKA_CD As String
        Public RATE As Decimal
        Public SHIP_VIA As String
        Public VESSEL_NAME_TITLE As String
        Public VESSEL_NAME As String
        Public MEMO As String
        Public CHECK_FL As Integer
        Public DENHA_FL As Integer
        Public QUOTATION_FL As Integer
        Public ORD_CONF_FL As Integer
        Public PROF_INV_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public LOG_FL As FKDef.genmLogKbn
        Public TIKU_NM As String
        Public TOKSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String

        ''' <summary>
        ''' Strings are set to empty and enums to fixed defaults, so a structure declared as Nothing
        ''' has no null strings once this has run.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            JDATA_NO = 0
            JYU_NO = ""
            SETL_YMD = ""
            DEN_YMD = ""
            NOUKI_YMD = ""
            TIKU_CD = ""
            TOKSK_TNO = ""
            SEQSK_CD = ""
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            GOTANTOU = ""
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            PROJ_CD = ""
            KENMEI = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            ADR3 = ""
            ADR4 = ""
            TELNO = ""
            FAXNO = ""
            NOUNYU_GOTANTOU = ""
            BUSYO_CD = ""
            BUSYO_NM = ""
            JYU_STATE = FKDef.genmJyuState.Mitumori
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            TUKA_CD = ""
            RATE = 0D
            SHIP_VIA = ""
            VESSEL_NAME_TITLE = ""
            VESSEL_NAME = ""
            MEMO = ""
            CHECK_FL = 0
            DENHA_FL = 0
            QUOTATION_FL = 0
            ORD_CONF_FL = 0
            PROF_INV_FL = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' -1 is the initial CNTER; any row mapped by SetToStruct overwrites it with the stored
            ' counter.
            CNTER = -1
            LOG_FL = 0
            TIKU_NM = ""
            TOKSK_RM = ""
            TAN_RM = ""
            JIGYOU_RM = ""
        End Sub
    End Structure

    '一覧参照情報
    Public Structure gtypFK03JyuInfo
        ''' <summary>
        ''' Holds the selected rows that ShowSansyo hands back to its caller when IsSelected is
        ''' True.
        ''' </summary>
        Public SelLst As List(Of gtypFK03Jyu)
        Public IsSelected As Boolean
        ''' <summary>
        ''' Set to True only by EndSansyo, just before it closes the form.
        ''' </summary>
        Public LetFormClose As Boolean

        Public Sub Initialize()
            ' Each Initialize creates a new list object, so lists already handed to callers are
            ' not shared with the next selection.
            SelLst = New List(Of gtypFK03Jyu)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    Public Enum genmFK03InitialCond_SyukkaFl As Integer
        Mi = 0
        All = 1
        ''' <summary>
        ''' Any (-1) is the default ShowSansyo passes when the caller gives no shipment condition.
        ''' </summary>
        Any = -1
    End Enum

    Public Enum genmFK03JyuInitialCond_LogData As Integer
        ''' <summary>
        ''' OutOfUse (0) is the default log-data condition in ShowSansyo.
        ''' </summary>
        OutOfUse = 0
        Include = 1
        Declude = 2
    End Enum

    ''' <summary>
    ''' Nai, Mit, Jyu and Sit are single bits (1, 2, 4, 8), and Any is their union: 1+2+4+8 = 15.
    ''' Lock (128) lies outside Any, so Any does not include it.
    ''' </summary>
    Public Enum genmFK03JyuStateBit As Integer
        Nai = 1
        Mit = 2
        Jyu = 4
        Sit = 8
        Any = 15
        Lock = 128
    End Enum

    ''' <summary>
    ''' 承認状態。呼出し元が渡すのはすべて（Any）だけで、検索はすべての受注が対象
    ''' </summary>
    Public Enum genmFK03JyuApprovalStateBit As Integer
        ''' <summary>
        ''' The only member; the ShowSansyo overload that takes this value does not use it.
        ''' </summary>
        Any = -1
    End Enum

    '一覧参照フォームの初期条件
    Public Structure gtypFK03JyuInitialCond
        Public Default_SyukkaFl As genmFK03InitialCond_SyukkaFl
        ''' <summary>
        ''' Held as Integer rather than the enum, so any combination of state bits, such as 2 Or 4 =
        ''' 6, fits. ShowSansyo stores its enum argument here, which Option Strict Off allows.
        ''' </summary>
        Public Default_JyuState As Integer
        Public CanMultiSelect As Boolean
        ''' <summary>
        ''' Set from ShowSansyo's PI_CanUseDenpyoHyouji argument, which defaults to False.
        ''' </summary>
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03JyuInitialCond_LogData
    End Structure

End Module
