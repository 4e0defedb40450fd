''' <summary>
''' F09 与信限度額自動更新 (010): the limit of each billing customer becomes the peak month-end exposure
''' (receivables plus unsettled notes) of the twelve months before this one, and over-limit notices go out
''' through the mail server that C15_UNYO names (the SMTP stand-in on a free port of this machine).
''' </summary>
<Collection("db")>
Public Class F09Tests

    ''' <summary>
    ''' The constructor sets this to the first day of the month twelve months back, so a run on any
    ''' day of June gives the 1st of the previous June. Every seeded date is an offset from it.
    ''' </summary>
    Private ReadOnly m_Fr As Date       '期間の初日（今月の12か月前の1日）
    ''' <summary>
    ''' Each test instance gets a fresh folder where the SMTP sink writes every received mail as a
    ''' file.
    ''' </summary>
    Private ReadOnly m_Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "f09mail_" & Guid.NewGuid.ToString("N"))

    Public Sub New(ByVal fx As DbFixture)
        m_Fr = New Date(Today.Year, Today.Month, 1).AddMonths(-12)
    End Sub

    Private Function Ymd(ByVal PI_Date As Date) As String
        ' The invariant format keeps the yyyyMMdd digits Gregorian whatever culture the test runs
        ' under.
        Return PI_Date.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
    End Function

    'ZF01: 期首前の手形 40000（期間後も未落）、2か月目に 300000 売上、3か月目に手形 250000 で入金（6か月目末に落ちる）、今月 400000 売上
    'ZF02: 4か月目 100000 売上、5か月目 現金で入金、今月 200000 売上（営業担当にメールなし）。ZF03 は ZF01 の子
    Private Sub InsertRows()
        ' Input staff 9999 gets a mail address and account so it can send the notices and receive
        ' the log mail, and DeleteRows blanks them again.
        DbFixture.Exec("UPDATE M29_TANTO SET MAIL = 'admin@miterio.example', MAIL_ACCOUNT = 'admin', MAIL_PASS = 'pw' WHERE KAISYA_CD = '0001' AND TAN_CD = '9999'")
        DbFixture.Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, MAIL) VALUES ('0001', 'ZF1', '営業', 'sales1@miterio.example'), ('0001', 'ZF2', '営業', '')")
        ' ZF01 and ZF02 are parents (OYA_FL 1) starting with limit 1. ZF03 bills to ZF01 with
        ' OYA_FL 0 and limit 5.
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, SEQSK_CD, OYA_FL, EIG_TNT_CD, YSN_T_GAK) VALUES " &
                       "('0001', 'ZF01', '得意先Ａ', 'ZF01', 1, 'ZF1', 1), ('0001', 'ZF02', '得意先Ｂ', 'ZF02', 1, 'ZF2', 1), ('0001', 'ZF03', '得意先Ａ支店', 'ZF01', 0, 'ZF1', 5)")
        ' The opening receivables of 100000 and 50000 are dated nine months before the period, so
        ' every seeded slip comes after them.
        DbFixture.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN) VALUES ('0001', 'ZF01', @p0, 100000), ('0001', 'ZF02', @p0, 50000)", Ymd(m_Fr.AddMonths(-9)))
        ' For ZF01: 100000 opening, +20000 sale, then a -40000 note payment with the note still
        ' out, so exposure stays 120000. In month 2, 272728+27272=300000 gives 380000 receivables
        ' plus the 40000 note, which is 420000. The 250000 note payment then only moves money from
        ' receivables to notes. The current month's 400000 lies after the period. For ZF02:
        ' 50000+100000=150000 in month 4, and cash then brings it down to 50000.
        DbFixture.Exec("INSERT INTO R11_URINYUKN (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, DEN_YMD, ZEIOFF, ZEI, KEIJO_FL) VALUES " &
                       "('0001', '5', 99101, '511', 'ZF01', @p0, 20000, 0, 1), ('0001', '6', 99102, '614', 'ZF01', @p1, -40000, 0, 1), " &
                       "('0001', '5', 99103, '511', 'ZF01', @p2, 272728, 27272, 1), ('0001', '6', 99104, '614', 'ZF01', @p3, -250000, 0, 1), " &
                       "('0001', '5', 99105, '511', 'ZF01', @p4, 400000, 0, 1), ('0001', '5', 99106, '511', 'ZF02', @p5, 100000, 0, 1), " &
                       "('0001', '6', 99107, '611', 'ZF02', @p6, -100000, 0, 1), ('0001', '5', 99108, '511', 'ZF02', @p4, 200000, 0, 1)",
                       Ymd(m_Fr.AddMonths(-6)), Ymd(m_Fr.AddMonths(-3)), Ymd(m_Fr.AddMonths(1).AddDays(14)), Ymd(m_Fr.AddMonths(2).AddDays(19)),
                       Ymd(m_Fr.AddMonths(12)), Ymd(m_Fr.AddMonths(3)), Ymd(m_Fr.AddMonths(4)))
        DbFixture.Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, SEQSK_CD, DEN_YMD) VALUES ('0001', 99102, 'ZF01', @p0), ('0001', 99104, 'ZF01', @p1), ('0001', 99107, 'ZF02', @p2)",
                       Ymd(m_Fr.AddMonths(-3)), Ymd(m_Fr.AddMonths(2).AddDays(19)), Ymd(m_Fr.AddMonths(4)))
        ' TEG_YMD_HEN holds each note's settlement date: after the period for the 40000 note and
        ' the last day of month 6 for the 250000 note. The cash line has no date.
        DbFixture.Exec("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN, TEG_YMD_HEN) VALUES " &
                       "('0001', 99102, 1, '614', 40000, @p0), ('0001', 99104, 1, '614', 250000, @p1), ('0001', 99107, 1, '611', 100000, '')",
                       Ymd(m_Fr.AddMonths(13)), Ymd(m_Fr.AddMonths(6).AddDays(-1)))
    End Sub

    Private Sub DeleteRows()
        DbFixture.Exec("UPDATE M29_TANTO SET MAIL = '', MAIL_ACCOUNT = '', MAIL_PASS = '' WHERE KAISYA_CD = '0001' AND TAN_CD = '9999'")
        DbFixture.Exec("DELETE FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD IN ('ZF1', 'ZF2')")
        DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD LIKE 'ZF%'")
        DbFixture.Exec("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = '0001' AND SEQSK_CD LIKE 'ZF%'")
        DbFixture.Exec("DELETE FROM R11_URINYUKN WHERE KAISYA_CD = '0001' AND DATA_NO BETWEEN 99101 AND 99108")
        DbFixture.Exec("DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = '0001' AND DATA_NO BETWEEN 99101 AND 99108")
        DbFixture.Exec("DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = '0001' AND DATA_NO BETWEEN 99101 AND 99108")
        ' The run writes a log named by the current year and month into the temp folder, and it is
        ' removed so the next run starts without it.
        IO.File.Delete(IO.Path.Combine(FK01.gstrMyTmpDirNm, "YosinUpdate_" & Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & ".log"))
        If IO.Directory.Exists(m_Dir) Then IO.Directory.Delete(m_Dir, True)
    End Sub

    Private Function YsnGak(ByVal PI_TokskCd As String) As Decimal
        Return CDec(DbFixture.Scalar("SELECT YSN_T_GAK FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = @p0", PI_TokskCd))
    End Function

    '限度額はピーク（期首前の手形は毎月末の未落手形として一度だけ数える）、超過の通知は営業担当へ、担当にメールの無い分はログにして入力者へ
    <Fact>
    Public Sub Update_SetsThePeakAndMailsTheNotices()
        Dim strServer As String = FK01.gunySMTP_SERVER, intPort As Integer = FK01.gunyMAIL_PORT
        ' Port 0 lets the sink take a free port, which is read back through sink.Port.
        Dim sink As New SmtpSink.SmtpSinkServer(Net.IPAddress.Loopback, 0, m_Dir)
        Dim strMsg As String = ""
        Try
            InsertRows()
            sink.Start()
            ' The mail server and port globals point at the sink and are restored in Finally, so
            ' other tests keep the configured server.
            FK01.gunySMTP_SERVER = "localhost"
            FK01.gunyMAIL_PORT = sink.Port

            Assert.Equal(0, MDL_F09_001.JikkoYosinGendoUpdate(strMsg))
            Assert.Equal(420000D, YsnGak("ZF01"))
            Assert.Equal(150000D, YsnGak("ZF02"))
            ' ZF03 is not a parent, so its limit becomes 0 and YSN_T_DAY the far-future value
            ' checked next.
            Assert.Equal(0D, YsnGak("ZF03"))
            Assert.Equal("29991231", CStr(DbFixture.Scalar("SELECT YSN_T_DAY FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZF03'")))

            Dim lstMail As New List(Of String)
            ' Sorting by file name fixes the order that the two indices below rely on.
            For Each strFile As String In IO.Directory.GetFiles(m_Dir).OrderBy(Function(f) f)
                lstMail.Add(IO.File.ReadAllText(strFile))
            Next
            ' One notice went to ZF01's sales staff ZF1. ZF2 has no address, so its notice went
            ' into the log, which is mailed to the input staff as an attachment.
            Assert.Equal(2, lstMail.Count)
            Assert.Contains("Delivered-To: sales1@miterio.example", lstMail(0))
            ' The notice is sent logged in with the input staff's MAIL_ACCOUNT.
            Assert.Contains("X-Auth-User: admin", lstMail(0))
            Assert.Contains("Delivered-To: admin@miterio.example", lstMail(1))
            Assert.Contains("filename=YosinUpdate_", lstMail(1))
        Finally
            sink.Stop()
            FK01.gunySMTP_SERVER = strServer
            FK01.gunyMAIL_PORT = intPort
            DeleteRows()
        End Try
    End Sub

    'メールサーバに届かないとき: 限度額はコミット済みのまま、送信失敗のメッセージで -255
    <Fact>
    Public Sub Update_KeepsTheLimitsWhenTheMailServerIsDown()
        Dim strServer As String = FK01.gunySMTP_SERVER, intPort As Integer = FK01.gunyMAIL_PORT
        Dim strMsg As String = ""
        ' Binding port 0 yields a free port number. Stopping the listener right after leaves
        ' nothing on that port, so the connection is refused.
        Dim lsn As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Try
            InsertRows()
            lsn.Start()
            FK01.gunySMTP_SERVER = "localhost"
            FK01.gunyMAIL_PORT = CType(lsn.LocalEndpoint, Net.IPEndPoint).Port
            lsn.Stop()      '閉じたポート

            Assert.Equal(-255, MDL_F09_001.JikkoYosinGendoUpdate(strMsg))
            Assert.StartsWith("メール送信に失敗しました", strMsg)
            ' The limits were committed before mailing, so ZF01 still holds 420000 despite the
            ' -255 result.
            Assert.Equal(420000D, YsnGak("ZF01"))
        Finally
            FK01.gunySMTP_SERVER = strServer
            FK01.gunyMAIL_PORT = intPort
            DeleteRows()
        End Try
    End Sub

End Class
