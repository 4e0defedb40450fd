''' <summary>FK01/FK02 against the database: the active-program table, numbering and master lookups.</summary>
<Collection("db")>
Public Class Fk01DbTests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    'C14_ACTIVE_PG: register, a program forbidden beside a running one is refused, check, clear
    <Fact>
    Public Sub ActivePg_EntryKinsiCheckClear()
        Dim strMsg As String = "", strKinsiId As String = "", strKinsiNm As String = "", blnJi As Boolean
        Dim hwnd As IntPtr
        Try
            DbFixture.Exec("INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM) VALUES ('0001', 'ZT1', 'テスト1')")
            DbFixture.Exec("INSERT INTO C13_KINSI_PG (KAISYA_CD, PG_ID, KINSI_PGID) VALUES ('0001', 'ZT2', 'ZT1')")
            ' Registering ZT1 twice returns 0 both times; the HWND read next is 0 because no
            ' window handle has been recorded.
            Assert.Equal(0, FK01.FK01_FncEntry_PGID("ZT1", strKinsiId, strKinsiNm, strMsg))
            Assert.Equal(0, FK01.FK01_FncEntry_PGID("ZT1", strKinsiId, strKinsiNm, strMsg))
            Assert.Equal(0, CInt(DbFixture.Scalar("SELECT HWND FROM C14_ACTIVE_PG WHERE PG_ID = 'ZT1' AND TANID = 'PC01'")))
            ' C13_KINSI_PG forbids ZT2 while ZT1 is active, so this call returns 15 and gives back
            ' the blocking program's id and name through the arguments, with blnJi set to True.
            Assert.Equal(15, FK01.FK01_FncEntry_PGID("ZT2", strKinsiId, strKinsiNm, strMsg, blnJi))
            Assert.Equal({"ZT1", "テスト1"}, {strKinsiId, strKinsiNm})
            Assert.True(blnJi)
            '画面のハンドルがまだ無い（HWND=0）起動は表示中に数えない
            Assert.Equal(0, FK01.FK01_FncCheckHyojiPG("ZT1", hwnd, strMsg))
            ' After the clear there is no row for ZT1 or ZT2, which shows the refused ZT2 entry
            ' was never stored.
            Assert.Equal(0, FK01.FK01_FncClear_PGID("ZT1", strMsg))
            Assert.Null(DbFixture.Scalar("SELECT PG_ID FROM C14_ACTIVE_PG WHERE PG_ID IN ('ZT1', 'ZT2')"))
        Finally
            DbFixture.Exec("DELETE FROM C14_ACTIVE_PG WHERE PG_ID IN ('ZT1', 'ZT2')")
            DbFixture.Exec("DELETE FROM C13_KINSI_PG WHERE PG_ID = 'ZT2'")
            DbFixture.Exec("DELETE FROM C12_PROGRAM WHERE PG_ID = 'ZT1'")
        End Try
    End Sub

    '年度ごとの連番（売上 "5"）: DataNo と伝票No が一つずつ進む。取り消して元に戻す
    <Fact>
    Public Sub GetSaiban_NextNumbersOfTheYear()
        ' The counters are read outside the transaction so they can be compared with the values
        ' inside it and after the rollback.
        Dim intData As Integer = CInt(DbFixture.Scalar("SELECT DATA_NO FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5'"))
        Dim intNen As Integer = CInt(DbFixture.Scalar("SELECT NEN_NO FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5' AND SETL_YMD = '20270399'"))
        Dim enmHou As FKDef.genmSaibanHou, intDataNo, intDenNo As Integer, strMsg As String = ""
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.BeginTrans())
        Try
            ' For 20261015 the row used is the one keyed 20270399 read above; the method is Nen,
            ' and each call moves both the DataNo and the slip number on by one.
            Assert.Equal(0, FK01.FK01_GetSaiban(True, "5", "20261015", enmHou, intDataNo, intDenNo, strMsg))
            Assert.Equal(FKDef.genmSaibanHou.Nen, enmHou)
            Assert.Equal({intData + 1, intNen + 1}, {intDataNo, intDenNo})
            Assert.Equal(0, FK01.FK01_GetSaiban(True, "5", "20261015", enmHou, intDataNo, intDenNo, strMsg))
            Assert.Equal({intData + 2, intNen + 2}, {intDataNo, intDenNo})
        Finally
            ' RollBack undoes both increments, and the assert after Finally checks this for
            ' DATA_NO.
            FK01.gcnnMain.RollBack()
        End Try
        Assert.Equal(intData, CInt(DbFixture.Scalar("SELECT DATA_NO FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5'")))
    End Sub

    '倉庫の検索: 見つかる / 無いコード / 使用区分で外れる
    <Fact>
    Public Sub SearchSouko_FoundAndNotFound()
        Try
            DbFixture.Exec("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN) VALUES ('0001', 'ZT1', 'テスト倉庫', 'テスト', 0)")
            ' A hit copies the record into the shared gusrFK02_Souko; SIYO_KBN 0 passes with no
            ' filter, but with SiyoOn it returns 15, the same as the unknown code ZT9.
            Assert.Equal(0, FK02.FK02_Search_Souko("ZT1", False))
            Assert.Equal("テスト倉庫", FK02.gusrFK02_Souko.SOUKO_NM)
            Assert.Equal(15, FK02.FK02_Search_Souko("ZT9", False))
            Assert.Equal(15, FK02.FK02_Search_Souko("ZT1", False, FK02.FK02Siyokbn.SiyoOn))
        Finally
            DbFixture.Exec("DELETE FROM M50_SOUKO WHERE SOUKO_CD = 'ZT1'")
        End Try
    End Sub

End Class
