' Shows one contract's update history one snapshot at a time. The navigation buttons move
' m_nRirekiPos within m_Rireki. RefreshRireki then repaints the header, the grid, the totals, the
' log-kind label, the maintenance details and the button fonts for the selected entry.
' SetSpdFromList fills the grid only after SpdResizeRowCount has matched the grid's row count to
' the entry's detail rows. Failures come back as -255 plus a message string, and only
' SubMoveBtnSyori shows that message to the user.
Partial Public Class ContractHistoryForm
    Inherits FRM_COM01_001

    '一覧表示項目の項目Index
    Private Enum fldId
        URI_YMD             '売上日
        YOTEI_SUR           '予定数量
        YOTEI_TANKA         '予定単価
        YOTEI_KIN           '予定金額
        YOTEI_GENTANKA      '予定原単価
        YOTEI_GEN_ZEIOFF    '予定原税抜額
        SOUKO_CD            '倉庫コード
        SOUKO_RM
        BIKOU
        STOP_FL
        URI_DEN_NO

        ''' <summary>
        ''' Count_Dsp evaluates to 11, the number of displayed fields above it. Dummy shares that
        ''' value, so Count_All becomes 12.
        ''' </summary>
        Count_Dsp
        Dummy = Count_Dsp
        Count_All
    End Enum

    ''' <summary>
    ''' One detail row of a history snapshot. LINE_NO goes into the grid's row header, and the other
    ''' fields go into the cells located through fldId.
    ''' </summary>
    Private Structure ContractBody
        '行№
        Public LINE_NO As Integer
        Public URI_YMD As String
        Public YOTEI_SUR As Decimal
        Public YOTEI_TANKA As Decimal
        Public YOTEI_KIN As Decimal
        Public YOTEI_GENTANKA As Decimal
        Public YOTEI_GEN_ZEIOFF As Decimal
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public BIKOU As String
        ''' <summary>
        ''' Any nonzero value is shown as a checked Boolean cell, and zero as unchecked.
        ''' </summary>
        Public STOP_FL As Integer
        Public URI_DEN_NO As String
    End Structure

    ''' <summary>
    ''' One history entry. RefreshRireki reads LOG_FL, MNT_YMD, INPMAN_RM, MNT_PG_ID, MNT_PC_NM, the
    ''' two totals and Bd from the entry at m_nRirekiPos.
    ''' </summary>
    Private Structure ContractHeader
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public KYK_NO As String
        Public MIT_NO As String
        Public MIT_LINE_NO As Integer
        Public KYK_URI_TYPE_FL As FKDef.genmKykUriTypeFl
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public DEN_YMD As String
        Public KYK_YMD As String
        Public KIKAN_YM_FROM As String
        Public KIKAN_YM_TO As String
        Public KAISU As Integer
        Public KEIJO_DD As String
        Public SIME_YMD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SUR As Decimal
        Public TANI_NM As String
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public KAZEI_CD As String
        Public KAZEI_RM As String
        Public IKKATUZEI As Decimal
        Public GENTANKA As Decimal
        Public GEN_ZEIOFF As Decimal
        Public TAN_CD As String
        Public TAN_RM As String
        Public JIGYOU_CD As String
        Public JIGYOU_RM As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public FAXNO As String
        Public GOTANTOU As String
        Public TOKSK_TNO As String
        Public KENMEI As String
        Public BUSYO_CD As String
        Public BUSYO_NM As String
        Public TIKU_CD As String
        Public TIKU_NM As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        Public LOG_FL As FKDef.genmLogKbn
        Public MNT_PG_ID As String
        Public MNT_PC_NM As String
        ''' <summary>
        ''' Only the first 19 characters are displayed. A shorter value makes Substring throw, and
        ''' the exception is reported as RefreshRireki's error message.
        ''' </summary>
        Public MNT_YMD As String
        Public INPMAN As String
        Public INPMAN_RM As String
        Public CNTER As Integer
        Public GokeiKin As Decimal
        Public GokeiGenka As Decimal
        ''' <summary>
        ''' Bd.Count multiplied by m_SpdInfo.DanSuu gives the number of grid rows that
        ''' SpdResizeRowCount prepares.
        ''' </summary>
        Public Bd As List(Of ContractBody)
    End Structure

    ''' <summary>
    ''' Chooses the action by comparing the clicked button's Name. At a boundary it beeps and leaves
    ''' without repainting, and an unrecognised button leaves silently.
    ''' </summary>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)
        Dim sRtn As String = ""
        Try

            Select Case PI_Button.Name
                Case btnMoveFirst.Name
                    ' This test fails only at the first entry, so First beeps when the first entry
                    ' is already shown.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMovePrevious.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveNext.Name
                    ' Count - 1 is the last valid index: with 5 entries the position can reach 4.
                    ' If m_Rireki is empty, this compares against -1 and the button beeps.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveLast.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select

            ' The return code is not checked here. A failure comes back through sRtn instead, and
            ' the Finally block shows it.
            RefreshRireki(sRtn)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' GetFrame(0) of a fresh StackTrace is this method, so the message names this class
            ' and method rather than the place where the exception arose.
            sRtn = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Finally also runs on the Exit Sub paths, where sRtn is still empty and no message
            ' appears.
            If sRtn <> "" Then
                MessageBox.Show(sRtn, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 on failure. The result starts as -255, so GoTo Exit_Function
    ''' skips Return 0 and keeps the grid's error message.
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer
        RefreshRireki = -255
        Try
            PO_ErrMsg = ""

            SetHd_FromRireki(m_nRirekiPos)
            ' If the grid fill fails, the header has already changed but the labels below still
            ' show the previous entry.
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Bd, PO_ErrMsg) <> 0 Then GoTo Exit_Function
            With m_Rireki(m_nRirekiPos)
                SetNumericLabelText(lblSumKin, .GokeiKin)
                SetNumericLabelText(lblSumGenka, .GokeiGenka)
            End With

            ' The label shows a 1-based position, so index 0 displays as 1.
            lblRirekiPos.Text = m_nRirekiPos + 1
            InputManLabel.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            MaintDateLabel.Text = m_Rireki(m_nRirekiPos).MNT_YMD.Substring(0, 19)
            With lblLogFl
                ' Update shows the state after an edit, Delete shows the state before deletion,
                ' and Init marks the current record.
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case FKDef.genmLogKbn.Init
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With
            ' Bold fonts mark the directions in which a move is still possible, mirroring the
            ' bounds checks in SubMoveBtnSyori.
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If
            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If
            MaintProgramLabel.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            MaintPcLabel.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            Return 0
Exit_Function:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Each body row occupies DanSuu grid rows that start at ii * DanSuu. Each field is placed at
    ''' its Dan offset within that block and in its Retu column. PI_Bd must be the current entry's
    ''' Bd, because the resize step counts that list.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of ContractBody), ByRef PO_ErrMsg As String) As Integer
        SetSpdFromList = -255
        Try
            PO_ErrMsg = ""

            ' Resizing first makes sure the target rows exist and removes leftover rows from a
            ' longer snapshot.
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then GoTo Exit_Function

            Dim nRow As Integer
            With m_SpdInfo
                For ii As Integer = 0 To PI_Bd.Count - 1
                    ' With DanSuu 2, the row at ii = 3 starts at grid row 6, and a field with Dan
                    ' 1 lands on row 7.
                    nRow = ii * .DanSuu

                    '行№
                    spd1_Main.RowHeader.Cells(nRow, 0).Value = PI_Bd(ii).LINE_NO

                    '売上日
                    SpdComm.SetCellValue_Date(spd1_Main, nRow + .Fld(fldId.URI_YMD).Dan, .Fld(fldId.URI_YMD).Retu, PI_Bd(ii).URI_YMD, False)
                    '予定数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.YOTEI_SUR).Dan, .Fld(fldId.YOTEI_SUR).Retu, PI_Bd(ii).YOTEI_SUR, False)
                    '予定単価
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.YOTEI_TANKA).Dan, .Fld(fldId.YOTEI_TANKA).Retu, PI_Bd(ii).YOTEI_TANKA, False)
                    '予定金額
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.YOTEI_KIN).Dan, .Fld(fldId.YOTEI_KIN).Retu, PI_Bd(ii).YOTEI_KIN, False)
                    '予定原単価
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.YOTEI_GENTANKA).Dan, .Fld(fldId.YOTEI_GENTANKA).Retu, PI_Bd(ii).YOTEI_GENTANKA, False)
                    '予定原税抜額
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.YOTEI_GEN_ZEIOFF).Dan, .Fld(fldId.YOTEI_GEN_ZEIOFF).Retu, PI_Bd(ii).YOTEI_GEN_ZEIOFF, False)
                    '倉庫コード
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(ii).SOUKO_CD, False)
                    '倉庫名
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(ii).SOUKO_RM, False)
                    '備考
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(ii).BIKOU, False)
                    '一時停止FL
                    SpdComm.SetCellValue_Boolean(spd1_Main, nRow + .Fld(fldId.STOP_FL).Dan, .Fld(fldId.STOP_FL).Retu, PI_Bd(ii).STOP_FL <> 0, False)
                    '売上伝票№
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.URI_DEN_NO).Dan, .Fld(fldId.URI_DEN_NO).Retu, PI_Bd(ii).URI_DEN_NO, False)
                Next
            End With

            Return 0
Exit_Function:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Shrinks the grid by lowering RowCount, or grows it with AddNewRow until the row count
    ''' reaches Bd.Count * DanSuu. Example: 4 rows and 2 details × DanSuu 3 give a target of 6, so
    ''' rows are added starting at row 4.
    ''' </summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer
        SpdResizeRowCount = -255
        Try
            PO_ErrMsg = ""

            Dim nDetRows As Integer = spd1_Main.RowCount
            Dim nNewDetRows As Integer = m_Rireki(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu
            If nDetRows > nNewDetRows Then
                spd1_Main.RowCount = nNewDetRows
            ElseIf nDetRows < nNewDetRows Then
                Dim ii As Integer = nDetRows
                Do While ii < nNewDetRows
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, ii, SpdComm2.cellBorderType.None, Nothing)
                    ' Columns 0 to ColCnt_Dsp - 1 of row ii get the upper-row background colour.
                    spd1_Main.Cells(ii, 0, ii, CInt(m_SpdInfo.ColCnt_Dsp - 1)).BackColor = m_SpdRowBakcColor_Upper
                    ' The loop re-reads the real row count, so it advances by however many rows
                    ' AddNewRow added.
                    ii = spd1_Main.RowCount
                Loop
            End If

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

#Region "専用汎用コントロール宣言"

#End Region

    Private Enum MyMode
        InitErr = 0
        KeyInp
        RirekiDsp
        QuickDsp
    End Enum

    ''' <summary>
    ''' A default structure holds Nothing in its strings. Initialize resets every field to an empty
    ''' string, False, or bgKickType.Empty before the structure is reused.
    ''' </summary>
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TagerPdId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean 'プログラムが見つかって起動引き数のセットは終わった場合True
        Public IsKickOk As Boolean 'キック成功した場合True
        Public ErrMsg As String
        Public Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TagerPdId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure


    Private Enum bgKickResult
        Ok
        Err
    End Enum

    ''' <summary>
    ''' Empty is the only kind defined, and Initialize uses it as the reset value.
    ''' </summary>
    Private Enum bgKickType
        Empty
    End Enum

    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

#Region "プログラム固有定数"

#End Region

#Region "汎用変数宣言"
#End Region

#Region "汎用関数・サブルーチン" 'ユーザー定義
#End Region

    'データセットのTable情報

End Class
