' Reads sales slip data through Com01 into gtypUriHd values, either one slip by number or a list
' of slips. Both functions build SQL with MakeSqlRead from the shared m_Joken conditions, run it
' with ExecuteAdapter, and copy rows of the first result table with SetToStructHd for the header
' and SetToStructBd for the details. Both return 0 on success, 15 on an Inv result, and -255 with
' PO_ErrMsg set otherwise. GetOneDenpyo overwrites m_Joken, so conditions for GetDenpyoLst must be
' set after any GetOneDenpyo call.
Option Strict On
Option Explicit On


Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

''' <summary>
''' 売上データクラス
''' </summary>
Partial Public Class CLS_D11_Uri

#Region "Const"
    'クラス名
    Private Const C_CLASS_NAME As String = "CLS_D11_Uri"

#End Region  'Const

    '共通クラス
    Private m_Com01 As Com01
    ''' <summary>検索条件</summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01">[I/ ]Com01</param>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Rejecting Nothing here means the later ExecuteAdapter calls always have a Com01 to use.
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
        m_Joken.Initialize()
    End Sub

#Region "データ取得処理"

    Public Function GetOneDenpyo( _
        ByVal PI_DataNo As Integer, _
        ByRef PO_Struct As gtypUriHd, _
        ByRef PO_ErrMsg As String, _
        Optional ByVal PI_GetHdOnly As Boolean = False _
        ) As Integer
        ' -255 remains the result whenever Exit Try or an exception leaves the Try without a
        ' Return.
        GetOneDenpyo = -255

        Dim wSqlStr As String
        Dim wDs As DataSet
        Dim wOraErr As Com01Def.Com01Err

        wDs = Nothing

        Try
            PO_ErrMsg = ""
            ' Conditions are cleared first, then both bounds get the same number, so the range
            ' selects exactly that one slip.
            m_Joken.Initialize()
            m_Joken.DataNo_Fr = PI_DataNo
            m_Joken.DataNo_To = PI_DataNo
            wSqlStr = MakeSqlRead(PI_GetHdOnly)

            wDs = New DataSet
            wOraErr = m_Com01.ExecuteAdapter(wSqlStr, wDs, "")
            Select Case wOraErr
                Case Com01Def.Com01Err.Ok
                    'OK

                Case Com01Def.Com01Err.Inv
                    ' Returns before any table is read, and the Finally block still disposes the
                    ' DataSet.
                    Return 15
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Try
            End Select

            With wDs.Tables(0)
                ' Taking the header from Rows(0) throws on an empty result; the Catch turns that
                ' into an error message and -255.
                SetToStructHd(.Rows(0), PO_Struct)

                If PI_GetHdOnly = False Then
                    For ii As Integer = 0 To .Rows.Count - 1
                        ' Every row, including the first, adds its detail to PO_Struct.
                        SetToStructBd(.Rows(ii), PO_Struct)
                    Next
                End If
            End With

            Return 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and method name.
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf _
                        & stFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & stFrm.GetMethod().Name

        Finally
            ' Disposal errors are swallowed so they cannot replace the result or the message.
            Try
                If wDs Is Nothing = False Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    Public Function GetDenpyoLst( _
        ByRef PO_DataList As List(Of gtypUriHd), _
        ByRef PO_ErrMsg As String, _
        Optional ByVal PI_GetHdOnly As Boolean = False _
        ) As Integer
        GetDenpyoLst = -255

        Dim wSqlStr As String
        Dim wDs As DataSet
        Dim wOraErr As Com01Def.Com01Err
        Dim wStruct As gtypUriHd

        wDs = Nothing
        wStruct = New gtypUriHd

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "売上データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            wSqlStr = MakeSqlRead(PI_GetHdOnly)

            wDs = New DataSet
            wOraErr = m_Com01.ExecuteAdapter(wSqlStr, wDs, "")
            Select Case wOraErr
                Case Com01Def.Com01Err.Ok
                    'OK

                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Try
            End Select

            With wDs.Tables(0)
                ' wStruct is seeded from the first row so the first comparison below matches and
                ' nothing is added early.
                SetToStructHd(.Rows(0), wStruct)

                For ii As Integer = 0 To .Rows.Count - 1
                    ' Rows must come grouped by DATA_NO: for 5,5,7 rows 0 and 1 go to slip 5, row
                    ' 2 adds slip 5 to the list and restarts wStruct as slip 7.
                    If CInt(.Rows(ii).Item("DATA_NO")) <> wStruct.DATA_NO Then
                        PO_DataList.Add(wStruct)
                        SetToStructHd(.Rows(ii), wStruct)
                    End If

                    If PI_GetHdOnly = False Then
                        SetToStructBd(.Rows(ii), wStruct)
                    End If
                Next
            End With

            ' The last group never meets a changed DATA_NO, so it is added after the loop.
            PO_DataList.Add(wStruct)

            Return 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf _
                        & stFrm.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & stFrm.GetMethod().Name

        Finally
            Try
                If wDs Is Nothing = False Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region  'データ取得処理

End Class
