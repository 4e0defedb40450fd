' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The text editor: EditBase with Format, the kinds of characters that may be typed.


Namespace GrapeCity.Win.Editors

    ''' <summary>
    ''' A text box. Format lists the kinds of characters that may be typed ("" takes all):
    ''' A upper-case letters, a lower-case letters, 9 digits, # digits and symbols,
    ''' K half-width katakana, H every half-width character. Spaces follow AllowSpace.
    ''' </summary>
    Public Class GcTextBox
        Inherits EditBase

        Private m_Format As String = ""

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Format() As String
            Get
                Return m_Format
            End Get
            Set(ByVal value As String)
                m_Format = If(value, "")
            End Set
        End Property

        Protected Overrides Function IsCharAllowed(ByVal c As Char) As Boolean
            If c = " "c OrElse c = ChrW(&H3000) Then Return MyBase.IsCharAllowed(c)
            If m_Format.Length = 0 Then Return True
            Dim code As Integer = AscW(c)
            Dim halfKana As Boolean = (code >= &HFF61 AndAlso code <= &HFF9F)
            For Each f As Char In m_Format
                Select Case f
                    Case "A"c : If c >= "A"c AndAlso c <= "Z"c Then Return True
                    Case "a"c : If c >= "a"c AndAlso c <= "z"c Then Return True
                    Case "9"c : If c >= "0"c AndAlso c <= "9"c Then Return True
                    Case "#"c
                        If c >= "0"c AndAlso c <= "9"c Then Return True
                        If code > 32 AndAlso code < 127 AndAlso Not Char.IsLetterOrDigit(c) Then Return True
                    Case "K"c : If halfKana Then Return True
                    Case "H"c : If (code >= 32 AndAlso code < 127) OrElse halfKana Then Return True
                End Select
            Next
            Return False
        End Function

    End Class

End Namespace
