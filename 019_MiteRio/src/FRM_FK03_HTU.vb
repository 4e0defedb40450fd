' Declares the designer-managed half of a Windows Forms form. It holds the form's controls and
' components as WithEvents fields, so handlers elsewhere in the partial class can bind to their
' events with Handles clauses. It also keeps a few private fields and imports the kernel32 Sleep
' function. Dispose releases the designer's component container before disposing the base form.
' The m_ds field has no initializer, so it stays Nothing until other code of the class assigns it.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK03_HTU
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer created no container-owned components, so this
        ' check avoids a null reference. The container is only touched during managed disposal,
        ' when disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, including finalization, so the form's own handle and
        ' child controls are released after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As WithEvents fields, these BackgroundWorker components expose DoWork, ProgressChanged and
    ''' RunWorkerCompleted events for the form to handle, letting work run off the UI thread.
    ''' </summary>
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtJyuNo As MiteRio.Ctl_GcColorText
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents pnlLogData As System.Windows.Forms.Panel
    Friend WithEvents radLogData_Declude As MiteRio.Ctl_ColorRadio
    Friend WithEvents radLogData_Include As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As System.Windows.Forms.Label
    ''' <summary>
    ''' The GrapeCity GcShortcut component maps key combinations to actions on the form's editor
    ''' controls.
    ''' </summary>
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlHtuState As System.Windows.Forms.Panel
    Friend WithEvents chkHtuState_Mit As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHtuState_Sit As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHtuState_Htu As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSirskNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLastChgYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents radSortField_ChgYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents txtDenpyoKin_To As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtDenpyoKin_Fr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btnJokenInit As System.Windows.Forms.Button
    Friend WithEvents txtPrdNo As MiteRio.Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtChokuso_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkTop100 As MiteRio.Ctl_ColorCheck

    ' **************************************************************************************************
    '                       定数/変数/構造体定義
    ' **************************************************************************************************

    Const C_DISPCOL_WIDTH_MIN As Integer = 5    'Spreadの列幅最小値

    Private m_InitialCond As FK03Htu.gtypFK03HtuInitialCond

    '検索条件欄の2段目の表示高さ

    Private m_ds As DataSet

    '再検索をデータフィールド移動のチェックのみ行うようスルーするフラグ(MHB-51 対応)

#Region " Win32API(Sleepだけだが) "

    ''' <summary>
    ''' Declare binds this method to the kernel32 Sleep export, which blocks the calling thread for
    ''' the given number of milliseconds. Called on the UI thread, it freezes the form for that
    ''' time.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

#End Region

End Class
