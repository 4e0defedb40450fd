' Looks up entries in lists of gtypValList value and name pairs, including the value behind a
' GcComboBox selection. Also holds structures and enums shared by the master classes, such as the
' defKousin update instruction carried in gtypKaisya and gtypBnr. Each search by value scans from
' the start of the list and uses the first match.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Data.SqlClient

Public Module MstDef

    ' Listに該当する値を持つ名称を返す
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As String

        For i = 0 To PI_List.Count - 1
            If PI_List(i).value = PI_Val Then
                Return PI_List(i).nm
            End If
        Next
        Return ""

    End Function

    ''' <summary>
    ''' The number is compared as text, so 2 matches a value of "2" but not "02" or " 2".
    ''' </summary>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As Integer) As String

        For i = 0 To PI_List.Count - 1
            If PI_List(i).value = CStr(PI_Val) Then
                Return PI_List(i).nm
            End If
        Next
        Return ""

    End Function

    ''' <summary>
    ''' Only PI_Val is trimmed, so " A " finds a value A, but a stored value with spaces is never
    ''' matched; -1 means not found.
    ''' </summary>
    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As Integer

        For i = 0 To PI_List.Count - 1
            If PI_List(i).value = Trim(PI_Val) Then
                Return i
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' With no match it returns a gtypValList whose value and nm are both Nothing.
    ''' </summary>
    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As gtypValList

        For i = 0 To PI_List.Count - 1
            If PI_List(i).value = PI_Val Then
                Return PI_List(i)
            End If
        Next
        Return Nothing

    End Function

    ' 確定できないときは""を返す
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), ByVal PI_Combo As GrapeCity.Win.Editors.GcComboBox) As String

        If PI_Combo Is Nothing Then
            Return ""
        End If
        If PI_Combo.SelectedIndex = -1 Then
            Return ""
        End If
        If PI_Combo.SelectedIndex >= PI_List.Count Then
            Return ""
        End If
        Return PI_List(PI_Combo.SelectedIndex).value

    End Function

    Public Structure gtypMstListKoumoku
        Public JpnColNm As String
        Public SqlColNm As String
        Public XlsDataType As defMstListExcelFormat
        Public SyosuKeta As Integer
        Public FormatStr As String
        Public checked As Boolean

        ''' <summary>
        ''' The defaults give general Excel formatting, no decimal places and an unchecked column.
        ''' </summary>
        Public Sub Initialize()

            JpnColNm = ""
            SqlColNm = ""
            XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0
            FormatStr = ""
            checked = False

        End Sub
    End Structure

    Public Structure gtypBnr
        Public KBN As String
        Public CD As String
        Public NM As String
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public INPMAN_RM As String
        Public CNTER As Integer
        Public KousinSiji As defKousin

        Public Sub Initialize()
            KBN = ""
            CD = ""
            NM = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            ' CNTER -1 is the same starting value as in gtypKaisya.
            CNTER = -1
            KousinSiji = defKousin.Skip
        End Sub
    End Structure

    ' マスタの検証でエラーを報告するための情報を格納する
    Public Structure gtypMstErrCheck
        Public Koumoku As String
        Public ErrMsg As String

        Public Sub SetValue(ByVal PI_Koumoku As String, ByVal PI_ErrMsg As String)

            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg

        End Sub
    End Structure

    Public Enum defFindSiyoKbn

        All = -1
        SiyoOff = 0
        SiyoOn = 1
        SiyoOnTeisi = 2


    End Enum

    ''' <summary>
    ''' Per-record instruction: Del -1, Skip 0, Add 1, Upd 2; the Initialize method of both row
    ''' structures sets Skip.
    ''' </summary>
    Public Enum defKousin

        Del = -1
        Skip = 0
        Add = 1
        Upd = 2

    End Enum

    ' ログファイルの操作状態
    Public Enum defLogFl

        Add = 0
        UpdBefore = 1
        UpdAfter = 2
        Del = 3
    End Enum


    Public Enum defMstListExcelFormat
        xlGeneral = 1
        xlText = 2
    End Enum


    Public Enum defMstOutListType

        Excel = 0
        Text = 1

    End Enum

    Public Structure gtypValList
        Public value As String
        Public nm As String
    End Structure


End Module
