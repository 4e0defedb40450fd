Option Explicit On

Imports System.Drawing.Printing

'********************************************************************************
'*  モジュール名 : Com02
'*  処理         : 帳票出力（VBReport・プリンタ）の共通関数
'********************************************************************************
Public Module Com02

    '********************************************************************************
    '*  機能   : 帳票エンジンのエラー（Error イベント）を知らせる
    '*  ref    : PI_Report...エラーを出した帳票 , e...エラー内容
    '********************************************************************************
    Public Sub Com02_JudgeVBReportError(ByVal PI_Report As AdvanceSoftware.VBReport.CellReport,
                                        ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs)
        ' Shows the engine's error text below a fixed lead-in, with the report's file name
        ' (without its folder) as the caption; a report whose FileName is Nothing gets an empty
        ' caption instead of failing in GetFileName.
        MessageBox.Show("帳票の出力中にエラーが発生しました。" & vbCrLf & vbCrLf & e.Message,
                        IO.Path.GetFileName(If(PI_Report.FileName, "")), MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    '********************************************************************************
    '*  機能   : 前回使ったプリンタ PI_PrinterNm が今も使えるか調べる
    '*           リモート接続のリダイレクトプリンタ（「名前 (リダイレクト n)」）は接続ごとに番号が
    '*           変わるので、番号を除いた名前が同じプリンタを同じプリンタとみなす
    '*  ref    : PI_PrinterNm...前回のプリンタ名
    '*           PO_PrinterNm...前回のプリンタが使えない時に使うプリンタ（既定のプリンタ。プリンタが無ければ ""）
    '*           PO_IsWan.......返したプリンタがリダイレクトプリンタなら True
    '*  Ret    : 使えるプリンタ名（前回のプリンタが無ければ ""）
    '********************************************************************************
    Public Function Com02_CheckWanPrinter(ByVal PI_PrinterNm As String, ByRef PO_PrinterNm As String, ByRef PO_IsWan As Boolean) As String
        ' Copies the installed printer names into a list, so the fallback lookup and both matching
        ' passes below use one snapshot with Contains and indexing.
        Dim lstPrinter As New List(Of String)
        For Each strNm As String In PrinterSettings.InstalledPrinters
            lstPrinter.Add(strNm)
        Next

        PO_IsWan = False
        PO_PrinterNm = ""
        If lstPrinter.Count > 0 Then
            Dim strDefault As String = New PrinterSettings().PrinterName
            ' The fallback is filled before any matching, so the caller gets it even when the
            ' previous printer is found. It is the system default printer if that name is
            ' installed, otherwise the first installed printer, and it stays "" when no printer is
            ' installed.
            PO_PrinterNm = If(lstPrinter.Contains(strDefault), strDefault, lstPrinter(0))
        End If

        If Trim(PI_PrinterNm) = "" Then Return ""
        ' Matching runs in two passes. In the first pass an installed printer matches if its name
        ' equals the saved name, or reduces to it once its redirect suffix is removed. In the
        ' second pass both sides are compared without the suffix, so saved "PRN (リダイレクト 3)" finds
        ' installed "PRN (リダイレクト 5)". Within a pass, the first printer in install order wins.
        For Each strMatch As String In {PI_PrinterNm, WithoutRedirect(PI_PrinterNm)}
            For Each strNm As String In lstPrinter
                If strNm = PI_PrinterNm OrElse WithoutRedirect(strNm) = strMatch Then
                    ' A marker found at position 0 does not count, the same as in WithoutRedirect.
                    PO_IsWan = (strNm.IndexOf("(リダイレクト") > 0)
                    Return strNm
                End If
            Next
        Next
        Return ""
    End Function

    ''' <summary>"PRN (リダイレクト 3)" -> "PRN"</summary>
    Private Function WithoutRedirect(ByVal PI_PrinterNm As String) As String
        ' Only a marker after the first character is cut, together with the spaces before it; a
        ' name with no marker, or one that starts with it, comes back unchanged.
        Dim intPos As Integer = PI_PrinterNm.IndexOf("(リダイレクト")
        Return If(intPos > 0, PI_PrinterNm.Substring(0, intPos).TrimEnd, PI_PrinterNm)
    End Function

End Module
