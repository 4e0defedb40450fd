' Builds the form's controls, then runs MyInitialize with the edit permission; a non-empty message
' from either path is shown once in Finally and sets the dialog result to Abort.
Imports MiteRio.clsDBCommon
Imports MiteRio.CmnModule
Imports MiteRio.CmnFkHb
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_C82_002
    Inherits System.Windows.Forms.Form

    ''' <summary>編集権限（True：あり　False：なし）</summary>
    Private m_CanEdit As Boolean = False


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal PI_CanEdit As Boolean)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Empty means success, because Finally reports only a non-empty message.
        Dim msg As String = ""

        Try

            If MyInitialize(PI_CanEdit, msg) <> 0 Then
                Exit Try
            End If

        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names this class and ".ctor".
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller tell that initialization failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub


End Class
