' Declares the form's designer-created controls: a spread grid with a context menu, two background
' workers, a progress control and a shortcut component. It also holds the style-name constants,
' mode and permission fields, and per-worker state for the class. Disposal releases the designer's
' component container before handing cleanup to the inherited form. Two public events are
' declared, with names matching the two workers.
Option Explicit On

Imports System.Data.OleDb
Imports System.ComponentModel

Imports FarPoint.Win.Spread


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_C82_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True; the Nothing check covers a
        ' form whose component container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the inherited form always
        ' completes its own cleanup.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpKmk As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' bgwKousin and bgwKick are separate BackgroundWorker instances, so each can run independently
    ''' of the other.
    ''' </summary>
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlKmk As System.Windows.Forms.Panel
    ''' <summary>
    ''' The grid spd1 and its sheet spd1_Main are declared as separate fields, so code can address
    ''' the sheet without going through the grid.
    ''' </summary>
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblKaikeiSoftNm As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblBmnSiyo As System.Windows.Forms.Label
    Friend WithEvents cboTenkiKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents btnEditor As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

#Region "宣言 / SPD設定"
#Region "宣言"

    ''' <summary>奉行仕訳科目設定</summary>
    Private Const C_GAMEN_NAME As String = "奉行仕訳科目設定"

    '==========================================================
    ' スプレッドについて
    ' SPDコンポーネント　：FarPoint.Win
    '==========================================================
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2


    ' スプレッド列設定用 スタイル名
    Private Const C_STYLENAME_CHK As String = "styChk"

    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"

    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"


    ' Spread入力タイプ
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

#End Region


#Region "形式変数"

    ''' <summary>
    ''' Typed as Control, so any kind of editor control can be stored here.
    ''' </summary>
    Private m_curEditor As Control          'カレントエディタ

    ' モード　1:　追加   2:　更新　3:参照
    Private m_Mode As MyMode

    '------------------------------------------------------------
    ' 権限関連

    ' プログラム権限
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka

#End Region

#Region "メンバー変数"

    '奉行データ関連

    Private m_clsBugyo As CLS_C82_Bugyo

    Private m_BgKousin As typBgKousinInfo
    Private m_BgKick As typBgKickInfo

    ''' <summary>
    ''' Both events are Public, so code outside the form can subscribe to them; their signatures
    ''' come from the named delegate types.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler
    Public Event AfterBgwKick As AfterBgwKickEventHandler

#End Region


#End Region
End Class
