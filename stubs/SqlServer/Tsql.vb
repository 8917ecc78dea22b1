' Stands in for Microsoft SQL Server's T-SQL: runs each statement of a batch on MariaDB (sql_mode MSSQL), rewriting
' only what this project's statements use and MariaDB lacks, and doing the system procedures the project calls.
Partial Public Class Session
    Const RX As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
    Const Name As String = "(?:\[((?:[^\]]|\]\])*)\]|([^\s;]+))"  ' [bracketed name] or plain name

    Sub RunBatch(sql As String, pars As Dictionary(Of String, Object), Optional finalTok As Byte = &HFD)
        Log("spid " & Spid & " [" & Db & "]: " & sql)
        Dim ok = True
        For Each st In SplitTop(sql, ";"c)
            If st.Trim() <> "" Then ok = Guard(Sub() Exec(st.Trim(), pars))
            If Not ok Then Exit For
        Next
        Done(finalTok, If(ok, 0, 2), 0, 0)
    End Sub

    Function Guard(a As Action) As Boolean
        Try
            a()
            Return True
        Catch ex As Exception
            ErrorToken(ex, 50000)
            Return False
        End Try
    End Function

    Shared Function NameOf2(m As Match, g As Integer) As String
        Return If(m.Groups(g).Success, m.Groups(g).Value.Replace("]]", "]"), m.Groups(g + 1).Value)
    End Function

    Sub Exec(st As String, pars As Dictionary(Of String, Object))
        ' The install helper's SQL Server Agent start-up procedure: the agent is a host service here.
        If Regex.IsMatch(st, "AutoStart_SQLAgent", RX) Then Return
        ' Server options (sp_configure) are the host's here, so RECONFIGURE has nothing to apply.
        If Regex.IsMatch(st, "^reconfigure$", RX) Then Return
        Dim m = Regex.Match(st, "^use\s+" & Name & "$", RX)
        If m.Success Then
            Dim db2 = NameOf2(m, 1)
            Admin("USE " & Q(db2)) : EnvString(1, db2, Db) : Db = db2
            Return
        End If
        m = Regex.Match(st, "^if\s+exists\s*\(", RX)
        If m.Success Then
            Dim e = Closing(st, m.Length - 1)
            If CInt(Scalar("SELECT EXISTS(" & Rewrite(st.Substring(m.Length, e - m.Length)) & ")", pars)) = 1 Then Exec(st.Substring(e + 1).Trim(), pars)
            Return
        End If
        m = Regex.Match(st, "^if\s+db_id\s*\(\s*(@\w+)\s*\)\s+is\s+null\s+(.+)$", RX)
        If m.Success Then
            If CLng(Scalar("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = " & m.Groups(1).Value, pars)) = 0 Then Exec(m.Groups(2).Value, pars)
            Return
        End If
        m = Regex.Match(st, "^(BACKUP|RESTORE)\s+DATABASE\s+" & Name & "\s+(TO|FROM)\s+DISK\s*=\s*N?'((?:[^']|'')*)'", RX)
        If m.Success Then
            ' The backup file is a mariadb-dump script. Its path is taken as given, relative to this program's working folder,
            ' as the program itself sees C:\x\y.BAK under Mono (a file of that name in its working folder).
            Dim db2 = NameOf2(m, 2), f = m.Groups(5).Value.Replace("''", "'")
            If m.Groups(1).Value.ToUpper() = "BACKUP" Then
                RunTool("mariadb-dump", "--routines """ & db2 & """", Nothing, f)
            Else
                If Not File.Exists(f) Then Throw New Exception("Cannot open backup device '" & f & "'.")
                Admin("DROP DATABASE IF EXISTS " & Q(db2)) : Admin("CREATE DATABASE " & Q(db2))
                RunTool("mariadb", """" & db2 & """", f, Nothing)
            End If
            Return
        End If
        m = Regex.Match(st, "^exec(?:ute)?\s+([\w\.\[\]]+)\s*(.*)$", RX)
        If m.Success Then
            CallProc(m.Groups(1).Value, ParseArgs(m.Groups(2).Value, pars))
            Return
        End If
        Query(Rewrite(st), pars)
    End Sub

    Function Rewrite(sql As String) As String
        sql = Regex.Replace(sql, "(\[dbo\]|\bdbo)\s*\.", "", RX)                 ' [dbo].x, master.dbo.x
        sql = Regex.Replace(sql, "(\w|\])\.\.(\w|\[)", "$1.$2")                  ' master..x
        ' ISNULL(x,'')='' keeps x's type in T-SQL (0='' is true for a number); IFNULL(0,'') would give '0'.
        sql = Regex.Replace(sql, "\bISNULL\s*\(\s*([\w\.\[\]]+)\s*,\s*''\s*\)\s*=\s*''", "($1 IS NULL OR $1='')", RX)
        sql = Regex.Replace(sql, "\bISNULL\s*\(", "IFNULL(", RX)
        sql = Regex.Replace(sql, "\bdatediff\s*\(\s*(n|mi|minute)\s*,", "TIMESTAMPDIFF(MINUTE,", RX)
        sql = Regex.Replace(sql, "'(\d{1,2})[-/](\d{1,2})[-/](\d{4})'", "'$3-$1-$2'")  ' '01-01-2000', '12/15/2026'
        ' MariaDB reads \ in a string as an escape, T-SQL as itself.
        sql = Regex.Replace(sql, "'(?:[^']|'')*'", Function(m) m.Value.Replace("\", "\\"))
        sql = Regex.Replace(sql, "\bdb_name\s*\(\s*dbid\s*\)", "dbname", RX)
        If Regex.IsMatch(sql, "\bmaster\.sysprocesses\b", RX) Then
            ' The client connections this stand-in serves, with their host names and databases.
            Dim t As New StringBuilder("(SELECT 1 AS spid, '' AS hostname, 'master' AS dbname")
            SyncLock All
                For Each x In All : t.Append(" UNION ALL SELECT " & x.Spid & ", '" & x.Host.Replace("'", "''") & "', '" & x.Db.Replace("'", "''") & "'") : Next
            End SyncLock
            sql = Regex.Replace(sql, "\bmaster\.sysprocesses\b", t.ToString() & ") AS sysprocesses", RX)
        End If
        Return sql
    End Function

    Sub CallProc(procName As String, args As List(Of Arg))
        Dim p = Regex.Replace(procName, "^.*\.", "").Trim("["c, "]"c).ToLowerInvariant()
        Dim d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each a In args.Where(Function(x) x.Name <> "") : d(a.Name) = a.Value : Next
        Select Case p
            Case "sp_helpdb"
                Query("SELECT SCHEMA_NAME AS name FROM information_schema.SCHEMATA WHERE SCHEMA_NAME NOT IN " &
                      "('mysql','information_schema','performance_schema','sys') ORDER BY 1", d)
            Case "sp_attach_db"  ' a new database from the schema script that ships with the program
                Dim db2 As String = If(d.ContainsKey("@dbname"), d("@dbname"), args(0).Value)
                Admin("CREATE DATABASE " & Q(db2))
                Try  ' the script is cut at lines holding only GO, each piece one command
                    Using c As New MySqlConnection(MyConn & ";Database=" & db2)
                        c.Open()
                        Call New MySqlCommand("SET sql_mode='MSSQL'", c).ExecuteNonQuery()
                        For Each piece In Regex.Split(File.ReadAllText(SchemaFile), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                            If piece.Trim() <> "" Then Call New MySqlCommand(piece, c).ExecuteNonQuery()
                        Next
                    End Using
                Catch
                    Admin("DROP DATABASE " & Q(db2))
                    Throw
                End Try
            Case "sp_detach_db" : Admin("DROP DATABASE " & Q(If(d.ContainsKey("@dbname"), d("@dbname"), args(0).Value)))
            ' SQL Server Agent's jobs are kept in msdb.sysjobs; the agent itself (running them) is a host service.
            Case "sp_add_job" : Query("INSERT INTO msdb.sysjobs (name, enabled) VALUES (@job_name, IFNULL(@enabled, 1))", d)
            Case "sp_add_jobstep" : Query("UPDATE msdb.sysjobs SET step_name=@step_name, command=@command, database_name=@database_name WHERE name=@job_name", d)
            Case "sp_add_jobschedule"
                d("@schedule") = String.Join(", ", args.Select(Function(a) a.Name & "=" & a.Value))
                Query("UPDATE msdb.sysjobs SET schedule=@schedule WHERE name=@job_name", d)
            Case "sp_delete_job" : Query("DELETE FROM msdb.sysjobs WHERE name=@job_name", d)
            Case "sp_help_job"
                Query("SELECT name AS Name, enabled, step_name, command, database_name, schedule, last_run_date, last_run_time, " &
                      "next_run_date, next_run_time, last_run_outcome FROM msdb.sysjobs ORDER BY name", d)
            Case "sp_add_jobserver", "sp_defaultlanguage", "sp_configure", "sp_procoption"
            Case Else : CallUserProc(p, args)
        End Select
    End Sub

    ' CALL of a MariaDB procedure: arguments by name (@x goes to parameter x) or by position; OUT/INOUT through user variables.
    Sub CallUserProc(p As String, args As List(Of Arg))
        Dim ps As New List(Of String())
        Using c As New MySqlCommand("SELECT PARAMETER_NAME, PARAMETER_MODE FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA=DATABASE() " &
                                    "AND SPECIFIC_NAME=@p AND ROUTINE_TYPE='PROCEDURE' ORDER BY ORDINAL_POSITION", my)
            c.Parameters.AddWithValue("@p", p)
            Using r = c.ExecuteReader()
                While r.Read() : ps.Add({r.GetString(0), r.GetString(1)}) : End While
            End Using
        End Using
        Dim vals As New Dictionary(Of String, Object), names As New List(Of String), outs As New List(Of Integer), given(ps.Count - 1) As Arg
        For k = 0 To ps.Count - 1
            Dim pname = "@" & ps(k)(0)
            given(k) = args.FirstOrDefault(Function(x) String.Equals(x.Name, pname, StringComparison.OrdinalIgnoreCase))
            If given(k) Is Nothing AndAlso k < args.Count AndAlso args(k).Name = "" Then given(k) = args(k)
            vals("@_a" & k) = If(given(k) Is Nothing, DBNull.Value, given(k).Value)
            If ps(k)(1) = "IN" Then
                names.Add("@_a" & k)
            Else
                Query("SET @_o" & k & " = @_a" & k, vals, False) : names.Add("@_o" & k) : outs.Add(k)
            End If
        Next
        Query("CALL " & Q(p) & "(" & String.Join(", ", names) & ")", vals)
        If outs.Count = 0 Then Return
        Using c As New MySqlCommand("SELECT " & String.Join(", ", outs.Select(Function(k) "@_o" & k)), my)
            Using r = c.ExecuteReader()
                r.Read()
                For j = 0 To outs.Count - 1
                    If given(outs(j)) IsNot Nothing Then given(outs(j)).Value = r.GetValue(j)
                Next
            End Using
        End Using
    End Sub

    ' EXEC arguments: @name = value or value; values are 'text', N'text', numbers, NULL or @parameters.
    Shared Function ParseArgs(text As String, pars As Dictionary(Of String, Object)) As List(Of Arg)
        Dim l As New List(Of Arg)
        For Each piece In SplitTop(text, ","c)
            Dim m = Regex.Match(piece, "^\s*(?:(@\w+)\s*=\s*)?(.*?)\s*(OUTPUT|OUT)?\s*$", RX)
            If m.Groups(2).Value = "" Then Continue For
            Dim v As Object = m.Groups(2).Value, sm = Regex.Match(v, "^N?'(.*)'$", RX)
            If sm.Success Then
                v = sm.Groups(1).Value.Replace("''", "'")
            ElseIf v.StartsWith("@") Then
                v = If(pars.ContainsKey(v), pars(v), DBNull.Value)
            ElseIf v.ToUpper() = "NULL" Then
                v = DBNull.Value
            ElseIf IsNumeric(v) Then
                v = CDec(v)
            End If
            l.Add(New Arg With {.Name = m.Groups(1).Value, .Value = v})
        Next
        Return l
    End Function

    ' Splits at sep where it stands outside 'strings', [names], "names" and -- comments.
    Shared Function SplitTop(s As String, sep As Char) As List(Of String)
        Dim l As New List(Of String), start = 0, k = 0
        While k < s.Length
            k = SkipQuoted(s, k)
            If k < s.Length AndAlso s(k) = sep Then l.Add(s.Substring(start, k - start)) : start = k + 1
            k += 1
        End While
        l.Add(s.Substring(Math.Min(start, s.Length)))
        Return l
    End Function

    ' From an opening character at k: the index of the last character of the quoted part, or k itself.
    Shared Function SkipQuoted(s As String, k As Integer) As Integer
        Dim close As Char
        Select Case s(k)
            Case "'"c : close = "'"c
            Case "["c : close = "]"c
            Case """"c : close = """"c
            Case "-"c
                If k + 1 < s.Length AndAlso s(k + 1) = "-"c Then
                    Dim e = s.IndexOf(vbLf, k)
                    Return If(e < 0, s.Length - 1, e)
                End If
                Return k
            Case Else : Return k
        End Select
        Dim j = s.IndexOf(close, k + 1)
        Return If(j < 0, s.Length - 1, j)  ' a doubled '' or ]] is two quoted parts in a row
    End Function

    Shared Function Closing(s As String, open As Integer) As Integer
        Dim depth = 0, k = open
        While k < s.Length
            k = SkipQuoted(s, k)
            If s(k) = "("c Then depth += 1
            If s(k) = ")"c Then depth -= 1 : If depth = 0 Then Return k
            k += 1
        End While
        Throw New Exception("Incorrect syntax near '('.")
    End Function

    Shared Function Q(n As String) As String
        Return "`" & n.Replace("`", "``") & "`"
    End Function

    Sub Admin(sql As String)
        Call New MySqlCommand(sql, my).ExecuteNonQuery()
    End Sub

    Function Scalar(sql As String, pars As Dictionary(Of String, Object)) As Object
        Using c As New MySqlCommand(sql, my)
            For Each kv In pars : c.Parameters.AddWithValue(kv.Key, kv.Value) : Next
            Return c.ExecuteScalar()
        End Using
    End Function

    ' Runs one statement; each result set goes back as a TDS result, a statement without one as its row count.
    Sub Query(sql As String, pars As Dictionary(Of String, Object), Optional reply As Boolean = True)
        Log("  -> " & sql)
        Using c As New MySqlCommand(sql, my)
            For Each kv In pars : c.Parameters.AddWithValue(kv.Key, kv.Value) : Next
            Using r = c.ExecuteReader()
                Do
                    If r.FieldCount > 0 AndAlso reply Then SendResult(r)
                Loop While r.NextResult()
                If r.RecordsAffected >= 0 AndAlso reply Then Done(doneTok, &H11, 0, r.RecordsAffected)
            End Using
        End Using
    End Sub
End Class
