Option Explicit On

'*******************************************************************************
'** 機能       : 納品書（DL11）の印刷条件と共有設定
'**              共有設定（案内文、小数の印字、商品コード・品名２・区分・登録番号の印字、
'**              WebReport の対象）は運用設定 C15_UNYO（PG_ID "DL11"）に保存し、全員で共有する。
'*******************************************************************************
Module MDL_DL11_001

    ''' <summary>
    ''' Saved as the numeric value (Nasi 0, Zero 1, Space 2), so reordering members changes what
    ''' stored settings mean.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi
        Zero
        Space
    End Enum

    ''' <summary>
    ''' Not saved; Initialize starts it at All.
    ''' </summary>
    Public Enum enmMark
        All
        MarkOn
        MarkOff
    End Enum

    ''' <summary>
    ''' Only the shared group is loaded and saved by ReadUnyo_Kyoyu and WriteUnyo_Kyoyu; the per-run
    ''' and fixed groups live only in memory.
    ''' </summary>
    Public Structure Joken
        '共有設定
        Public Annai As String                  '案内文
        ''' <summary>
        ''' Quantity and unit price each have their own decimal-zero setting, and both start at
        ''' Space.
        ''' </summary>
        Public SurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        Public InjiHinCd As Boolean
        Public InjiHinNm2 As Boolean
        Public injiKubunKisai As Boolean
        Public injiTaxInvoiceNo As Boolean
        Public WrOn_Nouhin As Boolean           'WebReport 対象（一括）
        Public WrOn_NouhinHikae As Boolean
        Public WrOn_Seikyu As Boolean
        Public WrOn_3ren As Boolean
        Public WrOn_Nouhin_Sd As Boolean        'WebReport 対象（即伝）
        Public WrOn_NouhinHikae_Sd As Boolean
        Public WrOn_Seikyu_Sd As Boolean
        Public WrOn_3ren_Sd As Boolean
        '都度指定
        Public JyuNoFr As String
        Public JyuNoTo As String
        Public TokskNm_Like As String
        Public NounyuCd As String
        Public NounyuNm_Like As String
        Public BukaCd As String
        Public TanCd As String
        Public Tekiyou_Like As String
        Public TokskTno_Like As String
        Public HinCd As String
        Public HinNm_Like As String
        Public Kenmei_Like As String
        Public Bikou_Like As String
        Public Mark As enmMark
        Public Inpman As String
        Public printAtesaki As Boolean
        Public printKin As Boolean
        Public printDenYmd As Boolean
        '固定条件
        Public SortTokskCd As Boolean
        Public SokudenPreviewOn As Boolean

        ''' <summary>
        ''' Defaults are set first and saved values then override them, so a key with no saved value
        ''' keeps its default. ReadUnyo_Kyoyu writes to m_Joken, so saved values reach this instance
        ''' only when Initialize is called on m_Joken itself, as MDL_DL11_Main does.
        ''' </summary>
        Public Sub Initialize()
            Me.Annai = ""
            Me.SurInjiDecZero = enmInjiDecimalZero.Space
            Me.TankaInjiDecZero = enmInjiDecimalZero.Space
            Me.InjiHinCd = True
            Me.InjiHinNm2 = True
            Me.injiKubunKisai = True
            Me.injiTaxInvoiceNo = True
            Me.WrOn_Nouhin = False
            Me.WrOn_NouhinHikae = False
            Me.WrOn_Seikyu = False
            Me.WrOn_3ren = False
            Me.WrOn_Nouhin_Sd = False
            Me.WrOn_NouhinHikae_Sd = False
            Me.WrOn_Seikyu_Sd = False
            Me.WrOn_3ren_Sd = False
            Me.JyuNoFr = ""
            Me.JyuNoTo = ""
            Me.TokskNm_Like = ""
            Me.NounyuCd = ""
            Me.NounyuNm_Like = ""
            Me.BukaCd = ""
            Me.TanCd = ""
            Me.Tekiyou_Like = ""
            Me.TokskTno_Like = ""
            Me.HinCd = ""
            Me.HinNm_Like = ""
            Me.Kenmei_Like = ""
            Me.Bikou_Like = ""
            Me.Mark = enmMark.All
            Me.Inpman = ""
            Me.printAtesaki = True
            Me.printKin = True
            Me.printDenYmd = True
            Me.SortTokskCd = False
            Me.SokudenPreviewOn = False
            ' 共有設定は保存値で上書きする（DL18 と同じく m_Joken に読む）
            ReadUnyo_Kyoyu()
        End Sub
    End Structure

    ''' <summary>
    ''' 共有設定を m_Joken に読む。保存値の無い項目は今の値のまま（"0"/"1" 以外の真偽値も同じ）。
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        ' An exception ends the load at that point with no message: settings read before it are
        ' kept and the rest keep their current values.
        Try
            Dim sVal As String = ReadVal("ANNAI")
            ' An empty result is treated as not saved.
            If sVal <> "" Then m_Joken.Annai = sVal
            sVal = ReadVal("SUR_INJI_DEC_ZERO")
            ' Numeric text is converted straight to the enum, e.g. "1" becomes Zero.
            If IsNumeric(sVal) Then m_Joken.SurInjiDecZero = CInt(sVal)
            sVal = ReadVal("TANKA_INJI_DEC_ZERO")
            If IsNumeric(sVal) Then m_Joken.TankaInjiDecZero = CInt(sVal)
            ' Each flag field of m_Joken is passed ByRef so ReadFlag updates it in place.
            ReadFlag("INJI_HIN_CD", m_Joken.InjiHinCd)
            ReadFlag("INJI_HIN_NM2", m_Joken.InjiHinNm2)
            ReadFlag("INJI_KUBUN_KISAI", m_Joken.injiKubunKisai)
            ReadFlag("INJI_TAXINVOICE_NO", m_Joken.injiTaxInvoiceNo)
            ReadFlag("WR_ON_NOUHIN", m_Joken.WrOn_Nouhin)
            ReadFlag("WR_ON_NOUHIN_HIKAE", m_Joken.WrOn_NouhinHikae)
            ReadFlag("WR_ON_SEIKYU", m_Joken.WrOn_Seikyu)
            ReadFlag("WR_ON_3REN", m_Joken.WrOn_3ren)
            ReadFlag("WR_ON_NOUHIN_SD", m_Joken.WrOn_Nouhin_Sd)
            ReadFlag("WR_ON_NOUHIN_HIKAE_SD", m_Joken.WrOn_NouhinHikae_Sd)
            ReadFlag("WR_ON_SEIKYU_SD", m_Joken.WrOn_Seikyu_Sd)
            ReadFlag("WR_ON_3REN_SD", m_Joken.WrOn_3ren_Sd)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' m_Joken の共有設定を保存する。真偽値は "1"/"0"、列挙値は数値の文字列で書く。
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        ' Keys are written one by one, so an exception midway leaves earlier keys saved and later
        ' ones unchanged, with no message.
        Try
            WriteVal("ANNAI", m_Joken.Annai)
            ' Enum values are written as their numbers, e.g. Space becomes "2".
            WriteVal("SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString)
            WriteVal("TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString)
            WriteVal("INJI_HIN_CD", If(m_Joken.InjiHinCd, "1", "0"))
            WriteVal("INJI_HIN_NM2", If(m_Joken.InjiHinNm2, "1", "0"))
            WriteVal("INJI_KUBUN_KISAI", If(m_Joken.injiKubunKisai, "1", "0"))
            WriteVal("INJI_TAXINVOICE_NO", If(m_Joken.injiTaxInvoiceNo, "1", "0"))
            WriteVal("WR_ON_NOUHIN", If(m_Joken.WrOn_Nouhin, "1", "0"))
            WriteVal("WR_ON_NOUHIN_HIKAE", If(m_Joken.WrOn_NouhinHikae, "1", "0"))
            WriteVal("WR_ON_SEIKYU", If(m_Joken.WrOn_Seikyu, "1", "0"))
            WriteVal("WR_ON_3REN", If(m_Joken.WrOn_3ren, "1", "0"))
            WriteVal("WR_ON_NOUHIN_SD", If(m_Joken.WrOn_Nouhin_Sd, "1", "0"))
            WriteVal("WR_ON_NOUHIN_HIKAE_SD", If(m_Joken.WrOn_NouhinHikae_Sd, "1", "0"))
            WriteVal("WR_ON_SEIKYU_SD", If(m_Joken.WrOn_Seikyu_Sd, "1", "0"))
            WriteVal("WR_ON_3REN_SD", If(m_Joken.WrOn_3ren_Sd, "1", "0"))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Always reads under program ID DL11; the error text is discarded, so callers see only the
    ''' returned value.
    ''' </summary>
    Private Function ReadVal(ByVal PI_Key As String) As String
        Dim sVal As String = "", ErrMsg As String = ""
        FK01.FK01_GetUnyoInfoOne("DL11", "", PI_Key, sVal, ErrMsg, "", "", "")
        Return sVal
    End Function

    Private Sub ReadFlag(ByVal PI_Key As String, ByRef PO_Flag As Boolean)
        Dim sVal As String = ReadVal(PI_Key)
        ' Only exactly "1" or "0" changes the flag; e.g. "true" or " 1" leaves it as it was.
        If sVal = "1" Or sVal = "0" Then PO_Flag = (sVal = "1")
    End Sub

    Private Sub WriteVal(ByVal PI_Key As String, ByVal PI_Val As String)
        Dim ErrMsg As String = ""
        ' The error text is discarded, so WriteUnyo_Kyoyu gets no sign of a failed write.
        FK01.FK01_WriteUnyoInfo("DL11", "", PI_Key, PI_Val, ErrMsg, True, True, "", "", "")
    End Sub

End Module
