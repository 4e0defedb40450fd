' Adds two routines to CLS_D11_Uri: one copies a gtypUriHd header into another field by field, and
' one writes a list of headers to storage. CopyHdStruct re-initializes the target, assigns each
' header field, and appends the source's Bd detail rows. WriteFromList walks its list in order. It
' reads each header's KousinSiji to choose an insert, update or delete routine. It stops at the
' first failure. When asked to, it owns a transaction through m_Com01: it begins one before the
' loop, commits after it, and rolls back on any other exit.
Option Explicit On 

Imports FarPoint
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class CLS_D11_Uri

#Region "メンバー変数の宣言"

#End Region 'メンバー変数の宣言


#Region "メソッド"

    ''' <summary>
    ''' Both structures are passed ByRef, so the caller's target variable receives the copy. Returns
    ''' 0 on success, or -255 with PO_ErrMsg set if any step throws.
    ''' </summary>
    Public Function CopyHdStruct _
( _
    ByRef PI_HdStruct1 As gtypUriHd, _
    ByRef PO_HdStruct2 As gtypUriHd, _
    ByRef PO_ErrMsg As String _
) As Integer


        ' -255 is the failure default. Only reaching the assignment at the end of the Try block
        ' replaces it, so an exception leaves -255.
        Dim RtnInt As Integer = -255

        Try

            Dim iI As Integer

            PO_ErrMsg = ""

            ' Runs before any assignment, so the copy starts from the target's initialized state
            ' rather than whatever it held before.
            PO_HdStruct2.Initialize()

            PO_HdStruct2.KAISYA_CD = PI_HdStruct1.KAISYA_CD
            PO_HdStruct2.DATA_NO = PI_HdStruct1.DATA_NO
            PO_HdStruct2.SETL_YMD = PI_HdStruct1.SETL_YMD
            PO_HdStruct2.MON_SIMYMD = PI_HdStruct1.MON_SIMYMD
            PO_HdStruct2.DEN_YMD = PI_HdStruct1.DEN_YMD
            PO_HdStruct2.HAIT_YMD = PI_HdStruct1.HAIT_YMD
            PO_HdStruct2.NOUKI_YMD = PI_HdStruct1.NOUKI_YMD
            PO_HdStruct2.TIKU_CD = PI_HdStruct1.TIKU_CD
            PO_HdStruct2.DEN_NO = PI_HdStruct1.DEN_NO
            PO_HdStruct2.SEQSK_CD = PI_HdStruct1.SEQSK_CD
            PO_HdStruct2.TOKSK_CD = PI_HdStruct1.TOKSK_CD
            PO_HdStruct2.TOKSK_NM1 = PI_HdStruct1.TOKSK_NM1
            PO_HdStruct2.TOKSK_NM2 = PI_HdStruct1.TOKSK_NM2
            PO_HdStruct2.UNSOU_CD = PI_HdStruct1.UNSOU_CD
            PO_HdStruct2.SOUFU_CD = PI_HdStruct1.SOUFU_CD
            PO_HdStruct2.KOSUU = PI_HdStruct1.KOSUU
            PO_HdStruct2.MAISUU = PI_HdStruct1.MAISUU
            PO_HdStruct2.GOTANTOU = PI_HdStruct1.GOTANTOU
            PO_HdStruct2.GENKAKE_FL = PI_HdStruct1.GENKAKE_FL
            PO_HdStruct2.TAX_PROC_FL = PI_HdStruct1.TAX_PROC_FL
            PO_HdStruct2.JDATA_NO = PI_HdStruct1.JDATA_NO
            PO_HdStruct2.JYU_NO = PI_HdStruct1.JYU_NO
            PO_HdStruct2.TOKSK_TNO = PI_HdStruct1.TOKSK_TNO
            PO_HdStruct2.TAN_CD = PI_HdStruct1.TAN_CD
            PO_HdStruct2.BUKA_CD = PI_HdStruct1.BUKA_CD
            PO_HdStruct2.JIGYOU_CD = PI_HdStruct1.JIGYOU_CD
            PO_HdStruct2.PROJ_CD = PI_HdStruct1.PROJ_CD
            PO_HdStruct2.KENMEI = PI_HdStruct1.KENMEI
            PO_HdStruct2.NOUNYU_CD = PI_HdStruct1.NOUNYU_CD
            PO_HdStruct2.NOUNYU_NM1 = PI_HdStruct1.NOUNYU_NM1
            PO_HdStruct2.NOUNYU_NM2 = PI_HdStruct1.NOUNYU_NM2
            PO_HdStruct2.POST_NO = PI_HdStruct1.POST_NO
            PO_HdStruct2.ADR1 = PI_HdStruct1.ADR1
            PO_HdStruct2.ADR2 = PI_HdStruct1.ADR2
            PO_HdStruct2.ADR3 = PI_HdStruct1.ADR3
            PO_HdStruct2.ADR4 = PI_HdStruct1.ADR4
            PO_HdStruct2.TELNO = PI_HdStruct1.TELNO
            PO_HdStruct2.FAXNO = PI_HdStruct1.FAXNO
            PO_HdStruct2.NOUNYU_GOTANTOU = PI_HdStruct1.NOUNYU_GOTANTOU
            PO_HdStruct2.BUSYO_CD = PI_HdStruct1.BUSYO_CD
            PO_HdStruct2.BUSYO_NM = PI_HdStruct1.BUSYO_NM
            PO_HdStruct2.SIME_YMD = PI_HdStruct1.SIME_YMD
            PO_HdStruct2.KEIJO_FL = PI_HdStruct1.KEIJO_FL
            PO_HdStruct2.TEKI_CD = PI_HdStruct1.TEKI_CD
            PO_HdStruct2.TEKI_NM1 = PI_HdStruct1.TEKI_NM1
            PO_HdStruct2.TEKI_NM2 = PI_HdStruct1.TEKI_NM2
            PO_HdStruct2.TUKA_CD = PI_HdStruct1.TUKA_CD
            PO_HdStruct2.RATE = PI_HdStruct1.RATE
            PO_HdStruct2.SHIP_VIA = PI_HdStruct1.SHIP_VIA
            PO_HdStruct2.VESSEL_NAME_TITLE = PI_HdStruct1.VESSEL_NAME_TITLE
            PO_HdStruct2.VESSEL_NAME = PI_HdStruct1.VESSEL_NAME
            PO_HdStruct2.MEMO = PI_HdStruct1.MEMO
            PO_HdStruct2.CHECK_FL = PI_HdStruct1.CHECK_FL
            PO_HdStruct2.DEN_FL = PI_HdStruct1.DEN_FL
            PO_HdStruct2.OKURI_FL = PI_HdStruct1.OKURI_FL
            PO_HdStruct2.RABEL_FL = PI_HdStruct1.RABEL_FL
            PO_HdStruct2.PACKLIST_FL = PI_HdStruct1.PACKLIST_FL
            PO_HdStruct2.INVOICE_FL = PI_HdStruct1.INVOICE_FL
            PO_HdStruct2.TENSO_FL = PI_HdStruct1.TENSO_FL
            PO_HdStruct2.SEIQ_FL = PI_HdStruct1.SEIQ_FL
            PO_HdStruct2.TRK_YMD = PI_HdStruct1.TRK_YMD
            PO_HdStruct2.MNT_YMD = PI_HdStruct1.MNT_YMD
            PO_HdStruct2.CHG_YMD = PI_HdStruct1.CHG_YMD
            PO_HdStruct2.INPMAN = PI_HdStruct1.INPMAN
            PO_HdStruct2.CNTER = PI_HdStruct1.CNTER
            PO_HdStruct2.CNTER_Jyu = PI_HdStruct1.CNTER_Jyu
            PO_HdStruct2.KNG_HSU_FL = PI_HdStruct1.KNG_HSU_FL
            PO_HdStruct2.TAX_HSU_FL = PI_HdStruct1.TAX_HSU_FL
            PO_HdStruct2.CNTER_Tok = PI_HdStruct1.CNTER_Tok

            ' Detail rows are appended one at a time in source order. An empty source Bd makes no
            ' iterations.
            For iI = 0 To PI_HdStruct1.Bd.Count - 1
                PO_HdStruct2.Bd.Add(PI_HdStruct1.Bd.Item(iI))
            Next

            ' KousinSiji is copied along with the other fields, so WriteFromList routes a copy the
            ' same way as its source.
            PO_HdStruct2.KousinSiji = PI_HdStruct1.KousinSiji
            PO_HdStruct2.TIKU_NM = PI_HdStruct1.TIKU_NM
            PO_HdStruct2.TOKSK_RM = PI_HdStruct1.TOKSK_RM
            PO_HdStruct2.TAN_RM = PI_HdStruct1.TAN_RM
            PO_HdStruct2.JIGYOU_RM = PI_HdStruct1.JIGYOU_RM
            PO_HdStruct2.Max_MEI_SEQ = PI_HdStruct1.Max_MEI_SEQ
            PO_HdStruct2.AutoMake_KaisyuYoteiData = PI_HdStruct1.AutoMake_KaisyuYoteiData
            PO_HdStruct2.GokeiKin_for_KaisyuYoteiData = PI_HdStruct1.GokeiKin_for_KaisyuYoteiData
            PO_HdStruct2.KaisyuMstRec = PI_HdStruct1.KaisyuMstRec
            PO_HdStruct2.APPROVAL_FL = PI_HdStruct1.APPROVAL_FL
            PO_HdStruct2.APPROVER_CD = PI_HdStruct1.APPROVER_CD
            PO_HdStruct2.IMPORT_FL = PI_HdStruct1.IMPORT_FL
            PO_HdStruct2.KYK_DATA_NO = PI_HdStruct1.KYK_DATA_NO
            PO_HdStruct2.KYK_NO = PI_HdStruct1.KYK_NO
            PO_HdStruct2.KYK_URI_TYPE_FL = PI_HdStruct1.KYK_URI_TYPE_FL
            PO_HdStruct2.KYK_MEI_SEQ = PI_HdStruct1.KYK_MEI_SEQ

            ' Reached only when every assignment and append above completed without throwing.
            RtnInt = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame. The message therefore reads: exception text,
            ' a blank line, the declaring type name, then this method's name.
            Dim hensu As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & hensu.GetMethod.ReflectedType.ToString & vbCrLf & hensu.GetMethod.Name
        Finally

        End Try
        CopyHdStruct = RtnInt
    End Function

    ''' <summary>
    ''' Returns 0 when every entry succeeds or when the list is Nothing or empty. It passes -100 or
    ''' -150 through from the update and delete routines, and returns -255 for anything else. With
    ''' PI_CanCommit False it never begins, commits or rolls back a transaction, so any transaction
    ''' handling is left to the caller.
    ''' </summary>
    Public Function WriteFromList _
( _
    ByRef PI_HdList As List(Of gtypUriHd), _
    ByVal PI_MntYmd As String, _
    ByVal PI_CanCommit As Boolean, _
    ByRef PO_ErrMsg As String, _
    ByRef PO_SaiWrnMsg As String, _
    Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True _
 ) As Integer


        Dim RtnInt As Integer = -255
        Dim RtnReadInt As Integer
        Dim wrkAllCom As Com01Def.Com01Err
        ' True only while a transaction begun by this call is still uncommitted. The Finally block
        ' rolls back only in that state.
        Dim BeginFl As Boolean = False

        Try

            Dim iI As Integer
            Dim wkHd As gtypUriHd

            PO_ErrMsg = ""


            ' Nothing and an empty list both return 0 before any transaction starts, so there is
            ' nothing to commit or roll back.
            If PI_HdList Is Nothing Then
                RtnInt = 0
                Exit Try
            End If

            If PI_HdList.Count = 0 Then
                RtnInt = 0
                Exit Try
            End If

            If PI_CanCommit = True Then
                '*************************
                'トランザクションの開始|
                '*************************
                wrkAllCom = m_Com01.BeginTrans()
                ' On failure BeginFl stays False, so the Finally block does not try to roll back a
                ' transaction that never opened. The result stays -255.
                If wrkAllCom <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    BeginFl = True
                End If
            End If

            ' Entries run in index order, and a failure skips all later entries. Writes from
            ' earlier entries are rolled back only when this call owns the transaction.
            For iI = 0 To PI_HdList.Count - 1

                ' An entry whose KousinSiji matches none of Add, Upd or Del is skipped without
                ' error.
                Select Case PI_HdList(iI).KousinSiji

                    Case enmKouSiji.Add

                        wkHd = PI_HdList(iI)

                        ' A header with DEN_NO exactly 999999999 goes to the _IkkatuZei variant
                        ' with True as its last argument. Any other header goes to the regular
                        ' routine, which receives PI_AutoUpdate_JyuSyukkaFl in that position.
                        If wkHd.DEN_NO = 999999999 Then 'データ取得前のダミー伝票の場合

                            ' Only the insert routines also receive PO_SaiWrnMsg, so warning text
                            ' can come back from inserts alone.
                            RtnReadInt = InsertOneDenpyo_IkkatuZei(PI_HdList(iI), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)

                            ' Any nonzero insert result ends the batch with -255, whatever code
                            ' the insert returned. PO_ErrMsg keeps whatever the insert wrote into
                            ' it.
                            If RtnReadInt <> 0 Then
                                Exit Try
                            End If

                        Else
                            RtnReadInt = InsertOneDenpyo(PI_HdList(iI), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, PI_AutoUpdate_JyuSyukkaFl)

                            If RtnReadInt <> 0 Then
                                Exit Try
                            End If
                        End If

                    Case enmKouSiji.Upd

                        wkHd = PI_HdList(iI)

                        If wkHd.DEN_NO = 999999999 Then 'データ取得前のダミー伝票の場合

                            RtnReadInt = UpdateOneDenpyo_IkkatuZei(PI_HdList(iI), PI_MntYmd, False, PO_ErrMsg, True)

                            ' -100 and -150 are copied into the return value so the caller can
                            ' tell them apart from other failures. Any other nonzero code leaves
                            ' -255. Example: an update returns -150 on the third of five entries.
                            ' Entries four and five are never attempted, the method returns -150,
                            ' and an owned transaction is rolled back.
                            Select Case RtnReadInt

                                Case 0
                                    '何もしない

                                Case -100, -150
                                    RtnInt = RtnReadInt
                                    Exit Try

                                Case Else
                                    Exit Try

                            End Select
                        Else
                            ' Same result handling as the dummy-slip update path, but the caller's
                            ' PI_AutoUpdate_JyuSyukkaFl is forwarded.
                            RtnReadInt = UpdateOneDenpyo(PI_HdList(iI), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_JyuSyukkaFl)

                            Select Case RtnReadInt

                                Case 0
                                    '何もしない

                                Case -100, -150
                                    RtnInt = RtnReadInt
                                    Exit Try

                                Case Else
                                    Exit Try

                            End Select
                        End If

                
                    Case enmKouSiji.Del

                        wkHd = PI_HdList(iI)

                        If wkHd.DEN_NO = 999999999 Then 'データ取得前のダミー伝票の場合

                            ' Deletes use the same rule: -100 and -150 pass through, and any other
                            ' nonzero code leaves -255.
                            RtnReadInt = DeleteOneDenpyo_IkkatuZei(PI_HdList(iI), PI_MntYmd, False, PO_ErrMsg, True)

                            Select Case RtnReadInt

                                Case 0
                                    '何もしない

                                Case -100, -150
                                    RtnInt = RtnReadInt
                                    Exit Try

                                Case Else
                                    Exit Try

                            End Select

                        Else

                            RtnReadInt = DeleteOneDenpyo(PI_HdList(iI), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_JyuSyukkaFl)

                            Select Case RtnReadInt

                                Case 0
                                    '何もしない

                                Case -100, -150
                                    RtnInt = RtnReadInt
                                    Exit Try

                                Case Else
                                    Exit Try

                            End Select
                        End If

                End Select

            Next


            ' Reached only after every entry returned 0. Commit's return value is not inspected
            ' before BeginFl is cleared.
            If PI_CanCommit = True Then
                '***************
                'コミット
                '***************
                m_Com01.Commit()
                ' Clearing the flag after commit keeps the Finally block from rolling back work
                ' that is already committed.
                BeginFl = False
            End If

            ' With PI_CanCommit False, 0 means every entry was written inside whatever transaction
            ' the caller holds.
            RtnInt = 0

        Catch ex As Exception
            ' RtnInt is not changed here, so an exception returns -255. An owned transaction is
            ' still rolled back by the Finally block.
            Dim hensu As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & hensu.GetMethod.ReflectedType.ToString & vbCrLf & hensu.GetMethod.Name

        Finally
            '=========================
            '未コミットの場合はロールバックする
            '=========================
            If PI_CanCommit = True Then
                ' Runs on every exit: success, an early Exit Try, or an exception. It rolls back
                ' only when this call began a transaction that was never committed, including when
                ' Commit itself throws.
                If BeginFl = True Then
                    m_Com01.RollBack()
                    BeginFl = False
                End If
            End If
        End Try

        ' Holds 0, -100, -150 or -255, as set on the paths above.
        WriteFromList = RtnInt

    End Function

#End Region 'メソッド

End Class
