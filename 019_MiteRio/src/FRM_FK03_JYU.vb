' Declares the constants, member fields and native Sleep import for one part of the partial
' FRM_FK03_JYU class, so that its other parts share the screen title, initial conditions and
' DataSet.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports MiteRio.Cl00
Imports FkCommon


Imports MiteRio.FK03Jyu

Partial Public Class FRM_FK03_JYU


#Region "<定数定義>"

    ''' <summary>画面名</summary>
    Private Const C_GAMEN_NAME As String = "見積受注伝票検索"

    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5

    ''受注伝票参照　起動時の株管理部品コード
    Private Const C_JYUDSP_PGID As String = "D06S"
    ''受注伝票参照　起動時の実行ファイル名
    Private Const C_JYUDSP_EXENAME As String = "FkHb_D06S.exe"
#End Region

#Region "<メンバー定義>"

    ''<summary>初期条件</summary>
    Private m_InitialCond As gtypFK03JyuInitialCond

    ''' <summary>データセット</summary>
    Private m_ds As DataSet

#End Region

    ''' <summary>
    ''' Win32 Sleep suspends the calling thread for dwMilliseconds, so a call on the form's UI
    ''' thread stops the window from repainting or responding until it returns.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

End Class
