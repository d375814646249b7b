' Stand-in plumbing shared by the OleDb (Jet) and Oracle client stand-ins: the program's SQL, in
' Jet's or Oracle's dialect, is rewritten for SQLite (Mono.Data.Sqlite over the system libsqlite3)
' and run there; results are filled into DataTables with the column types the real providers give.
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.SqliteStandIn

    ''' <summary>
    ''' Rewrites each Jet or Oracle statement for SQLite. Tokenize builds a token tree; Translator
    ''' rewrites functions, literals, column types and result order; Store opens connections,
    ''' registers the Jet functions, runs the statements and fills DataTables with column types like
    ''' the providers'. Where Jet, Oracle or their .NET providers behave otherwise than what is done
    ''' here, the difference is noted at that line.
    ''' </summary>
    Friend Enum Dialect
        Jet
        Oracle
    End Enum

    ''' <summary>One token of SQL text; a parenthesised part is one token holding its own tokens.</summary>
    Friend Class Tok
        Public Kind As Char       ' W word, I [identifier], S string, N number, D #date#, P punctuation, G (group)
        Public Text As String     ' text as written (for S: the value; for I: the name; for D: the inside)
        Public Lead As String = "" ' white space before the token
        Public Kids As List(Of Tok)
        Public CloseLead As String = ""

        Function IsWord(ParamArray W() As String) As Boolean
            If Kind <> "W"c Then Return False
            For Each S In W
                If String.Equals(Text, S, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Function IsP(S As String) As Boolean
            Return Kind = "P"c AndAlso Text = S
        End Function
    End Class

    ''' <summary>Date and time as stored: sortable text, the same form everywhere.</summary>
    Friend Module SqlTokens
        Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        ReadOnly US As CultureInfo = CultureInfo.GetCultureInfo("en-US")

        Function DateLiteral(D As Date) As String
            Return "'" & D.ToString(DateFormat, CultureInfo.InvariantCulture) & "'"
        End Function

        Function ParseDate(S As String) As Date
            Dim D As Date
            S = S.Trim()
            If Date.TryParseExact(S, {DateFormat, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF"}, CultureInfo.InvariantCulture, DateTimeStyles.None, D) Then Return D
            Return Date.Parse(S, US)
        End Function

        ''' <summary>Splits SQL into tokens; Oracle reads "x" as a name, Jet as text.</summary>
        Function Tokenize(Sql As String, Dl As Dialect) As List(Of Tok)
            Dim Stack As New Stack(Of List(Of Tok)), Cur As New List(Of Tok), Groups As New Stack(Of Tok)
            Dim I As Integer = 0, N As Integer = Sql.Length, Lead As String
            While I < N
                Dim J = I
                While J < N AndAlso Char.IsWhiteSpace(Sql(J)) : J += 1 : End While
                Lead = Sql.Substring(I, J - I)
                I = J
                If I >= N Then
                    If Groups.Count = 0 AndAlso Cur.Count > 0 Then Cur(Cur.Count - 1).CloseLead &= Lead
                    Exit While
                End If
                Dim C = Sql(I), T As New Tok With {.Lead = Lead}
                If C = "'"c OrElse C = """"c Then
                    Dim SB As New StringBuilder
                    J = I + 1
                    Do
                        If J >= N Then Throw New SqliteException("Unterminated quoted text in: " & Sql)
                        If Sql(J) = C Then
                            If J + 1 < N AndAlso Sql(J + 1) = C Then SB.Append(C) : J += 2 : Continue Do
                            Exit Do
                        End If
                        SB.Append(Sql(J)) : J += 1
                    Loop
                    ' Oracle matches a double-quoted name with its exact case. Rendered as [name]
                    ' for SQLite, it is matched without regard to case.
                    T.Kind = If(C = """"c AndAlso Dl = Dialect.Oracle, "I"c, "S"c)
                    T.Text = SB.ToString() : I = J + 1
                ElseIf C = "["c Then
                    J = Sql.IndexOf("]"c, I)
                    If J < 0 Then Throw New SqliteException("Unterminated [name] in: " & Sql)
                    T.Kind = "I"c : T.Text = Sql.Substring(I + 1, J - I - 1) : I = J + 1
                ElseIf C = "#"c AndAlso Dl = Dialect.Jet Then
                    J = Sql.IndexOf("#"c, I + 1)
                    If J < 0 Then Throw New SqliteException("Unterminated #date# in: " & Sql)
                    T.Kind = "D"c : T.Text = Sql.Substring(I + 1, J - I - 1) : I = J + 1
                ElseIf Char.IsDigit(C) OrElse (C = "."c AndAlso I + 1 < N AndAlso Char.IsDigit(Sql(I + 1))) Then
                    J = I
                    While J < N AndAlso (Char.IsDigit(Sql(J)) OrElse Sql(J) = "."c) : J += 1 : End While
                    If J < N AndAlso (Sql(J) = "E"c OrElse Sql(J) = "e"c) AndAlso J + 1 < N AndAlso (Char.IsDigit(Sql(J + 1)) OrElse ((Sql(J + 1) = "-"c OrElse Sql(J + 1) = "+"c) AndAlso J + 2 < N AndAlso Char.IsDigit(Sql(J + 2)))) Then
                        J += 2
                        While J < N AndAlso Char.IsDigit(Sql(J)) : J += 1 : End While
                    End If
                    T.Kind = "N"c : T.Text = Sql.Substring(I, J - I) : I = J
                ElseIf Char.IsLetter(C) OrElse C = "_"c Then
                    J = I
                    While J < N AndAlso (Char.IsLetterOrDigit(Sql(J)) OrElse Sql(J) = "_"c OrElse Sql(J) = "$"c) : J += 1 : End While
                    T.Kind = "W"c : T.Text = Sql.Substring(I, J - I) : I = J
                ElseIf C = "("c Then
                    T.Kind = "G"c : T.Text = "(" : T.Kids = New List(Of Tok)
                    Cur.Add(T) : Stack.Push(Cur) : Groups.Push(T) : Cur = T.Kids : I += 1
                    Continue While
                ElseIf C = ")"c Then
                    If Groups.Count = 0 Then Throw New SqliteException("Unbalanced ) in: " & Sql)
                    Groups.Pop().CloseLead = Lead : Cur = Stack.Pop() : I += 1
                    Continue While
                Else
                    Dim Two = If(I + 1 < N, Sql.Substring(I, 2), "")
                    If Two = "<>" OrElse Two = "<=" OrElse Two = ">=" OrElse Two = "!=" OrElse Two = "||" Then
                        T.Text = Two : I += 2
                    Else
                        T.Text = C : I += 1
                    End If
                    T.Kind = "P"c
                End If
                Cur.Add(T)
            End While
            If Groups.Count > 0 Then Throw New SqliteException("Unbalanced ( in: " & Sql)
            Return Cur
        End Function

        Function Render(L As IEnumerable(Of Tok)) As String
            Dim SB As New StringBuilder
            For Each T In L
                RenderTo(SB, T)
            Next
            Return SB.ToString()
        End Function

        Private Sub RenderTo(SB As StringBuilder, T As Tok)
            SB.Append(If(T.Lead = "", If(SB.Length > 0 AndAlso (T.Kind = "W"c OrElse T.Kind = "N"c) AndAlso (Char.IsLetterOrDigit(SB(SB.Length - 1)) OrElse SB(SB.Length - 1) = "_"c), " ", ""), T.Lead))
            Select Case T.Kind
                Case "S"c : SB.Append("'").Append(T.Text.Replace("'", "''")).Append("'")
                Case "I"c : SB.Append("[").Append(T.Text).Append("]")
                Case "D"c : SB.Append(DateLiteral(ParseDate(T.Text)))
                Case "G"c
                    SB.Append("(")
                    For Each K In T.Kids
                        RenderTo(SB, K)
                    Next
                    SB.Append(T.CloseLead).Append(")")
                Case Else : SB.Append(T.Text)
            End Select
        End Sub

        Function W(Text As String, Optional Lead As String = " ") As Tok
            Return New Tok With {.Kind = "W"c, .Text = Text, .Lead = Lead}
        End Function

        Function Group(Kids As List(Of Tok), Optional Lead As String = "") As Tok
            Return New Tok With {.Kind = "G"c, .Text = "(", .Kids = Kids, .Lead = Lead}
        End Function

        ''' <summary>Splits a token list at top-level commas.</summary>
        Function SplitCommas(L As List(Of Tok)) As List(Of List(Of Tok))
            Dim R As New List(Of List(Of Tok)), Cur As New List(Of Tok)
            For Each T In L
                If T.IsP(",") Then R.Add(Cur) : Cur = New List(Of Tok) Else Cur.Add(T)
            Next
            R.Add(Cur)
            Return R
        End Function

        Function IndexOfWord(L As List(Of Tok), From As Integer, ParamArray Words() As String) As Integer
            For I = From To L.Count - 1
                If L(I).IsWord(Words) Then Return I
            Next
            Return -1
        End Function
    End Module

    ''' <summary>Rewrites one statement of the program's SQL for SQLite.</summary>
    Friend Class Translator
        ReadOnly Dl As Dialect

        Sub New(D As Dialect)
            Dl = D
        End Sub

        ' Words that end an operand of Jet's & (it binds looser than arithmetic, tighter than comparison).
        Shared ReadOnly Stops As String() = {"AND", "OR", "NOT", "LIKE", "IS", "IN", "BETWEEN", "SELECT", "FROM", "WHERE", "AS", "THEN", "ELSE", "WHEN", "END", "CASE", "ON", "BY", "HAVING", "GROUP", "ORDER", "UNION", "SET", "VALUES", "INTO", "DISTINCT", "JOIN", "ASC", "DESC"}

        ''' <summary>Expression-level rewrites, applied at every depth.</summary>
        Function Expr(L As List(Of Tok)) As List(Of Tok)
            Dim R As New List(Of Tok)
            Dim I As Integer = 0
            While I < L.Count
                Dim T = L(I), Nx = If(I + 1 < L.Count, L(I + 1), Nothing)
                If T.Kind = "G"c Then
                    T.Kids = Expr(T.Kids) : R.Add(T)
                ElseIf Dl = Dialect.Jet AndAlso T.IsWord("IsNull") AndAlso Nx IsNot Nothing AndAlso Nx.Kind = "G"c Then
                    ' IsNull is an SQLite keyword: IsNull(x) becomes ((x) IS NULL).
                    R.Add(Group(New List(Of Tok) From {Group(Expr(Nx.Kids)), W("IS"), W("NULL")}, T.Lead)) : I += 1
                ElseIf Dl = Dialect.Jet AndAlso T.IsWord("Date") AndAlso Nx IsNot Nothing AndAlso Nx.Kind = "G"c AndAlso Nx.Kids.Count = 0 Then
                    R.Add(New Tok With {.Kind = "W"c, .Lead = T.Lead, .Text = DateLiteral(Date.Today)}) : I += 1
                ElseIf Dl = Dialect.Jet AndAlso T.IsWord("Round") AndAlso Nx IsNot Nothing AndAlso Nx.Kind = "G"c Then
                    R.Add(New Tok With {.Kind = "W"c, .Lead = T.Lead, .Text = "JetRound"})
                ElseIf Dl = Dialect.Jet AndAlso T.IsWord("True", "False") Then
                    R.Add(New Tok With {.Kind = "N"c, .Lead = T.Lead, .Text = If(T.IsWord("True"), "-1", "0")})
                ElseIf Dl = Dialect.Oracle AndAlso T.IsWord("Extract") AndAlso Nx IsNot Nothing AndAlso Nx.Kind = "G"c AndAlso Nx.Kids.Count > 2 AndAlso Nx.Kids(1).IsWord("FROM") Then
                    ' Extract(Year FROM x) becomes Year(x).
                    R.Add(New Tok With {.Kind = "W"c, .Lead = T.Lead, .Text = Nx.Kids(0).Text})
                    R.Add(Group(Expr(Nx.Kids.GetRange(2, Nx.Kids.Count - 2)))) : I += 1
                ElseIf Dl = Dialect.Oracle AndAlso T.IsWord("to_date") AndAlso Nx IsNot Nothing AndAlso Nx.Kind = "G"c AndAlso Nx.Kids.Count > 0 AndAlso Nx.Kids(0).Kind = "S"c Then
                    ' Oracle's to_date reads the text by its format argument. Here the format is
                    ' ignored: the text is parsed as ISO or US month/day order, so
                    ' to_date('01-02-2020', 'DD-MM-YYYY') gives 2 January, where Oracle gives 1
                    ' February.
                    R.Add(New Tok With {.Kind = "W"c, .Lead = T.Lead, .Text = DateLiteral(ParseDate(Nx.Kids(0).Text.Replace("-", "/")))}) : I += 1
                ElseIf Dl = Dialect.Oracle AndAlso T.IsP(":") AndAlso Nx IsNot Nothing AndAlso Nx.Kind = "W"c AndAlso Nx.Lead = "" Then
                    R.Add(New Tok With {.Kind = "P"c, .Lead = T.Lead, .Text = "?"}) : I += 1 ' :name binds by position, as OracleCommand does by default
                ElseIf Dl = Dialect.Oracle AndAlso T.IsWord("SysDate") Then
                    R.Add(New Tok With {.Kind = "W"c, .Lead = T.Lead, .Text = DateLiteral(Date.Now)})
                ElseIf T.IsP("/") Then
                    R.Add(New Tok With {.Kind = "P"c, .Lead = T.Lead, .Text = "* 1.0 /"}) ' / divides as real numbers, never as integers
                ElseIf Dl = Dialect.Oracle AndAlso T.Kind = "S"c AndAlso T.Text = "" Then
                    R.Add(W("NULL", T.Lead)) ' Oracle keeps no empty text: '' is Null
                Else
                    R.Add(T)
                End If
                I += 1
            End While
            If Dl = Dialect.Jet AndAlso R.Exists(Function(T) T.IsP("&")) Then R = Concat(R)
            Return R
        End Function

        ''' <summary>Jet's a &amp; b joins as text, Null counting as empty: JetConcat(a, b).</summary>
        Private Function Concat(L As List(Of Tok)) As List(Of Tok)
            Dim R As New List(Of Tok), Chain As New List(Of Tok)
            Dim Flush = Sub()
                            If Chain.Exists(Function(T) T.IsP("&")) Then
                                Dim Ops As New List(Of List(Of Tok)), Cur As New List(Of Tok)
                                For Each T In Chain
                                    If T.IsP("&") Then Ops.Add(Cur) : Cur = New List(Of Tok) Else Cur.Add(T)
                                Next
                                Ops.Add(Cur)
                                Dim Lead = Ops(0)(0).Lead, Acc As List(Of Tok) = Ops(0)
                                For K = 1 To Ops.Count - 1
                                    Dim Args As New List(Of Tok)(Acc)
                                    Args.Add(New Tok With {.Kind = "P"c, .Text = ","})
                                    Args.AddRange(Ops(K))
                                    Acc = New List(Of Tok) From {W("JetConcat", ""), Group(Args)}
                                Next
                                Acc(0).Lead = Lead
                                R.AddRange(Acc)
                            Else
                                R.AddRange(Chain)
                            End If
                            Chain.Clear()
                        End Sub
            For Each T In L
                If T.IsP(",") OrElse T.IsP("=") OrElse T.IsP("<>") OrElse T.IsP("<") OrElse T.IsP(">") OrElse T.IsP("<=") OrElse T.IsP(">=") OrElse T.IsP("!=") OrElse T.IsWord(Stops) Then
                    Flush() : R.Add(T)
                Else
                    Chain.Add(T)
                End If
            Next
            Flush()
            Return R
        End Function

        ''' <summary>Jet: DISTINCT, GROUP BY and UNION come back sorted. Applied at every depth.</summary>
        Function Order(L As List(Of Tok)) As List(Of Tok)
            For Each T In L
                If T.Kind = "G"c Then T.Kids = Order(T.Kids)
            Next
            If Dl <> Dialect.Jet OrElse L.Count = 0 OrElse Not L(0).IsWord("SELECT") Then Return L
            ' Members of a compound query (UNION) at this depth.
            Dim Starts As New List(Of Integer) From {0}, HasUnion As Boolean, AllOnly As Boolean = True
            For I = 0 To L.Count - 1
                If L(I).IsWord("UNION") Then
                    HasUnion = True
                    If I + 1 < L.Count AndAlso L(I + 1).IsWord("ALL") Then Starts.Add(I + 2) Else Starts.Add(I + 1) : AllOnly = False
                End If
            Next
            Dim OrderAt = -1
            For I = Starts(Starts.Count - 1) To L.Count - 2
                If L(I).IsWord("ORDER") AndAlso L(I + 1).IsWord("BY") Then OrderAt = I
            Next
            If OrderAt < 0 Then
                Dim Add As String = Nothing
                Dim FirstEnd = If(Starts.Count > 1, IndexOfWord(L, 0, "UNION"), L.Count)
                Dim Cols = SelectItems(L.GetRange(0, FirstEnd))
                Dim GB = If(HasUnion, -1, GroupByAt(L))
                If GB >= 0 Then
                    Dim E = GB + 2
                    While E < L.Count AndAlso Not L(E).IsWord("HAVING", "ORDER", "UNION") : E += 1 : End While
                    Add = Render(L.GetRange(GB + 2, E - GB - 2))
                ElseIf (HasUnion AndAlso Not AllOnly) OrElse (Not HasUnion AndAlso L.Count > 1 AndAlso L(1).IsWord("DISTINCT")) Then
                    If Cols IsNot Nothing AndAlso Not Cols.Exists(Function(C) C.Count > 0 AndAlso C(C.Count - 1).IsP("*")) Then
                        Add = String.Join(", ", Enumerable.Range(1, Cols.Count))
                    End If
                End If
                If Add IsNot Nothing Then L.Add(W("ORDER")) : L.Add(W("BY")) : L.Add(W(Add))
            End If
            Return L
        End Function

        Private Shared Function GroupByAt(L As List(Of Tok)) As Integer
            For I = 0 To L.Count - 2
                If L(I).IsWord("GROUP") AndAlso L(I + 1).IsWord("BY") Then Return I
            Next
            Return -1
        End Function

        ''' <summary>The select list of one SELECT at this depth, split into items (Nothing if not a SELECT).</summary>
        Shared Function SelectItems(L As List(Of Tok)) As List(Of List(Of Tok))
            If L.Count = 0 OrElse Not L(0).IsWord("SELECT") Then Return Nothing
            Dim P = 1
            If P < L.Count AndAlso L(P).IsWord("DISTINCT", "ALL", "DISTINCTROW") Then P += 1
            Dim E = IndexOfWord(L, P, "FROM", "INTO")
            If E < 0 Then E = L.Count
            Return SplitCommas(L.GetRange(P, E - P))
        End Function

        ''' <summary>A column definition's type, for CREATE TABLE and ALTER TABLE ADD.</summary>
        Function ColumnDef(L As List(Of Tok)) As List(Of Tok)
            If Dl <> Dialect.Jet OrElse L.Count < 2 OrElse L(0).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then Return L
            Dim R As New List(Of Tok) From {L(0)}, P = 1
            Dim TypeName = L(1).Text.ToUpperInvariant(), Size As String = Nothing
            P = 2
            If P < L.Count AndAlso L(P).Kind = "G"c Then Size = Render(L(P).Kids).Trim() : P += 1
            Dim Rest = L.GetRange(P, L.Count - P)
            Dim RestText = Render(Rest).ToUpperInvariant()
            Dim Decl = JetType(TypeName, Size)
            If Decl = "BIT" AndAlso Not RestText.Contains("NOT NULL") Then Decl &= " NOT NULL ON CONFLICT REPLACE"
            If Decl.StartsWith("BIT") AndAlso Not RestText.Contains("DEFAULT") Then Decl &= " DEFAULT 0"
            R.Add(W(Decl, L(1).Lead))
            R.AddRange(Rest)
            Return R
        End Function

        ''' <summary>Jet data type to the declared type kept in SQLite (its name also gives the .NET type back).</summary>
        Shared Function JetType(TypeName As String, Size As String, Optional Stored As Boolean = False) As String
            Select Case TypeName
                Case "TEXT", "VARCHAR", "CHAR", "STRING", "ALPHANUMERIC", "NVARCHAR", "NCHAR", "CHARACTER"
                    ' Jet compares text without regard to case for all letters. SQLite's NOCASE
                    ' folds only the ASCII letters A to Z, so accented letters of different case
                    ' do not match here.
                    Return "TEXT(" & If(Size, "255") & ") COLLATE NOCASE"
                Case "MEMO", "LONGTEXT", "NOTE", "LONGCHAR", "NTEXT" : Return "LONGTEXT COLLATE NOCASE"
                Case "BYTE", "TINYINT", "INTEGER1" : Return "TINYINT"
                Case "SHORT", "SMALLINT", "INTEGER2" : Return "SMALLINT"
                ' In Jet's DDL, INTEGER is a 4-byte Long. In CREATE TABLE and ALTER TABLE ADD here
                ' it becomes the 16-bit SMALLINT, which comes back as Short. Only make-table
                ' queries, with Stored set, keep it as INT.
                Case "INTEGER" : Return If(Stored, "INT", "SMALLINT")
                Case "LONG", "INT", "INTEGER4" : Return "INT"
                Case "SINGLE", "REAL", "FLOAT4", "IEEESINGLE" : Return "FLOAT4"
                Case "DOUBLE", "FLOAT", "FLOAT8", "IEEEDOUBLE", "NUMBER", "NUMERIC" : Return "DOUBLE"
                Case "CURRENCY", "MONEY", "DECIMAL" : Return "DECIMAL"
                Case "DATE", "DATETIME", "TIME", "TIMESTAMP" : Return "DATETIME"
                Case "BIT", "YESNO", "LOGICAL", "LOGICAL1", "BOOLEAN" : Return "BIT"
                Case "" : Return ""
                Case Else : Return "BLOB"
            End Select
        End Function

        ''' <summary>One statement of the program becomes the SQLite statements to run, in order.</summary>
        Function Statements(Sql As String) As List(Of String)
            Dim L = Expr(Tokenize(Sql, Dl))
            Dim R As New List(Of String)
            If L.Count = 0 Then Return R
            If L(0).IsWord("DELETE") AndAlso L.Count > 1 AndAlso L(1).IsP("*") Then L.RemoveAt(1)
            If L(0).IsWord("CREATE") AndAlso L.Count > 3 AndAlso L(1).IsWord("TABLE") AndAlso L(L.Count - 1).Kind = "G"c Then
                Dim G = L(L.Count - 1), Defs = SplitCommas(G.Kids)
                Dim NewKids As New List(Of Tok), HasKey As Boolean
                For Each D In Defs
                    If NewKids.Count > 0 Then NewKids.Add(New Tok With {.Kind = "P"c, .Text = ","})
                    Dim CD = ColumnDef(D)
                    If Render(CD).ToUpperInvariant().Contains("PRIMARY KEY") Then HasKey = True
                    NewKids.AddRange(CD)
                Next
                G.Kids = NewKids
                Dim S = Render(L)
                ' Jet keeps a table in primary key order.
                If Dl = Dialect.Jet AndAlso HasKey Then S &= " WITHOUT ROWID"
                R.Add(S)
                Return R
            End If
            If L(0).IsWord("ALTER") AndAlso L.Count > 4 AndAlso L(1).IsWord("TABLE") AndAlso L(3).IsWord("ADD", "DROP") Then
                ' Several columns in one ADD / DROP: one ALTER each.
                Dim Head = Render(L.GetRange(0, 3)), Verb = L(3).Text.ToUpperInvariant()
                Dim Body = L.GetRange(4, L.Count - 4)
                If Body.Count > 0 AndAlso Body(0).IsWord("COLUMN") Then Body.RemoveAt(0)
                If Body.Count = 1 AndAlso Body(0).Kind = "G"c Then Body = Body(0).Kids
                For Each D In SplitCommas(Body)
                    If D.Count = 0 Then Continue For
                    D(0).Lead = " "
                    R.Add(Head & " " & Verb & " COLUMN" & Render(If(Verb = "ADD", ColumnDef(D), D)))
                Next
                Return R
            End If
            R.Add(Render(Order(L)))
            Return R
        End Function

        ''' <summary>SELECT list INTO table FROM ...: the parts (Nothing when the statement is not one).</summary>
        Function SelectInto(Sql As String, ByRef Target As String) As String
            Dim L = Tokenize(Sql, Dl)
            If L.Count = 0 OrElse Not L(0).IsWord("SELECT") Then Return Nothing
            Dim I = IndexOfWord(L, 1, "INTO", "FROM")
            If I < 0 OrElse Not L(I).IsWord("INTO") OrElse I + 1 >= L.Count Then Return Nothing
            Target = L(I + 1).Text
            L.RemoveRange(I, 2)
            Return Render(L)
        End Function
    End Class

    ''' <summary>Opening, running and filling, for both stand-ins.</summary>
    Friend Module Store
        Private Registered As Boolean

        Function Open(File As String, FailIfMissing As Boolean) As SqliteConnection
            If Not Registered Then
                For Each T In {GetType(FnYear), GetType(FnMonth), GetType(FnDay), GetType(FnLen), GetType(FnRound), GetType(FnConcat)}
                    SqliteFunction.RegisterFunction(T)
                Next
                Registered = True
            End If
            If IO.Path.DirectorySeparatorChar = "/"c Then File = File.Replace("\", "/")
            Dim B As New SqliteConnectionStringBuilder With {.DataSource = File, .FailIfMissing = FailIfMissing}
            Dim C As New SqliteConnection(B.ConnectionString)
            C.Open()
            Return C
        End Function

        ''' <summary>Data Source=... out of a connection string.</summary>
        Function DataSource(ConnectionString As String) As String
            For Each Part In ConnectionString.Split(";"c)
                Dim K = Part.IndexOf("="c)
                If K > 0 AndAlso Part.Substring(0, K).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then Return Part.Substring(K + 1).Trim()
            Next
            Return ""
        End Function

        Function Execute(C As SqliteConnection, Sql As String, Dl As Dialect, Values As List(Of Object)) As Integer
            Dim Tr As New Translator(Dl), Target As String = Nothing, N As Integer
            Dim Src = Tr.SelectInto(Sql, Target)
            If Src IsNot Nothing Then Return SelectInto(C, Tr, Src, Target)
            For Each S In Tr.Statements(Sql)
                Using Cmd = Command(S, C, Values)
                    N += Math.Max(Cmd.ExecuteNonQuery(), 0)
                End Using
            Next
            Return N
        End Function

        ''' <summary>A command with the values of its ? placeholders, bound by position; dates as the text they are kept as.</summary>
        Private Function Command(S As String, C As SqliteConnection, Values As List(Of Object)) As SqliteCommand
            Dim Cmd As New SqliteCommand(S, C)
            For Each V In Values
                Cmd.Parameters.Add(New SqliteParameter With {.Value = If(TypeOf V Is Date, CDate(V).ToString(DateFormat, CultureInfo.InvariantCulture), V)})
            Next
            Return Cmd
        End Function

        ''' <summary>Jet's make-table query: a new table with the columns and types of the result, no key.</summary>
        Private Function SelectInto(C As SqliteConnection, Tr As Translator, Src As String, Target As String) As Integer
            Dim S = Tr.Statements(Src)(0), Cols As New List(Of String)
            Using Cmd As New SqliteCommand(S, C), Rd = Cmd.ExecuteReader()
                For I = 0 To Rd.FieldCount - 1
                    Dim D = Rd.GetDataTypeName(I)
                    Dim K = D.IndexOf("("c), Size As String = Nothing, TN = D
                    If K > 0 Then TN = D.Substring(0, K) : Size = D.Substring(K + 1).TrimEnd(")"c)
                    Dim T = Translator.JetType(TN.Trim().ToUpperInvariant(), Size, True)
                    If T = "BIT" Then T &= " NOT NULL ON CONFLICT REPLACE DEFAULT 0"
                    If T.StartsWith("INTEGER PRIMARY KEY") Then T = "INT"
                    Cols.Add("[" & Rd.GetName(I) & "] " & T)
                Next
            End Using
            Using Cmd As New SqliteCommand("CREATE TABLE [" & Target & "] (" & String.Join(", ", Cols) & ")", C)
                Cmd.ExecuteNonQuery()
            End Using
            Using Cmd As New SqliteCommand("INSERT INTO [" & Target & "] " & S, C)
                Return Cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>The .NET type a provider gives for a declared column type (Nothing if unknown).</summary>
        Function TypeOfDecl(Decl As String) As Type
            If String.IsNullOrEmpty(Decl) Then Return Nothing
            Dim D = Decl.Trim().ToUpperInvariant(), Args As String() = {}
            Dim K = D.IndexOf("("c)
            If K > 0 Then Args = D.Substring(K + 1).TrimEnd(")"c, " "c).Split(","c) : D = D.Substring(0, K).Trim()
            K = D.IndexOf(" "c)
            If K > 0 Then D = D.Substring(0, K)
            Select Case D
                Case "TEXT", "LONGTEXT", "VARCHAR", "VARCHAR2", "NVARCHAR", "NVARCHAR2", "CHAR", "NCHAR", "CLOB", "NCLOB", "MEMO", "NOTE", "STRING" : Return GetType(String)
                Case "TINYINT", "BYTE" : Return GetType(Byte)
                Case "SMALLINT", "SHORT" : Return GetType(Short)
                Case "INT", "INTEGER", "LONG" : Return GetType(Integer)
                Case "BIGINT" : Return GetType(Long)
                Case "FLOAT4", "SINGLE" : Return GetType(Single)
                Case "DOUBLE", "FLOAT", "REAL", "FLOAT8", "BINARY_DOUBLE", "BINARY_FLOAT" : Return GetType(Double)
                Case "DECIMAL", "CURRENCY", "MONEY" : Return GetType(Decimal)
                Case "DATETIME", "DATE", "TIMESTAMP", "TIME" : Return GetType(Date)
                Case "BIT", "YESNO", "BOOLEAN", "LOGICAL" : Return GetType(Boolean)
                Case "NUMBER"
                    Dim Pr As Integer, Sc As Integer
                    ' The Oracle providers give Decimal for NUMBER without a precision, for NUMBER
                    ' with a positive scale, and for a precision of 19 or more. Here the first two
                    ' give Double and the last gives Long.
                    If Args.Length = 0 OrElse Not Integer.TryParse(Args(0), Pr) Then Return GetType(Double)
                    If Args.Length > 1 AndAlso Integer.TryParse(Args(1), Sc) AndAlso Sc > 0 Then Return GetType(Double)
                    Return If(Pr < 5, GetType(Short), If(Pr < 10, GetType(Integer), GetType(Long)))
                Case "BLOB" : Return GetType(Byte())
            End Select
            Return Nothing
        End Function

        ''' <summary>The type of a select-list expression that is a plain literal or a typed function.</summary>
        Private Function TypeOfExpr(Item As List(Of Tok)) As Type
            Dim E = Item
            If E.Count >= 2 AndAlso (E(E.Count - 2).IsWord("AS")) Then E = E.GetRange(0, E.Count - 2)
            If E.Count = 0 Then Return Nothing
            Dim T = E(0)
            If E.Count = 1 Then
                Select Case T.Kind
                    Case "S"c : Return GetType(String)
                    Case "D"c : Return GetType(Date)
                    Case "N"c : Return If(T.Text.Contains("."), GetType(Double), GetType(Integer))
                    Case "W"c : If T.IsWord("SysDate") Then Return GetType(Date)
                End Select
            End If
            If E.Count = 2 AndAlso E(1).Kind = "G"c Then
                If T.IsWord("Date", "Now", "SysDateTime", "to_date") Then Return GetType(Date)
                If T.IsWord("Count", "Len", "Length") Then Return GetType(Integer)
                If T.IsWord("Year", "Month", "Day") Then Return GetType(Short)
                If T.IsWord("Avg", "StDev") Then Return GetType(Double)
                If T.IsWord("IIf") Then
                    Dim Args = SplitCommas(E(1).Kids)
                    If Args.Count <> 3 Then Return Nothing
                    ' Jet's type is the wider branch's: Double when one numeric branch is Double or of unknown type.
                    Dim A = TypeOfExpr(Args(1)), B = TypeOfExpr(Args(2)), Wide = {GetType(Short), GetType(Integer), GetType(Double), Nothing}
                    If A Is B OrElse Array.IndexOf(Wide, A) < 0 OrElse Array.IndexOf(Wide, B) < 0 Then Return If(A, B)
                    Return Wide(Math.Min(2, Math.Max(Array.IndexOf(Wide, A), Array.IndexOf(Wide, B))))
                End If
            End If
            Return Nothing
        End Function

        ''' <summary>DbDataAdapter.Fill: rows of the query added to DT, columns added as needed.</summary>
        Function Fill(C As SqliteConnection, Sql As String, Dl As Dialect, DT As DataTable, Values As List(Of Object)) As Integer
            Dim Tr As New Translator(Dl)
            Dim S = Tr.Statements(Sql)(0)
            Dim Items = Translator.SelectItems(Tokenize(Sql, Dl))
            Dim Rows As New List(Of Object())
            Dim Names As New List(Of String), Types As New List(Of Type)
            Using Cmd = Command(S, C, Values), Rd = Cmd.ExecuteReader()
                Dim N = Rd.FieldCount
                For I = 0 To N - 1
                    Names.Add(Rd.GetName(I))
                    Dim T = TypeOfDecl(Rd.GetDataTypeName(I))
                    If T Is Nothing AndAlso Items IsNot Nothing AndAlso Items.Count = N Then T = TypeOfExpr(Items(I))
                    Types.Add(T)
                Next
                While Rd.Read()
                    Dim V(N - 1) As Object
                    For I = 0 To N - 1
                        Try
                            V(I) = Rd.GetValue(I)
                        Catch ex As FormatException
                            V(I) = Rd.GetString(I)
                        End Try
                    Next
                    Rows.Add(V)
                End While
            End Using
            ' Columns: existing ones by name, new ones typed from the declaration, the expression or the values.
            Dim Cols(Names.Count - 1) As DataColumn
            Dim Seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For I = 0 To Names.Count - 1
                Dim Name = Names(I), K = 0
                While Seen.Contains(Name) : K += 1 : Name = Names(I) & K : End While
                Seen.Add(Name)
                If DT.Columns.Contains(Name) Then
                    Cols(I) = DT.Columns(Name)
                Else
                    Cols(I) = DT.Columns.Add(Name, If(Types(I), TypeOfValues(Rows, I)))
                End If
            Next
            DT.BeginLoadData()
            Try
                For Each V In Rows
                    Dim Row = DT.NewRow()
                    For I = 0 To V.Length - 1
                        Row(Cols(I)) = ToType(V(I), Cols(I).DataType)
                    Next
                    ' When the DataTable has a primary key, DbDataAdapter.Fill updates rows with a
                    ' matching key. Here every row is added, so a repeated key throws
                    ' ConstraintException.
                    DT.Rows.Add(Row)
                    Row.AcceptChanges()
                Next
            Finally
                DT.EndLoadData()
            End Try
            Return Rows.Count
        End Function

        Private Function IsDateText(O As Object) As Boolean
            Dim S = TryCast(O, String), D As Date
            Return S IsNot Nothing AndAlso S.Length >= 10 AndAlso S(4) = "-"c AndAlso Date.TryParseExact(S, {DateFormat, "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, D)
        End Function

        ''' <summary>The type of a column with no declaration, from its values.</summary>
        Private Function TypeOfValues(Rows As List(Of Object()), I As Integer) As Type
            Dim HasInt, HasReal, HasText, HasOther As Boolean, AllDates As Boolean = True, Big As Boolean
            Dim Other As Type = Nothing
            For Each V In Rows
                Dim O = V(I)
                If O Is Nothing OrElse IsDBNull(O) Then Continue For
                If TypeOf O Is Long OrElse TypeOf O Is Integer Then
                    HasInt = True : AllDates = False
                    If CLng(O) > Integer.MaxValue OrElse CLng(O) < Integer.MinValue Then Big = True
                ElseIf TypeOf O Is Double Then
                    HasReal = True : AllDates = False
                ElseIf TypeOf O Is String Then
                    HasText = True
                    If Not IsDateText(O) Then AllDates = False
                Else
                    HasOther = True : AllDates = False : Other = O.GetType()
                End If
            Next
            If HasText Then Return If(AllDates AndAlso Not (HasInt OrElse HasReal OrElse HasOther), GetType(Date), GetType(String))
            If HasOther Then Return If(HasInt OrElse HasReal, GetType(Object), Other)
            If HasReal Then Return GetType(Double)
            If HasInt Then Return If(Big, GetType(Long), GetType(Integer))
            Return GetType(Object)
        End Function

        Private Function ToType(O As Object, T As Type) As Object
            If O Is Nothing OrElse IsDBNull(O) Then Return DBNull.Value
            If T Is GetType(Object) OrElse O.GetType() Is T Then Return O
            If T Is GetType(Date) Then
                If TypeOf O Is String Then Return ParseDate(CStr(O))
                Return Convert.ToDateTime(O, CultureInfo.InvariantCulture)
            End If
            If T Is GetType(Boolean) Then
                If TypeOf O Is String Then Return CBool(O)
                Return Convert.ToDouble(O, CultureInfo.InvariantCulture) <> 0
            End If
            If T Is GetType(String) Then
                If TypeOf O Is Double Then Return CDbl(O).ToString(CultureInfo.InvariantCulture)
                If TypeOf O Is Date Then Return CDate(O).ToString(DateFormat, CultureInfo.InvariantCulture)
                Return Convert.ToString(O, CultureInfo.InvariantCulture)
            End If
            If TypeOf O Is Boolean Then O = If(CBool(O), -1, 0)
            If TypeOf O Is Date Then O = CDate(O).ToOADate()
            If TypeOf O Is String Then O = Double.Parse(CStr(O), CultureInfo.InvariantCulture)
            If T Is GetType(Byte) OrElse T Is GetType(Short) OrElse T Is GetType(Integer) OrElse T Is GetType(Long) Then O = Math.Round(Convert.ToDouble(O, CultureInfo.InvariantCulture), MidpointRounding.ToEven)
            Return Convert.ChangeType(O, T, CultureInfo.InvariantCulture)
        End Function

        Function AsDate(O As Object) As Object
            If O Is Nothing OrElse IsDBNull(O) Then Return Nothing
            If TypeOf O Is String Then Return ParseDate(CStr(O))
            If TypeOf O Is Date Then Return O
            Return Date.FromOADate(Convert.ToDouble(O, CultureInfo.InvariantCulture))
        End Function
    End Module

    ' Jet's functions that SQLite lacks, registered with every connection. Null in, Null out.
    <SqliteFunction(Name:="Year", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FnYear : Inherits SqliteFunction
        Public Overrides Function Invoke(A() As Object) As Object
            Dim D = AsDate(A(0))
            Return If(D Is Nothing, DBNull.Value, CObj(CLng(CDate(D).Year)))
        End Function
    End Class

    <SqliteFunction(Name:="Month", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FnMonth : Inherits SqliteFunction
        Public Overrides Function Invoke(A() As Object) As Object
            Dim D = AsDate(A(0))
            Return If(D Is Nothing, DBNull.Value, CObj(CLng(CDate(D).Month)))
        End Function
    End Class

    <SqliteFunction(Name:="Day", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FnDay : Inherits SqliteFunction
        Public Overrides Function Invoke(A() As Object) As Object
            Dim D = AsDate(A(0))
            Return If(D Is Nothing, DBNull.Value, CObj(CLng(CDate(D).Day)))
        End Function
    End Class

    <SqliteFunction(Name:="Len", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FnLen : Inherits SqliteFunction
        Public Overrides Function Invoke(A() As Object) As Object
            If A(0) Is Nothing OrElse IsDBNull(A(0)) Then Return DBNull.Value
            Return CLng(JetText(A(0)).Length)
        End Function
    End Class

    ''' <summary>Jet rounds half to even.</summary>
    <SqliteFunction(Name:="JetRound", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnRound : Inherits SqliteFunction
        Public Overrides Function Invoke(A() As Object) As Object
            If A(0) Is Nothing OrElse IsDBNull(A(0)) Then Return DBNull.Value
            Dim N = If(A(1) Is Nothing OrElse IsDBNull(A(1)), 0, Convert.ToInt32(A(1)))
            Return Math.Round(Convert.ToDouble(A(0), CultureInfo.InvariantCulture), N, MidpointRounding.ToEven)
        End Function
    End Class

    ''' <summary>Jet's &amp;: text of both sides, Null as empty; Null only when both are Null.</summary>
    <SqliteFunction(Name:="JetConcat", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnConcat : Inherits SqliteFunction
        Public Overrides Function Invoke(A() As Object) As Object
            Dim N0 = A(0) Is Nothing OrElse IsDBNull(A(0)), N1 = A(1) Is Nothing OrElse IsDBNull(A(1))
            If N0 AndAlso N1 Then Return DBNull.Value
            Return If(N0, "", JetText(A(0))) & If(N1, "", JetText(A(1)))
        End Function
    End Class

    Friend Module JetValues
        Function JetText(O As Object) As String
            If TypeOf O Is Double Then Return CDbl(O).ToString(CultureInfo.InvariantCulture)
            Return Convert.ToString(O, CultureInfo.InvariantCulture)
        End Function
    End Module

End Namespace
