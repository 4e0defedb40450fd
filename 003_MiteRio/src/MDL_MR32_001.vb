Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 得意先履歴照会（MR32）の起動と、得意先マスタ変更ログ（MR32_TOKSK_LOG）の読込
'**              FkHb_MR32.exe 会社コード 担当者コード 端末ID 端末名称
'**              ログは得意先マスタの更新ごとに、新規(0)・変更前(1)・変更後(2)・削除(3) の行を
'**              CNTER（その時の得意先マスタのカウンタ）とともに持つ。
'*******************************************************************************
Module MDL_MR32_001

    Private Const C_PG_ID As String = "MR32"
    Private Const C_MSGBOX_TITLE As String = "得意先履歴照会"

    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim bHaveMutex As Boolean = False

        Try
            ' The mutex name is the executable's folder path plus file name with every backslash
            ' removed, so a second copy started from the same folder is refused.
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' WaitOne(0) tests without waiting. Exit Try leaves strErrMsg empty and bHaveMutex
            ' False, so Finally neither shows a second message nor releases the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If
            bHaveMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID
            ' FK01.gstrPgID is set first so initialization sees this program's ID. On a nonzero
            ' result, Finally shows whatever message FK01_Initialize put in strErrMsg.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            Dim frm As New FRM_MR32_001
            ' A form whose DialogResult is already Abort right after construction is disposed and
            ' never shown.
            If frm.DialogResult <> DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If
            ' Skipped when initialization fails or an exception is thrown.
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the report names Main rather than the
            ' method that threw.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & (New StackTrace).GetFrame(0).GetMethod.ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' The mutex is released only when WaitOne acquired it.
            If bHaveMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

    '********************************************************************************
    '*  機能   : 得意先の変更ログを読む
    '*           "Main": 新規・変更前・削除の行（古い順）。変更前の行の NEW_CNTER は対になる変更後の行の CNTER
    '*           "Sub" : 変更後の行
    '*           どちらも EIG_TNT_NM（営業担当者名）、SIRSK_RM（相殺仕入先略称）、INP_NM（更新者名）付き
    '*  戻り値 : 0:正常（ログが無ければ Main は 0 行） -255:エラー（PO_ErrMsg に内容）
    '********************************************************************************
    Public Function GetData(ByVal PI_TokskCd As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' {0} receives the NEW_CNTER expression and {1} the LOG_FL filter, both built in this
        ' method. The company and customer codes are bound as @p0 and @p1.
        Dim strSelect As String =
            "SELECT L.*, {0} AS NEW_CNTER, ISNULL(ET.TAN_NM, '') AS EIG_TNT_NM, ISNULL(SS.SIRSK_RM, '') AS SIRSK_RM," &
            " ISNULL(IM.TAN_NM, L.INPMAN) AS INP_NM" &
            " FROM MR32_TOKSK_LOG AS L" &
            " LEFT JOIN M29_TANTO AS ET ON ET.KAISYA_CD = L.KAISYA_CD AND ET.TAN_CD = L.EIG_TNT_CD" &
            " LEFT JOIN M42_SIRSK AS SS ON SS.KAISYA_CD = L.KAISYA_CD AND SS.SIRSK_CD = L.SOUSAI_SIRSK_CD" &
            " LEFT JOIN M29_TANTO AS IM ON IM.KAISYA_CD = L.KAISYA_CD AND IM.TAN_CD = L.INPMAN" &
            " WHERE L.KAISYA_CD = @p0 AND L.TOKSK_CD = @p1 AND {1}" &
            " ORDER BY L.CNTER, L.LOG_FL"
        '変更前の行と対になる変更後の行（同じ得意先で、その CNTER より後の最初の変更後）
        Dim strNewCnter As String =
            "ISNULL((SELECT MIN(A.CNTER) FROM MR32_TOKSK_LOG AS A WHERE A.KAISYA_CD = L.KAISYA_CD AND A.TOKSK_CD = L.TOKSK_CD" &
            " AND A.LOG_FL = " & CInt(MstDef.defLogFl.UpdAfter) & " AND A.CNTER > L.CNTER), L.CNTER)"

        PO_ErrMsg = ""
        PO_ds = New DataSet
        Try
            ' Each entry holds the table name, the filter and the NEW_CNTER expression. For
            ' example, a before-change row at CNTER 5 with after-change rows at 6 and 9 gets
            ' NEW_CNTER 6. With no later after-change row, it falls back to its own CNTER, 5.
            For Each tbl As String() In {New String() {"Main", "L.LOG_FL <> " & CInt(MstDef.defLogFl.UpdAfter), strNewCnter},
                                         New String() {"Sub", "L.LOG_FL = " & CInt(MstDef.defLogFl.UpdAfter), "L.CNTER"}}
                Select Case FK01.gcnnMain.ExecuteAdapter(String.Format(strSelect, tbl(2), tbl(1)), PO_ds, tbl(0), FK01.gstrKaiCd, Trim(PI_TokskCd))
                    ' Ok and Inv both continue. The table is added if the query did not create it,
                    ' so callers can always read both tables.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        If Not PO_ds.Tables.Contains(tbl(0)) Then PO_ds.Tables.Add(tbl(0))
                    Case Else
                        ' The first failing query returns at once, leaving any tables already
                        ' filled in PO_ds.
                        PO_ErrMsg = "得意先マスタ変更ログの読み込みに失敗しました。"
                        Return -255
                End Select
            Next
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message
            Return -255
        End Try
    End Function

End Module
