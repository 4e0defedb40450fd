Option Explicit On

'********************************************************************************
'*  モジュール名 : FK05
'*  処理         : 一覧選択（同じ番号の伝票が複数あるときなど、渡された行から１行を選ばせる）
'*                 列の見出し・幅・寄せ・表示と行データを受け取り、FRM_FK05_001 に表示する
'*                 選択された行のリスト上の位置を返す
'********************************************************************************
Public Module FK05

    ''' <summary>
    ''' Shows a one-row picker. ShowSansyo passes a title, column styles and rows to FRM_FK05_001,
    ''' shows it modally, and returns the chosen row's position in PI_DataLst. Column styles and row
    ''' data are nine-slot structures whose ToArray methods flatten them in the same order, so slot
    ''' n of a row sits next to Col_n. A new form is built and disposed on every call, so nothing
    ''' carries over between calls. C_MODULE_NAME is the caption of the error box.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK05"

    ''' <summary>一覧の列数（Col_0～Col_8 / Fld_0～Fld_8）</summary>
    Public Const C_FK05_COL_CNT As Integer = 9

    '-------------------------------------------------------------------------------
    '　処理概要：一覧選択フォームを開く
    '　引数　 ：PI_OwnerForm:  (I)  オーナーフォーム
    '　　　 ：PI_Title:      (I)  フォームの表題
    '　　　 ：PI_ColStyles:  (I)  列の見出し・寄せ・幅・表示、固定列数
    '　　　 ：PI_DataLst:    (I)  一覧に出す行
    '　　　 ：PO_SelIdx:     (O)  選択された行の PI_DataLst 上の位置
    '　戻り値 ：0:選択された  100:選択されなかった  -255:エラー
    '-------------------------------------------------------------------------------
    Public Function ShowSansyo(ByVal PI_OwnerForm As Form,
                               ByVal PI_Title As String,
                               ByVal PI_ColStyles As gtypFK05ColStyles,
                               ByVal PI_DataLst As List(Of gtypFK05Data),
                               ByRef PO_SelIdx As Integer) As Integer

        ' Left at -255 unless the dialog finishes, so an exception while constructing or showing
        ' the form returns -255.
        Dim intRtn As Integer = -255
        Dim strErrMsg As String = ""

        Try
            ' Using disposes the form on every path, including exceptions, and only after SelIdx
            ' has been read.
            Using frm As New FRM_FK05_001(PI_Title, PI_ColStyles, PI_DataLst)
                frm.ShowDialog(PI_OwnerForm)
                ' A negative SelIdx means nothing was chosen. PO_SelIdx is written only when
                ' SelIdx is 0 or more, so on 100 or -255 it keeps whatever the caller had in it.
                If frm.SelIdx >= 0 Then
                    PO_SelIdx = frm.SelIdx
                    intRtn = 0
                Else
                    intRtn = 100
                End If
            End Using

        Catch ex As Exception
            ' Frame 0 is this method, so the message shows the exception text, then the module's
            ' type name and ShowSansyo.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    '列スタイル
    Public Structure gtypFK05ColStyle
        Public Title As String                                      '見出し
        Public HAlign As FarPoint.Win.Spread.CellHorizontalAlignment '寄せ
        Public Width As Integer                                     '幅（0 は見えない列）
        Public Visible As Boolean                                   '表示

        ''' <summary>
        ''' Produces a hidden, zero-width, left-aligned column with an empty title.
        ''' </summary>
        Public Sub Initialize()
            Title = ""
            HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
            Width = 0
            Visible = False
        End Sub
    End Structure

    '一覧の列スタイル（設定しない列は表示しない）
    Public Structure gtypFK05ColStyles
        Public FrozenColCnt As Integer          '固定する列数
        Public Col_0 As gtypFK05ColStyle
        Public Col_1 As gtypFK05ColStyle
        Public Col_2 As gtypFK05ColStyle
        Public Col_3 As gtypFK05ColStyle
        Public Col_4 As gtypFK05ColStyle
        Public Col_5 As gtypFK05ColStyle
        Public Col_6 As gtypFK05ColStyle
        Public Col_7 As gtypFK05ColStyle
        Public Col_8 As gtypFK05ColStyle

        ''' <summary>
        ''' Resets the frozen count and all nine columns to the hidden default. A caller can then
        ''' set just the columns it wants, and the rest stay unset and hidden.
        ''' </summary>
        Public Sub Initialize()
            FrozenColCnt = 0
            Col_0.Initialize()
            Col_1.Initialize()
            Col_2.Initialize()
            Col_3.Initialize()
            Col_4.Initialize()
            Col_5.Initialize()
            Col_6.Initialize()
            Col_7.Initialize()
            Col_8.Initialize()
        End Sub

        Friend Function ToArray() As gtypFK05ColStyle()
            ' The order Col_0 to Col_8 puts column n at array index n. Friend limits the call to
            ' this assembly.
            Return New gtypFK05ColStyle() {Col_0, Col_1, Col_2, Col_3, Col_4, Col_5, Col_6, Col_7, Col_8}
        End Function
    End Structure

    '一覧の１行
    Public Structure gtypFK05Data
        ''' <summary>
        ''' A row built without Initialize holds Nothing, not empty strings, in every field it does
        ''' not set.
        ''' </summary>
        Public Fld_0 As String
        Public Fld_1 As String
        Public Fld_2 As String
        Public Fld_3 As String
        Public Fld_4 As String
        Public Fld_5 As String
        Public Fld_6 As String
        Public Fld_7 As String
        Public Fld_8 As String

        Public Sub Initialize()
            Fld_0 = ""
            Fld_1 = ""
            Fld_2 = ""
            Fld_3 = ""
            Fld_4 = ""
            Fld_5 = ""
            Fld_6 = ""
            Fld_7 = ""
            Fld_8 = ""
        End Sub

        ''' <summary>
        ''' Uses the same slot order as gtypFK05ColStyles.ToArray, so Fld_n lines up with Col_n.
        ''' </summary>
        Friend Function ToArray() As String()
            Return New String() {Fld_0, Fld_1, Fld_2, Fld_3, Fld_4, Fld_5, Fld_6, Fld_7, Fld_8}
        End Function
    End Structure

End Module
