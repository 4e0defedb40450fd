' Declares the fields of a Windows Forms search form whose screen-name constant reads "仕入伝票検索", as
' one part of a partial class. It holds the form's input controls, a background worker, named
' constants and private state fields, plus the disposal routine. The only logic here is Dispose,
' which releases the designer's component container before the base form tears itself down.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports MiteRio.Ctl_FpSpread
Imports MiteRio.CmnDataUtil
Imports MiteRio.FK03Sir

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose; on the finalizer path
        ' (disposing False) they are skipped because they may already have been finalized. The
        ' Nothing check covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes last, so the form's own handle and child controls go away only after
        ' the component container has been released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to this worker's events through Handles clauses. Its DoWork
    ''' handler runs on a thread-pool thread, so it must not touch these controls directly.
    ''' </summary>
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDenNo_To As Global.MiteRio.Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDenNo_Fr As Global.MiteRio.Ctl_GcColorText
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtJyuNo_To As Global.MiteRio.Ctl_GcColorText
    Friend WithEvents lblJyuNo_Between As System.Windows.Forms.Label
    Friend WithEvents txtJyuNo_Fr As Global.MiteRio.Ctl_GcColorText
    Friend WithEvents pnlLogData As System.Windows.Forms.Panel
    Friend WithEvents radLogData_Declude As Global.MiteRio.Ctl_ColorRadio
    Friend WithEvents radLogData_Include As Global.MiteRio.Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSirskNm_Like As Global.MiteRio.Ctl_GcColorText
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLastChgYmd_Fr As Global.MiteRio.Ctl_GcColorDate
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents radSortField_ChgYmd As Global.MiteRio.Ctl_ColorRadio
    Friend WithEvents btnJokenInit As System.Windows.Forms.Button
    Friend WithEvents txtDenpyoKin_To As Global.MiteRio.Ctl_GcColorNum
    Friend WithEvents txtDenpyoKin_Fr As Global.MiteRio.Ctl_GcColorNum
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou_Like As Global.MiteRio.Ctl_GcColorText
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtChokuso_Like As Global.MiteRio.Ctl_GcColorText
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkTop100 As Global.MiteRio.Ctl_ColorCheck

#Region "メンバー定数宣言"

    Private Const C_GAMEN_NAME As String = "仕入伝票検索"                     'コード名称用

    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5                        '幅（これ未満は表示凍結）

    Private Const C_SIRDSP_PGID As String = "D31S"
    Private Const C_SIRDSP_EXENAME As String = "FkHb_D31S.exe"

#End Region


#Region "メンバー変数定義"

    ''' <summary>
    ''' Structure value type declared in the imported FK03Sir module. Until it is assigned, its
    ''' fields keep their defaults.
    ''' </summary>
    Private m_InitialCond As gtypFK03SirInitialCond

    Private m_sSearchYmd_1_Def As String               '伝票日付_Fr既定値  ※条件クリア時に戻す値（All版初期値と異なる）

    Private m_sSearchYmd_2_Def As String               '伝票日付_To既定値


    Private m_nGrpJoken2Height_Disp As Integer          '表示状態（詳細条件が表示に対し相対的に）の条件グループの高さ
    Private m_nGrpJoken2Height_Hide As Integer          '非表示〃

    Private m_IsDispJoken2 As Boolean       '詳細条件が表示中であるか否か

    Private m_ds As DataSet

    ''-------------------------------------------------------------------------------
    ''　デバッグＳＱＬ構文
    ''-------------------------------------------------------------------------------
    Private m_sSql As String            '仕入伝票検索構文

    ''' <summary>
    ''' An Integer field starts at 0, so until it is set it points at the first row rather than at
    ''' "no selection".
    ''' </summary>
    Private m_nSelectRowIdx As Integer
    Private m_IsFirstCall As Boolean

    Private m_RefreshOnly_On_Knsk As Boolean

    Private m_sIniSectionNm As String

    Private m_sBgErrMsg As String

    ''' <summary>
    ''' Calls the Windows kernel32 Sleep, which blocks the calling thread for the given
    ''' milliseconds. VB Integer matches the 32-bit DWORD parameter. If called on the UI thread, the
    ''' form stops repainting and responding for that time.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

#End Region

End Class
