' Runs a code-change batch as one database transaction: each old code listed in
' WM021_CODE_CHANGE_CD is replaced by its new code across the tables described by the update-info
' rows. The rows passed in for C02_HANB_NDO are then rewritten, and a history row is inserted per
' change entry. ExecuteUpdate drives every step; the SQL_ functions only build statement text, and
' a failure surfaces as a False return with its reason in GetMSG. The change table is read first
' so its date window can be stored in M021_Const before any table update reads it back. All
' statements go through FK01.gcnnMain, so one RollBack undoes the whole batch.
Option Strict On
Option Explicit On

Imports System.Text

Public Class M021_Update

    ''' <summary>
    ''' Each constant is the text put into _strMSG by the step that failed: lock, read, update or
    ''' history insert.
    ''' </summary>
    Private Const CMSG_DB_LOCK_ERR As String = "他の端末で処理中のため、更新処理を行えませんでした。"
    Private Const CMSG_DB_SEL_DATA_ERR As String = "データの取得に失敗しました。"
    Private Const CMSG_DB_UPD_ERR As String = "新旧コード更新処理が異常終了しました。"
    Private Const CMSG_DB_INS_RIREKI_ERR As String = "履歴データ登録が異常終了しました。"

    ''' <summary>
    ''' Rows that drive the C02_HANB_NDO updates; the first row also supplies BIKOU for every
    ''' history row.
    ''' </summary>
    Private _insData As DataTable
    ''' <summary>
    ''' One row per table to rewrite, giving its name, code column, lock and join settings, code
    ''' length and date rules.
    ''' </summary>
    Private _updInfoData As DataTable
    Private Property MyInsData As DataTable
        Get
            Return _insData
        End Get
        Set(ByVal value As DataTable)
            _insData = value
        End Set
    End Property
    Private Property MyUpdInfoData As DataTable
        Get
            Return _updInfoData
        End Get
        Set(ByVal value As DataTable)
            _updInfoData = value
        End Set
    End Property
    ''' <summary>
    ''' Empty after construction; set to one of the CMSG_ texts when a checked step fails, and not
    ''' set by ExecuteUpdate's exception handler.
    ''' </summary>
    Private _strMSG As String
    Public ReadOnly Property GetMSG As String
        Get
            Return _strMSG
        End Get
    End Property
    ''' <summary>
    ''' Same object as MDL_M021_Main.MyDbManager, since both return FK01.gcnnMain, so statements
    ''' sent through either run inside the transaction begun in ExecuteUpdate.
    ''' </summary>
    Private ReadOnly Property MyDbManager() As Com01
        Get
            Return FK01.gcnnMain
        End Get
    End Property
    Private ReadOnly Property KaiCd() As String
        Get
            Return FK01.gstrKaiCd
        End Get
    End Property
    ''' <summary>
    ''' Keeps the two tables for ExecuteUpdate; nothing is read from them until then.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable, dtUpdInfoData As DataTable)
        _strMSG = String.Empty
        Try
            MyInsData = dt
            MyUpdInfoData = dtUpdInfoData
        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            MDL_M021_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after every lock, update and history insert succeeded and Commit ran; any
    ''' failure rolls back the whole batch and returns False.
    ''' </summary>
    Public Function ExecuteUpdate() As Boolean

        Dim dr As DataRow
        Dim rtnDs As DataSet
        Dim dtUpd As DataTable
        ' ExecuteAdapter results of 0 and 15 are both treated as success; any other value aborts
        ' the batch.
        Dim dbError As Integer = 0
        Dim i As Integer = 0 'ループカウンタ
        Dim intMaxCnt As Integer

        rtnDs = New DataSet
        dtUpd = New DataTable
        intMaxCnt = 0

        Try
            ' Everything up to Commit belongs to this transaction, so the table locks taken below
            ' are held until Commit or RollBack.
            MyDbManager.BeginTrans()
            'マスタ毎の更新
            dtUpd = GetWM021_CODE_CHANGE_CD()
            ' Must run before the loop: SQL_UPD_TABLE reads these two shared values back when
            ' DEN_USE_FL is 1, bounding its date filter by the earliest NEW_AD_START and the
            ' latest NEW_AD_END.
            M021_Const.MyUpdDenYmdStart = SetUpdMinDen(dtUpd)
            M021_Const.MyUpdDenYmdEnd = SetUpdMaxDen(dtUpd)

            intMaxCnt = MyUpdInfoData.Rows.Count
            ' Each table is locked and then updated before the next one, so tables already done
            ' stay locked while later ones are processed.
            For i = 0 To intMaxCnt - 1 Step 1
                dr = MyUpdInfoData.Rows(i)
                With MyUpdInfoData.Rows(i)
                    'データロック
                    dbError = CType(MDL_M021_Main.MyDbManager.ExecuteAdapter(SQL_SetDbLock(dr), rtnDs, ""), Integer)
                    If dbError.Equals(0) = False And dbError.Equals(15) = False Then
                        _strMSG = CMSG_DB_LOCK_ERR
                        MyDbManager.RollBack()
                        Return False
                    End If
                End With

                '更新
                dbError = CType(MDL_M021_Main.MyDbManager.ExecuteAdapter(SQL_UPD_TABLE(dr), rtnDs, ""), Integer)
                ' One UPDATE per table rewrites every row holding any old code.
                If dbError.Equals(0) = False And dbError.Equals(15) = False Then
                    _strMSG = CMSG_DB_UPD_ERR
                    MyDbManager.RollBack()
                    Return False
                End If
            Next

            '画面上のコード更新
            For i = 0 To MyInsData.Rows.Count - 1 Step 1
                '更新
                dbError = CType(MDL_M021_Main.MyDbManager.ExecuteAdapter(SQL_UPD_C02_HANB_NDO(MyInsData.Rows(i)), rtnDs, ""), Integer)
                ' One statement per screen row, keyed by company code and that row's OLD_SETL_YMD.
                If dbError.Equals(0) = False And dbError.Equals(15) = False Then
                    _strMSG = CMSG_DB_UPD_ERR
                    MyDbManager.RollBack()
                    Return False
                End If
            Next

            '履歴ファイル登録
            Dim x As Integer
            ' History is written per change-table entry, not per updated table, and uses RunSql,
            ' whose result is compared with Com01Err.Ok rather than with 0 or 15.
            For x = 0 To dtUpd.Rows.Count - 1 Step 1
                dr = dtUpd.Rows(x)
                If MyDbManager.RunSql(SQL_INS_M021_RIREKI(dr), 0) <> Com01Def.Com01Err.Ok Then
                    _strMSG = CMSG_DB_INS_RIREKI_ERR
                    MyDbManager.RollBack()
                    Return False
                End If
            Next

            '処理が終われば、確定
            MyDbManager.Commit()
        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            MDL_M021_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
            ' Exceptions from any SQL builder or from the min/max step land here, so the batch is
            ' undone even when no step returned an error code.
            MyDbManager.RollBack()
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' SQL設定　変更マスタ取得
    ''' </summary>
    Private Function GetWM021_CODE_CHANGE_CD() As DataTable
        ' Reads every row of the change table with no company filter; on a non-Ok result it sets
        ' the read-failure message and returns Nothing instead of a table.
        Dim rtnDs As New DataSet
        Dim dtWM021_CODE_CHANGE_CD As New DataTable

        Try
            If MDL_M021_Main.MyDbManager.ExecuteAdapter(SQL_SELECT_WM021_CODE_CHANGE_CD(), rtnDs, "").Equals(Com01Def.Com01Err.Ok) = False Then
                _strMSG = CMSG_DB_SEL_DATA_ERR
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex

        End Try

        Return rtnDs.Tables(0)

    End Function

    ''' <summary>
    ''' 新適用開始日の最小値取得
    ''' </summary>
    Private Function SetUpdMinDen(ByVal dt As DataTable) As String
        ' DataTable.Select evaluates MIN over the whole table, so the filter keeps the rows whose
        ' NEW_AD_START equals the smallest value and the first is returned; with values 5, 3 and
        ' 3, both 3 rows match and 3 is returned. An empty table yields no rows and drArray(0)
        ' throws.
        Dim strBuf As New StringBuilder
        Dim dtObj As DataTable = Nothing
        dtObj = dt
        Dim drArray As DataRow() = Nothing
        Try
            strBuf = New StringBuilder
            With strBuf

                .AppendFormat("NEW_AD_START=MIN(NEW_AD_START)")

            End With

            drArray = dtObj.Select(strBuf.ToString)
            strBuf = Nothing

        Catch ex As Exception
            MDL_M021_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New StackTrace().GetFrame(0))
        End Try

        Return drArray(0)("NEW_AD_START").ToString

    End Function

    ''' <summary>
    ''' 新適用終了日の最大値取得
    ''' </summary>
    Private Function SetUpdMaxDen(ByVal dt As DataTable) As String

        ' Same pattern as SetUpdMinDen with MAX on NEW_AD_END, giving the latest end of any change
        ' window.
        Dim strBuf As New StringBuilder
        Dim dtObj As DataTable = Nothing
        dtObj = dt
        Dim drArray As DataRow() = Nothing
        Try
            strBuf = New StringBuilder
            With strBuf

                .AppendFormat("NEW_AD_END=MAX(NEW_AD_END)")

            End With

            drArray = dtObj.Select(strBuf.ToString)
            strBuf = Nothing

        Catch ex As Exception
            MDL_M021_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New StackTrace().GetFrame(0))
        End Try

        Return drArray(0)("NEW_AD_END").ToString

    End Function
    ''' <summary>
    ''' SQL設定　DBロック
    ''' </summary>
    Private Function SQL_SetDbLock(ByVal dtDataRow As DataRow) As String
        ' The query result is not read by the caller; what it achieves is the table-level update
        ' lock that TABLOCK, UPDLOCK takes on the table aliased HD.
        Dim str As New StringBuilder
        Dim sCD_COL_NM As String = String.Empty
        Dim bufSQL As New StringBuilder
        Try
            ' LOCK_FL 0 means the code column is in TABLE_NM itself, aliased HD; any other value
            ' means it is in TABLE_NM aliased BD, joined to JOIN_TABLE_NM as HD.
            If dtDataRow("LOCK_FL").ToString.Equals("0") Then
                sCD_COL_NM = "HD." & dtDataRow("CD_COL_NM").ToString
            Else
                sCD_COL_NM = "BD." & dtDataRow("CD_COL_NM").ToString
            End If

            With bufSQL
                .AppendFormat(" SELECT OLD_SETL_YMD" & vbCrLf)
                .AppendFormat("  FROM WM021_CODE_CHANGE_CD" & vbCrLf)
            End With

            With str
                ' In SQL Server, LOCK_TIMEOUT 0 makes a blocked lock request fail at once instead
                ' of waiting.
                .AppendFormat("SET LOCK_TIMEOUT 0" & vbCrLf)
                .AppendFormat("SELECT {0}" & vbCrLf, sCD_COL_NM)
                If dtDataRow("LOCK_FL").ToString.Equals("0") Then
                    'ヘッダデータのみのテーブルの場合
                    .AppendFormat("  FROM {0} AS HD WITH(TABLOCK, UPDLOCK)" & vbCrLf, dtDataRow("TABLE_NM").ToString)
                Else
                    '結合する。
                    .AppendFormat("  FROM {0} AS HD WITH(TABLOCK, UPDLOCK)" & vbCrLf, dtDataRow("JOIN_TABLE_NM").ToString)
                    ' Example with LOCK_FL 1, TABLE_NM T, JOIN_TABLE_NM H and CD_COL_NM C: SELECT
                    ' BD.C FROM H AS HD WITH(TABLOCK, UPDLOCK) INNER JOIN T AS BD ON HD.KAISYA_CD
                    ' = BD.KAISYA_CD AND the JOIN_JOKEN text, so the lock hint falls on H, not on
                    ' T.
                    .AppendFormat("  INNER JOIN {0} AS BD ON" & vbCrLf, dtDataRow("TABLE_NM").ToString)
                    .AppendFormat("       HD.KAISYA_CD = BD.KAISYA_CD" & vbCrLf)
                    .AppendFormat("   AND {0}" & vbCrLf, dtDataRow("JOIN_JOKEN").ToString)
                End If

                ' Restricts the query to rows whose code is one of the old codes in the change
                ' table.
                .AppendFormat(" WHERE {0} IN ({1})" & vbCrLf, sCD_COL_NM, bufSQL.ToString)
            End With
        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            MDL_M021_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

        Return str.ToString

    End Function

    ''' <summary>
    ''' SQL設定　更新処理
    ''' </summary>
    Private Function SQL_UPD_TABLE(ByVal dtDataRow As DataRow) As String
        ' With DEN_USE_FL "1" the new code is picked by date window, not by matching the
        ' row's old code. Otherwise it is the new code of the row's old code.
        Dim str As New StringBuilder
        ' bufSUB becomes a correlated subquery: qualifying the column with the outer table's name
        ' ties it to the row being updated.
        Dim bufSUB As New StringBuilder
        Dim bufSQL As New StringBuilder
        Dim dbCom As Com01 = MyDbManager
        Dim tableNm As String = String.Empty

        Try
            tableNm = dtDataRow("TABLE_NM").ToString.Trim
            With bufSUB
                ' Cuts the new code to ITEM_LENGTH characters; with ITEM_LENGTH 4, a new code
                ' 123456 is written as 1234.
                .AppendFormat(" SELECT SUBSTRING(NEW_SETL_YMD,1,{0})" & vbCrLf, CInt(dtDataRow("ITEM_LENGTH")))
                .AppendFormat("  FROM WM021_CODE_CHANGE_CD" & vbCrLf)
                '伝票日付利用FLが1の時は、伝票日付で変更期間を絞り込む
                If dtDataRow("DEN_USE_FL").ToString.Equals("1") Then
                    .AppendFormat(" WHERE {0}.{1} BETWEEN NEW_AD_START AND NEW_AD_END" & vbCrLf, tableNm, dtDataRow("DEN_YMD").ToString)

                Else
                    .AppendFormat(" WHERE OLD_SETL_YMD = {0}.{1}" & vbCrLf, tableNm, dtDataRow("CD_COL_NM").ToString)
                End If
            End With

            With bufSQL
                .AppendFormat(" SELECT OLD_SETL_YMD" & vbCrLf)
                .AppendFormat("  FROM WM021_CODE_CHANGE_CD" & vbCrLf)

            End With

            With str
                .AppendFormat("UPDATE {0}" & vbCrLf, dtDataRow("TABLE_NM").ToString)
                ' As a scalar subquery, it sets the column to NULL when no change row matches, and
                ' SQL Server rejects the statement if more than one matches.
                .AppendFormat("   SET {0}.{1} = ({2})" & vbCrLf, tableNm, dtDataRow("CD_COL_NM").ToString, bufSUB.ToString)
                '履歴管理FLが0の時は、MNT_YMDを更新する
                If dtDataRow("RIREKI_FL").ToString.Equals("0") Then
                    ' Only RIREKI_FL 0 stamps MNT_YMD, while CNTER below is incremented on every
                    ' updated row regardless.
                    .AppendFormat("  ,MNT_YMD = '{0}'" & vbCrLf, CDate(dbCom.GetSvrTime))
                End If
                .AppendFormat("  ,CNTER = (CNTER + 1)" & vbCrLf)
                .AppendFormat(" WHERE {0}.{1} IN ({2})" & vbCrLf, tableNm, dtDataRow("CD_COL_NM").ToString, bufSQL.ToString)

                '伝票日付で更新対象を絞り込む
                If dtDataRow("DEN_USE_FL").ToString.Equals("1") Then
                    ' This row filter uses the overall window computed in ExecuteUpdate, while the
                    ' subquery above picks the entry whose own window contains the row's date.
                    .AppendFormat("   AND {0}.{1} BETWEEN '{2}' AND '{3}'" & vbCrLf, tableNm, dtDataRow("DEN_YMD").ToString, ToSqlText(M021_Const.MyUpdDenYmdStart), ToSqlText(M021_Const.MyUpdDenYmdEnd))
                End If
            End With
        Catch ex As Exception
            '例外が発生した時の処理
            ' Rethrown so ExecuteUpdate's handler shows the error and rolls back.
            Throw ex
        End Try

        Return str.ToString

    End Function

    ''' <summary>
    ''' SQL設定　C02_HANB_NDO更新処理
    ''' </summary>
    Private Function SQL_UPD_C02_HANB_NDO(ByVal dtDataRow As DataRow) As String
        ' Overwrites the C02_HANB_NDO row whose SETL_YMD is the old code with the new code, the
        ' period bounds, and MON_SIMYMD_1 to MON_SIMYMD_12 taken from GETUJI_01 to GETUJI_12 of
        ' the same screen row.
        Dim str As New StringBuilder
        Dim bufSUB As New StringBuilder
        Dim bufSQL As New StringBuilder
        Dim dbCom As Com01 = MyDbManager

        Try

            With str
                .AppendFormat("UPDATE C02_HANB_NDO" & vbCrLf)
                ' Every text value passes through ToSqlText, so an embedded single quote cannot
                ' close the literal early.
                .AppendFormat("   SET SETL_YMD = '{0}'" & vbCrLf, ToSqlText(dtDataRow("NEW_SETL_YMD").ToString))
                .AppendFormat("  ,FROM_YMD = '{0}'" & vbCrLf, ToSqlText(dtDataRow("AC_FROM_YMD").ToString))
                .AppendFormat("  ,TO_YMD = '{0}'" & vbCrLf, ToSqlText(dtDataRow("AC_TO_YMD").ToString))
                .AppendFormat("  ,MON_SIMYMD_1 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_01").ToString))
                .AppendFormat("  ,MON_SIMYMD_2 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_02").ToString))
                .AppendFormat("  ,MON_SIMYMD_3 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_03").ToString))
                .AppendFormat("  ,MON_SIMYMD_4 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_04").ToString))
                .AppendFormat("  ,MON_SIMYMD_5 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_05").ToString))
                .AppendFormat("  ,MON_SIMYMD_6 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_06").ToString))
                .AppendFormat("  ,MON_SIMYMD_7 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_07").ToString))
                .AppendFormat("  ,MON_SIMYMD_8 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_08").ToString))
                .AppendFormat("  ,MON_SIMYMD_9 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_09").ToString))
                .AppendFormat("  ,MON_SIMYMD_10 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_10").ToString))
                .AppendFormat("  ,MON_SIMYMD_11 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_11").ToString))
                .AppendFormat("  ,MON_SIMYMD_12 = '{0}'" & vbCrLf, ToSqlText(dtDataRow("GETUJI_12").ToString))
                .AppendFormat("  ,MNT_YMD = '{0}'" & vbCrLf, CDate(dbCom.GetSvrTime))
                .AppendFormat(" WHERE KAISYA_CD = '{0}'" & vbCrLf, ToSqlText(KaiCd))
                .AppendFormat("   AND SETL_YMD = '{0}'" & vbCrLf, ToSqlText(dtDataRow("OLD_SETL_YMD").ToString))
            End With
        Catch ex As Exception
            '例外が発生した時の処理
            ' Rethrown so ExecuteUpdate's handler shows the error and rolls back.
            Throw ex
        End Try

        Return str.ToString

    End Function

    ''' <summary>
    ''' SQL取得 WM021変更設定情報取得
    ''' </summary>
    Private Function SQL_SELECT_WM021_CODE_CHANGE_CD() As String
        ' No WHERE clause: all change entries are returned, and the same rows feed both the
        ' min/max window and the history inserts.
        Dim str As New StringBuilder

        Try

            With str
                .AppendFormat("SELECT OLD_SETL_YMD" & vbCrLf)
                .AppendFormat("      ,NEW_SETL_YMD" & vbCrLf)
                .AppendFormat("      ,NEW_AD_START" & vbCrLf)
                .AppendFormat("      ,NEW_AD_END" & vbCrLf)
                .AppendFormat("   FROM WM021_CODE_CHANGE_CD" & vbCrLf)
            End With

        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            MDL_M021_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

        Return str.ToString
    End Function
    ''' <summary>
    ''' SQL設定 履歴INSERT文
    ''' </summary>
    Private Function SQL_INS_M021_RIREKI(ByVal drRow As DataRow) As String
        ' Builds one history row for one change entry; BIKOU comes from the first MyInsData row
        ' for every entry, so MyInsData must not be empty, and UPD_FL is always 1.
        Dim str As New StringBuilder
        Dim dbCom As Com01 = MyDbManager

        Try

            With str
                .AppendFormat("INSERT INTO M021_RIREKI" & vbCrLf)
                .AppendFormat(" (" & vbCrLf)
                .AppendFormat("   KAISYA_CD" & vbCrLf)
                .AppendFormat(" , UPD_YMD" & vbCrLf)
                .AppendFormat(" , OLD_SETL_YMD" & vbCrLf)
                .AppendFormat(" , NEW_SETL_YMD" & vbCrLf)
                .AppendFormat(" , UPD_TAN_CD" & vbCrLf)
                .AppendFormat(" , BIKOU" & vbCrLf)
                .AppendFormat(" , UPD_FL" & vbCrLf)
                .AppendFormat(" , TRK_YMD" & vbCrLf)
                .AppendFormat(" )" & vbCrLf)
                .AppendFormat(" VALUES (" & vbCrLf)
                .AppendFormat("   '{0}'" & vbCrLf, ToSqlText(KaiCd))
                ' UPD_YMD takes the GetSvrTime text as returned, while TRK_YMD below converts the
                ' same call through CDate first.
                .AppendFormat(" , '" & FK01.gcnnMain.GetSvrTime & "'" & vbCrLf)
                .AppendFormat(" , '{0}'" & vbCrLf, ToSqlText(drRow("OLD_SETL_YMD").ToString.Trim))
                .AppendFormat(" , '{0}'" & vbCrLf, ToSqlText(drRow("NEW_SETL_YMD").ToString.Trim))
                .AppendFormat(" , '{0}'" & vbCrLf, ToSqlText(MDL_M021_Main.InputManCd))
                .AppendFormat(" , '{0}'" & vbCrLf, ToSqlText(MyInsData.Rows(0).Item("BIKOU").ToString))
                .AppendFormat(" , 1" & vbCrLf)
                .AppendFormat(" , '{0}'" & vbCrLf, CDate(dbCom.GetSvrTime))
                .AppendFormat(" )" & vbCrLf)
            End With

        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            MDL_M021_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

        Return str.ToString

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープ
    ''' </summary>
    Private Function ToSqlText(ByVal value As String) As String
        ' Doubles each single quote so the value stays inside one SQL literal: O'K becomes O''K,
        ' and Nothing becomes an empty string.
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function


End Class
