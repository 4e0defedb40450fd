''' <summary>
''' Checks how the shared FK01.gcnnMain connection reports database outcomes as Com01Err codes. An
''' empty query gives Inv, an update inside a transaction is undone by RollBack, and a repeated
''' insert gives PrKeyErr. An update on a row that a second connection holds in an open transaction
''' gives LockErr. Each test deletes its 'T001' rows before and after its work.
''' </summary>
<Collection("db")>
Public Class Com01Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    <Fact>
    Public Sub WritesReadsAndRollsBack()
        Dim cnn As Com01 = FK01.gcnnMain
        DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE KAISYA_CD = 'T001'")
        ' An empty result set returns Inv rather than Ok.
        Assert.Equal(Com01Def.Com01Err.Inv, cnn.ExecuteAdapter("SELECT * FROM C16_OPE_LOG WHERE KAISYA_CD = 'T001'", New DataSet, ""))
        DbFixture.Exec("INSERT INTO C16_OPE_LOG (KAISYA_CD, OPE_KBN) VALUES ('T001', 'A')")
        Assert.Equal(Com01Def.Com01Err.Ok, cnn.BeginTrans())
        Dim lngCnt As Integer
        ' RunSql reports the affected row count through lngCnt; the single inserted row gives 1.
        Assert.Equal(Com01Def.Com01Err.Ok, cnn.RunSql("UPDATE C16_OPE_LOG SET OPE_KBN = 'B' WHERE KAISYA_CD = 'T001'", lngCnt))
        Assert.Equal(1, lngCnt)
        Assert.Equal(Com01Def.Com01Err.Ok, cnn.RollBack())
        ' Reading 'A' after RollBack shows the update was undone.
        Assert.Equal("A", DbFixture.Scalar("SELECT TOP 1 OPE_KBN FROM C16_OPE_LOG WHERE KAISYA_CD = 'T001'"))
        DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE KAISYA_CD = 'T001'")
    End Sub

    <Fact>
    Public Sub DuplicateKeyIsPrKeyErr()
        Dim strSql As String = "INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND) VALUES ('T001', 'T1', 'X', 0)"
        DbFixture.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = 'T001'")
        DbFixture.Exec(strSql)
        ' The row already exists, so running the same insert again must map to PrKeyErr.
        Assert.Equal(Com01Def.Com01Err.PrKeyErr, FK01.gcnnMain.RunSql(strSql, 0))
        DbFixture.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = 'T001'")
    End Sub

    <Fact>
    Public Sub LockedRowIsLockErr()
        Dim other As New Com01
        ' A second Com01 on the same UDL file holds its own transaction, so its row lock blocks
        ' gcnnMain.
        Assert.Equal(Com01Def.Com01Err.Ok, other.SetConnectionString("", FK01.gstrRegDirNm & "\MainDB.udl"))
        DbFixture.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = 'T001'")
        DbFixture.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND) VALUES ('T001', 'T1', 'X', 0)")
        Dim intSave As Integer = Com01Def.C_lockTimeout
        Try
            ' The lowered lock timeout makes the blocked update give up quickly with LockErr.
            Com01Def.C_lockTimeout = 200
            Assert.Equal(Com01Def.Com01Err.Ok, other.BeginTrans())
            Assert.Equal(Com01Def.Com01Err.Ok, other.RunSql("UPDATE C14_ACTIVE_PG SET HWND = 1 WHERE KAISYA_CD = 'T001'", 0))
            Assert.Equal(Com01Def.Com01Err.LockErr, FK01.gcnnMain.RunSql("UPDATE C14_ACTIVE_PG SET HWND = 2 WHERE KAISYA_CD = 'T001'", 0))
        Finally
            ' Rolling back releases the lock before the row is deleted. The shared timeout is put
            ' back as well.
            other.RollBack()
            other.Dispose()
            Com01Def.C_lockTimeout = intSave
            DbFixture.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = 'T001'")
        End Try
    End Sub

End Class
