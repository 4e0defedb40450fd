''' <summary>
''' The program's start against the database stand-in, as a test can do it: FK01_Initialize(False) finds the
''' folders beside Bin and connects through Reg\MainDB.udl; then the company, staff and terminal of the seed are
''' set as the menu would pass them and the operating settings are read. Every class that touches FK01 globals
''' or the database is in the collection "db", so they run one after another.
''' </summary>
Public Class DbFixture

    Public Sub New()
        Dim strMsg As String = ""
        FK01.gstrTanmatu = "PC01"
        FK01.gstrTanmatuName = "PC01"
        If FK01.FK01_Initialize(False, strMsg) <> 0 Then Throw New InvalidOperationException(strMsg)
        FK01.gstrKaiCd = "0001"
        FK01.gstrInpMan = "9999"
        If FK01.FK01_GetUnyoInfoComm(strMsg) <> 0 Then Throw New InvalidOperationException(strMsg)
    End Sub

    ''' <summary>Runs SQL for a test's own rows; fails the test if the statement fails.</summary>
    Public Shared Sub Exec(ByVal PI_Sql As String, ByVal ParamArray PI_Values() As Object)
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(PI_Sql, 0, PI_Values))
    End Sub

    ''' <summary>The first column of the first row, or Nothing when there is no row.</summary>
    Public Shared Function Scalar(ByVal PI_Sql As String, ByVal ParamArray PI_Values() As Object) As Object
        Dim ds As New DataSet
        If FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "", PI_Values) <> Com01Def.Com01Err.Ok Then Return Nothing
        Return ds.Tables(0).Rows(0)(0)
    End Function

End Class

<CollectionDefinition("db")>
Public Class DbCollection
    Implements ICollectionFixture(Of DbFixture)
End Class
