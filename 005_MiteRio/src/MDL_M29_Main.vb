Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 担当者登録－承認設定（M29）の起動モジュール
'**              FkHb_M29.exe 会社コード 担当者コード 端末ID 端末名称 対象担当者コード 伝票種類
'**              （伝票種類 C:見積 4:受注 5:売上 0:発注 1:仕入）
'**              対象担当者の承認設定を FRM_M29_003 に渡して開き、OK で変更されていれば
'**              M29_TANTO に書き込む（複写した場合は複写先の担当者に書き込む）。
'*******************************************************************************
Module MDL_M29_Main

    ''' <summary>
    ''' Assigned to FK01.gstrPgID before FK01_Initialize runs.
    ''' </summary>
    Private Const C_PG_ID As String = "M29"
    Private Const C_MSGBOX_TITLE As String = "担当者登録"

    ''' <summary>
    ''' Held at module level so the mutex lives for the whole run and is released in Main's Finally.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim bHaveMutex As Boolean = False

        Try
            ' The name is the folder path joined to the exe name with every backslash removed,
            ' e.g. C:\Apps plus FkHb_M29 gives C:AppsFkHb_M29.exe, so only copies started from the
            ' same folder block each other.
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' WaitOne(0) tests without waiting; on failure Exit Try goes to Finally with
            ' bHaveMutex False and strErrMsg empty, so nothing is released and no second message
            ' appears.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If
            ' ReleaseMutex is only legal for the owning thread, so Finally releases only when this
            ' flag is set.
            bHaveMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID
            ' On failure FK01_Finalize is skipped and the message placed in strErrMsg is shown by
            ' Finally.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try
            ' Entries 1 and 2 (target employee code and slip kind) are read below, so fewer than
            ' three entries is refused.
            If FK01.gstrAddParam.Length < 3 Then
                strErrMsg = "担当者コードと伝票の種類を指定して起動して下さい。"
            Else
                Using frm As New FRM_M29_003
                    If SetApprovalInfo(frm, FK01.gstrAddParam(1), FK01.gstrAddParam(2), strErrMsg) = 0 Then
                        ' The master is written only when the dialog returns OK and the settings
                        ' were changed; the write's return code is not checked here, but its error
                        ' text lands in strErrMsg and Finally shows it.
                        If frm.ShowDialog() = DialogResult.OK AndAlso frm.m_ApprovalInfo.Henkou Then
                            WriteApprovalInfo(frm.m_ApprovalInfo, strErrMsg)
                        End If
                    End If
                End Using
            End If
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is Main itself, so the message names Main rather
            ' than the method that threw.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & (New StackTrace).GetFrame(0).GetMethod.ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If bHaveMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>伝票種類の M29_TANTO の列の接頭辞（見積 MIT_ 受注 JYU_ 売上 URI_ 発注 HTU_ 仕入 SIR_、それ以外は ""）</summary>
    Public Function ApprovalPrefix(ByVal PI_Denpyo As String) As String
        ' Trimmed but case-sensitive: " 4" gives "JYU_", while "c" gives "".
        Select Case Trim(PI_Denpyo)
            Case "C" : Return "MIT_"
            Case "4" : Return "JYU_"
            Case "5" : Return "URI_"
            Case "0" : Return "HTU_"
            Case "1" : Return "SIR_"
        End Select
        ' An empty prefix is the invalid-kind signal that SetApprovalInfo checks.
        Return ""
    End Function

    '********************************************************************************
    '*  機能   : 担当者の承認設定を画面に渡す（m_ApprovalInfo の TanCd, TanNm, ApprovalDenpyo, Old_*）
    '*  戻り値 : 0:正常 それ以外:エラー（PO_ErrMsg に内容）
    '********************************************************************************
    Public Function SetApprovalInfo(ByVal PI_Frm As FRM_M29_003, ByVal PI_TanCd As String, ByVal PI_Denpyo As String, ByRef PO_ErrMsg As String) As Integer
        Dim strPrefix As String = ApprovalPrefix(PI_Denpyo)
        Dim blnOk As Boolean
        PO_ErrMsg = ""
        ' An invalid slip kind is rejected before any lookup, with code -50.
        If strPrefix = "" Then
            PO_ErrMsg = "伝票の種類の指定が間違っています（" & PI_Denpyo & "）"
            Return -50
        End If
        ' TAN_CD and TAN_NM below are read from FK02.gusrFK02_Tanto after this search, so it has
        ' to come before the values are copied.
        If FK02.FK02_Search_Tanto(Trim(PI_TanCd), False, FK02.FK02Siyokbn.SiyoAll) <> 0 Then
            PO_ErrMsg = "担当者が登録されていません（" & PI_TanCd & "）"
            Return 15
        End If
        ' SeekTanto fills PI_Frm.m_dtTanto for this employee and prefix; a non-zero return or
        ' blnOk False ends with -255.
        If PI_Frm.SeekTanto(Trim(PI_TanCd), strPrefix, blnOk, PO_ErrMsg) <> 0 OrElse Not blnOk Then Return -255

        ' Only the first row is used.
        Dim dr As DataRow = PI_Frm.m_dtTanto.Rows(0)
        With PI_Frm.m_ApprovalInfo
            .TanCd = FK02.gusrFK02_Tanto.TAN_CD
            .TanNm = FK02.gusrFK02_Tanto.TAN_NM
            .ApprovalDenpyo = Trim(PI_Denpyo)
            ' Column names are built from the prefix, e.g. slip kind 4 reads JYU_NOT_APPROVAL_FL;
            ' CInt, CDec and CStr throw on DBNull, and that exception reaches Main's Catch.
            .Old_NotApprovalFl = CInt(dr(strPrefix & "NOT_APPROVAL_FL"))
            .Old_NotApprovalKin = CDec(dr(strPrefix & "NOT_APPROVAL_KIN"))
            .Old_FirstApprovalFl = CInt(dr(strPrefix & "FIRST_APPROVAL_FL"))
            .Old_FirstApprovalKin = CDec(dr(strPrefix & "FIRST_APPROVAL_KIN"))
            ' Approver codes are trimmed; flags and amounts are copied as converted.
            .Old_FirstApproverMain = CStr(dr(strPrefix & "FIRST_APPROVER_MAIN")).Trim
            .Old_FirstApproverSub = CStr(dr(strPrefix & "FIRST_APPROVER_SUB")).Trim
            .Old_EndApprovalFl = CInt(dr(strPrefix & "END_APPROVAL_FL"))
            .Old_EndApprovalKin = CDec(dr(strPrefix & "END_APPROVAL_KIN"))
            .Old_EndApproverMain = CStr(dr(strPrefix & "END_APPROVER_MAIN")).Trim
            .Old_EndApproverSub = CStr(dr(strPrefix & "END_APPROVER_SUB")).Trim
        End With
        Return 0
    End Function

    '********************************************************************************
    '*  機能   : OK された承認設定（New_*）を担当者マスタに書き込む
    '*  戻り値 : 0:正常 それ以外:エラー（PO_ErrMsg に内容）
    '********************************************************************************
    Public Function WriteApprovalInfo(ByVal PI_Info As FRM_M29_003.typApprovalInfo, ByRef PO_ErrMsg As String) As Integer
        ' The prefix comes from the same fixed list, and the column names built from it go into
        ' the SQL text, while every value is passed as a parameter @p0 to @p12 in argument order.
        Dim p As String = ApprovalPrefix(PI_Info.ApprovalDenpyo)
        Dim intCnt As Integer
        PO_ErrMsg = ""
        With PI_Info
            ' MNT_YMD takes the database server's time and CNTER goes up by one; an update that
            ' matches no row for this company and employee (intCnt = 0) counts as a failure, like
            ' a SQL error.
            If FK01.gcnnMain.RunSql("UPDATE M29_TANTO SET " &
                    p & "NOT_APPROVAL_FL = @p0, " & p & "NOT_APPROVAL_KIN = @p1, " &
                    p & "FIRST_APPROVAL_FL = @p2, " & p & "FIRST_APPROVAL_KIN = @p3, " & p & "FIRST_APPROVER_MAIN = @p4, " & p & "FIRST_APPROVER_SUB = @p5, " &
                    p & "END_APPROVAL_FL = @p6, " & p & "END_APPROVAL_KIN = @p7, " & p & "END_APPROVER_MAIN = @p8, " & p & "END_APPROVER_SUB = @p9, " &
                    "MNT_YMD = GETDATE(), INPMAN = @p10, CNTER = CNTER + 1 WHERE KAISYA_CD = @p11 AND TAN_CD = @p12", intCnt,
                    .New_NotApprovalFl, .New_NotApprovalKin, .New_FirstApprovalFl, .New_FirstApprovalKin, .New_FirstApproverMain, .New_FirstApproverSub,
                    .New_EndApprovalFl, .New_EndApprovalKin, .New_EndApproverMain, .New_EndApproverSub,
                    FK01.gstrInpMan, FK01.gstrKaiCd, .TanCd) <> Com01Def.Com01Err.Ok OrElse intCnt = 0 Then
                PO_ErrMsg = "担当者マスタの更新に失敗しました。（" & .TanCd & "）"
                Return -255
            End If
        End With
        Return 0
    End Function

End Module
