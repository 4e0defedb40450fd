' Holds two date helpers for a BI data export. Get4Q converts a contract day and a posting day
' through Com06_99toDD, parses the first eight characters of each as year, month and day, and
' places the posting day in one of four three-month windows that end on the contract day.
' GetSETL_YMD finds the period rows in C02_HANB_NDO that contain a given day for the company in
' gstrKaiCd, and converts the latest SETL_YMD of those rows. Both functions return an empty string
' on failure and show any error in a message box from their Finally block.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports System.Data.SqlClient
Imports System.Text

Partial Module MDL_BI01_001

    Public Function Get4Q(ByVal PI_KETYMD As String, ByVal PI_DENYMD As String) As String

        'VB固有々
        Dim ERR_MSG_DEF As String = ""

        Dim strRet As String = ""
        Dim dtmKikan As Date = Nothing      '計上基準機関の起算日 
        Dim dtmKikan2 As Date = Nothing      '計上基準機関に該当する1Q
        Dim dtmKikan3 As Date = Nothing      '計上基準機関に該当する2Q
        Dim dtmKikan4 As Date = Nothing      '計上基準機関に該当する3Q
        Dim dtmKikan5 As Date = Nothing      '計上基準機関に該当する4Q 
        Dim dtmKishu As Date = Nothing      '計上日付 
        Dim strDENYYMD As String = ""      '計上年月(和暦) 
        Dim strKETYMD_wareki As String = ""      'カレンダーの契約日（和暦） 


        Try
            strDENYYMD = Com06_99toDD(PI_DENYMD)
            ' A converted string shorter than eight characters, or an invalid date, throws here;
            ' the Catch block builds the message and the function returns an empty string.
            dtmKishu = CDate(strDENYYMD.Substring(0, 4) & "/" & strDENYYMD.Substring(4, 2) & "/" & strDENYYMD.Substring(6, 2))


            '契約日（西暦）
            strKETYMD_wareki = Com06_99toDD(PI_KETYMD)
            dtmKikan = CDate(strKETYMD_wareki.Substring(0, 4) & "/" & strKETYMD_wareki.Substring(4, 2) & "/" & strKETYMD_wareki.Substring(6, 2))

            ' The twelve months before the contract day split into four windows, each open at its
            ' start and closed at its end. AddMonths clamps to the month's last day, so a contract
            ' day on the 31st can give a window end on the 30th.
            dtmKikan2 = dtmKikan.AddMonths(-12)     '計上基準機関に該当する1Q
            dtmKikan3 = dtmKikan.AddMonths(-9)      '計上基準機関に該当する2Q 
            dtmKikan4 = dtmKikan.AddMonths(-6)      '計上基準機関に該当する3Q 
            dtmKikan5 = dtmKikan.AddMonths(-3)      '計上基準機関に該当する4Q 

            ' With contract day D, a posting day five months before D lies in (D-9 months, D-6
            ' months] and gives 2Q. A posting day exactly twelve months before D, or any day after
            ' D, gives an empty string.
            If dtmKikan2 < dtmKishu And dtmKishu <= dtmKikan3 Then
                strRet = "1Q"
                Return strRet
            ElseIf dtmKikan3 < dtmKishu And dtmKishu <= dtmKikan4 Then
                strRet = "2Q"
                Return strRet
            ElseIf dtmKikan4 < dtmKishu And dtmKishu <= dtmKikan5 Then
                strRet = "3Q"
                Return strRet
            ElseIf dtmKikan5 < dtmKishu And dtmKishu <= dtmKikan Then
                strRet = "4Q"
                Return strRet
            Else
                strRet = ""
                Return strRet
            End If

        Catch ex As Exception
            ' The new StackTrace is taken inside this function, so frame 0 names this module and
            ' this method.
            ERR_MSG_DEF = ex.Message & vbCrLf & vbCrLf &
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If Not ERR_MSG_DEF = "" Then
                MessageBox.Show(ERR_MSG_DEF, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Only the exception path reaches this line, and strRet is still empty there.
        Return strRet

    End Function

    Public Function GetSETL_YMD(ByVal PI_DENYMD As String) As String

        'VB固有々
        Dim ERR_MSG_DEF As String = ""
        Dim SHOW_WRK_DS As DataSet = Nothing
        Dim strRet As String = ""

        'エラー情報クラス
        Dim objErrDef As Com01Def.Com01Err

        Dim strSQL As New StringBuilder


        Try
            If SHOW_WRK_DS IsNot Nothing Then
                SHOW_WRK_DS.Dispose()
                SHOW_WRK_DS = Nothing
            End If

            SHOW_WRK_DS = New DataSet

            strSQL.Length = 0
            strSQL.AppendFormat("SELECT DISTINCT" & vbCrLf)
            strSQL.AppendFormat(" C02.SETL_YMD AS SETL_YMD " & vbCrLf)
            strSQL.AppendFormat("FROM " & vbCrLf)
            strSQL.AppendFormat(" C02_HANB_NDO AS C02 " & vbCrLf)
            strSQL.AppendFormat("WHERE " & vbCrLf)
            ' Single quotes are doubled because the day and company code are placed straight into
            ' SQL string literals.
            strSQL.AppendFormat(" C02.FROM_YMD <= '" & Replace(PI_DENYMD, "'", "''") & "' AND " & vbCrLf)
            strSQL.AppendFormat(" C02.TO_YMD >= '" & Replace(PI_DENYMD, "'", "''") & "' AND " & vbCrLf)
            strSQL.AppendFormat(" C02.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)
            ' With descending order, row 0 holds the latest settlement day when several period
            ' rows contain PI_DENYMD.
            strSQL.AppendFormat("ORDER BY C02.SETL_YMD DESC " & vbCrLf)

            '(DB Access)SQL実行
            objErrDef = gcnnMain.ExecuteAdapter(strSQL.ToString, SHOW_WRK_DS, "")

            ' A negative result from ExecuteAdapter means the query failed.
            If objErrDef < 0 Then
                ERR_MSG_DEF = "データの読み込みに失敗しました"
                Return strRet
            End If

            ' When no period contains the day, the user sees a zero-result message and gets an
            ' empty string.
            If SHOW_WRK_DS.Tables(0).Rows.Count = 0 Then
                ERR_MSG_DEF = "集計結果は０件でした。"
                Return strRet
            End If

            With SHOW_WRK_DS.Tables(0)
                strRet = Com06_99toDD(CStr(.Rows(0)("SETL_YMD")))
            End With

        Catch ex As Exception
            ERR_MSG_DEF = ex.Message & vbCrLf & vbCrLf &
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If Not ERR_MSG_DEF = "" Then
                MessageBox.Show(ERR_MSG_DEF, "BIデータエクスポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return strRet

    End Function

End Module
