' Replaces the contents of the work table WM021_CODE_CHANGE_CD with the rows of the DataTable
' given to the constructor, inside one transaction on the global connection FK01.gcnnMain.
' ExecuteInsert opens the transaction, runs the statement from SQL_DEL_WM021_CODE_CHANGE_CD to
' clear the table, then builds and runs one INSERT per row with SQL_INS_WM021_CODE_CHANGE_CD. On
' the first failure it rolls back, stores a message readable through GetMSG and returns False.
' Only when every statement succeeds does it commit and return True, so a failed run does not
' leave the table partly replaced.
Option Explicit On

Imports System.Text

Public Class M021_Insert

    '自身処理用のテキストラベル
    Private Const CMSG_DB_DEL_WK_ERR As String = "ワークテーブル(WM021_CODE_CHANGE_CD)削除で異常終了しました。"
    Private Const CMSG_DB_INS_WK_ERR As String = "ワークテーブル(WM021_CODE_CHANGE_CD)登録で異常終了しました。"
    Private Const CMSG_DB_GET_MEI_ERR As String = "名称取得で異常終了しました。"

    ''' <summary>
    ''' Used when an insert returns PrKeyErr, which arises when the input rows repeat a key already
    ''' written in this run.
    ''' </summary>
    Private Const CMSG_DB_INS_WK_PK As String = "重複しているデータが検出されました。"


#Region "変数定義"
    '○引数保持
    Private _insData As DataTable                 'インサートデータ

    '○SQL保持
    Private _selectObject As String

    Private _updInfoData As DataTable

    Private _strMSG As String              'メッセージ
#End Region

#Region "プロパティ"
    Private Property MyInsData() As DataTable
        Get
            Return Me._insData
        End Get
        Set(ByVal Value As DataTable)
            Me._insData = Value
        End Set
    End Property

    '○SQL保持
    Private Property MySelectObject() As String
        Get
            Return Me._selectObject
        End Get
        Set(ByVal value As String)
            Me._selectObject = value
        End Set
    End Property

    '○SQL保持
    Private Property MyUpdInfoData() As DataTable
        Get
            Return Me._updInfoData
        End Get
        Set(ByVal value As DataTable)
            Me._updInfoData = value
        End Set
    End Property

    ''' <summary>
    ''' Empty after construction and set only by the failure branches of ExecuteInsert. The
    ''' exception path reports through SetExceptionMsg and leaves this unchanged, so False with an
    ''' empty message points to an exception.
    ''' </summary>
    Public ReadOnly Property GetMSG() As String
        Get
            Return _strMSG
        End Get
    End Property

    ''' <summary>
    ''' Reads FK01.gcnnMain on every access, so the delete, the inserts and the transaction calls
    ''' all go through the same global connection.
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

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Keeps only a reference to dt; rows are read later by ExecuteInsert, so edits made to dt
    ''' before that call are included.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable)
        _strMSG = String.Empty
        Try
            MyInsData = dt

        Catch ex As Exception
            ' GetFrame(1) is the frame of the method that called this one, and it is handed to
            ' SetExceptionMsg together with the exception.
            Dim sf As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf)
        End Try
    End Sub
#End Region

#Region "メソッド"

    Public Function ExecuteInsert() As Boolean

        Dim intRetCd As Integer = 0
        Dim drowInsData As DataRow = Nothing

        Dim dst As New DataSet

        Dim dtb As New DataTable

        Dim intResult As Integer = 0
        Dim intReccnt As Integer = 0

        Dim wdtb As New DataTable

        Try
            ' The delete and all inserts share this transaction, so any rollback below restores
            ' the rows the table held before the call.
            MyDbManager.BeginTrans()

            'ワークテーブル削除､再作成
            If MyDbManager.RunSql(SQL_DEL_WM021_CODE_CHANGE_CD(), 0) <> Com01Def.Com01Err.Ok Then
                _strMSG = CMSG_DB_DEL_WK_ERR
                MyDbManager.RollBack()
                Return False
            End If

            '入力されたデータを登録
            For intReccnt = 0 To MyInsData.Rows.Count - 1

                drowInsData = MyInsData.Rows(intReccnt)
                intResult = MyDbManager.RunSql(SQL_INS_WM021_CODE_CHANGE_CD(MyInsData.Rows(intReccnt)), 0)

                If intResult.Equals(Com01Def.Com01Err.Ok) Then
                Else
                    '登録エラー
                    '重複している場合はワーニングで返す
                    If intResult.Equals(Com01Def.Com01Err.PrKeyErr) Then
                        _strMSG = CMSG_DB_INS_WK_PK
                        MyDbManager.RollBack()
                        Return False
                    Else
                        _strMSG = CMSG_DB_INS_WK_ERR
                        MyDbManager.RollBack()
                        Return False
                    End If
                End If

            Next

            ' Reached only after every row succeeded; this makes the delete and all inserts
            ' permanent together.
            MyDbManager.Commit()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf)
            ' Undoes whatever part of the delete and inserts ran before the exception.
            MyDbManager.RollBack()
            Return False
        End Try

        Return True

    End Function

    Private Function SQL_DEL_WM021_CODE_CHANGE_CD() As String
        Dim sb As New StringBuilder
        Try
            With sb

                ' No WHERE clause is given, so every row of the work table is removed.
                .AppendFormat("DELETE FROM WM021_CODE_CHANGE_CD{0}", vbNewLine)

            End With
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf)
        End Try

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Every value is written as a quoted string literal with single quotes doubled, so O'K becomes
    ''' 'O''K'. A DBNull column gives an empty string through ToString and is written as ''.
    ''' AC_FROM_YMD fills NEW_AD_START and AC_TO_YMD fills NEW_AD_END. If drRow lacks one of the
    ''' four columns, the exception is reported and the text built so far is returned.
    ''' </summary>
    Private Function SQL_INS_WM021_CODE_CHANGE_CD(ByVal drRow As DataRow) As String
        Dim sb As New StringBuilder
        Try
            With sb
                .AppendFormat("INSERT INTO WM021_CODE_CHANGE_CD{0}", vbNewLine)
                .AppendFormat(" ({0}", vbNewLine)
                .AppendFormat("   OLD_SETL_YMD{0}", vbNewLine)
                .AppendFormat(" , NEW_SETL_YMD{0}", vbNewLine)
                .AppendFormat(" , NEW_AD_START{0}", vbNewLine)
                .AppendFormat(" , NEW_AD_END{0}", vbNewLine)
                .AppendFormat(" , TRK_YMD{0}", vbNewLine)
                .AppendFormat(" ){0}", vbNewLine)
                .AppendFormat(" VALUES ({0}", vbNewLine)
                .AppendFormat("   '{0}'{1}", drRow("OLD_SETL_YMD").ToString.Replace("'", "''"), vbNewLine)
                .AppendFormat(" , '{0}'{1}", drRow("NEW_SETL_YMD").ToString.Replace("'", "''"), vbNewLine)
                .AppendFormat(" , '{0}'{1}", drRow("AC_FROM_YMD").ToString.Replace("'", "''"), vbNewLine)
                .AppendFormat(" , '{0}'{1}", drRow("AC_TO_YMD").ToString.Replace("'", "''"), vbNewLine)
                ' TRK_YMD takes the time from the database server through the connection rather
                ' than the client clock; this value is concatenated without quote doubling.
                .AppendFormat(" , '" & FK01.gcnnMain.GetSvrTime & "'{0}", vbNewLine)
                .AppendFormat(" ){0}", vbNewLine)
            End With
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf)
        End Try

        Return sb.ToString

    End Function

#End Region

End Class
