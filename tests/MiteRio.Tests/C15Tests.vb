''' <summary>運用設定 C15 (020, C#): the screen writes the changed settings, which FK01_GetUnyoInfoComm then reads.</summary>
<Collection("db")>
Public Class C15Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    ''' <summary>
    ''' Reads a non-public instance field of the form by reflection, so the tests can reach the grid
    ''' sheet and combos by their field names. If the name does not match, GetField returns Nothing
    ''' and the GetValue call throws.
    ''' </summary>
    Private Shared Function Member(ByVal PI_Frm As FRM_C15_001, ByVal PI_Name As String) As Object
        Return GetType(FRM_C15_001).GetField(PI_Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(PI_Frm)
    End Function

    Private Shared Function Kousin(ByVal PI_Frm As FRM_C15_001, ByRef PO_ErrMsg As String) As Integer
        ' Invoke copies ByRef results back into the argument array, so FncKousin's error message
        ' is read from args(0) after the call. The "" only fills that slot.
        Dim args() As Object = {""}
        Dim intRet As Integer = CInt(GetType(FRM_C15_001).GetMethod("FncKousin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(PI_Frm, args))
        PO_ErrMsg = CStr(args(0))
        Return intRet
    End Function

    Private Shared Function GridRow(ByVal PI_Sht As FarPoint.Win.Spread.SheetView, ByVal PI_Key As String) As Integer
        ' Scans column 0, where each row holds its setting key, and returns the first matching row
        ' or -1. Callers use the result directly as a row index, so every key they ask for must
        ' have a row in the grid.
        For intRow As Integer = 0 To PI_Sht.RowCount - 1
            If CStr(PI_Sht.Cells(intRow, 0).Value) = PI_Key Then Return intRow
        Next
        Return -1
    End Function

    '一覧の値（伝票検索の上位件数）とパネルの値（外国取引の利用 する）を変えて F5 更新: 行の無いキーは追加され、FK01 が読む
    <Fact>
    Public Sub Kousin_WritesTheChangedKeysThatFK01Reads()
        Dim strMsg As String = ""
        Try
            Using frm As New FRM_C15_001
                Dim sht As FarPoint.Win.Spread.SheetView = CType(Member(frm, "spdMain_Sheet1"), FarPoint.Win.Spread.SheetView)
                ' A row exists for MST_SEARCH_TOP, but it must be hidden.
                Assert.False(sht.Rows(GridRow(sht, "MST_SEARCH_TOP")).Visible)
                ' Column 3 is the editable value column. The "55" typed here is what FK01 later
                ' reads back as the number 55.
                sht.Cells(GridRow(sht, "DEN_SEARCH_TOP"), 3).Value = "55"
                CType(Member(frm, "cboGAIKOKU_RIYO"), Ctl_GcColorCombo).SelectedIndex = 1
                ' The first update writes both changes and returns 0. The second has nothing
                ' changed since, so it must return -255 with the no-change message; after a
                ' successful write, the screen no longer counts those edits as changes.
                Assert.Equal(0, Kousin(frm, strMsg))
                Assert.Equal(-255, Kousin(frm, strMsg))
                Assert.Equal("変更された設定がありません。", strMsg)
            End Using
            ' The Finally deletes these keys, so neither had a row beforehand. A count of two
            ' therefore means each key was inserted once, with an empty PG_ID.
            Assert.Equal(2, CInt(DbFixture.Scalar("SELECT COUNT(*) FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = '' AND UNYO_KEY IN ('DEN_SEARCH_TOP', 'GAIKOKU_RIYO')")))
            ' Reloading the settings fills FK01's shared fields, which are then compared with the
            ' values the screen wrote.
            Assert.Equal(0, FK01.FK01_GetUnyoInfoComm(strMsg))
            Assert.Equal(55, FK01.gunyDEN_SEARCH_TOP)
            Assert.Equal(FKDef.genmKyokaKbn.Ari, FK01.gunyGAIKOKU_RIYO)
        Finally
            ' Removes the inserted keys and the log row, whose OPE_NAIYOU lists the written keys
            ' joined by commas. FK01 is then reloaded so later tests in the "db" collection see
            ' the settings without these keys.
            DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = '' AND UNYO_KEY IN ('DEN_SEARCH_TOP', 'GAIKOKU_RIYO')")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE OPE_KBN = '更新' AND OPE_NAIYOU = 'DEN_SEARCH_TOP,GAIKOKU_RIYO'")
            FK01.FK01_GetUnyoInfoComm(strMsg)
        End Try
    End Sub

    '行のあるキーの更新は項目名・説明・変更可否を残す。設定画面に表示しない行は一覧に出ず、書かれない
    <Fact>
    Public Sub Kousin_KeepsTheRowsOwnNamesAndHiddenRows()
        Dim strMsg As String = ""
        Try
            ' KIKAKU_TITLE is a shown row with its own name and description. HIN_KBN1 has HYOJI_OK
            ' 0.
            DbFixture.Exec("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, HENKO_OK, HYOJI_OK, BIKOU_1) VALUES " &
                           "('0001', '', '', 'KIKAKU_TITLE', '規格名', '規格', 1, 1, '説明'), ('0001', '', '', 'HIN_KBN1', '区分', 'A', 1, 0, '')")
            Using frm As New FRM_C15_001
                Dim sht As FarPoint.Win.Spread.SheetView = CType(Member(frm, "spdMain_Sheet1"), FarPoint.Win.Spread.SheetView)
                Assert.False(sht.Rows(GridRow(sht, "HIN_KBN1")).Visible)
                ' Column 5 shows the row's BIKOU_1.
                Assert.Equal("説明", CStr(sht.Cells(GridRow(sht, "KIKAKU_TITLE"), 5).Value))
                sht.Cells(GridRow(sht, "KIKAKU_TITLE"), 3).Value = "型番"
                ' The hidden row's cell is edited too. The later check on its stored value shows
                ' it stays "A", so it is not written.
                sht.Cells(GridRow(sht, "HIN_KBN1"), 3).Value = "B"
                Assert.Equal(0, Kousin(frm, strMsg))
            End Using
            ' UNYO_VAL takes the new value while KEY_NM and BIKOU_1 keep what was inserted, and
            ' CNTER ends at 1.
            Assert.Equal("型番,規格名,説明,1", CStr(DbFixture.Scalar("SELECT UNYO_VAL || ',' || KEY_NM || ',' || BIKOU_1 || ',' || CNTER FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'KIKAKU_TITLE'")))
            Assert.Equal("A", CStr(DbFixture.Scalar("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'HIN_KBN1'")))
        Finally
            DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = '' AND UNYO_KEY IN ('KIKAKU_TITLE', 'HIN_KBN1')")
            ' Only KIKAKU_TITLE is logged, since only that key is written.
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE OPE_KBN = '更新' AND OPE_NAIYOU = 'KIKAKU_TITLE'")
            FK01.FK01_GetUnyoInfoComm(strMsg)
        End Try
    End Sub

    '会計連動ソフトは FKDef.genmKaikeiSoft の全ての値を選べる: 保存された 2 は勘定奉行と出る
    <Fact>
    Public Sub Hyoji_ShowsTheStoredBugyo()
        Dim strMsg As String = ""
        Try
            ' Only the stored value '2' is inserted. The form must pick the matching combo item
            ' when it opens.
            DbFixture.Exec("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL) VALUES ('0001', '', '', 'KAIKEI_SOFT', '2')")
            Using frm As New FRM_C15_001
                Assert.Equal("勘定奉行", CType(Member(frm, "cboKAIKEI_SOFT"), Ctl_GcColorCombo).Text)
            End Using
        Finally
            DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = '' AND UNYO_KEY = 'KAIKEI_SOFT'")
            FK01.FK01_GetUnyoInfoComm(strMsg)
        End Try
    End Sub

End Class
