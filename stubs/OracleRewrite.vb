' Stand-in for the Oracle client library Oracle.ManagedDataAccess (ODP.NET managed): the short list
' of rewrites that turns the Oracle SQL the program sends into PostgreSQL's before OracleCommand
' hands it to PostgreSQL through Npgsql. Literals, quoted names and comments are never rewritten.
Imports System.Text.RegularExpressions

Namespace Oracle.ManagedDataAccess.Client

    ''' <summary>
    ''' Oracle SQL → PostgreSQL SQL (the dictionary views and functions do the rest).
    ''' </summary>
    Public NotInheritable Class OracleRewrite
        Private Const RO As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Private Const NM As String = "(""[^""]*""|[\w$#]+)"
        Private Shared ReadOnly Types As String(,) = {
            {"\bN?VARCHAR2\s*\(\s*(\d+)\s*(?:BYTE|CHAR)?\s*\)", "varchar($1)"}, {"\bN?VARCHAR2\b", "varchar"},
            {"\b(N?CHAR)\s*\(\s*(\d+)\s+(?:BYTE|CHAR)\s*\)", "$1($2)"}, {"\bNUMBER\b", "numeric"},
            {"\bDATE\b", "timestamp(0)"}, {"\bLONG\s+RAW\b|\bBLOB\b|\bRAW\b(\s*\(\s*\d+\s*\))?", "bytea"},
            {"\bN?CLOB\b|\bLONG\b", "text"}, {"\bSYSDATE\b", "localtimestamp(0)"}}

        '*******************************************************************************
        ' 機能：Oracle の SQL 文を PostgreSQL の SQL 文に書き換える
        ' 引数：sql   … Oracle の SQL 文
        '       binds … (out) 指定時、バインド変数名を出現順に格納し、各変数を :p0, :p1 … に置換
        ' 戻値：PostgreSQL の SQL 文
        '*******************************************************************************
        Public Shared Function ToPostgres(sql As String, Optional binds As List(Of String) = Nothing) As String
            Dim m As Match, o As String = Nothing
            ' PL/SQL units are not run: their source is kept in sys.plsql_units
            m = Regex.Match(sql, "^(?:\s+|--[^\n]*|/\*.*?\*/)*(CREATE\s+(?:OR\s+REPLACE\s+)?(TRIGGER|PROCEDURE|FUNCTION|PACKAGE(?:\s+BODY)?)\s+((?:" & NM & "\.)?" & NM & ").*?)\s*(?:\n\s*/)?\s*$", RO)
            ' Oracle compiles a CREATE TRIGGER, PROCEDURE, FUNCTION or PACKAGE and then fires or
            ' runs it; here only the source text is upserted into sys.plsql_units, so nothing is
            ' compiled, checked for errors or ever executed.
            If m.Success Then
                Dim n As String = Unit(m.Groups(3).Value, o)
                Return "INSERT INTO sys.plsql_units(owner,name,type,source) VALUES (" & o & "," & Q(n) & "," & Q(Kind(m.Groups(2).Value)) & "," & Q(m.Groups(1).Value) &
                    ") ON CONFLICT (owner,name,type) DO UPDATE SET source=excluded.source,last_ddl_time=localtimestamp"
            End If

            ' literals and quoted names become tokens, comments go, binds are numbered
            Dim lits As New List(Of String)
            Dim c As String = Regex.Replace(sql, "'(?:[^']|'')*'?|""(?:[^""]|"""")*""?|--[^\n]*|/\*.*?(?:\*/|$)|(?<![:\w$#]):(?![:=])([\w$#]+)",
                Function(t As Match) As String
                    If t.Value.StartsWith("--") Then Return ""
                    If t.Value.StartsWith("/*") Then Return " "
                    If t.Groups(1).Success Then
                        If binds Is Nothing Then Return t.Value
                        binds.Add(t.Groups(1).Value)
                        Return ":p" & (binds.Count - 1)
                    End If
                    lits.Add(t.Value)
                    Return ChrW(1) & (lits.Count - 1) & ChrW(2)
                End Function, RO)
            c = Regex.Replace(Regex.Replace(c, "(\n\s*/)?\s*$", ""), ";\s*$", "").Trim()
            Dim raw As Func(Of String, String) = Function(s) Restore(s, lits, True)

            ' Oracle's EXPLAIN PLAN FOR writes rows into PLAN_TABLE; here PostgreSQL's own EXPLAIN
            ' text goes line by line into a temporary plan_lines table, which is emptied on each
            ' call.
            m = Regex.Match(c, "^EXPLAIN\s+PLAN\s+FOR\s+(.*)$", RO)
            If m.Success Then
                Return "DO $x$DECLARE r record; n int := 0; BEGIN CREATE TEMP TABLE IF NOT EXISTS plan_lines(line int, text text); TRUNCATE plan_lines; " &
                    "FOR r IN EXECUTE " & Q("EXPLAIN " & ToPostgres(raw(m.Groups(1).Value))) & " LOOP n := n + 1; INSERT INTO plan_lines VALUES (n, r.""QUERY PLAN""); END LOOP; END$x$"
            End If
            m = Regex.Match(c, "^DROP\s+(TRIGGER|PROCEDURE|FUNCTION|PACKAGE(?:\s+BODY)?)\s+(\S+)$", RO)
            If m.Success Then
                Dim n As String = Unit(raw(m.Groups(2).Value), o), k As String = Kind(m.Groups(1).Value)
                Return DoX("DELETE FROM sys.plsql_units WHERE owner=" & o & " AND name=" & Q(n) & " AND type" & If(k = "PACKAGE", " IN ('PACKAGE','PACKAGE BODY')", "=" & Q(k)) & "; " & Missing("NOT FOUND", k, n))
            End If
            ' Oracle recompiles the named object; here the statement only checks that the object
            ' is listed in sys.all_objects and raises ORA-04043 or ORA-04080 when it is not.
            m = Regex.Match(c, "^ALTER\s+(PROCEDURE|FUNCTION|PACKAGE|TRIGGER|VIEW)\s+(\S+)\s+COMPILE\b.*$", RO)
            If m.Success Then
                Dim n As String = Unit(raw(m.Groups(2).Value), o), k As String = Kind(m.Groups(1).Value)
                Return DoX(Missing("NOT EXISTS(SELECT 1 FROM sys.all_objects WHERE owner=" & o & " AND object_name=" & Q(n) & " AND object_type=" & Q(k) & ")", k, n))
            End If
            m = Regex.Match(c, "^ALTER\s+INDEX\s+(\S+)\s+(NO)?MONITORING\s+USAGE$", RO)
            If m.Success Then
                Return "SELECT sys.monitoring_usage(" & Q(raw(m.Groups(1).Value)) & "," & If(m.Groups(2).Success, "false", "true") & ")"
            End If
            ' Oracle takes 'sid,serial#' and needs both to match one session; here the serial part
            ' is matched but ignored, and the first number is used as a PostgreSQL backend pid.
            m = Regex.Match(raw(c), "^ALTER\s+SYSTEM\s+KILL\s+SESSION\s+'\s*(\d+)\s*,[^']*'(\s+IMMEDIATE)?$", RO)
            If m.Success Then
                Dim s As String = m.Groups(1).Value
                Return DoX(Raise(s & "=pg_backend_pid()", "0027", "cannot kill current session") & Raise("NOT pg_terminate_backend(" & s & ")", "0030", "User session ID does not exist."))
            End If
            ' synonyms and database links are not resolved: they are kept in sys.synonyms, sys.db_links
            Dim id As Func(Of Group, String) = Function(g) If(g.Success, "sys._id(" & Q(g.Value) & ")", "NULL")
            m = Regex.Match(raw(c), "^CREATE\s+(?:OR\s+REPLACE\s+)?SYNONYM\s+(\S+)\s+FOR\s+([^\s@]+)(?:@(\S+))?$", RO)
            If m.Success Then
                Dim tOwner As String = Nothing, n As String = Unit(m.Groups(1).Value, o), tn As String = Unit(m.Groups(2).Value, tOwner)
                Return "INSERT INTO sys.synonyms(owner,synonym_name,table_owner,table_name,db_link) VALUES (" & o & "," & Q(n) & "," & tOwner & "," & Q(tn) & "," & id(m.Groups(3)) &
                    ") ON CONFLICT (owner,synonym_name) DO UPDATE SET table_owner=excluded.table_owner,table_name=excluded.table_name,db_link=excluded.db_link"
            End If
            ' Oracle keeps the CONNECT TO credentials with the link; here the IDENTIFIED BY
            ' password is matched but not stored, and only the owner, link name, user and USING
            ' string are recorded.
            m = Regex.Match(raw(c), "^CREATE\s+DATABASE\s+LINK\s+(\S+)(?:\s+CONNECT\s+TO\s+(\S+)\s+IDENTIFIED\s+BY\s+\S+)?(?:\s+USING\s+('(?:[^']|'')*'))?$", RO)
            If m.Success Then
                Return "INSERT INTO sys.db_links(owner,db_link,username,host) VALUES (upper(current_user)," & id(m.Groups(1)) & "," & id(m.Groups(2)) & "," & If(m.Groups(3).Success, m.Groups(3).Value, "NULL") & ")"
            End If
            m = Regex.Match(raw(c), "^DROP\s+SYNONYM\s+(\S+)(?:\s+FORCE)?$", RO)
            If m.Success Then
                Dim n As String = Unit(m.Groups(1).Value, o)
                Return DoX("DELETE FROM sys.synonyms WHERE owner=" & o & " AND synonym_name=" & Q(n) & "; " & Raise("NOT FOUND", "1434", "private synonym to be dropped does not exist"))
            End If
            m = Regex.Match(raw(c), "^DROP\s+DATABASE\s+LINK\s+(\S+)$", RO)
            If m.Success Then
                Return DoX("DELETE FROM sys.db_links WHERE owner=upper(current_user) AND db_link=" & id(m.Groups(1)) & "; " & Raise("NOT FOUND", "2024", "database link not found"))
            End If
            ' ALTER INDEX x REBUILD [TABLESPACE t] → REINDEX [(TABLESPACE t)] INDEX x
            m = Regex.Match(c, "^ALTER\s+INDEX\s+(\S+)\s+REBUILD(\s+TABLESPACE\s+\S+)?$", RO)
            If m.Success Then c = "REINDEX " & If(m.Groups(2).Success, "(" & m.Groups(2).Value.Trim() & ") ", "") & "INDEX " & m.Groups(1).Value
            c = Regex.Replace(c, "^ANALYZE\s+TABLE\s+(\S+)\s+(?:COMPUTE|ESTIMATE)\s+STATISTICS\b.*$", "ANALYZE $1", RO)
            m = Regex.Match(c, "^(ALTER\s+USER\s+\S+)\s+ACCOUNT\s+(UN)?LOCK$", RO)
            If m.Success Then c = m.Groups(1).Value & If(m.Groups(2).Success, " LOGIN", " NOLOGIN")
            c = AlterTable(c)

            ' Oracle names with "#" (SERIAL#, USER#) are quoted as PostgreSQL stores them
            c = Regex.Replace(c, "\b[A-Za-z_][\w$]*#[\w$#]*", Function(t) """" & t.Value.ToLowerInvariant() & """")
            For i As Integer = 0 To Types.GetUpperBound(0)
                c = Regex.Replace(c, Types(i, 0), Types(i, 1), RO)
            Next
            ' TABLE(fn(...)) → fn(...)
            Const TB As String = "\bTABLE\s*\((?=\s*[\w$#.]+\s*\()"
            m = Regex.Match(c, TB, RO)
            Do While m.Success
                Dim e As Integer = Close(c, m.Index + m.Length - 1)
                If e < 0 Then Exit Do
                c = c.Substring(0, m.Index) & c.Substring(m.Index + m.Length, e - m.Index - m.Length) & c.Substring(e + 1)
                m = Regex.Match(c, TB, RO)
            Loop
            Return Restore(OuterJoin(SubqueryAlias(c)), lits, False)
        End Function

        ''' <summary>
        ''' Tokens back to their text; a quoted name in upper case is sent in lower case unless raw.
        ''' </summary>
        Private Shared Function Restore(s As String, lits As List(Of String), raw As Boolean) As String
            Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(2),
                Function(t As Match) As String
                    Dim v As String = lits(CInt(t.Groups(1).Value))
                    Return If(Not raw AndAlso v.StartsWith("""") AndAlso v = v.ToUpperInvariant(), v.ToLowerInvariant(), v)
                End Function)
        End Function

        ''' <summary>
        ''' "[owner.]name" of a PL/SQL unit: returns the name (unquoted upper-cased, quoted as written), owner as SQL.
        ''' </summary>
        Private Shared Function Unit(s As String, ByRef owner As String) As String
            Dim m As Match = Regex.Match(s, "^(?:" & NM & "\.)?" & NM & "$")
            Dim id As Func(Of String, String) = Function(x) If(x.StartsWith(""""), x.Trim(""""c), x.ToUpperInvariant())
            owner = If(m.Groups(1).Success, Q(id(m.Groups(1).Value)), "upper(current_user)")
            Return id(If(m.Success, m.Groups(2).Value, s))
        End Function

        Private Shared Function Kind(s As String) As String
            Return Regex.Replace(s.ToUpperInvariant(), "\s+", " ")
        End Function

        Private Shared Function Q(s As String) As String
            Return "'" & s.Replace("'", "''") & "'"
        End Function

        Private Shared Function DoX(body As String) As String
            Return "DO $x$BEGIN " & body & "END$x$"
        End Function

        ''' <summary>
        ''' PL/pgSQL that raises ORA-0nnnn (SQLSTATE "Onnnn", see OracleException) when cond holds.
        ''' </summary>
        Private Shared Function Raise(cond As String, num As String, msg As String) As String
            Return "IF " & cond & " THEN RAISE EXCEPTION " & Q(msg.Replace("%", "%%")) & " USING ERRCODE='O" & num & "'; END IF; "
        End Function

        Private Shared Function Missing(cond As String, kind As String, name As String) As String
            Return If(kind = "TRIGGER", Raise(cond, "4080", "trigger '" & name & "' does not exist"), Raise(cond, "4043", "object " & name & " does not exist"))
        End Function

        ''' <summary>
        ''' Index of the ")" that closes the "(" at open, -1 when none.
        ''' </summary>
        Private Shared Function Close(s As String, open As Integer) As Integer
            Dim lv As Integer = 0
            For i As Integer = open To s.Length - 1
                If s(i) = "("c Then lv += 1
                If s(i) = ")"c Then lv -= 1 : If lv = 0 Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' "FROM|JOIN (SELECT ...)" without an alias gets one (q1, q2 ...): PostgreSQL wants it, Oracle does not.
        ''' </summary>
        Private Shared Function SubqueryAlias(c As String) As String
            Dim rx As New Regex("\b(?:FROM|JOIN)\s*\((?=\s*SELECT\b)", RO), n As Integer = 0
            Dim m As Match = rx.Match(c)
            Do While m.Success
                Dim e As Integer = Close(c, m.Index + m.Length - 1)
                If e < 0 Then Exit Do
                If Not Regex.IsMatch(c.Substring(e + 1), "^\s*(?!(?:WHERE|GROUP|ORDER|HAVING|UNION|INTERSECT|MINUS|EXCEPT|CONNECT|START|ON|JOIN|LEFT|RIGHT|INNER|FULL|CROSS|NATURAL|FETCH|OFFSET|LIMIT|FOR)\b)[\w$#" & ChrW(1) & "]", RO) Then
                    n += 1 : c = c.Insert(e + 1, " q" & n)
                End If
                m = rx.Match(c, m.Index + m.Length)
            Loop
            Return c
        End Function

        ''' <summary>
        ''' Splits on the commas outside parentheses.
        ''' </summary>
        Private Shared Function Split0(s As String) As List(Of String)
            Dim r As New List(Of String), lv As Integer = 0, st As Integer = 0
            For i As Integer = 0 To s.Length - 1
                If s(i) = "("c Then lv += 1
                If s(i) = ")"c Then lv -= 1
                If s(i) = ","c AndAlso lv = 0 Then r.Add(s.Substring(st, i - st).Trim()) : st = i + 1
            Next
            r.Add(s.Substring(st).Trim())
            Return r
        End Function

        ''' <summary>
        ''' ALTER TABLE t ADD (..) / DROP (..) / MODIFY [(]..[)] → PostgreSQL's ADD / DROP COLUMN / ALTER COLUMN list.
        ''' </summary>
        Private Shared Function AlterTable(c As String) As String
            Dim m As Match = Regex.Match(c, "^(ALTER\s+TABLE\s+\S+)\s+(?:(ADD|DROP)\s*\((.*)\)|MODIFY\s*\((.*)\)|MODIFY\s+(.*))$", RO)
            If Not m.Success Then Return c
            Dim r As New List(Of String)
            For Each it As String In Split0(m.Groups(3).Value & m.Groups(4).Value & m.Groups(5).Value)
                If m.Groups(2).Success Then
                    r.Add(m.Groups(2).Value.ToUpperInvariant() & If(m.Groups(2).Value.ToUpperInvariant() = "DROP", " COLUMN ", " ") & it)
                    Continue For
                End If
                Dim f As Match = Regex.Match(it, "^(\S+)\s*(.*?)\s*(?:\bDEFAULT\s+(.*?))?\s*(\bNOT\s+NULL|\bNULL)?$", RO)
                Dim a As String = "ALTER COLUMN " & f.Groups(1).Value
                If f.Groups(2).Value <> "" Then r.Add(a & " TYPE " & f.Groups(2).Value)
                If f.Groups(3).Success Then r.Add(a & " SET DEFAULT " & f.Groups(3).Value)
                If f.Groups(4).Success Then r.Add(a & If(f.Groups(4).Value.Length > 4, " SET NOT NULL", " DROP NOT NULL"))
            Next
            Return m.Groups(1).Value & " " & String.Join(", ", r)
        End Function

        ''' <summary>
        ''' "FROM a A, b B WHERE A.x = B.x(+)" → "FROM a A LEFT JOIN b B ON A.x = B.x WHERE 1=1" (one condition per table).
        ''' </summary>
        Private Shared Function OuterJoin(c As String) As String
            Const ID As String = "([\w$#]+(?:\.[\w$#]+)*)"
            Dim isW As Func(Of Char, Boolean) = Function(ch) Char.IsLetterOrDigit(ch) OrElse "_$#".IndexOf(ch) >= 0
            Dim tail As Func(Of String, String) = Function(s) Regex.Match(s, "([\w$#]+)\s*$").Groups(1).Value
            Do
                ' Oracle accepts (+) in many forms; this loop rewrites only an equality between
                ' two dotted column names whose two tables are listed apart, separated by commas,
                ' in the FROM of the same query level, and it stops at the first (+) condition
                ' that does not fit.
                Dim m As Match = Regex.Match(c, ID & "\s*=\s*" & ID & "\s*\(\+\)|" & ID & "\s*\(\+\)\s*=\s*" & ID, RO)
                If Not m.Success Then Return c
                Dim keep As String = m.Groups(1).Value & m.Groups(4).Value, opt As String = m.Groups(2).Value & m.Groups(3).Value
                Dim lv As Integer = 0, wh As Integer = -1, fr As Integer = -1
                For i As Integer = m.Index - 1 To 0 Step -1
                    If c(i) = ")"c Then lv += 1
                    If c(i) = "("c Then
                        If lv = 0 Then Exit For
                        lv -= 1
                    End If
                    If lv = 0 AndAlso (i = 0 OrElse Not isW(c(i - 1))) Then
                        Dim w As String = Regex.Match(c.Substring(i), "^(WHERE|FROM)\b", RO).Value.ToUpperInvariant()
                        If w = "WHERE" AndAlso wh < 0 Then wh = i
                        If w = "FROM" Then fr = i : Exit For
                    End If
                Next
                If fr < 0 OrElse wh < 0 OrElse keep.IndexOf("."c) < 0 OrElse opt.IndexOf("."c) < 0 Then Return c
                Dim items As List(Of String) = Split0(c.Substring(fr + 4, wh - fr - 4))
                Dim ia As Integer = items.FindIndex(Function(s) String.Equals(tail(s), tail(keep.Substring(0, keep.LastIndexOf("."c))), StringComparison.OrdinalIgnoreCase))
                Dim ib As Integer = items.FindIndex(Function(s) String.Equals(tail(s), tail(opt.Substring(0, opt.LastIndexOf("."c))), StringComparison.OrdinalIgnoreCase))
                If ia < 0 OrElse ib < 0 OrElse ia = ib Then Return c
                Dim j As String = items(ia) & " LEFT JOIN " & items(ib) & " ON " & keep & " = " & opt
                items = items.Where(Function(s, i) i <> ia AndAlso i <> ib).ToList()
                items.Add(j)
                c = c.Substring(0, fr + 4) & " " & String.Join(", ", items) & " " & c.Substring(wh, m.Index - wh) & "1=1" & c.Substring(m.Index + m.Length)
            Loop
        End Function
    End Class
End Namespace
