'==========================================================================================
'   Stand-in for the accounting program's SDK (YSK11): the accounting data it serves.
'
'   The accounting program is a host whose data sets this stand-in reads from plain files:
'   each data set is a UTF-8 text file <data name>.kaikei in the data folder (for database
'   kind 2 the folder set by SetFolderName, for the other kinds the folder that the server
'   name names). A file holds sections of key=value lines (';' starts a comment):
'
'     [Users]        user=password
'     [Accounts]     account id=name,side[,tax category]   side: 0 debit (借方), 1 credit (貸方)
'     [SubAccounts]  account id-sub-account id=name         (sub-account ids from 1)
'     [Departments]  id=name,parent id,common (0/1),shown (0/1)
'     [Import]       Folder=journal import folder, File=journal import file name
'
'   Lines keep the file's order, which is the order the lists are served in. An SDK call that
'   fails throws a COMException with an HRESULT in the SDK's range (&H80040200-&H8004FFFF).
'   The enums YSK_DC_Side / YSK_DBACN_DBE are the part's own copies (035/YSK11/Enum.vb):
'   here sides and kinds are their Integer values.
'==========================================================================================

Namespace YSK11

    ''' <summary>One data set of the host, read whole at open</summary>
    Friend Class KaikeiData

        Public ReadOnly Sections As New Dictionary(Of String, List(Of KeyValuePair(Of String, String)))(StringComparer.OrdinalIgnoreCase)

        Public Sub New(ByVal PI_Path As String)
            Dim lstCur As List(Of KeyValuePair(Of String, String)) = Nothing
            For Each strLine As String In File.ReadAllLines(PI_Path)
                Dim strWk As String = strLine.Trim()
                If strWk = "" OrElse strWk.StartsWith(";") Then Continue For
                If strWk.StartsWith("[") AndAlso strWk.EndsWith("]") Then
                    lstCur = New List(Of KeyValuePair(Of String, String))
                    Sections(strWk.Substring(1, strWk.Length - 2).Trim()) = lstCur
                    Continue For
                End If
                Dim intEq As Integer = strWk.IndexOf("="c)
                If lstCur Is Nothing OrElse intEq < 0 Then Continue For
                lstCur.Add(New KeyValuePair(Of String, String)(strWk.Substring(0, intEq).Trim(), strWk.Substring(intEq + 1).Trim()))
            Next
        End Sub

        ''' <summary>The lines of one section (none when it is missing)</summary>
        Public Function Lines(ByVal PI_Section As String) As List(Of KeyValuePair(Of String, String))
            If Sections.ContainsKey(PI_Section) Then Return Sections(PI_Section)
            Return New List(Of KeyValuePair(Of String, String))
        End Function

        ''' <summary>The value of one key of a section ("" when missing)</summary>
        Public Function Value(ByVal PI_Section As String, ByVal PI_Key As String) As String
            For Each kv In Lines(PI_Section)
                If String.Equals(kv.Key, PI_Key, StringComparison.OrdinalIgnoreCase) Then Return kv.Value
            Next
            Return ""
        End Function

        ''' <summary>Field n (from 0) of a comma-separated value ("" when missing)</summary>
        Public Shared Function Field(ByVal PI_Value As String, ByVal PI_Index As Integer) As String
            Dim strFields() As String = PI_Value.Split(","c)
            If PI_Index < strFields.Length Then Return strFields(PI_Index).Trim()
            Return ""
        End Function

    End Class

    ''' <summary>The data set that KMKaikeiDataOpen.Open opened (one per process, as with the SDK)</summary>
    Friend Module Host

        Public Current As KaikeiData

        Public Function Fail(ByVal PI_Code As Integer, ByVal PI_Msg As String) As COMException
            Return New COMException(PI_Msg, &H80040200 + PI_Code)
        End Function

        ''' <summary>The open data set; throws when none is open</summary>
        Public Function OpenData() As KaikeiData
            If Current Is Nothing Then Throw Fail(1, "会計データが開かれていません")
            Return Current
        End Function

    End Module

End Namespace
