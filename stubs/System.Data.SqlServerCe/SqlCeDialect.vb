' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe). SQL CE's engine took the SQL Server
' dialect; this turns each command text into SQL that SQLite takes: DELETE without FROM, INSERT without
' INTO, TOP (n), OFFSET ... FETCH NEXT, + on strings, N'...' literals, [schema].[table] names, @@ROWCOUNT,
' scope_identity(), (max) lengths, INFORMATION_SCHEMA.TABLES/INDEXES and statements written one after
' the other without ";" (Entity Framework's insert + select). Text columns of a CREATE TABLE get
' COLLATE NOCASE, as SQL CE compares text without case.
Imports System.Text

Friend NotInheritable Class SqlCeDialect

    Private Enum TokKind
        Space
        Word
        Str
        Ident
        Param
        Number
        LParen
        RParen
        Comma
        Semi
        Dot
        Op
    End Enum

    Private Class Tok
        Public Kind As TokKind
        Public Text As String
        Public Sub New(ByVal k As TokKind, ByVal t As String)
            Kind = k
            Text = t
        End Sub
        Public Function IsWord(ByVal w As String) As Boolean
            Return Kind = TokKind.Word AndAlso String.Equals(Text, w, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Private Const InfoTables As String = "(SELECT name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table')"
    Private Const InfoIndexes As String = "(SELECT m.tbl_name AS TABLE_NAME, m.name AS INDEX_NAME, c.name AS COLUMN_NAME, c.seqno + 1 AS ORDINAL_POSITION FROM sqlite_master m, pragma_index_info(m.name) c WHERE m.type = 'index')"

    ''' <summary>
    ''' isStringParam tells whether a parameter (name as written in the text) holds a string, so that
    ''' "@p + x" becomes a concatenation.
    ''' </summary>
    Public Shared Function translate(ByVal sql As String, ByVal isStringParam As Func(Of String, Boolean)) As String
        If String.IsNullOrEmpty(sql) Then Return sql
        Dim toks As List(Of Tok) = tokenize(sql)
        splitStatements(toks)
        rewrite(toks, isStringParam)
        addNoCase(toks)
        Dim sb As New StringBuilder(sql.Length + 32)
        For Each t As Tok In toks
            sb.Append(t.Text)
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The FROM table of a one-table SELECT, and the name its columns are qualified with (the alias if
    ''' there is one). Used by the updatable result set to fetch the rowid with each row.
    ''' </summary>
    Public Shared Function getSelectTable(ByVal sql As String, ByRef table As String, ByRef qualifier As String) As Boolean
        Dim toks As List(Of Tok) = tokenize(sql)
        Dim depth As Integer = 0
        For i As Integer = 0 To toks.Count - 1
            Dim t As Tok = toks(i)
            If t.Kind = TokKind.LParen Then depth += 1
            If t.Kind = TokKind.RParen Then depth -= 1
            If depth = 0 AndAlso t.IsWord("FROM") Then
                Dim j As Integer = nextSig(toks, i)
                If j < 0 OrElse (toks(j).Kind <> TokKind.Word AndAlso toks(j).Kind <> TokKind.Ident) Then Return False
                table = toks(j).Text
                qualifier = table
                Dim k As Integer = nextSig(toks, j)
                If k >= 0 AndAlso toks(k).IsWord("AS") Then k = nextSig(toks, k)
                If k >= 0 AndAlso (toks(k).Kind = TokKind.Ident OrElse (toks(k).Kind = TokKind.Word AndAlso Not isClauseWord(toks(k).Text))) Then
                    qualifier = toks(k).Text
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Puts text right after the first SELECT (and its DISTINCT/ALL) of the statement.</summary>
    Public Shared Function insertAfterSelect(ByVal sql As String, ByVal text As String) As String
        Dim toks As List(Of Tok) = tokenize(sql)
        For i As Integer = 0 To toks.Count - 1
            If toks(i).IsWord("SELECT") Then
                toks.Insert(i + 1, New Tok(TokKind.Space, " " & text))
                Exit For
            End If
        Next
        Dim sb As New StringBuilder
        For Each t As Tok In toks
            sb.Append(t.Text)
        Next
        Return sb.ToString
    End Function

    ''' <summary>True when the text starts with a statement that writes.</summary>
    Public Shared Function isWrite(ByVal sql As String) As Boolean
        For Each t As Tok In tokenize(sql)
            If t.Kind = TokKind.Space OrElse t.Kind = TokKind.Semi Then Continue For
            Select Case t.Text.ToUpperInvariant
                Case "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "REPLACE"
                    Return True
            End Select
            Return False
        Next
        Return False
    End Function

    Private Shared Function isClauseWord(ByVal w As String) As Boolean
        Select Case w.ToUpperInvariant
            Case "WHERE", "ORDER", "GROUP", "HAVING", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "JOIN", "ON", "LIMIT", "UNION", "EXCEPT", "INTERSECT", "FULL", "NATURAL"
                Return True
        End Select
        Return False
    End Function

    Private Shared Function tokenize(ByVal s As String) As List(Of Tok)
        Dim toks As New List(Of Tok)
        Dim i As Integer = 0
        Dim n As Integer = s.Length
        While i < n
            Dim c As Char = s(i)
            Dim st As Integer = i
            If Char.IsWhiteSpace(c) Then
                While i < n AndAlso Char.IsWhiteSpace(s(i))
                    i += 1
                End While
                toks.Add(New Tok(TokKind.Space, s.Substring(st, i - st)))
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                While i < n AndAlso s(i) <> ControlChars.Lf
                    i += 1
                End While
                toks.Add(New Tok(TokKind.Space, s.Substring(st, i - st)))
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                Dim e As Integer = s.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
                toks.Add(New Tok(TokKind.Space, s.Substring(st, i - st)))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                ' N'...' is written as '...': SQLite strings are Unicode already.
                If c <> "'"c Then
                    i += 1
                    st = i
                End If
                i += 1
                While i < n
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then
                            i += 2
                            Continue While
                        End If
                        i += 1
                        Exit While
                    End If
                    i += 1
                End While
                toks.Add(New Tok(TokKind.Str, s.Substring(st, i - st)))
            ElseIf c = "["c Then
                While i < n
                    i += 1
                    If i < n AndAlso s(i) = "]"c Then
                        If i + 1 < n AndAlso s(i + 1) = "]"c Then
                            i += 1
                        Else
                            i += 1
                            Exit While
                        End If
                    End If
                End While
                toks.Add(New Tok(TokKind.Ident, s.Substring(st, Math.Min(i, n) - st)))
            ElseIf c = """"c Then
                Dim e As Integer = s.IndexOf(""""c, i + 1)
                i = If(e < 0, n, e + 1)
                toks.Add(New Tok(TokKind.Ident, s.Substring(st, i - st)))
            ElseIf c = "@"c Then
                i += 1
                If i < n AndAlso s(i) = "@"c Then i += 1
                While i < n AndAlso isNameChar(s(i))
                    i += 1
                End While
                toks.Add(New Tok(TokKind.Param, s.Substring(st, i - st)))
            ElseIf Char.IsDigit(c) Then
                While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c)
                    i += 1
                End While
                toks.Add(New Tok(TokKind.Number, s.Substring(st, i - st)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                While i < n AndAlso isNameChar(s(i))
                    i += 1
                End While
                toks.Add(New Tok(TokKind.Word, s.Substring(st, i - st)))
            Else
                i += 1
                Dim k As TokKind = TokKind.Op
                Select Case c
                    Case "("c : k = TokKind.LParen
                    Case ")"c : k = TokKind.RParen
                    Case ","c : k = TokKind.Comma
                    Case ";"c : k = TokKind.Semi
                    Case "."c : k = TokKind.Dot
                End Select
                toks.Add(New Tok(k, c.ToString))
            End If
        End While
        Return toks
    End Function

    Private Shared Function isNameChar(ByVal c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c
    End Function

    Private Shared Function nextSig(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
        For j As Integer = i + 1 To toks.Count - 1
            If toks(j).Kind <> TokKind.Space Then Return j
        Next
        Return -1
    End Function

    Private Shared Function prevSig(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
        For j As Integer = i - 1 To 0 Step -1
            If toks(j).Kind <> TokKind.Space Then Return j
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Entity Framework writes "insert ... values (...)" or "update ..." and the select that reads the
    ''' generated values back on separate lines of one text. SQLite needs ";" between them.
    ''' </summary>
    Private Shared Sub splitStatements(ByVal toks As List(Of Tok))
        Dim depth As Integer = 0
        Dim kind As String = ""
        Dim seenValues As Boolean = False
        Dim i As Integer = 0
        While i < toks.Count
            Dim t As Tok = toks(i)
            Select Case t.Kind
                Case TokKind.LParen
                    depth += 1
                Case TokKind.RParen
                    depth -= 1
                Case TokKind.Semi
                    kind = ""
                Case TokKind.Word
                    If depth = 0 Then
                        If kind = "" Then
                            kind = t.Text.ToUpperInvariant
                            seenValues = False
                        ElseIf t.IsWord("VALUES") Then
                            seenValues = True
                        ElseIf t.IsWord("SELECT") AndAlso ((kind = "INSERT" AndAlso seenValues) OrElse kind = "UPDATE" OrElse kind = "DELETE") Then
                            toks.Insert(i, New Tok(TokKind.Semi, ";"))
                            i += 1
                            kind = "SELECT"
                        End If
                    End If
            End Select
            i += 1
        End While
    End Sub

    Private Shared Sub rewrite(ByVal toks As List(Of Tok), ByVal isStringParam As Func(Of String, Boolean))
        Dim depth As Integer = 0
        ' LIMIT text waiting for the end of the SELECT that had TOP, by nesting depth
        Dim pending As New Dictionary(Of Integer, String)
        Dim i As Integer = 0
        While i < toks.Count
            Dim t As Tok = toks(i)
            Select Case t.Kind
                Case TokKind.LParen
                    depth += 1
                Case TokKind.RParen
                    i += flushLimit(toks, i, depth, pending)
                    depth -= 1
                Case TokKind.Semi
                    i += flushLimit(toks, i, depth, pending)
                Case TokKind.Param
                    If String.Equals(t.Text, "@@ROWCOUNT", StringComparison.OrdinalIgnoreCase) Then
                        t.Text = "changes()"
                    ElseIf String.Equals(t.Text, "@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                        t.Text = "last_insert_rowid()"
                    End If
                Case TokKind.Op
                    If t.Text = "+" AndAlso isConcat(toks, i, isStringParam) Then
                        t.Text = "||"
                    ElseIf t.Text = "+" Then
                        i = columnPlus(toks, i)
                    End If
                Case TokKind.Word
                    Dim p As Integer = prevSig(toks, i)
                    Dim atStart As Boolean = (p < 0 OrElse toks(p).Kind = TokKind.Semi)
                    Select Case t.Text.ToUpperInvariant
                        Case "DELETE"
                            If atStart Then
                                Dim j As Integer = nextSig(toks, i)
                                If j >= 0 AndAlso Not toks(j).IsWord("FROM") Then toks.Insert(i + 1, New Tok(TokKind.Space, " FROM"))
                            End If
                            stripSchema(toks, i)
                        Case "INSERT"
                            If atStart Then
                                Dim j As Integer = nextSig(toks, i)
                                If j >= 0 AndAlso Not toks(j).IsWord("INTO") Then toks.Insert(i + 1, New Tok(TokKind.Space, " INTO"))
                            End If
                            stripSchema(toks, i)
                        Case "FROM", "JOIN", "INTO", "UPDATE", "TABLE"
                            stripSchema(toks, i)
                        Case "SELECT"
                            takeTop(toks, i, depth, pending)
                        Case "OFFSET"
                            offsetFetch(toks, i)
                        Case "SCOPE_IDENTITY"
                            t.Text = "last_insert_rowid"
                        Case "NVARCHAR", "VARCHAR", "VARBINARY"
                            ' (max) is no length SQLite takes; a type without one is unlimited anyway
                            Dim a As Integer = nextSig(toks, i)
                            If a >= 0 AndAlso toks(a).Kind = TokKind.LParen Then
                                Dim b As Integer = nextSig(toks, a)
                                Dim c As Integer = If(b >= 0, nextSig(toks, b), -1)
                                If b >= 0 AndAlso toks(b).IsWord("MAX") AndAlso c >= 0 AndAlso toks(c).Kind = TokKind.RParen Then
                                    toks.RemoveRange(i + 1, c - i)
                                End If
                            End If
                        Case "INFORMATION_SCHEMA"
                            Dim d As Integer = nextSig(toks, i)
                            Dim v As Integer = If(d >= 0, nextSig(toks, d), -1)
                            If d >= 0 AndAlso toks(d).Kind = TokKind.Dot AndAlso v >= 0 Then
                                Dim view As String = Nothing
                                If toks(v).IsWord("TABLES") Then view = InfoTables
                                If toks(v).IsWord("INDEXES") Then view = InfoIndexes
                                If view IsNot Nothing Then
                                    toks.RemoveRange(i + 1, v - i)
                                    t.Kind = TokKind.Space
                                    t.Text = view
                                End If
                            End If
                    End Select
            End Select
            i += 1
        End While
        flushLimit(toks, toks.Count, 0, pending)
    End Sub

    ''' <summary>Adds the LIMIT of a TOP at the end of its SELECT; returns the tokens inserted.</summary>
    Private Shared Function flushLimit(ByVal toks As List(Of Tok), ByVal at As Integer, ByVal depth As Integer, ByVal pending As Dictionary(Of Integer, String)) As Integer
        If Not pending.ContainsKey(depth) Then Return 0
        toks.Insert(at, New Tok(TokKind.Space, " LIMIT " & pending(depth) & " "))
        pending.Remove(depth)
        Return 1
    End Function

    ''' <summary>SELECT [DISTINCT|ALL] TOP (n) / TOP n: the TOP is taken out and kept for a LIMIT.</summary>
    Private Shared Sub takeTop(ByVal toks As List(Of Tok), ByVal i As Integer, ByVal depth As Integer, ByVal pending As Dictionary(Of Integer, String))
        Dim j As Integer = nextSig(toks, i)
        If j >= 0 AndAlso (toks(j).IsWord("DISTINCT") OrElse toks(j).IsWord("ALL")) Then j = nextSig(toks, j)
        If j < 0 OrElse Not toks(j).IsWord("TOP") Then Return
        Dim k As Integer = nextSig(toks, j)
        If k < 0 Then Return
        Dim last As Integer
        Dim limit As New StringBuilder
        If toks(k).Kind = TokKind.LParen Then
            Dim d As Integer = 0
            last = k
            Do While last < toks.Count
                If toks(last).Kind = TokKind.LParen Then d += 1
                If toks(last).Kind = TokKind.RParen Then d -= 1
                limit.Append(toks(last).Text)
                If d = 0 Then Exit Do
                last += 1
            Loop
        ElseIf toks(k).Kind = TokKind.Number OrElse toks(k).Kind = TokKind.Param Then
            last = k
            limit.Append(toks(k).Text)
        Else
            Return
        End If
        toks.RemoveRange(j, last - j + 1)
        pending(depth) = limit.ToString
    End Sub

    ''' <summary>OFFSET n ROWS [FETCH NEXT|FIRST m ROWS|ROW ONLY] becomes LIMIT m OFFSET n.</summary>
    Private Shared Sub offsetFetch(ByVal toks As List(Of Tok), ByVal i As Integer)
        Dim rowsAt As Integer = -1
        For j As Integer = i + 1 To toks.Count - 1
            If toks(j).IsWord("ROWS") OrElse toks(j).IsWord("ROW") Then
                rowsAt = j
                Exit For
            End If
            If toks(j).Kind = TokKind.Semi OrElse toks(j).Kind = TokKind.RParen OrElse toks(j).IsWord("FETCH") Then Exit For
        Next
        If rowsAt < 0 Then Return
        Dim offset As String = textOf(toks, i + 1, rowsAt - 1)
        Dim fetchLimit As String = "-1"
        Dim lastTok As Integer = rowsAt
        Dim f As Integer = nextSig(toks, rowsAt)
        If f >= 0 AndAlso toks(f).IsWord("FETCH") Then
            Dim nx As Integer = nextSig(toks, f)
            If nx >= 0 AndAlso (toks(nx).IsWord("NEXT") OrElse toks(nx).IsWord("FIRST")) Then
                Dim r2 As Integer = -1
                For j As Integer = nx + 1 To toks.Count - 1
                    If toks(j).IsWord("ROWS") OrElse toks(j).IsWord("ROW") Then
                        r2 = j
                        Exit For
                    End If
                Next
                Dim onlyAt As Integer = If(r2 >= 0, nextSig(toks, r2), -1)
                If onlyAt >= 0 AndAlso toks(onlyAt).IsWord("ONLY") Then
                    fetchLimit = textOf(toks, nx + 1, r2 - 1).Trim
                    lastTok = onlyAt
                End If
            End If
        End If
        toks.RemoveRange(i, lastTok - i + 1)
        toks.Insert(i, New Tok(TokKind.Space, "LIMIT " & fetchLimit & " OFFSET " & offset.Trim))
    End Sub

    Private Shared Function textOf(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As String
        Dim sb As New StringBuilder
        For j As Integer = a To b
            sb.Append(toks(j).Text)
        Next
        Return sb.ToString
    End Function

    ''' <summary>[dbo].[table] / dbo.table after FROM, JOIN, INTO, UPDATE, DELETE or TABLE loses the schema.</summary>
    Private Shared Sub stripSchema(ByVal toks As List(Of Tok), ByVal i As Integer)
        Dim a As Integer = nextSig(toks, i)
        If a < 0 Then Return
        If toks(a).IsWord("FROM") OrElse toks(a).IsWord("INTO") Then a = nextSig(toks, a)
        If a < 0 OrElse (toks(a).Kind <> TokKind.Ident AndAlso toks(a).Kind <> TokKind.Word) OrElse toks(a).IsWord("INFORMATION_SCHEMA") Then Return
        Dim d As Integer = nextSig(toks, a)
        If d < 0 OrElse toks(d).Kind <> TokKind.Dot Then Return
        Dim b As Integer = nextSig(toks, d)
        If b < 0 OrElse (toks(b).Kind <> TokKind.Ident AndAlso toks(b).Kind <> TokKind.Word) Then Return
        Dim e As Integer = nextSig(toks, b)
        If e >= 0 AndAlso toks(e).Kind = TokKind.Dot Then Return
        toks.RemoveRange(a, b - a)
    End Sub

    ''' <summary>A + next to a string literal or a string parameter joins strings, as in SQL CE.</summary>
    Private Shared Function isConcat(ByVal toks As List(Of Tok), ByVal i As Integer, ByVal isStringParam As Func(Of String, Boolean)) As Boolean
        For Each j As Integer In New Integer() {prevSig(toks, i), nextSig(toks, i)}
            If j < 0 Then Continue For
            If toks(j).Kind = TokKind.Str Then Return True
            If toks(j).Kind = TokKind.Param AndAlso isStringParam IsNot Nothing AndAlso isStringParam(toks(j).Text) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' "a + b" of two columns (fullpath + filename): SQL CE joins them when they hold text and adds
    ''' them otherwise; SQLite only adds, so typeof chooses at run time. Returns where the expression is.
    ''' </summary>
    Private Shared Function columnPlus(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
        Dim le As Integer = prevSig(toks, i)
        Dim rs As Integer = nextSig(toks, i)
        If le < 0 OrElse rs < 0 OrElse Not isName(toks(le)) OrElse Not isName(toks(rs)) Then Return i
        Dim ls As Integer = le
        Dim d As Integer = prevSig(toks, le)
        If d >= 0 AndAlso toks(d).Kind = TokKind.Dot AndAlso prevSig(toks, d) >= 0 AndAlso isName(toks(prevSig(toks, d))) Then ls = prevSig(toks, d)
        Dim re As Integer = rs
        d = nextSig(toks, rs)
        If d >= 0 AndAlso toks(d).Kind = TokKind.Dot AndAlso nextSig(toks, d) >= 0 AndAlso isName(toks(nextSig(toks, d))) Then re = nextSig(toks, d)
        ' a function call, or a sum that goes on to the left, is left as it is
        d = nextSig(toks, re)
        If d >= 0 AndAlso toks(d).Kind = TokKind.LParen Then Return i
        d = prevSig(toks, ls)
        If d >= 0 AndAlso toks(d).Kind = TokKind.Op Then Return i
        Dim a As New StringBuilder
        Dim b As New StringBuilder
        For j As Integer = ls To le
            a.Append(toks(j).Text)
        Next
        For j As Integer = rs To re
            b.Append(toks(j).Text)
        Next
        toks.RemoveRange(ls, re - ls + 1)
        toks.Insert(ls, New Tok(TokKind.Space, "(CASE WHEN typeof(" & a.ToString & ") = 'text' THEN " & a.ToString & " || " & b.ToString & " ELSE " & a.ToString & " + " & b.ToString & " END)"))
        Return ls
    End Function

    Private Shared Function isName(ByVal t As Tok) As Boolean
        Return t.Kind = TokKind.Ident OrElse (t.Kind = TokKind.Word AndAlso Not isClauseWord(t.Text) AndAlso Not t.IsWord("SELECT"))
    End Function

    ''' <summary>
    ''' CREATE TABLE: text columns without their own COLLATE get COLLATE NOCASE, so that =, IN, ORDER BY
    ''' and DISTINCT ignore case as SQL CE's default collation does.
    ''' </summary>
    Private Shared Sub addNoCase(ByVal toks As List(Of Tok))
        Dim i As Integer = 0
        While i < toks.Count
            If toks(i).IsWord("CREATE") Then
                Dim j As Integer = nextSig(toks, i)
                If j >= 0 AndAlso toks(j).IsWord("TABLE") Then
                    Dim k As Integer = j
                    While k < toks.Count AndAlso toks(k).Kind <> TokKind.LParen AndAlso toks(k).Kind <> TokKind.Semi
                        k += 1
                    End While
                    If k < toks.Count AndAlso toks(k).Kind = TokKind.LParen Then i = noCaseColumns(toks, k)
                End If
            End If
            i += 1
        End While
    End Sub

    Private Shared Function noCaseColumns(ByVal toks As List(Of Tok), ByVal open As Integer) As Integer
        Dim depth As Integer = 0
        Dim defStart As Integer = open + 1
        Dim i As Integer = open
        While i < toks.Count
            Dim t As Tok = toks(i)
            If t.Kind = TokKind.LParen Then depth += 1
            If t.Kind = TokKind.RParen Then depth -= 1
            If (t.Kind = TokKind.Comma AndAlso depth = 1) OrElse depth = 0 Then
                ' one column definition: name type ... ; table constraints are left alone
                Dim name As Integer = nextSig(toks, defStart - 1)
                Dim typ As Integer = If(name >= 0 AndAlso name < i, nextSig(toks, name), -1)
                If typ >= 0 AndAlso typ < i AndAlso toks(typ).Kind = TokKind.Word Then
                    Select Case toks(typ).Text.ToUpperInvariant
                        Case "NVARCHAR", "NCHAR", "NTEXT", "VARCHAR", "CHAR", "TEXT"
                            Dim hasCollate As Boolean = False
                            For q As Integer = typ To i - 1
                                If toks(q).IsWord("COLLATE") Then hasCollate = True
                            Next
                            If Not hasCollate AndAlso Not toks(name).IsWord("CONSTRAINT") Then
                                toks.Insert(i, New Tok(TokKind.Space, " COLLATE NOCASE"))
                                i += 1
                            End If
                    End Select
                End If
                defStart = i + 1
                If depth = 0 Then Return i
            End If
            i += 1
        End While
        Return i
    End Function

End Class
