' Holds the designer-side half of a Windows Forms form that imports the FarPoint Spread grid
' types. It releases its component container on disposal, defines constants for a message box
' title, module name, a style name and column widths, and keeps per-instance search state.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds none, and managed components are
        ' released only on an explicit Dispose, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数定義"
    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"
    Private Const C_MODULE_NAME As String = "FRM_FK02_001"   'モジュール名
    Private Const C_STYLENAME_TEXT As String = "styText"     'スタイル名
    Private Const C_CD14_WIDTH As Integer = 110              'コード:14桁の幅
    Private Const C_CD4_WIDTH As Integer = 80                'コード:4桁の幅
    Private Const C_NM_WIDTH As Integer = 290                '名称:20桁の幅
    Private Const C_RM_WIDTH As Integer = 150                '略名:10桁の幅
    Private Const C_OTHER_WIDTH As Integer = 70
#End Region

#Region "内部変数"
    Private m_TopWiidCard As String 'あいまい検索時のワイルドカード
    Private m_Aimai As enmAimai 'あいまい検索可否

    Private m_iniFK02Mode As FK02.FK02Mode
    Private m_iniSql As String

    ''' <summary>
    ''' Starts as an empty array, not Nothing, so Length is 0 before any assignment.
    ''' </summary>
    Private m_kensakuKana() As String = {}

    Private m_init_KOUSEI_FL_CheckOn As Integer
    Private m_init_SYOKEIHI_FL_CheckOn As Integer
    Private m_init_GAIKOKU_FL_CheckOn As Integer

    ''' <summary>
    ''' Created with the instance, so it is never Nothing.
    ''' </summary>
    Private m_ds As New DataSet

#End Region

End Class
