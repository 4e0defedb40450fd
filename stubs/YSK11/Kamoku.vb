'==========================================================================================
'   Stand-in for the accounting program's SDK (YSK11): the accounts list of the open data set
'   (KMKamokuList with KMKamokuId / KMKamokuListRecord) and the journal-import helper
'   (KMShiwakeImportHelper). See Host.vb for the data set's [Accounts], [SubAccounts] and
'   [Import] sections. The list has one view holding every account in the file's order.
'==========================================================================================

Namespace YSK11

    ''' <summary>An account (HojoId 0) or one of its sub-accounts</summary>
    Public Class KMKamokuId
        Public Property KanjoId As Integer
        Public Property HojoId As Integer

        Public ReadOnly Property IsKanjo() As Boolean
            Get
                Return HojoId = 0
            End Get
        End Property
    End Class

    Public Class KMKamokuListRecord
        Friend m_Name As String = ""
        Friend m_Side As Integer = 2
        Friend m_IsKamoku As Boolean

        Public ReadOnly Property IsKamoku() As Boolean
            Get
                Return m_IsKamoku
            End Get
        End Property

        Public Function GetName() As String
            Return m_Name
        End Function

        ''' <summary>YSK_DC_Side</summary>
        Public Function GetTaishakuKubun() As Integer
            Return m_Side
        End Function
    End Class

    Public Class KMKamokuList

        Private m_Data As KaikeiData

        Public Sub Initialize()
            m_Data = Host.OpenData()
        End Sub

        Public Function CreateKamokuListRecord() As KMKamokuListRecord
            Return New KMKamokuListRecord
        End Function

        Public Function GetKamokuViewCount() As Short
            Return 1
        End Function

        Public Function ChangeKamokuView(ByVal PI_View As Short) As Boolean
            Return PI_View = 0
        End Function

        Public Function GetKanjoCountInCurrentView() As Integer
            Return m_Data.Lines("Accounts").Count
        End Function

        Public Sub GetKanjoFromLineNumber(ByVal PI_Line As Integer, ByVal PO_Id As KMKamokuId)
            PO_Id.KanjoId = CInt(m_Data.Lines("Accounts")(PI_Line).Key)
            PO_Id.HojoId = 0
        End Sub

        ''' <summary>Fills the record of an account or sub-account</summary>
        Public Sub GetRecord(ByVal PI_Id As KMKamokuId, ByVal PO_Rec As KMKamokuListRecord)
            Dim strAccount As String = m_Data.Value("Accounts", PI_Id.KanjoId.ToString())
            If strAccount = "" Then Throw Fail(5, "科目がありません: " & PI_Id.KanjoId)
            PO_Rec.m_Side = CInt(KaikeiData.Field(strAccount, 1))
            PO_Rec.m_IsKamoku = True
            If PI_Id.IsKanjo Then
                PO_Rec.m_Name = KaikeiData.Field(strAccount, 0)
            Else
                PO_Rec.m_Name = m_Data.Value("SubAccounts", PI_Id.KanjoId & "-" & PI_Id.HojoId)
                If PO_Rec.m_Name = "" Then Throw Fail(5, "補助科目がありません: " & PI_Id.KanjoId & "-" & PI_Id.HojoId)
            End If
        End Sub

        Public Function GetHojoCount(ByVal PI_Id As KMKamokuId) As Integer
            Return SubAccounts(PI_Id.KanjoId).Count
        End Function

        Public Sub GetHojoFromLineNumber(ByVal PI_Id As KMKamokuId, ByVal PI_Line As Integer, ByVal PO_HojoId As KMKamokuId)
            PO_HojoId.KanjoId = PI_Id.KanjoId
            PO_HojoId.HojoId = SubAccounts(PI_Id.KanjoId)(PI_Line)
        End Sub

        ''' <summary>The sub-account ids of one account, in the file's order</summary>
        Private Function SubAccounts(ByVal PI_KanjoId As Integer) As List(Of Integer)
            Dim lst As New List(Of Integer)
            For Each kv In m_Data.Lines("SubAccounts")
                Dim strIds() As String = kv.Key.Split("-"c)
                If strIds.Length = 2 AndAlso CInt(strIds(0)) = PI_KanjoId Then lst.Add(CInt(strIds(1)))
            Next
            Return lst
        End Function

    End Class

    Public Class KMShiwakeImportHelper

        Private m_Data As KaikeiData

        Public Sub Initialize()
            m_Data = Host.OpenData()
        End Sub

        Public Function GetImportFolderPath() As String
            Return m_Data.Value("Import", "Folder")
        End Function

        Public Function GetImportFileName() As String
            Return m_Data.Value("Import", "File")
        End Function

        Public Function GetDefaultZeiKubunName(ByVal PI_Id As KMKamokuId) As String
            Return KaikeiData.Field(m_Data.Value("Accounts", PI_Id.KanjoId.ToString()), 2)
        End Function

    End Class

End Namespace
