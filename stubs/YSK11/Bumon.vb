'==========================================================================================
'   Stand-in for the accounting program's SDK (YSK11): the departments of the open data set
'   (KMGetsujiShisanhyo.GetBumonSnapShot, KMBumonSnapShot, KMBumonRecord), from its
'   [Departments] section (see Host.vb): id=name,parent id,common (0/1),shown (0/1).
'==========================================================================================

Namespace YSK11

    Public Class KMBumonRecord
        Public Property Id As Integer
        Public Property Name As String = ""
        Public Property OyaBumonId As Integer
        ''' <summary>The nearest common department above this one (0: none)</summary>
        Public Property BumonCommonId As Integer
        Public Property KoBumonNum As Integer
        Public Property IsShow As Boolean
    End Class

    Public Class KMGetsujiShisanhyo

        Private m_Data As KaikeiData

        Public Sub Initialize()
            m_Data = Host.OpenData()
        End Sub

        Public Function GetBumonSnapShot() As KMBumonSnapShot
            Return New KMBumonSnapShot(m_Data.Lines("Departments"))
        End Function

    End Class

    Public Class KMBumonSnapShot

        Private ReadOnly m_Lines As List(Of KeyValuePair(Of String, String))

        Friend Sub New(ByVal PI_Lines As List(Of KeyValuePair(Of String, String)))
            m_Lines = PI_Lines
        End Sub

        Public Function GetAllCount() As Integer
            Return m_Lines.Count
        End Function

        Public Function GetIdFromLineNumber(ByVal PI_Line As Integer) As Integer
            Return CInt(m_Lines(PI_Line).Key)
        End Function

        Public Function IsCommon(ByVal PI_Id As Integer) As Boolean
            Return KaikeiData.Field(Line(PI_Id), 2) = "1"
        End Function

        Public Sub GetRecord(ByVal PI_Id As Integer, ByVal PO_Rec As KMBumonRecord)
            Dim strLine As String = Line(PI_Id)
            PO_Rec.Id = PI_Id
            PO_Rec.Name = KaikeiData.Field(strLine, 0)
            PO_Rec.OyaBumonId = Parent(PI_Id)
            PO_Rec.IsShow = KaikeiData.Field(strLine, 3) <> "0"
            PO_Rec.KoBumonNum = 0
            For Each kv In m_Lines
                If Parent(CInt(kv.Key)) = PI_Id Then PO_Rec.KoBumonNum += 1
            Next
            PO_Rec.BumonCommonId = 0
            Dim intUp As Integer = PO_Rec.OyaBumonId
            Do While intUp <> 0
                If IsCommon(intUp) Then
                    PO_Rec.BumonCommonId = intUp
                    Exit Do
                End If
                intUp = Parent(intUp)
            Loop
        End Sub

        ''' <summary>1 for a department without parent, one more for each level below</summary>
        Public Function GetKaisoLevel(ByVal PI_Id As Integer) As Short
            Dim intLevel As Short = 1
            Dim intUp As Integer = Parent(PI_Id)
            Do While intUp <> 0
                intLevel += 1S
                intUp = Parent(intUp)
            Loop
            Return intLevel
        End Function

        Private Function Line(ByVal PI_Id As Integer) As String
            For Each kv In m_Lines
                If CInt(kv.Key) = PI_Id Then Return kv.Value
            Next
            Throw Fail(6, "部門がありません: " & PI_Id)
        End Function

        Private Function Parent(ByVal PI_Id As Integer) As Integer
            Dim strParent As String = KaikeiData.Field(Line(PI_Id), 1)
            Return If(strParent = "", 0, CInt(strParent))
        End Function

    End Class

End Namespace
