'==========================================================================================
'   Stand-in for the accounting program's SDK (YSK11): opening a data set (KMKaikeiDataOpen)
'   and the SDK's version (SystemCheck). See Host.vb for where the data sets are.
'==========================================================================================

Namespace YSK11

    Public Class KMKaikeiDataOpen

        Private m_Kind As Integer
        Private m_Folder As String = ""
        Private m_Server As String = ""
        Private m_UseServerLogin As Boolean
        Private m_ServerUser As String = ""
        Private m_ServerPassword As String = ""
        Private m_DataList As New List(Of String)
        Private m_DataName As String = ""
        Private m_Data As KaikeiData
        Private m_User As String = ""
        Private m_Password As String = ""
        Private m_Exclusive As Boolean = True

        Public Sub Initialize()
            m_DataList.Clear()
            m_DataName = ""
            m_Data = Nothing
        End Sub

        ''' <summary>YSK_DBACN_DBE: 2 = a data folder, the others a server</summary>
        Public Sub SetDatabaseKind(ByVal PI_Kind As Integer)
            m_Kind = PI_Kind
        End Sub

        Public Sub SetFolderName(ByVal PI_Folder As String)
            m_Folder = PI_Folder
        End Sub

        Public Sub SetServerName(ByVal PI_Server As String)
            m_Server = PI_Server
        End Sub

        Public Sub SetUseServerLoginUserInfo(ByVal PI_Use As Boolean)
            m_UseServerLogin = PI_Use
        End Sub

        Public Sub SetServerLoginUserName(ByVal PI_User As String)
            m_ServerUser = PI_User
        End Sub

        Public Sub SetServerLoginPassword(ByVal PI_Password As String)
            m_ServerPassword = PI_Password
        End Sub

        ''' <summary>Lists the data sets of the folder (kind 2) or of the server</summary>
        Public Sub InitDataList()
            Dim strDir As String = If(m_Kind = 2, m_Folder, m_Server)
            If strDir = "" OrElse Not Directory.Exists(strDir) Then Throw Fail(2, "データの場所が見つかりません: " & strDir)
            m_DataList.Clear()
            For Each strFile As String In Directory.GetFiles(strDir, "*.kaikei")
                m_DataList.Add(Path.GetFileNameWithoutExtension(strFile))
            Next
        End Sub

        Public Sub SetDataName(ByVal PI_Name As String)
            If Not m_DataList.Contains(PI_Name) Then Throw Fail(3, "データが見つかりません: " & PI_Name)
            m_DataName = PI_Name
        End Sub

        ''' <summary>Reads the chosen data set (its users among the rest)</summary>
        Public Sub InitUserList()
            If m_DataName = "" Then Throw Fail(3, "データが選ばれていません")
            m_Data = New KaikeiData(Path.Combine(If(m_Kind = 2, m_Folder, m_Server), m_DataName & ".kaikei"))
        End Sub

        Public Sub SetLoginUserName(ByVal PI_User As String)
            m_User = PI_User
        End Sub

        Public Sub SetLoginUserPassword(ByVal PI_Password As String)
            m_Password = PI_Password
        End Sub

        Public Sub SetExclusiveOpenMode(ByVal PI_Exclusive As Boolean)
            m_Exclusive = PI_Exclusive
        End Sub

        ''' <summary>Logs the user in to the chosen data set and makes it the open one</summary>
        Public Sub Open()
            If m_Data Is Nothing Then Throw Fail(3, "データが選ばれていません")
            Dim blnUser As Boolean = False
            For Each kv In m_Data.Lines("Users")
                If kv.Key = m_User AndAlso kv.Value = m_Password Then blnUser = True
            Next
            If Not blnUser Then Throw Fail(4, "ユーザー名またはパスワードが違います: " & m_User)
            Host.Current = m_Data
        End Sub

        Public Sub Close()
            If Host.Current IsNot Nothing AndAlso Host.Current Is m_Data Then Host.Current = Nothing
        End Sub

    End Class

    Public Class SystemCheck

        ''' <summary>The SDK version this stand-in behaves as (109: the shared open mode exists)</summary>
        Public Function GetYayoiKaikeiSDKVersion() As Integer
            Return 109
        End Function

    End Class

End Namespace
