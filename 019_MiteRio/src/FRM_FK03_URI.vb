' Declares the controls, constants and a few members of a Windows Forms search form whose screen
' name constant is 売上伝票検索. Paired From/To text, date and numeric boxes, further text boxes, radio
' buttons and a check box hold the search criteria. Two BackgroundWorker fields carry work off the
' UI thread. Dispose releases the component container before letting the base form clean up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container can be Nothing when no container-owned components exist, so it
        ' is checked first. A False disposing value means the call came from the finalizer, where
        ' other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not the container was disposed, so the form and its child
        ' controls are always released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to this worker's events through Handles clauses.
    ''' Replacing the field instance moves those handlers to the new worker automatically.
    ''' </summary>
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDenNo_To As Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' This box and txtDenNo_To form one range, with the _Fr box as the lower bound.
    ''' </summary>
    Friend WithEvents txtDenNo_Fr As Ctl_GcColorText
    Friend WithEvents pnlLogData As System.Windows.Forms.Panel
    Friend WithEvents radLogData_Declude As Ctl_ColorRadio
    Friend WithEvents radLogData_Include As Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTokskNm_Like As Ctl_GcColorText
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLastChgYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents radSortField_ChgYmd As Ctl_ColorRadio
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou_Like As Ctl_GcColorText
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDenpyoKin_To As Ctl_GcColorNum
    ''' <summary>
    ''' The lower bound of the amount range, paired with txtDenpyoKin_To above.
    ''' </summary>
    Friend WithEvents txtDenpyoKin_Fr As Ctl_GcColorNum
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtBusyoNm_Like As Ctl_GcColorText
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkTop100 As Ctl_ColorCheck

#Region " 定数"
    Private Const C_GAMEN_NAME As String = "売上伝票検索"
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5
    Private Const C_URIDSP_PGID As String = "D11S"              '「売上伝票入力」プログラムID
    Private Const C_URIDSP_EXENAME As String = "FkHb_D11S.exe"    '「売上伝票入力」実行ファイル名
#End Region

#Region " メンバー変数"
    '初期条件
    Private m_InitialCond As FK03Uri.gtypFK03UriInitialCond

    '検索条件

    'フォーム

    'Dataset
    Private m_ds As DataSet         'フォームに割り当てるデータセット

    '選択行Index(詳細の編集メニューから呼び出された場合、検索終了後に対象伝票に位置づけを行う)

    '初回表示フラグ TRUE:初回表示以降、検索未実施の場合は'

    'スリープ
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    '検索対象：検索ボタン押下時はTrue、「計上済を含む」のチェックボックス変更時はFalse
#End Region

#Region " バックグラウンドプロセス間通信用"
    '---------------------------------------------------------------------------------------
    ' Date     : 2013/05/09
    ' Note     : バックグラウンドプロセス間通信用の変数
    '---------------------------------------------------------------------------------------
    '

#End Region

End Class
