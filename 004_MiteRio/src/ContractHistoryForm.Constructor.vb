' Sets up the contract update history inquiry form. The constructor titles the window from its
' title label, clears the description label, applies common control properties, builds named
' spreadsheet styles and then the form's own spreadsheet layout. Error text from a setup step or a
' caught exception is shown once and sets the dialog result to Abort.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports LornefenFkB.Com
Imports FarPoint.Win.Spread.Model
Imports MiteRio.Com2

Partial Public Class ContractHistoryForm
    Inherits FRM_COM01_001

    '*******************************************************************************
    '*                          クラス内変数宣言
    '*******************************************************************************
    Private m_SpdRowBakcColor_Upper As System.Drawing.Color = Color.White


    Private m_bAutoDenpyoBox As Boolean = False
    Private m_nDataNo As Integer = 0 '//データ№
    Private m_Yobidasimoto_Handle As Integer = 0
    Private m_Rireki As New List(Of ContractHeader)


    ''' <summary>
    ''' Lets code outside the class raise AfterBgwKick with this form as the sender.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErr As String = ""
        Try
            '/------------------------------------------------------------------------------
            Me.Text = lblFrmTitle.Text
            '説明ラベル
            Me.lblSetumei.Text = ""


            '個別NameSpaceの利用[20130321] 1と２で共用するコントロール関連の設定 

            '基本設定
            SetNrmCtlProperty()

            '入力共通スプレッド設定（スタイルをセル数分設定）

            If SpdMakeNamedStyle(strErr) <> 0 Then
                ' Skips the spreadsheet setup, but Finally still runs and reports any text the
                ' style step put in strErr.
                Exit Sub
            End If

            '個別スプレッドの設定
            SetSpdInfo(strErr)

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this constructor, so the message names its class
            ' and method.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '/------------------------------------------------------------------------------
            If strErr <> "" Then
                MessageBox.Show(strErr, "契約更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
End Class
