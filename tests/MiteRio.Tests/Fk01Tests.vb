''' <summary>
''' Tests FK01's start-up check and its date rules: the settlement date of the covering fiscal year,
''' billing closing dates for monthly, weekly and per-slip types, and due dates moved into shorter
''' months. Each date test calls FK01 directly and checks the yyyymmdd string that comes back
''' through an argument, with SimeYmd cutting each closing-date case down to one line. The start-up
''' test can change the connection and the login globals, so it puts them back for the other tests.
''' </summary>
<Collection("db")>
Public Class Fk01Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    'The runner is started with fewer than four arguments, as a program started outside the menu
    <Fact>
    Public Sub Initialize_RefusesFewerThanFourArguments()
        Dim strMsg As String = ""
        Dim cnn As Com01 = FK01.gcnnMain
        Try
            ' Too few arguments return −255 with the menu message; Finally restores the connection
            ' and the company, operator and terminal globals that the other tests use.
            Assert.Equal(-255, FK01.FK01_Initialize(True, strMsg))
            Assert.Equal("メインメニューから起動して下さい。", strMsg)
        Finally
            FK01.gcnnMain = cnn
            FK01.gstrKaiCd = "0001"
            FK01.gstrInpMan = "9999"
            FK01.gstrTanmatu = "PC01"
            FK01.gstrTanmatuName = "PC01"
        End Try
    End Sub

    '登録された期間より後の日付は、その日を含む年度の決算日になる（期首が1月でない年度）
    <Fact>
    Public Sub CalcKessanYmd_BeyondTheStoredYearsTakesTheCoveringYear()
        Dim strKessan As String = ""
        ' 20280215 lies past the stored years, and the result has the same form as the SETL_YMD
        ' keys in the numbering tables.
        Assert.Equal(0, FK01.FK01_CalcKessanYmd("20280215", strKessan))
        Assert.Equal("20280399", strKessan)
    End Sub

    Private Shared Function SimeYmd(ByVal PI_DenYmd As String, ByVal PI_Type As FKDef.genmSimeType, ByVal PI_Days() As String, Optional ByVal PI_Ket As String = "") As String
        Dim strSime As String = ""
        ' Index 0 of PI_Days is empty in every caller and indexes 1 to 3 hold the closing days;
        ' only the first element of the settlement array carries PI_Ket.
        Assert.Equal(0, FK01.FK01_CalcSimeYmd(PI_DenYmd, PI_Type, PI_Days, New String() {PI_Ket, ""}, strSime))
        Return strSime
    End Function

    <Fact>
    Public Sub CalcSimeYmd_Monthly_TakesTheNextClosingDayOrTheMonthEnd()
        Dim days() As String = {"", "10", "20", "99"}
        ' From the 15th, with closing days 10, 20 and 99, the next one is the 20th.
        Assert.Equal("20240220", SimeYmd("20240215", FKDef.genmSimeType.Tuki, days))
        '末日締め(99)は閏年の2月末
        Assert.Equal("20240229", SimeYmd("20240225", FKDef.genmSimeType.Tuki, days))
        '締日を過ぎていれば翌月の最初の締日
        Assert.Equal("20240310", SimeYmd("20240225", FKDef.genmSimeType.Tuki, New String() {"", "10", "20", ""}))
        '決算日が締日より前なら決算日で締める
        Assert.Equal("20250331", SimeYmd("20250325", FKDef.genmSimeType.Tuki, New String() {"", "10", "", ""}, "0331"))
    End Sub

    <Fact>
    Public Sub CalcSimeYmd_WeeklyAndEachSlip()
        '95 = 金曜締め。2024/12/14 は土曜なので翌金曜
        Assert.Equal("20241220", SimeYmd("20241214", FKDef.genmSimeType.Syu, New String() {"", "95", "", ""}))
        ' A Friday is its own closing day, and Tudo returns the slip date unchanged.
        Assert.Equal("20241213", SimeYmd("20241213", FKDef.genmSimeType.Syu, New String() {"", "95", "", ""}))
        Assert.Equal("20241214", SimeYmd("20241214", FKDef.genmSimeType.Tudo, New String() {"", "", "", ""}))
    End Sub

    <Fact>
    Public Sub CalcYoteiYmd_MovesTheClosingDayIntoShorterMonths()
        Dim strYmd As String = ""
        ' Two months on from the 31st lands on the 29th, since that February has no 31st; with 99
        ' the month end is also the 29th, and 10 gives the 10th.
        FK01.FK01_CalcYoteiYmd("20231231", 2, 0, strYmd)
        Assert.Equal("20240229", strYmd)
        FK01.FK01_CalcYoteiYmd("20240131", 1, 99, strYmd)
        Assert.Equal("20240229", strYmd)
        FK01.FK01_CalcYoteiYmd("20240131", 1, 10, strYmd)
        Assert.Equal("20240210", strYmd)
    End Sub

End Class
