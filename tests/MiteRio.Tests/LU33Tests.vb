''' <summary>LU33 月次元帳 (029): the ledger per code and month on the screen, and the advance-receipt balance window.</summary>
<Collection("db")>
Public Class LU33Tests

    ''' <summary>
    ''' Takes the "db" collection's DbFixture from xUnit and keeps nothing of it.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    ''' <summary>
    ''' Removes every row the three tests insert, keyed on T983 or their DATA_NO values; each test
    ''' calls it in Finally, and rows a test never inserted are simply not found.
    ''' </summary>
    Private Shared Sub Cleanup()
        DbFixture.Exec("DELETE FROM R11_URINYUKN WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T983'")
        DbFixture.Exec("DELETE FROM R14_URINYUKNMAE WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T983'")
        DbFixture.Exec("DELETE FROM D16_URI_KESI WHERE KAISYA_CD = '0001' AND DATA_NO IN (998303, 998305)")
        DbFixture.Exec("DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = '0001' AND DATA_NO = 998301")
        DbFixture.Exec("DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 998301")
        DbFixture.Exec("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T983'")
        DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T983'")
    End Sub

    '二月の T983 だけを、自社分ありで読む条件
    Private Shared Sub SetFebruaryJoken(ByVal PI_Tyohyo As MDL_LU33_001.TyohyoSyu)
        ' m_Joken is shared, so it is reset before the February values are set.
        MDL_LU33_Main.m_Joken.Initialize()
        MDL_LU33_Main.m_Joken.Tyohyo = PI_Tyohyo
        MDL_LU33_Main.m_Joken.KikanFr = "20260201"
        MDL_LU33_Main.m_Joken.KikanTo = "20260228"
        MDL_LU33_Main.m_Joken.CdFr = "T983"
        MDL_LU33_Main.m_Joken.CdTo = "T983"
        MDL_LU33_Main.m_Joken.Jisya = MDL_LU33_001.JisyaSyuturyoku.Ari
        MDL_LU33_Main.m_Joken.JigyouCd = ""
    End Sub

    '売掛金元帳：前月繰越、月ごとの売上・消込・入金と残高、月末の未落手形、計の行に期末残高
    <Fact>
    Public Sub F5_ReceivablesLedgerPerMonth()
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM) VALUES ('0001', 'T983', '丙')")
            ' Opening receivable 5000 at 20251231; the January sale 2000 and receipt -1500 after
            ' that date make the 5500 brought forward into February.
            DbFixture.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN) VALUES ('0001', 'T983', '20251231', 5000)")
            ' February has a sale of 1000 with tax 100, shown as 1100, and March a receipt of
            ' -300; ZEI and IKKATUZEI are both 100, so either tax gives the same figure.
            DbFixture.Exec("INSERT INTO R11_URINYUKN (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, TOKSK_CD, DEN_YMD, KEIJO_FL, ZEIOFF, ZEI, IKKATUZEI) VALUES " &
                           "('0001', '5', 998301, '510', 'T983', 'T983', '20260110', 1, 2000, 0, 0), ('0001', '6', 998302, '610', 'T983', 'T983', '20260120', 1, -1500, 0, 0)," &
                           "('0001', '5', 998303, '510', 'T983', 'T983', '20260205', 1, 1000, 100, 100), ('0001', '6', 998304, '610', 'T983', 'T983', '20260310', 1, -300, 0, 0)")
            ' 300 of the February slip 998303 is cleared, leaving 1100 - 300 = 800 uncleared.
            DbFixture.Exec("INSERT INTO D16_URI_KESI (KAISYA_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, NYUKN_DATA_NO, KESI_KIN) VALUES ('0001', '5', 998303, 1, 998304, 300)")
            DbFixture.Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD, SEQSK_CD) VALUES ('0001', 998301, '20260215', 'T983')")
            ' A bill of 500 dated 20260331, after the end of February, so February's last column
            ' shows 500 and March's shows 0.
            DbFixture.Exec("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN, TEG_YMD_HEN) VALUES ('0001', 998301, 1, '614', 500, '20260331')")
            FK01.gstrPgID = "LU33"
            Using closer As New MsgBoxCloser, frm As New FRM_LU33_001
                frm.Show()
                ' The combo indexes are set straight from enum values, so the combo's item order
                ' must follow the enums.
                frm.cboTyohyo.SelectedIndex = MDL_LU33_001.TyohyoSyu.SeqKake
                frm.txtKikanFr.Text = "202602"
                frm.txtKikanTo.Text = "202603"
                frm.txtCdFr.Text = "T983"
                frm.txtCdTo.Text = "T983"
                frm.cboJisya.SelectedIndex = MDL_LU33_001.JisyaSyuturyoku.Ari
                MsgBoxCloser.CallPrivate(frm, "SubF5Syori")
                ' No message box may appear during the run.
                Assert.Empty(closer.Texts)
                ' Each grid row becomes its cells after the first two, joined with "|", with an
                ' empty cell read as "".
                Dim rows As List(Of String) = frm.grdMain.Rows.Cast(Of System.Windows.Forms.DataGridViewRow).Select(
                    Function(r) String.Join("|", r.Cells.Cast(Of System.Windows.Forms.DataGridViewCell).Skip(2).Select(Function(c) If(c.Value Is Nothing, "", c.Value.ToString)))).ToList
                ' February: 5500 + 1100 = 6600 with 500 of open bills; March: 6600 - 300 = 6300;
                ' the total row keeps the first opening balance 5500 and the last balance 6300.
                Assert.Equal({"前月繰越||||||5500|0", "2026/02|5500|1100|300|800|0|6600|500", "2026/03|6600|0|0|0|-300|6300|0", "計|5500|1100|300|800|-300|6300|"}, rows.ToArray)
                frm.Close()
            End Using
        Finally
            Cleanup()
        End Try
    End Sub

    '同じ月に消込額の同じ売上伝票が二枚あれば、消込額は伝票ごとに足す
    <Fact>
    Public Sub GetData_UriKeshi_CountsEqualMatchesPerSlip()
        ' Two February sales of 1000, each cleared by 300 against the same receipt 998304, so the
        ' two match rows hold equal values.
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM) VALUES ('0001', 'T983', '丙')")
            DbFixture.Exec("INSERT INTO R11_URINYUKN (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, TOKSK_CD, DEN_YMD, KEIJO_FL, ZEIOFF, ZEI, IKKATUZEI) VALUES " &
                           "('0001', '5', 998303, '510', 'T983', 'T983', '20260205', 1, 1000, 0, 0), ('0001', '5', 998305, '510', 'T983', 'T983', '20260215', 1, 1000, 0, 0)")
            DbFixture.Exec("INSERT INTO D16_URI_KESI (KAISYA_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, NYUKN_DATA_NO, KESI_KIN) VALUES ('0001', '5', 998303, 1, 998304, 300), ('0001', '5', 998305, 1, 998304, 300)")
            SetFebruaryJoken(MDL_LU33_001.TyohyoSyu.SeqKake)
            Dim ds As New DataSet, strMsg As String = ""
            Assert.True(MDL_LU33_001.GetData_UriKeshi(ds, strMsg) = 0, strMsg)
            ' Both matches count: 300 + 300 = 600 cleared, and 2000 - 600 = 1400 left uncleared.
            Assert.Equal({600D, 1400D}, {CDec(ds.Tables(0).Rows(0)("KESI_KIN")), CDec(ds.Tables(0).Rows(0)("MIKESHI_KIN"))})
        Finally
            Cleanup()
        End Try
    End Sub

    '前受金元帳の期首・期末残高：前受残高の日付（ST_MAZN_YMD）より後の前受だけを足す
    <Fact>
    Public Sub GetUriZandaka_AdvanceWindowOnAdvanceBalanceDate()
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM) VALUES ('0001', 'T983', '丙')")
            ' The receivable date 20251130 is earlier than the advance date 20251231, so the
            ' result shows which of the two dates opens the window.
            DbFixture.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_MAZN_YMD, ST_MAZN_KIN) VALUES ('0001', 'T983', '20251130', '20251231', 1000)")
            ' Advances of -700 on 20251215, -400 on 20260110 and 200 on 20260210; only the last
            ' two fall after 20251231.
            DbFixture.Exec("INSERT INTO R14_URINYUKNMAE (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, DEN_YMD, KEIJO_FL, ZEIOFF, ZEI, IKKATUZEI) VALUES " &
                           "('0001', '5', 998311, '530', 'T983', '20251215', 1, -700, 0, 0), ('0001', '5', 998312, '530', 'T983', '20260110', 1, -400, 0, 0)," &
                           "('0001', '6', 998313, '680', 'T983', '20260210', 1, 200, 0, 0)")
            SetFebruaryJoken(MDL_LU33_001.TyohyoSyu.SeqMae)
            Dim ds As New DataSet, strMsg As String = ""
            Assert.True(MDL_LU33_001.GetUriZandaka(ds, strMsg) = 0, strMsg)
            ' At February 1: 1000 - 400 = 600; counting from 20251130 would also take in the -700.
            Assert.Equal(600D, CDec(ds.Tables(0).Rows(0)("START_ZAN")))
            ' At February 28: 600 + 200 = 800.
            Assert.Equal(800D, CDec(ds.Tables(0).Rows(0)("END_ZAN")))
        Finally
            Cleanup()
        End Try
    End Sub

End Class
