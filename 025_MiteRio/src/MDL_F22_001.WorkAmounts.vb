' Fills in the debit and credit amount and tax columns of the sales and purchase journal work
' tables, WF22_SIWAKE_URI and WF22_SIWAKE_SIR, by running one UPDATE for each pair of
' tax-processing flag and tax-line flag. UpdateWkData_Uri and UpdateWkData_Sir choose which pairs
' to update and which SQL expression feeds each column. They base that choice on the posting unit
' (g_nUriTenkiKbn or g_nSirTenkiKbn) and on the tax calculation setting FK01.gunyZEI_SANSYUTU.
' They pass each pair to Update_WF22_SIWAKE_URI or Update_WF22_SIWAKE_SIR, which builds and runs
' the statement. After each successful update the callers advance the shared counter
' m_Step_SetKin.PbrVal and report it through the form's ShowProgress. Every function returns 0 on
' success and otherwise leaves -255 with the reason in the ByRef PO_ErrMsg, and the first failed
' update stops the rest of the sequence.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Partial Module MDL_F22_001

    '-----------------------------------------------------------------
    '   ローカル変数宣言
    '-----------------------------------------------------------------

    '-----------------------------------------------------------------
    '   グローバル変数宣言
    '-----------------------------------------------------------------

    ''' <summary>
    ''' 売掛転記のワークDataをセットする
    ''' </summary>
    ''' <param name="PI_frmSyori">I - 処理振り分けformのpointer</param>
    ''' <param name="PO_ErrMsg">O - エラーメッセージ</param>
    ''' <returns>0 = 正常終了、0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function UpdateWkData_Uri(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        ' Holds the result of each inner update; any nonzero value ends this function at once.
        Dim nRet As Integer                             'Function戻り値

        ' Assigning the function name first makes -255 the result of every Exit Function and of
        ' the Catch path; only the Return 0 at the end reports success.
        UpdateWkData_Uri = -255

        Try
            'リターンコードクリア
            PO_ErrMsg = ""

            ' Both case groups run the same six updates in the same order, and a run always takes
            ' one of the two tax-calculation branches. A posting unit outside these four values
            ' updates nothing and still returns 0.
            Select Case g_nUriTenkiKbn
                ' In this group the sales credit amount excludes tax for DenSoto and DenMeisaiSoto
                ' rows, and the tax goes to the credit tax column. For example, a row with ZEIOFF
                ' 1000 and ZEI 100 gets KARI_GAK 1100, KARI_ZEI 0, KASI_GAK 1000 and KASI_ZEI 100.
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                    '----------------------------
                    ' 伝票毎転記
                    '----------------------------
                    '科目明細を考慮した科目間対応
                    'ワークの更新[売上] ※科目を考慮する為、科目明細から作成します。
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="ZEI", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' The inner function has already written its message into PO_ErrMsg through
                    ' the ByRef argument, so leaving here keeps that text and the -255 result.
                    ' Updates that already ran are not undone by this function, and progress is
                    ' not advanced for the failed step.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    ' Each case adds 100 three times, 100 across the two tax-calculation updates
                    ' in either branch, and a final 100. A full successful pass therefore raises
                    ' PbrVal by exactly 400, for example from 0 to 400.
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '科目明細を考慮した科目間対応
                    'ワークの更新[売上] ※科目明細を考慮する為、消費税科目から作成します。
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenMeisaiSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="ZEI", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' The SET expressions read only ZEIOFF, ZEI and IKKATUZEI and never the
                    ' columns being written, so the order of these updates matters only for where
                    ' a failure stops the run.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    'ワークの更新[売上]　仮払消費税集計AND摘要付(内訳)の場合、消費税とは別に保持している消費税額を考慮してワークをセット
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenUti, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="ZEI", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' DenUti rows differ from the two updates before them: their credit amount is
                    ' (ZEIOFF + ZEI), so with ZEIOFF 1000 and ZEI 100 both KASI_GAK and KARI_GAK
                    ' become 1100 and KASI_ZEI is 100.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ' With per-line tax calculation, SeiqSoto normal rows get gross debit and net
                    ' credit, and SeiqSoto tax rows carry ZEI. Otherwise the normal rows get net
                    ' amounts with no tax, and the tax rows carry IKKATUZEI instead.
                    If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                        'ワークの更新[売上]　行毎設定
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="ZEI", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        ' Each of the two SeiqSoto updates adds only 50, so this branch, like the
                        ' other one, contributes 100 in total.
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        'ワークの更新[売上]　消費税セット
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="ZEI", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEI", PI_KasiZei_Sql:="ZEI", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' ZeiLine rows hold only the tax, so with ZEI 100 the row becomes KARI_GAK
                        ' 100, KARI_ZEI 0, KASI_GAK 100 and KASI_ZEI 100.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        'ワークの更新[売上]　伝票毎設定
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' In this branch the SeiqSoto normal rows carry no tax at all; both tax
                        ' columns are set to the literal 0.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        'ワークの更新[売上]　一括設定
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="IKKATUZEI", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="IKKATUZEI", PI_KasiZei_Sql:="IKKATUZEI", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' The tax row takes its amount from IKKATUZEI rather than ZEI. For
                        ' example, IKKATUZEI 300 gives KARI_GAK 300, KARI_ZEI 0, KASI_GAK 300 and
                        ' KASI_ZEI 300.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    'ワークの更新[売上]　消費税区分:なし
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.Nasi, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' Rows flagged Nasi get the net amount on both sides and zero in both tax
                    ' columns; this update is the same in both case groups.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' This group uses the same flag pairs as the slip-based group, but DenSoto,
                ' DenMeisaiSoto and per-line SeiqSoto normal rows get (ZEIOFF + ZEI) as KASI_GAK.
                ' So ZEIOFF 1000 and ZEI 100 give KASI_GAK 1100 while KASI_ZEI still holds 100.
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Gokei
                    '----------------------------
                    ' 日付け毎転記 or 合計行毎転記
                    '----------------------------
                    '科目明細を考慮した科目間対応　※合計行の際は、請求科目集計前の消費税と税区分「非課税」の請求科目集計後の消費税
                    'ワークの更新[売上]
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="ZEI", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' As in the other group, a nonzero result leaves -255 and the inner message in
                    ' place.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    '科目明細を考慮した科目間対応　※合計行の際は、請求科目集計前の消費税と税区分「非課税」の請求科目集計後の消費税
                    'ワークの更新[売上]
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenMeisaiSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="ZEI", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' DenMeisaiSoto rows here receive exactly the same expressions as the DenSoto
                    ' rows just before.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    'ワークの更新[売上]　仮払消費税集計AND摘要付(内訳)の場合取得した消費税を設定
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenUti, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="ZEI", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' The DenUti update is identical to the one in the slip-based group.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ' The ZeiLine updates and the whole non-per-line branch below match the
                    ' slip-based group exactly; only the first SeiqSoto update differs, in its
                    ' credit amount.
                    If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                        'ワークの更新[売上]　行毎設定
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="ZEI", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        'ワークの更新[売上]　消費税セット
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="ZEI", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEI", PI_KasiZei_Sql:="ZEI", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' Stopping here after the normal-line update has succeeded leaves those
                        ' rows filled and the tax rows unchanged by this run.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        'ワークの更新[売上]　伝票毎設定
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        'ワークの更新[売上]　一括設定
                        nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="IKKATUZEI", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="IKKATUZEI", PI_KasiZei_Sql:="IKKATUZEI", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' The IKKATUZEI expressions are the same as in the slip-based group, so a
                        ' failure in either group reports through the same path.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    'ワークの更新[売上]
                    nRet = Update_WF22_SIWAKE_URI(PI_TaxProcFl:=FKDef.genmTaxProcFl.Nasi, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' Nasi rows get net amounts and zero tax, as in the slip-based group.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    ' As before, a full pass through this group raises PbrVal by exactly 400.
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            End Select

            ' Also reached when no case matched, so an unknown posting unit counts as success.
            Return 0

        Catch ex As Exception
            ' The StackTrace is created inside the Catch, so frame 0 is this method itself rather
            ' than the place where the exception was raised deeper in the call chain.
            Dim ThisFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message holds the exception text, a blank line, the declaring type and the
            ' method name. The result stays -255 because the Return 0 was skipped, and the empty
            ' Finally adds nothing.
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
             ThisFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
             ThisFrame.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 仕入計上転記のワークDataをセットする
    ''' </summary>
    ''' <param name="PI_frmSyori">I - 処理振り分けformのpointer</param>
    ''' <param name="PO_ErrMsg">O - エラーメッセージ</param>
    ''' <returns>0 = 正常終了、0以外 = 異常終了</returns>
    ''' <remarks></remarks>
    Private Function UpdateWkData_Sir(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        ' Holds the result of each purchase update; any nonzero value stops the sequence.
        Dim nRet As Integer                             'Function戻り値

        ' As in the sales function, -255 is the result unless the final Return 0 is reached.
        UpdateWkData_Sir = -255

        Try
            'リターンコードクリア
            PO_ErrMsg = ""

            ' The purchase posting unit picks the case. Any other value updates nothing and returns 0.
            Select Case g_nSirTenkiKbn
                ' Purchase entries mirror sales entries: the tax goes to the debit side. For
                ' example, ZEIOFF 1000 and ZEI 100 on a DenSoto row give KARI_GAK 1000, KARI_ZEI
                ' 100, KASI_GAK 1100 and KASI_ZEI 0.
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                    '----------------------------
                    ' 伝票毎転記
                    '----------------------------

                    'ワークの更新[仕入]
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' A failure keeps the inner message in PO_ErrMsg and leaves the earlier
                    ' purchase updates as they are.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    'ワークの更新[仕入]　仮払消費税集計AND摘要付(内訳)の場合とること
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenMeisaiSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' DenMeisaiSoto rows in this group receive exactly the same expressions as
                    ' DenSoto rows.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)


                    'ワークの更新[仕入]　仮払消費税集計AND摘要付(内訳)の場合とること
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenUti, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' DenUti rows also include the tax in the debit amount, so the example row
                    ' gets KARI_GAK 1100 and KARI_ZEI 100, with the credit still 1100.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ' In the per-line branch, SeiqSoto tax rows put ZEI in the debit amount, the
                    ' debit tax and the credit amount, and 0 in the credit tax. This is the
                    ' reverse of the sales side, where the debit tax is 0.
                    If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                        '消費税_算出設定　行毎の場合の消費税金額取得
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        'ワークの更新[仕入]　行毎の設定で消費税をとること
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="ZEI", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="ZEI", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        ' As in sales, the two SeiqSoto updates add 50 each, so a full pass
                        ' through this case adds 400.
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        'ワークの更新[仕入]　伝票毎設定
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        'ワークの更新[仕入]　一括設定
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="IKKATUZEI", PI_KariZei_Sql:="IKKATUZEI", PI_KasiGak_Sql:="IKKATUZEI", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' For purchases the bulk tax lands in KARI_ZEI, so IKKATUZEI 300 gives
                        ' KARI_GAK 300, KARI_ZEI 300, KASI_GAK 300 and KASI_ZEI 0.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    'ワークの更新[仕入]
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.Nasi, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    ' Nasi rows get net amounts and zero tax on both sides, the same in both
                    ' purchase case groups.
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                ' This group differs from the slip-based purchase group only where the debit
                ' amount becomes (ZEIOFF + ZEI): for DenSoto, DenMeisaiSoto and per-line SeiqSoto
                ' normal rows. The example row then has KARI_GAK 1100 alongside KARI_ZEI 100.
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Gokei
                    '----------------------------
                    ' 日付け毎転記 or 合計行毎転記
                    '----------------------------

                    'ワークの更新[仕入]
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    'ワークの更新[仕入]　仮払消費税集計AND摘要付(内訳)の場合とること
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenMeisaiSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)


                    'ワークの更新[仕入]　仮払消費税集計AND摘要付(内訳)の場合とること
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.DenUti, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                    ' The ZeiLine updates and the non-per-line branch below are identical to those
                    ' in the slip-based purchase group.
                    If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                        '消費税_算出設定　行毎の場合の消費税金額取得
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="(ZEIOFF + ZEI)", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="(ZEIOFF + ZEI)", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                        'ワークの更新[仕入]　行毎の設定で消費税をとること
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="ZEI", PI_KariZei_Sql:="ZEI", PI_KasiGak_Sql:="ZEI", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    Else
                        'ワークの更新[仕入]　行毎の設定で消費税をとること
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                       PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' SeiqSoto normal rows in this branch get the net amount on both sides
                        ' with both tax columns 0.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)

                        'ワークの更新[仕入]　一括設定
                        nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.SeiqSoto, PI_ZeidenFl:=FKDef.genmZeidenFl.ZeiLine, _
                                                       PI_KariGak_Sql:="IKKATUZEI", PI_KariZei_Sql:="IKKATUZEI", PI_KasiGak_Sql:="IKKATUZEI", PI_KasiZei_Sql:="0", _
                                                       PO_ErrMsg:=PO_ErrMsg)
                        ' Stopping here leaves the normal rows from the previous update filled but
                        ' the tax rows unchanged by this run.
                        If nRet <> 0 Then
                            Exit Function
                        End If
                        '「ワークの作成」ステップの進捗率を更新
                        m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 50
                        PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
                    End If

                    'ワークの更新[仕入]
                    nRet = Update_WF22_SIWAKE_SIR(PI_TaxProcFl:=FKDef.genmTaxProcFl.Nasi, PI_ZeidenFl:=FKDef.genmZeidenFl.NrmLine, _
                                                   PI_KariGak_Sql:="ZEIOFF", PI_KariZei_Sql:="0", PI_KasiGak_Sql:="ZEIOFF", PI_KasiZei_Sql:="0", _
                                                   PO_ErrMsg:=PO_ErrMsg)
                    If nRet <> 0 Then
                        Exit Function
                    End If
                    '「ワークの作成」ステップの進捗率を更新
                    m_Step_SetKin.PbrVal = m_Step_SetKin.PbrVal + 100
                    PI_frmSyori.ShowProgress(m_Step_SetKin.StepNo, m_Step_SetKin.PbrVal, m_Step_SetKin.PbrMax)
            End Select

            ' Reached after a full pass or when the posting unit matched no case.
            Return 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here names this method, so the message points to
            ' UpdateWkData_Sir and not to where the exception began.
            Dim ThisFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The exception text is followed by the type and method name; the result remains -255.
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
             ThisFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
             ThisFrame.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 奉行仕訳ワーク(売上)set
    ''' </summary>
    ''' <param name="PI_TaxProcFl">I-税処理フラグ</param>
    ''' <param name="PI_ZeidenFl">I-伝票消費税結合転記フラグ</param>
    ''' <param name="PI_KariGak_Sql">I-借方金額SQL文字列</param>
    ''' <param name="PI_KariZei_Sql">I-借方消費税額SQL文字列</param>
    ''' <param name="PI_KasiGak_Sql">I-貸方金額SQL文字列</param>
    ''' <param name="PI_KasiZei_Sql">I-貸方消費税SQL文字列</param>
    ''' <param name="PO_ErrMsg">O-エラーメッセージ  エラーの時のみset</param>
    ''' <returns>0=OK , 0以外=ERR</returns>
    ''' <remarks></remarks>
    Private Function Update_WF22_SIWAKE_URI( _
                                         ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                         ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
                                         ByVal PI_KariGak_Sql As String, _
                                         ByVal PI_KariZei_Sql As String, _
                                         ByVal PI_KasiGak_Sql As String, _
                                         ByVal PI_KasiZei_Sql As String, _
                                         ByRef PO_ErrMsg As String _
                                         ) As Integer                                   '0=OK , 0以外=ERR

        ' The statement is assembled piece by piece, and every fragment ends with a space or comma
        ' so that the joins stay valid SQL.
        Dim SqlStr As String                'SQL文
        Dim ComErr As Com01Def.Com01Err     'SQL実行時のError

        ' -255 is kept for the lock error, any other RunSql error and exceptions; only Return 0
        ' reports success.
        Update_WF22_SIWAKE_URI = -255

        Try
            'リターンコードクリア
            PO_ErrMsg = ""

            SqlStr = ""

            '''''''''''''''''''''''''''''''''''''
            ' 奉行仕訳ワーク(売上)
            '''''''''''''''''''''''''''''''''''''
            SqlStr = SqlStr + "UPDATE WF22_SIWAKE_URI "
            ' The four *_Sql arguments are pasted in verbatim as SQL expressions, not as quoted
            ' values. So "ZEIOFF" names the row's own column, and "(ZEIOFF + ZEI)" is evaluated
            ' per row by the database.
            SqlStr = SqlStr + "SET "
            ' With the first DenSoto call the SET clause reads KARI_GAK = (ZEIOFF + ZEI), KARI_ZEI
            ' = 0, KASI_GAK = ZEIOFF, KASI_ZEI = ZEI.
            SqlStr = SqlStr + " KARI_GAK = " & PI_KariGak_Sql & ", "
            SqlStr = SqlStr + " KARI_ZEI = " & PI_KariZei_Sql & ", "
            SqlStr = SqlStr + " KASI_GAK = " & PI_KasiGak_Sql & ", "
            SqlStr = SqlStr + " KASI_ZEI = " & PI_KasiZei_Sql & " "
            SqlStr = SqlStr + "WHERE "
            ' Concatenating an enum with & writes its numeric value, so the WHERE clause compares
            ' both flag columns with integer literals.
            SqlStr = SqlStr + " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            ' Only the two flags limit the rows, so every row of the sales work table with this
            ' flag pair is overwritten; rows with other pairs are left alone by this call.
            SqlStr = SqlStr + " ZEIDEN_FL = " & PI_ZeidenFl & " "

            ' The outcome is decided only by the Com01Err value that RunSql returns.
            ComErr = FK01.gcnnMain.RunSql(SqlStr, 0)
            Select Case ComErr
                ' Success falls through to the Return 0 below.
                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Com01Def.Com01Err.LockErr
                    ' A lock error gets its own message, which says the work table is being
                    ' processed on this or another terminal; leaving here keeps -255.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + ControlChars.CrLf + "(奉行仕訳ワーク(売上)"
                    Exit Function
                Case Else
                    ' Any other RunSql result is reported as a general failure to update the sales
                    ' work table.
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の更新に失敗しました。"
                    Exit Function
            End Select

            ' The only path that returns 0, reached only after RunSql reported Ok.
            Return 0

        Catch ex As Exception
            ' The trace is taken inside this method's Catch, so frame 0 identifies
            ' Update_WF22_SIWAKE_URI.
            Dim ThisFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The caller sees this text through its own ByRef PO_ErrMsg, and the result stays
            ' -255.
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
             ThisFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
             ThisFrame.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 奉行仕訳ワーク(仕入)set
    ''' </summary>
    ''' <param name="PI_TaxProcFl">I-税処理フラグ</param>
    ''' <param name="PI_ZeidenFl">I-伝票消費税結合転記フラグ</param>
    ''' <param name="PI_KariGak_Sql">I-借方金額SQL文字列</param>
    ''' <param name="PI_KariZei_Sql">I-借方消費税額SQL文字列</param>
    ''' <param name="PI_KasiGak_Sql">I-貸方金額SQL文字列</param>
    ''' <param name="PI_KasiZei_Sql">I-貸方消費税SQL文字列</param>
    ''' <param name="PO_ErrMsg">O-エラーメッセージ  エラーの時のみset</param>
    ''' <returns>0=OK , 0以外=ERR</returns>
    ''' <remarks></remarks>
    Private Function Update_WF22_SIWAKE_SIR( _
                                         ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                         ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
                                         ByVal PI_KariGak_Sql As String, _
                                         ByVal PI_KariZei_Sql As String, _
                                         ByVal PI_KasiGak_Sql As String, _
                                         ByVal PI_KasiZei_Sql As String, _
                                         ByRef PO_ErrMsg As String) As Integer          '0=OK , 0以外=ERR

        ' Built the same way as the sales statement, but it updates WF22_SIWAKE_SIR.
        Dim SqlStr As String                'SQL文
        Dim ComErr As Com01Def.Com01Err     'SQL実行時のError

        ' Stays -255 on a lock error, any other RunSql error or an exception.
        Update_WF22_SIWAKE_SIR = -255

        Try
            'リターンコードクリア
            PO_ErrMsg = ""

            SqlStr = ""

            '''''''''''''''''''''''''''''''''''''
            ' 奉行仕訳ワーク(仕入)
            '''''''''''''''''''''''''''''''''''''
            SqlStr = SqlStr + "UPDATE WF22_SIWAKE_SIR "
            SqlStr = SqlStr + "SET "
            ' The expressions come from UpdateWkData_Sir and are inserted without quoting, so they
            ' are evaluated per row against ZEIOFF, ZEI and IKKATUZEI.
            SqlStr = SqlStr + " KARI_GAK = " & PI_KariGak_Sql & ", "
            SqlStr = SqlStr + " KARI_ZEI = " & PI_KariZei_Sql & ", "
            SqlStr = SqlStr + " KASI_GAK = " & PI_KasiGak_Sql & ", "
            SqlStr = SqlStr + " KASI_ZEI = " & PI_KasiZei_Sql & " "
            SqlStr = SqlStr + "WHERE "
            ' The enum flags turn into numeric literals here; every purchase work row with this
            ' flag pair is updated.
            SqlStr = SqlStr + " TAX_PROC_FL = " & PI_TaxProcFl & " AND "
            SqlStr = SqlStr + " ZEIDEN_FL = " & PI_ZeidenFl & " "

            ' RunSql's Com01Err result alone selects success, lock error or general failure.
            ComErr = FK01.gcnnMain.RunSql(SqlStr, 0)
            Select Case ComErr
                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Com01Def.Com01Err.LockErr
                    ' The lock message names the purchase work table, so the user can tell which
                    ' table's update did not run.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + ControlChars.CrLf + "(奉行仕訳ワーク(仕入)"
                    Exit Function
                Case Else
                    ' Any other RunSql result gives a general failure message for the purchase
                    ' work table.
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の更新に失敗しました。"
                    Exit Function
            End Select

            ' Reached only when RunSql reported Ok.
            Return 0

        Catch ex As Exception
            ' Frame 0 of this trace is Update_WF22_SIWAKE_SIR itself, which identifies the method
            ' in the message.
            Dim ThisFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
             ThisFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
             ThisFrame.GetMethod.Name
        Finally
        End Try

    End Function

End Module
