'==========================================================================================
'   Stand-in for Microsoft SQL Server: the T-SQL dialect.
'
'   Turns the T-SQL text that the program sends into PostgreSQL statements. Only the forms
'   that PostgreSQL lacks and that the program's SQL uses are rewritten:
'     - batches of several statements without ";"           -> one statement each
'     - SET LOCK_TIMEOUT n                                   -> SET lock_timeout
'     - N'...'  and  [name]                                  -> '...'  and  "name"
'     - SELECT [DISTINCT] TOP n / TOP (n)                    -> LIMIT n at the end of that SELECT
'     - table hints WITH (NOLOCK | ROWLOCK | UPDLOCK | TABLOCK ...)
'           UPDLOCK / XLOCK                                  -> FOR UPDATE OF <alias>, or a table
'                                                               lock where PostgreSQL refuses
'                                                               FOR UPDATE (aggregates, DISTINCT,
'                                                               GROUP BY, outer join) or TABLOCK
'           the others                                       -> dropped
'     - CONVERT(type, expr)                                  -> CAST(expr AS type)
'     - UPDATE t SET .. FROM t AS a JOIN ..  (and UPDATE a SET .. FROM t AS a ..)
'       DELETE a FROM t AS a JOIN ..                         -> a self join on ctid
'     - SET a.col = ..,  col += x,  col -= x                 -> SET col = .., col = a.col + (x)
'   Everything else (ISNULL, string +, SPACE, ROUND(x, n, 1), POWER, collations ...) is
'   covered by the functions and operators of sqlserver.sql in the database.
'==========================================================================================
Namespace SqlServer

    Friend Enum TokKind
        Space
        Word
        Str
        Num
        Op
        LParen
        RParen
        Comma
        Dot
        Semi
    End Enum

    Friend Class Tok
        Public Kind As TokKind
        Public Text As String
        Public Quoted As Boolean

        Public Sub New(ByVal kind As TokKind, ByVal text As String, Optional ByVal quoted As Boolean = False)
            Me.Kind = kind
            Me.Text = text
            Me.Quoted = quoted
        End Sub

        Public Function IsWord(ByVal ParamArray words() As String) As Boolean
            If Kind <> TokKind.Word OrElse Quoted Then Return False
            For Each w As String In words
                If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>Identifier as the database sees it (unquoted, lower case for plain words).</summary>
        Public ReadOnly Property Name() As String
            Get
                If Quoted Then Return Text.Substring(1, Text.Length - 2).Replace("""""", """")
                Return Text.ToLowerInvariant()
            End Get
        End Property
    End Class

    ''' <summary>One PostgreSQL statement made from the T-SQL text.</summary>
    Friend Class PgStatement
        Public Text As String
        ''' <summary>First keyword: SELECT, INSERT, UPDATE, DELETE, SET ...</summary>
        Public Verb As String
        ''' <summary>Tables that a TABLOCK/UPDLOCK hint locks for the statement's transaction.</summary>
        Public LockTables As New List(Of String)
    End Class

    Friend Class TSqlRewriter

        Private Shared ReadOnly HintWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "NOLOCK", "UPDLOCK", "ROWLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX", "XLOCK", "READPAST",
            "READUNCOMMITTED", "READCOMMITTED", "PAGLOCK", "SERIALIZABLE", "REPEATABLEREAD", "NOWAIT"}

        Private Shared ReadOnly NotAlias As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "ON", "WHERE", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN", "OUTER", "WITH", "SET",
            "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "FROM", "SELECT", "USING", "AS"}

        Private Shared ReadOnly Aggregates As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "COUNT", "SUM", "MAX", "MIN", "AVG"}

        ''' <summary>Column names (lower case) of a table; used to qualify bare names in UPDATE/DELETE joins.</summary>
        Private ReadOnly m_Columns As Func(Of String, ICollection(Of String))

        Public Sub New(ByVal columnsOf As Func(Of String, ICollection(Of String)))
            m_Columns = columnsOf
        End Sub

        '------------------------------------------------------------------------------
        ' Tokens
        '------------------------------------------------------------------------------
        Public Shared Function Tokenize(ByVal s As String) As List(Of Tok)
            Dim toks As New List(Of Tok)
            Dim n As Integer = s.Length
            Dim i As Integer = 0
            While i < n
                Dim c As Char = s(i)
                Dim nx As Char = If(i + 1 < n, s(i + 1), ControlChars.NullChar)
                If Char.IsWhiteSpace(c) Then
                    While i < n AndAlso Char.IsWhiteSpace(s(i))
                        i += 1
                    End While
                    toks.Add(New Tok(TokKind.Space, " "))
                ElseIf c = "-"c AndAlso nx = "-"c Then
                    While i < n AndAlso s(i) <> ControlChars.Lf
                        i += 1
                    End While
                    toks.Add(New Tok(TokKind.Space, " "))
                ElseIf c = "/"c AndAlso nx = "*"c Then
                    Dim e As Integer = s.IndexOf("*/", i + 2, StringComparison.Ordinal)
                    i = If(e < 0, n, e + 2)
                    toks.Add(New Tok(TokKind.Space, " "))
                ElseIf (c = "N"c OrElse c = "n"c) AndAlso nx = "'"c Then
                    ' N'...' : PostgreSQL would read it as a blank-padded char value.
                    i += 1
                ElseIf c = "'"c Then
                    Dim j As Integer = i + 1
                    While j < n
                        If s(j) = "'"c Then
                            If j + 1 < n AndAlso s(j + 1) = "'"c Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    toks.Add(New Tok(TokKind.Str, s.Substring(i, Math.Min(j + 1, n) - i)))
                    i = j + 1
                ElseIf c = "["c OrElse c = """"c Then
                    Dim close As Char = If(c = "["c, "]"c, """"c)
                    Dim sb As New StringBuilder
                    Dim j As Integer = i + 1
                    While j < n
                        If s(j) = close Then
                            If j + 1 < n AndAlso s(j + 1) = close Then
                                sb.Append(close)
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        sb.Append(s(j))
                        j += 1
                    End While
                    toks.Add(New Tok(TokKind.Word, """" & sb.ToString().Replace("""", """""") & """", True))
                    i = j + 1
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                    Dim j As Integer = i
                    While j < n AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c)
                        j += 1
                    End While
                    If j < n AndAlso (s(j) = "e"c OrElse s(j) = "E"c) AndAlso j + 1 < n AndAlso
                       (Char.IsDigit(s(j + 1)) OrElse ((s(j + 1) = "-"c OrElse s(j + 1) = "+"c) AndAlso j + 2 < n AndAlso Char.IsDigit(s(j + 2)))) Then
                        j += 2
                        While j < n AndAlso Char.IsDigit(s(j))
                            j += 1
                        End While
                    End If
                    toks.Add(New Tok(TokKind.Num, s.Substring(i, j - i)))
                    i = j
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                    Dim j As Integer = i
                    While j < n AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "_"c OrElse s(j) = "@"c OrElse s(j) = "#"c OrElse s(j) = "$"c)
                        j += 1
                    End While
                    toks.Add(New Tok(TokKind.Word, s.Substring(i, j - i)))
                    i = j
                Else
                    Select Case c
                        Case "("c : toks.Add(New Tok(TokKind.LParen, "("))
                        Case ")"c : toks.Add(New Tok(TokKind.RParen, ")"))
                        Case ","c : toks.Add(New Tok(TokKind.Comma, ","))
                        Case "."c : toks.Add(New Tok(TokKind.Dot, "."))
                        Case ";"c : toks.Add(New Tok(TokKind.Semi, ";"))
                        Case Else
                            Dim two As String = c & nx
                            Select Case two
                                Case "<>", "<=", ">=", "!=", "+=", "-=", "*=", "/=", "||", "::"
                                    toks.Add(New Tok(TokKind.Op, two))
                                    i += 1
                                Case Else
                                    toks.Add(New Tok(TokKind.Op, c.ToString()))
                            End Select
                    End Select
                    i += 1
                End If
            End While
            Return toks
        End Function

        Private Shared Function Emit(ByVal toks As IEnumerable(Of Tok)) As String
            Dim sb As New StringBuilder
            For Each t As Tok In toks
                sb.Append(t.Text)
            Next
            Return sb.ToString().Trim()
        End Function

        ''' <summary>Index of the next non-space token after i (toks.Count when none).</summary>
        Private Shared Function NextSig(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
            Dim j As Integer = i + 1
            While j < toks.Count AndAlso toks(j).Kind = TokKind.Space
                j += 1
            End While
            Return j
        End Function

        ''' <summary>Index of the previous non-space token before i (-1 when none).</summary>
        Private Shared Function PrevSig(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
            Dim j As Integer = i - 1
            While j >= 0 AndAlso toks(j).Kind = TokKind.Space
                j -= 1
            End While
            Return j
        End Function

        Private Shared Function At(ByVal toks As List(Of Tok), ByVal i As Integer) As Tok
            If i < 0 OrElse i >= toks.Count Then Return New Tok(TokKind.Space, "")
            Return toks(i)
        End Function

        ''' <summary>Index of the parenthesis that closes the one at i.</summary>
        Private Shared Function CloseOf(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
            Dim depth As Integer = 0
            For j As Integer = i To toks.Count - 1
                If toks(j).Kind = TokKind.LParen Then depth += 1
                If toks(j).Kind = TokKind.RParen Then
                    depth -= 1
                    If depth = 0 Then Return j
                End If
            Next
            Return toks.Count - 1
        End Function

        ''' <summary>True when the parenthesis at i opens a sub-query.</summary>
        Private Shared Function IsSubquery(ByVal toks As List(Of Tok), ByVal i As Integer) As Boolean
            Return At(toks, NextSig(toks, i)).IsWord("SELECT")
        End Function

        ''' <summary>
        ''' Index of the first token at the same depth as the SELECT at i that no longer belongs
        ''' to its query block: a closing parenthesis, UNION/EXCEPT/INTERSECT, or the end.
        ''' </summary>
        Private Shared Function BlockEnd(ByVal toks As List(Of Tok), ByVal i As Integer, ByRef setOp As Boolean) As Integer
            Dim depth As Integer = 0
            setOp = False
            For j As Integer = i + 1 To toks.Count - 1
                Dim t As Tok = toks(j)
                If t.Kind = TokKind.LParen Then
                    depth += 1
                ElseIf t.Kind = TokKind.RParen Then
                    If depth = 0 Then Return j
                    depth -= 1
                ElseIf depth = 0 AndAlso t.IsWord("UNION", "EXCEPT", "INTERSECT") Then
                    setOp = True
                    Return j
                End If
            Next
            Return toks.Count
        End Function

        '------------------------------------------------------------------------------
        ' Batch -> statements
        '------------------------------------------------------------------------------
        Public Function Rewrite(ByVal sql As String) As List(Of PgStatement)
            Dim result As New List(Of PgStatement)
            For Each stmt As List(Of Tok) In SplitBatch(Tokenize(sql))
                Dim st As PgStatement = RewriteStatement(stmt)
                If st IsNot Nothing AndAlso st.Text <> "" Then result.Add(st)
            Next
            Return result
        End Function

        Private Shared Function SplitBatch(ByVal toks As List(Of Tok)) As List(Of List(Of Tok))
            Dim list As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            Dim depth As Integer = 0
            Dim first As String = ""
            Dim sawSet As Boolean = False
            Dim sawSource As Boolean = False
            For Each t As Tok In toks
                If depth = 0 AndAlso t.Kind = TokKind.Semi Then
                    list.Add(cur) : cur = New List(Of Tok) : first = "" : sawSet = False : sawSource = False
                    Continue For
                End If
                If depth = 0 AndAlso t.Kind = TokKind.Word AndAlso Not t.Quoted Then
                    Dim w As String = t.Text.ToUpperInvariant()
                    If first = "" Then
                        first = w
                    Else
                        Dim p As Tok = At(cur, PrevSig(cur, cur.Count))
                        Dim starts As Boolean = False
                        Select Case w
                            Case "INSERT", "DELETE"
                                starts = True
                            Case "UPDATE"
                                starts = Not p.IsWord("FOR")
                            Case "SELECT"
                                starts = Not (p.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT") OrElse (first = "INSERT" AndAlso Not sawSource))
                                If first = "INSERT" Then sawSource = True
                            Case "VALUES"
                                sawSource = True
                            Case "SET"
                                starts = Not (first = "UPDATE" AndAlso Not sawSet)
                                If first = "UPDATE" Then sawSet = True
                        End Select
                        If starts Then
                            list.Add(cur) : cur = New List(Of Tok) : first = w : sawSet = False : sawSource = False
                        End If
                    End If
                End If
                If t.Kind = TokKind.LParen Then depth += 1
                If t.Kind = TokKind.RParen Then depth = Math.Max(0, depth - 1)
                cur.Add(t)
            Next
            list.Add(cur)
            Return list.FindAll(Function(l) l.Exists(Function(t) t.Kind <> TokKind.Space))
        End Function

        Private Function RewriteStatement(ByVal toks As List(Of Tok)) As PgStatement
            Dim st As New PgStatement
            Dim f As Integer = NextSig(toks, -1)
            st.Verb = At(toks, f).Text.ToUpperInvariant()

            ' SET LOCK_TIMEOUT n (milliseconds; -1 waits for ever, 0 does not wait)
            If st.Verb = "SET" AndAlso At(toks, NextSig(toks, f)).IsWord("LOCK_TIMEOUT") Then
                Dim k As Integer = NextSig(toks, NextSig(toks, f))
                Dim neg As Boolean = False
                If At(toks, k).Text = "-" Then neg = True : k = NextSig(toks, k)
                Dim ms As Integer = 0
                Integer.TryParse(At(toks, k).Text, ms)
                If neg Then
                    st.Text = "SET lock_timeout = 0"
                Else
                    st.Text = "SET lock_timeout = " & Math.Max(ms, 1).ToString()
                End If
                Return st
            End If

            RewriteHints(toks, st)
            RewriteTop(toks)
            RewriteConvert(toks)
            Select Case st.Verb
                Case "UPDATE" : toks = RewriteUpdate(toks)
                Case "DELETE" : toks = RewriteDelete(toks)
            End Select
            st.Text = Emit(toks)
            Return st
        End Function

        '------------------------------------------------------------------------------
        ' WITH (hints)
        '------------------------------------------------------------------------------
        Private Sub RewriteHints(ByVal toks As List(Of Tok), ByVal st As PgStatement)
            Dim i As Integer = 0
            While i < toks.Count
                If Not toks(i).IsWord("WITH") Then
                    i += 1
                    Continue While
                End If
                Dim lp As Integer = NextSig(toks, i)
                If At(toks, lp).Kind <> TokKind.LParen Then
                    i += 1
                    Continue While
                End If
                Dim rp As Integer = CloseOf(toks, lp)
                Dim hints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                Dim allHints As Boolean = True
                For j As Integer = lp + 1 To rp - 1
                    Select Case toks(j).Kind
                        Case TokKind.Space, TokKind.Comma
                        Case TokKind.Word
                            If HintWords.Contains(toks(j).Text) Then hints.Add(toks(j).Text) Else allHints = False
                        Case Else
                            allHints = False
                    End Select
                Next
                If Not allHints OrElse hints.Count = 0 Then
                    i += 1
                    Continue While
                End If

                ' the table reference in front:  table [AS] alias WITH (...)
                Dim p1 As Integer = PrevSig(toks, i)
                Dim p2 As Integer = PrevSig(toks, p1)
                Dim tableIdx As Integer = p1
                Dim aliasName As String = At(toks, p1).Text
                If At(toks, p2).IsWord("AS") Then
                    tableIdx = PrevSig(toks, p2)
                ElseIf At(toks, p2).Kind = TokKind.Word AndAlso Not At(toks, p2).IsWord("FROM", "JOIN", "UPDATE", "INTO", "DELETE") Then
                    tableIdx = p2
                End If
                Dim tableName As String = At(toks, tableIdx).Text
                Dim before As Integer = PrevSig(toks, tableIdx)
                Dim nullable As Boolean = False
                If At(toks, before).IsWord("JOIN") Then
                    Dim b2 As Integer = PrevSig(toks, before)
                    If At(toks, b2).IsWord("OUTER") Then b2 = PrevSig(toks, b2)
                    nullable = At(toks, b2).IsWord("LEFT", "FULL")
                End If

                ' drop the hint
                toks.RemoveRange(i, rp - i + 1)

                If hints.Contains("UPDLOCK") OrElse hints.Contains("XLOCK") OrElse hints.Contains("TABLOCKX") Then
                    ' the SELECT block that reads the table
                    Dim sel As Integer = -1
                    Dim depth As Integer = 0
                    For j As Integer = tableIdx To 0 Step -1
                        If toks(j).Kind = TokKind.RParen Then depth += 1
                        If toks(j).Kind = TokKind.LParen Then
                            If depth = 0 Then Exit For
                            depth -= 1
                        End If
                        If depth = 0 AndAlso toks(j).IsWord("SELECT") Then
                            sel = j
                            Exit For
                        End If
                    Next
                    If sel < 0 Then
                        ' UPDATE/DELETE target: the statement locks its rows anyway.
                    Else
                        Dim setOp As Boolean
                        Dim e As Integer = BlockEnd(toks, sel, setOp)
                        Dim tableLock As Boolean = nullable OrElse setOp OrElse hints.Contains("TABLOCK") OrElse hints.Contains("TABLOCKX")
                        Dim j2 As Integer = sel + 1
                        While Not tableLock AndAlso j2 < e
                            Dim t As Tok = toks(j2)
                            If t.Kind = TokKind.LParen AndAlso IsSubquery(toks, j2) Then
                                j2 = CloseOf(toks, j2)
                            ElseIf t.IsWord("GROUP", "HAVING", "DISTINCT") Then
                                tableLock = True
                            ElseIf t.Kind = TokKind.Word AndAlso Not t.Quoted AndAlso Aggregates.Contains(t.Text) AndAlso At(toks, NextSig(toks, j2)).Kind = TokKind.LParen Then
                                tableLock = True
                            End If
                            j2 += 1
                        End While
                        If tableLock Then
                            If Not st.LockTables.Contains(tableName) Then st.LockTables.Add(tableName)
                        Else
                            toks.Insert(e, New Tok(TokKind.Word, " FOR UPDATE OF " & aliasName & " "))
                        End If
                    End If
                End If
            End While
        End Sub

        '------------------------------------------------------------------------------
        ' SELECT [DISTINCT] TOP n  ->  ... LIMIT n
        '------------------------------------------------------------------------------
        Private Shared Sub RewriteTop(ByVal toks As List(Of Tok))
            Dim i As Integer = 0
            While i < toks.Count
                If Not toks(i).IsWord("TOP") Then
                    i += 1
                    Continue While
                End If
                Dim p As Integer = PrevSig(toks, i)
                If At(toks, p).IsWord("DISTINCT", "ALL") Then p = PrevSig(toks, p)
                If Not At(toks, p).IsWord("SELECT") Then
                    i += 1
                    Continue While
                End If
                Dim sel As Integer = p
                Dim k As Integer = NextSig(toks, i)
                Dim last As Integer = k
                Dim count As String
                If At(toks, k).Kind = TokKind.LParen Then
                    last = CloseOf(toks, k)
                    count = Emit(toks.GetRange(k + 1, last - k - 1))
                Else
                    count = At(toks, k).Text
                End If
                toks.RemoveRange(i, last - i + 1)
                Dim setOp As Boolean
                Dim e As Integer = BlockEnd(toks, sel, setOp)
                ' a FOR UPDATE marker may already stand at the end: LIMIT goes in front of it
                Dim ins As Integer = e
                While ins > sel AndAlso toks(ins - 1).Kind = TokKind.Word AndAlso toks(ins - 1).Text.StartsWith(" FOR UPDATE OF ")
                    ins -= 1
                End While
                If setOp Then
                    toks.Insert(e, New Tok(TokKind.Word, ")"))
                    toks.Insert(ins, New Tok(TokKind.Word, " LIMIT " & count & " "))
                    toks.Insert(sel, New Tok(TokKind.Word, "("))
                Else
                    toks.Insert(ins, New Tok(TokKind.Word, " LIMIT " & count & " "))
                End If
                i = sel + 1
            End While
        End Sub

        '------------------------------------------------------------------------------
        ' CONVERT(type, expr)  ->  CAST(expr AS type)
        '------------------------------------------------------------------------------
        Private Shared Sub RewriteConvert(ByVal toks As List(Of Tok))
            For i As Integer = toks.Count - 1 To 0 Step -1
                If Not toks(i).IsWord("CONVERT") Then Continue For
                Dim lp As Integer = NextSig(toks, i)
                If At(toks, lp).Kind <> TokKind.LParen Then Continue For
                Dim rp As Integer = CloseOf(toks, lp)
                Dim args As List(Of List(Of Tok)) = SplitTop(toks.GetRange(lp + 1, rp - lp - 1))
                If args.Count <> 2 Then Continue For
                Dim repl As New List(Of Tok)
                repl.Add(New Tok(TokKind.Word, "CAST"))
                repl.Add(New Tok(TokKind.LParen, "("))
                repl.AddRange(args(1))
                repl.Add(New Tok(TokKind.Word, " AS "))
                repl.AddRange(args(0))
                repl.Add(New Tok(TokKind.RParen, ")"))
                toks.RemoveRange(i, rp - i + 1)
                toks.InsertRange(i, repl)
            Next
        End Sub

        ''' <summary>Splits a token list at the commas of depth 0.</summary>
        Private Shared Function SplitTop(ByVal toks As List(Of Tok)) As List(Of List(Of Tok))
            Dim parts As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            Dim depth As Integer = 0
            For Each t As Tok In toks
                If t.Kind = TokKind.LParen Then depth += 1
                If t.Kind = TokKind.RParen Then depth -= 1
                If depth = 0 AndAlso t.Kind = TokKind.Comma Then
                    parts.Add(cur)
                    cur = New List(Of Tok)
                Else
                    cur.Add(t)
                End If
            Next
            parts.Add(cur)
            Return parts
        End Function

        ''' <summary>Index of the first word (one of words) at depth 0 from start, or -1.</summary>
        Private Shared Function FindTop(ByVal toks As List(Of Tok), ByVal start As Integer, ByVal ParamArray words() As String) As Integer
            Dim depth As Integer = 0
            For j As Integer = start To toks.Count - 1
                If toks(j).Kind = TokKind.LParen Then depth += 1
                If toks(j).Kind = TokKind.RParen Then depth -= 1
                If depth = 0 AndAlso toks(j).IsWord(words) Then Return j
            Next
            Return -1
        End Function

        '------------------------------------------------------------------------------
        ' UPDATE / DELETE with FROM
        '------------------------------------------------------------------------------
        Private Class TableRef
            Public Table As String
            Public AliasName As String
        End Class

        ''' <summary>The table references of a FROM list (FROM x, JOIN y, ", z").</summary>
        Private Shared Function TableRefs(ByVal toks As List(Of Tok)) As List(Of TableRef)
            Dim refs As New List(Of TableRef)
            Dim depth As Integer = 0
            Dim expect As Boolean = True
            Dim j As Integer = 0
            While j < toks.Count
                Dim t As Tok = toks(j)
                If t.Kind = TokKind.Space Then
                    j += 1
                    Continue While
                End If
                If expect AndAlso depth = 0 Then
                    expect = False
                    If t.Kind = TokKind.LParen Then
                        j = CloseOf(toks, j)
                    ElseIf t.Kind = TokKind.Word Then
                        Dim r As New TableRef
                        r.Table = t.Text
                        Dim k As Integer = NextSig(toks, j)
                        While At(toks, k).Kind = TokKind.Dot
                            r.Table = At(toks, NextSig(toks, k)).Text
                            k = NextSig(toks, NextSig(toks, k))
                        End While
                        If At(toks, k).IsWord("AS") Then k = NextSig(toks, k)
                        If At(toks, k).Kind = TokKind.Word AndAlso Not NotAlias.Contains(At(toks, k).Text) Then
                            r.AliasName = At(toks, k).Text
                        Else
                            r.AliasName = r.Table
                            k = PrevSig(toks, k)
                        End If
                        refs.Add(r)
                        j = k
                    End If
                ElseIf t.Kind = TokKind.LParen Then
                    depth += 1
                ElseIf t.Kind = TokKind.RParen Then
                    depth -= 1
                ElseIf depth = 0 AndAlso (t.Kind = TokKind.Comma OrElse t.IsWord("JOIN")) Then
                    expect = True
                End If
                j += 1
            End While
            Return refs
        End Function

        ''' <summary>Qualifies the bare column names of table (lower-case list) with qualifier.</summary>
        Private Function Qualify(ByVal toks As List(Of Tok), ByVal table As String, ByVal qualifier As String) As List(Of Tok)
            Dim cols As ICollection(Of String) = Nothing
            If m_Columns IsNot Nothing Then cols = m_Columns(table)
            If cols Is Nothing OrElse cols.Count = 0 Then Return toks
            Dim out As New List(Of Tok)(toks)
            Dim j As Integer = 0
            While j < out.Count
                Dim t As Tok = out(j)
                If t.Kind = TokKind.LParen AndAlso IsSubquery(out, j) Then
                    j = CloseOf(out, j) + 1
                    Continue While
                End If
                If t.Kind = TokKind.Word AndAlso cols.Contains(t.Name) Then
                    Dim p As Tok = At(out, PrevSig(out, j))
                    Dim nx As Tok = At(out, NextSig(out, j))
                    If p.Kind <> TokKind.Dot AndAlso nx.Kind <> TokKind.Dot AndAlso nx.Kind <> TokKind.LParen AndAlso
                       Not p.IsWord("AS", "COLLATE") Then
                        out(j) = New Tok(TokKind.Word, qualifier & "." & t.Text)
                    End If
                End If
                j += 1
            End While
            Return out
        End Function

        Private Shared Function Range(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As List(Of Tok)
            If b <= a Then Return New List(Of Tok)
            Return toks.GetRange(a, b - a)
        End Function

        Private Shared Function MatchRef(ByVal refs As List(Of TableRef), ByVal target As String) As TableRef
            For Each r As TableRef In refs
                If String.Equals(r.AliasName, target, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            For Each r As TableRef In refs
                If String.Equals(r.Table, target, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        Private Function RewriteUpdate(ByVal toks As List(Of Tok)) As List(Of Tok)
            Dim u As Integer = NextSig(toks, -1)
            Dim setIdx As Integer = FindTop(toks, u + 1, "SET")
            If setIdx < 0 Then Return toks
            Dim target As String = Emit(Range(toks, u + 1, setIdx))
            If target.Contains(".") Then target = target.Substring(target.LastIndexOf("."c) + 1)
            Dim fromIdx As Integer = FindTop(toks, setIdx + 1, "FROM")
            Dim whereIdx As Integer = FindTop(toks, If(fromIdx < 0, setIdx + 1, fromIdx + 1), "WHERE")
            Dim setEnd As Integer = If(fromIdx >= 0, fromIdx, If(whereIdx >= 0, whereIdx, toks.Count))
            Dim fromList As List(Of Tok) = If(fromIdx >= 0, Range(toks, fromIdx + 1, If(whereIdx >= 0, whereIdx, toks.Count)), Nothing)
            Dim cond As List(Of Tok) = If(whereIdx >= 0, Range(toks, whereIdx + 1, toks.Count), Nothing)

            Dim ref As TableRef = Nothing
            If fromList IsNot Nothing Then ref = MatchRef(TableRefs(fromList), target)
            Dim table As String = If(ref Is Nothing, target, ref.Table)
            Dim qual As String = If(ref Is Nothing, target, ref.AliasName)

            Dim out As New List(Of Tok)
            out.Add(New Tok(TokKind.Word, "UPDATE "))
            If ref Is Nothing Then
                out.AddRange(Range(toks, u + 1, setIdx))
            Else
                out.Add(New Tok(TokKind.Word, table & " AS upd__t "))
            End If
            out.Add(New Tok(TokKind.Word, "SET "))
            Dim first As Boolean = True
            For Each a As List(Of Tok) In SplitTop(Range(toks, setIdx + 1, setEnd))
                Dim k As Integer = NextSig(a, -1)
                Dim col As String = At(a, k).Text
                k = NextSig(a, k)
                While At(a, k).Kind = TokKind.Dot
                    col = At(a, NextSig(a, k)).Text
                    k = NextSig(a, NextSig(a, k))
                End While
                Dim op As String = At(a, k).Text
                Dim rhs As List(Of Tok) = Range(a, k + 1, a.Count)
                If ref IsNot Nothing Then rhs = Qualify(rhs, table, qual)
                If Not first Then out.Add(New Tok(TokKind.Comma, ", "))
                first = False
                out.Add(New Tok(TokKind.Word, col & " = "))
                If op.Length = 2 AndAlso op.EndsWith("=") Then
                    out.Add(New Tok(TokKind.Word, If(ref Is Nothing, "", qual & ".") & col & " " & op.Substring(0, 1) & " ("))
                    out.AddRange(rhs)
                    out.Add(New Tok(TokKind.RParen, ")"))
                Else
                    out.AddRange(rhs)
                End If
            Next
            If fromList IsNot Nothing Then
                out.Add(New Tok(TokKind.Word, " FROM "))
                out.AddRange(fromList)
            End If
            If ref IsNot Nothing Then
                out.Add(New Tok(TokKind.Word, " WHERE upd__t.ctid = " & qual & ".ctid"))
                If cond IsNot Nothing Then
                    out.Add(New Tok(TokKind.Word, " AND ("))
                    out.AddRange(Qualify(cond, table, qual))
                    out.Add(New Tok(TokKind.RParen, ")"))
                End If
            ElseIf cond IsNot Nothing Then
                out.Add(New Tok(TokKind.Word, " WHERE "))
                out.AddRange(cond)
            End If
            Return out
        End Function

        Private Function RewriteDelete(ByVal toks As List(Of Tok)) As List(Of Tok)
            Dim d As Integer = NextSig(toks, -1)
            Dim k As Integer = NextSig(toks, d)
            If At(toks, k).IsWord("FROM") Then k = NextSig(toks, k)
            Dim fromIdx As Integer = FindTop(toks, k + 1, "FROM")
            If fromIdx < 0 Then Return toks
            Dim target As String = Emit(Range(toks, k, fromIdx))
            If target.Contains(".") Then target = target.Substring(target.LastIndexOf("."c) + 1)
            Dim whereIdx As Integer = FindTop(toks, fromIdx + 1, "WHERE")
            Dim fromList As List(Of Tok) = Range(toks, fromIdx + 1, If(whereIdx >= 0, whereIdx, toks.Count))
            Dim cond As List(Of Tok) = If(whereIdx >= 0, Range(toks, whereIdx + 1, toks.Count), Nothing)
            Dim ref As TableRef = MatchRef(TableRefs(fromList), target)

            Dim out As New List(Of Tok)
            If ref Is Nothing Then
                out.Add(New Tok(TokKind.Word, "DELETE FROM " & target & " USING "))
                out.AddRange(fromList)
                If cond IsNot Nothing Then
                    out.Add(New Tok(TokKind.Word, " WHERE "))
                    out.AddRange(cond)
                End If
            Else
                out.Add(New Tok(TokKind.Word, "DELETE FROM " & ref.Table & " AS del__t USING "))
                out.AddRange(fromList)
                out.Add(New Tok(TokKind.Word, " WHERE del__t.ctid = " & ref.AliasName & ".ctid"))
                If cond IsNot Nothing Then
                    out.Add(New Tok(TokKind.Word, " AND ("))
                    out.AddRange(Qualify(cond, ref.Table, ref.AliasName))
                    out.Add(New Tok(TokKind.RParen, ")"))
                End If
            End If
            Return out
        End Function

        '------------------------------------------------------------------------------
        ' UNION of a number column and a string column
        '------------------------------------------------------------------------------
        ' SQL Server gives such a column the number type (data type precedence) and converts the
        ' strings; PostgreSQL refuses to match them (42804). The command reads the column types of
        ' each branch and has the string columns cast to the number type here.
        Private Shared ReadOnly NumberTypes As String() = {"double precision", "real", "numeric", "bigint", "integer", "smallint"}
        Private Shared ReadOnly StringTypes As New HashSet(Of String) From {"text", "character varying", "character", "unknown"}

        ''' <summary>
        ''' Token ranges (start, end) of the query blocks that UNION/EXCEPT/INTERSECT join at the top
        ''' level, the last one without the ORDER BY of the whole result; Nothing when there are none.
        ''' </summary>
        Private Shared Function SetOpRanges(ByVal toks As List(Of Tok)) As List(Of Integer())
            Dim ranges As New List(Of Integer())
            Dim depth As Integer = 0
            Dim start As Integer = NextSig(toks, -1)
            Dim j As Integer = start
            While j < toks.Count
                Dim t As Tok = toks(j)
                If t.Kind = TokKind.LParen Then
                    depth += 1
                ElseIf t.Kind = TokKind.RParen Then
                    depth -= 1
                ElseIf depth = 0 AndAlso t.IsWord("UNION", "EXCEPT", "INTERSECT") Then
                    ranges.Add({start, j})
                    start = NextSig(toks, j)
                    If At(toks, start).IsWord("ALL", "DISTINCT") Then start = NextSig(toks, start)
                    j = start
                    Continue While
                ElseIf depth = 0 AndAlso ranges.Count > 0 AndAlso t.IsWord("ORDER") Then
                    Exit While
                End If
                j += 1
            End While
            If ranges.Count = 0 Then Return Nothing
            ranges.Add({start, j})
            Return ranges
        End Function

        ''' <summary>The query blocks of a top-level UNION/EXCEPT/INTERSECT (Nothing when there is none).</summary>
        Public Shared Function SetOpBranches(ByVal sql As String) As List(Of String)
            Dim toks As List(Of Tok) = Tokenize(sql)
            Dim ranges As List(Of Integer()) = SetOpRanges(toks)
            If ranges Is Nothing Then Return Nothing
            Return ranges.ConvertAll(Function(r) Emit(toks.GetRange(r(0), r(1) - r(0))))
        End Function

        ''' <summary>
        ''' Given the column types of each branch, casts to the number type the string columns of a
        ''' column that is a number in another branch. Returns the new text, Nothing when nothing is
        ''' to change.
        ''' </summary>
        Public Shared Function CastUnionColumns(ByVal sql As String, ByVal types As List(Of List(Of String))) As String
            Dim toks As List(Of Tok) = Tokenize(sql)
            Dim ranges As List(Of Integer()) = SetOpRanges(toks)
            If ranges Is Nothing OrElse ranges.Count <> types.Count Then Return Nothing
            Dim target(types(0).Count - 1) As String
            For c As Integer = 0 To target.Length - 1
                Dim best As Integer = -1
                Dim hasString As Boolean = False
                For Each cols As List(Of String) In types
                    If c >= cols.Count Then Return Nothing
                    Dim k As Integer = Array.IndexOf(NumberTypes, cols(c))
                    If k >= 0 AndAlso (best < 0 OrElse k < best) Then best = k
                    If StringTypes.Contains(cols(c)) Then hasString = True
                Next
                If best >= 0 AndAlso hasString Then target(c) = NumberTypes(best)
            Next

            Dim repl As New Dictionary(Of Integer, KeyValuePair(Of Integer, String))   'item start -> (item end, new text)
            For b As Integer = 0 To ranges.Count - 1
                Dim i As Integer = ranges(b)(0)
                If Not At(toks, i).IsWord("SELECT") Then Return Nothing
                i = NextSig(toks, i)
                If At(toks, i).IsWord("DISTINCT", "ALL") Then i = NextSig(toks, i)
                Dim col As Integer = 0
                Dim itemStart As Integer = i
                Dim depth As Integer = 0
                For j As Integer = i To ranges(b)(1)
                    Dim t As Tok = At(toks, j)
                    If t.Kind = TokKind.LParen Then depth += 1
                    If t.Kind = TokKind.RParen Then depth -= 1
                    Dim endOfItem As Boolean = (j = ranges(b)(1)) OrElse (depth = 0 AndAlso (t.Kind = TokKind.Comma OrElse t.IsWord("FROM")))
                    If Not endOfItem Then Continue For
                    If col < target.Length AndAlso target(col) IsNot Nothing AndAlso StringTypes.Contains(types(b)(col)) Then
                        Dim item As List(Of Tok) = toks.GetRange(itemStart, j - itemStart).FindAll(Function(x) x.Kind <> TokKind.Space)
                        Dim expr As List(Of Tok) = item
                        Dim strAlias As String = Nothing
                        If item.Count >= 3 AndAlso item(item.Count - 2).IsWord("AS") Then
                            expr = item.GetRange(0, item.Count - 2)
                            strAlias = item(item.Count - 1).Text
                        ElseIf item.TrueForAll(Function(x) x.Kind = TokKind.Word OrElse x.Kind = TokKind.Dot) Then
                            strAlias = item(item.Count - 1).Text
                        End If
                        repl(itemStart) = New KeyValuePair(Of Integer, String)(j, " CAST(" & EmitItem(expr) & " AS " & target(col) & ")" & If(strAlias Is Nothing, "", " AS " & strAlias) & " ")
                    End If
                    col += 1
                    itemStart = j + 1
                    If t.IsWord("FROM") Then Exit For
                Next
            Next
            If repl.Count = 0 Then Return Nothing

            Dim sb As New StringBuilder
            Dim n As Integer = 0
            While n < toks.Count
                Dim r As KeyValuePair(Of Integer, String) = Nothing
                If repl.TryGetValue(n, r) Then
                    sb.Append(r.Value)
                    n = r.Key
                Else
                    sb.Append(toks(n).Text)
                    n += 1
                End If
            End While
            Return sb.ToString().Trim()
        End Function

        ''' <summary>The text of an expression's tokens (spaces between them, none around dots).</summary>
        Private Shared Function EmitItem(ByVal toks As List(Of Tok)) As String
            Dim sb As New StringBuilder
            For i As Integer = 0 To toks.Count - 1
                If i > 0 AndAlso toks(i).Kind <> TokKind.Dot AndAlso toks(i - 1).Kind <> TokKind.Dot Then sb.Append(" ")
                sb.Append(toks(i).Text)
            Next
            Return sb.ToString()
        End Function

        '------------------------------------------------------------------------------
        ' Result column names
        '------------------------------------------------------------------------------
        ''' <summary>
        ''' The spelling that the T-SQL text gives each name (key: lower case). An alias after AS
        ''' wins over other occurrences.
        ''' </summary>
        Public Shared Function Spellings(ByVal sql As String) As Dictionary(Of String, String)
            Dim map As New Dictionary(Of String, String)
            Dim toks As List(Of Tok) = Tokenize(sql)
            For i As Integer = 0 To toks.Count - 1
                Dim t As Tok = toks(i)
                If t.Kind <> TokKind.Word Then Continue For
                Dim key As String = t.Name.ToLowerInvariant()
                Dim spelled As String = If(t.Quoted, t.Name, t.Text)
                If At(toks, PrevSig(toks, i)).IsWord("AS") Then
                    map(key) = spelled
                ElseIf Not map.ContainsKey(key) AndAlso At(toks, NextSig(toks, i)).Kind <> TokKind.LParen Then
                    map(key) = spelled
                End If
            Next
            Return map
        End Function

    End Class

End Namespace
