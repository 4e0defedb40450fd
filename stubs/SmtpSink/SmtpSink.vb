'==========================================================================================
'   Stand-in for the mail server (SMTP) that C15_UNYO's SMTP_SERVER and MAIL_PORT name.
'
'   Takes mail on one port of this machine as an SMTP server does (HELO/EHLO, AUTH LOGIN and
'   AUTH PLAIN with any account, MAIL FROM, RCPT TO, DATA, RSET, NOOP, QUIT) and delivers
'   nothing: each message is written as it came, dot-unstuffed, to one file <folder>\
'   yyyyMMdd_HHmmss_fff_<n>.eml, after the envelope lines Return-Path, Delivered-To (one per
'   recipient) and X-Auth-User (the account that logged in, if one did). The file is written
'   before the server answers the message's final dot, so a client whose Send has returned
'   finds it there.
'
'   SmtpSink.exe <port> <folder> [<address>]   (address: the local address to listen on,
'   localhost when left out)
'==========================================================================================

Namespace SmtpSink

    Public Class SmtpSinkServer

        Private ReadOnly m_Listener As TcpListener
        Private ReadOnly m_Folder As String
        Private m_Count As Integer = 0

        Public Sub New(ByVal PI_Address As IPAddress, ByVal PI_Port As Integer, ByVal PI_Folder As String)
            m_Listener = New TcpListener(PI_Address, PI_Port)
            m_Folder = PI_Folder
        End Sub

        ''' <summary>The port listened on (the one given, or the one the system chose for 0)</summary>
        Public ReadOnly Property Port() As Integer
            Get
                Return CType(m_Listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Public Sub Start()
            Directory.CreateDirectory(m_Folder)
            m_Listener.Start()
            Dim thAccept As New Threading.Thread(AddressOf AcceptLoop)
            thAccept.IsBackground = True
            thAccept.Start()
        End Sub

        Public Sub [Stop]()
            m_Listener.Stop()
        End Sub

        Private Sub AcceptLoop()
            Do
                Dim client As TcpClient
                Try
                    client = m_Listener.AcceptTcpClient()
                Catch ex As Exception
                    Exit Do     'Stop
                End Try
                Dim thServe As New Threading.Thread(Sub() Serve(client))
                thServe.IsBackground = True
                thServe.Start()
            Loop
        End Sub

        ''' <summary>One SMTP session. Lines are read and written as Latin-1 so that every byte of the message is kept.</summary>
        Private Sub Serve(ByVal PI_Client As TcpClient)
            Dim enc As Encoding = Encoding.GetEncoding(28591)
            Using PI_Client
                Dim stm As NetworkStream = PI_Client.GetStream()
                Dim rd As New StreamReader(stm, enc)
                Dim wr As New StreamWriter(stm, enc)
                wr.NewLine = vbCrLf
                wr.AutoFlush = True

                Dim strFrom As String = ""
                Dim lstTo As New List(Of String)
                Dim strUser As String = ""

                wr.WriteLine("220 " & Dns.GetHostName() & " SmtpSink ready")
                Do
                    Dim strLine As String = rd.ReadLine()
                    If strLine Is Nothing Then Exit Do
                    Dim strVerb As String = strLine.Split(" "c)(0).ToUpperInvariant()
                    Dim strArg As String = If(strLine.Length > strVerb.Length, strLine.Substring(strVerb.Length).Trim(), "")

                    Select Case strVerb
                        Case "EHLO"
                            wr.WriteLine("250-" & Dns.GetHostName())
                            wr.WriteLine("250-AUTH LOGIN PLAIN")
                            wr.WriteLine("250 8BITMIME")
                        Case "HELO"
                            wr.WriteLine("250 " & Dns.GetHostName())
                        Case "AUTH"
                            strUser = Authenticate(strArg, rd, wr)
                        Case "MAIL"
                            strFrom = GetAddress(strArg)
                            lstTo.Clear()
                            wr.WriteLine("250 OK")
                        Case "RCPT"
                            ' RCPT is answered 250 for any address, even before any MAIL, and DATA
                            ' checks only for recipients, whereas an SMTP server answers commands
                            ' sent out of order with 503.
                            lstTo.Add(GetAddress(strArg))
                            wr.WriteLine("250 OK")
                        Case "DATA"
                            If lstTo.Count = 0 Then
                                wr.WriteLine("503 RCPT first")
                            Else
                                wr.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                                Dim sb As New StringBuilder
                                sb.Append("Return-Path: <" & strFrom & ">" & vbCrLf)
                                For Each strTo As String In lstTo
                                    sb.Append("Delivered-To: " & strTo & vbCrLf)
                                Next
                                If strUser <> "" Then sb.Append("X-Auth-User: " & strUser & vbCrLf)
                                Do
                                    Dim strData As String = rd.ReadLine()
                                    If strData Is Nothing OrElse strData = "." Then Exit Do
                                    If strData.StartsWith(".") Then strData = strData.Substring(1)
                                    sb.Append(strData & vbCrLf)
                                Loop
                                WriteMessage(sb.ToString(), enc)
                                lstTo.Clear()
                                wr.WriteLine("250 OK queued")
                            End If
                        Case "RSET"
                            strFrom = ""
                            lstTo.Clear()
                            wr.WriteLine("250 OK")
                        Case "NOOP"
                            wr.WriteLine("250 OK")
                        Case "QUIT"
                            wr.WriteLine("221 Bye")
                            Exit Do
                        Case Else
                            wr.WriteLine("502 Command not implemented")
                    End Select
                Loop
            End Using
        End Sub

        ''' <summary>AUTH LOGIN / AUTH PLAIN: any account is taken. Returns the user name.</summary>
        Private Function Authenticate(ByVal PI_Arg As String, ByVal PI_Rd As StreamReader, ByVal PI_Wr As StreamWriter) As String
            Dim strParts() As String = PI_Arg.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim strMech As String = If(strParts.Length > 0, strParts(0).ToUpperInvariant(), "")
            Dim strUser As String = ""
            Select Case strMech
                Case "LOGIN"
                    Dim strB64 As String
                    If strParts.Length > 1 Then
                        strB64 = strParts(1)
                    Else
                        PI_Wr.WriteLine("334 VXNlcm5hbWU6")
                        strB64 = PI_Rd.ReadLine()
                    End If
                    strUser = Encoding.UTF8.GetString(Convert.FromBase64String(strB64))
                    PI_Wr.WriteLine("334 UGFzc3dvcmQ6")
                    PI_Rd.ReadLine()
                Case "PLAIN"
                    Dim strB64 As String
                    If strParts.Length > 1 Then
                        strB64 = strParts(1)
                    Else
                        PI_Wr.WriteLine("334 ")
                        strB64 = PI_Rd.ReadLine()
                    End If
                    '[authzid] NUL authcid NUL passwd
                    strUser = Encoding.UTF8.GetString(Convert.FromBase64String(strB64)).Split(ChrW(0))(1)
                Case Else
                    PI_Wr.WriteLine("504 Unrecognized authentication type")
                    Return ""
            End Select
            PI_Wr.WriteLine("235 Authentication successful")
            Return strUser
        End Function

        ''' <summary>The address inside "FROM:&lt;a@b&gt;" / "TO:&lt;a@b&gt;"</summary>
        Private Shared Function GetAddress(ByVal PI_Arg As String) As String
            Dim intColon As Integer = PI_Arg.IndexOf(":"c)
            Dim strAdr As String = If(intColon >= 0, PI_Arg.Substring(intColon + 1), PI_Arg).Trim()
            Dim intEnd As Integer = strAdr.IndexOf(">"c)
            If strAdr.StartsWith("<") AndAlso intEnd > 0 Then strAdr = strAdr.Substring(1, intEnd - 1)
            Return strAdr
        End Function

        Private Sub WriteMessage(ByVal PI_Text As String, ByVal PI_Enc As Encoding)
            Dim intNo As Integer = Threading.Interlocked.Increment(m_Count)
            Dim strName As String = DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & "_" & intNo.ToString() & ".eml"
            File.WriteAllText(Path.Combine(m_Folder, strName), PI_Text, PI_Enc)
        End Sub

    End Class

    Module Program

        Sub Main(ByVal args() As String)
            If args.Length < 2 Then
                Console.Error.WriteLine("SmtpSink.exe <port> <folder> [<address>]")
                Environment.Exit(2)
            End If
            Dim adr As IPAddress = If(args.Length > 2, Dns.GetHostAddresses(args(2))(0), IPAddress.Loopback)
            Dim srv As New SmtpSinkServer(adr, CInt(args(0)), args(1))
            srv.Start()
            Console.WriteLine("SmtpSink: " & adr.ToString() & ":" & srv.Port & " -> " & Path.GetFullPath(args(1)))
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub

    End Module

End Namespace
