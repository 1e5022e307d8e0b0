' SQL Server stand-in for this project: a small TDS server that Mono's System.Data.SqlClient connects to in
' place of Microsoft SQL Server, handing every statement to PostgreSQL through Npgsql. PostgreSQL does the
' SQL work, the types and the logins (a login is a PostgreSQL role); every Initial Catalog maps to its one
' database. Settings: arguments [host [port]] or TDS_HOST/TDS_PORT (default 127.0.0.1 1433); PG_CONN, the
' Npgsql connection string without user and password (default Host=127.0.0.1;Port=5433;Database=studkq);
' STUDKQ_SQL, the script loaded when the database holds no tables yet (default src/studkq.sql).
Module Main
    Public PgConn As String, Script As String, Trace As Boolean

    Sub Main(args As String())
        Dim env = Function(n As String, d As String) If(Environment.GetEnvironmentVariable(n), d)
        Dim host = If(args.Length > 0, args(0), env("TDS_HOST", "127.0.0.1"))
        Dim port = CInt(If(args.Length > 1, args(1), env("TDS_PORT", "1433")))
        PgConn = env("PG_CONN", "Host=127.0.0.1;Port=5433;Database=studkq")
        Script = env("STUDKQ_SQL", Path.Combine(AppContext.BaseDirectory, "../../../../../src/studkq.sql"))
        Trace = env("TDS_TRACE", "") <> ""
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim l As New TcpListener(If(host = "localhost", IPAddress.Loopback, IPAddress.Parse(host)), port)
        l.Start()
        Log("SQL Server stand-in listening on " & host & ":" & port & ", PostgreSQL at " & PgConn)
        Do
            Dim c = l.AcceptTcpClient()
            Dim th As New Threading.Thread(Sub() Call New Session().Run(c)) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub

    Sub Log(s As String)
        Console.WriteLine(DateTime.Now.ToString("HH:mm:ss ") & s)
    End Sub
End Module

' One client connection and the PostgreSQL connection that its login opened.
Class Session
    Dim Wire As New Packets, Pg As NpgsqlConnection, InTran As Boolean, Tran As Long
    Dim FmtOnly As Boolean, Browse As Boolean
    Shared Loaded As Boolean, TranIds As Long

    Sub Run(client As TcpClient)
        Try
            client.NoDelay = True : Wire.NetStream = client.GetStream()
            If Not Login() Then Return
            Do
                Dim type As Byte, status As Byte, m = Wire.Read(type, status)
                If m Is Nothing Then Exit Do
                If Trace Then Log("request type " & type & ", status " & status & If(InTran, ", in transaction", ""))
                Dim o As New Tokens
                If (status And &H18) <> 0 Then ' reset connection: end what the pooled connection left open
                    ' On a connection reset, only FMTONLY and browse mode are cleared, and an open
                    ' transaction is rolled back only for a plain reset (bit 8). SQL Server also
                    ' restores the session's other settings and drops its temporary objects.
                    FmtOnly = False : Browse = False
                    If (status And 8) <> 0 AndAlso InTran Then Exec("ROLLBACK") : InTran = False
                    o.EnvBin(18, {}, {})
                End If
                Select Case type
                    Case 1
                        Dim r = PayloadReader.AfterHeaders(m)
                        Batch(o, r.Str((m.Length - r.Pos) \ 2), Nothing, &HFD)
                    Case 3 : Rpc(o, PayloadReader.AfterHeaders(m))
                    Case 14 : TranManager(o, PayloadReader.AfterHeaders(m))
                    Case 6 : o.Done(&HFD, &H20, 0, 0) ' attention
                    Case Else : o.Err(50000, 16, "request type " & type & " is not supported") : o.Done(&HFD, 2, 0, 0)
                End Select
                Wire.Send(4, o.Final())
            Loop
        Catch ex As Exception
            Log("connection ended: " & ex.Message)
        Finally
            If Pg IsNot Nothing Then Pg.Dispose()
            client.Dispose()
        End Try
    End Sub

    Function Login() As Boolean
        Dim type As Byte, status As Byte, m = Wire.Read(type, status)
        If m IsNot Nothing AndAlso type = &H12 Then
            ' PRELOGIN: version, encryption not supported (so no TLS), instance, thread id, no MARS.
            Wire.Send(4, {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                       12, 0, 0, 0, 0, 0, 2, 0, 0})
            m = Wire.Read(type, status)
        End If
        If m Is Nothing OrElse type <> &H10 Then Return False
        Dim f = Function(at As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2)
        Dim user = f(40), db = f(68), po = BitConverter.ToUInt16(m, 44), pb(BitConverter.ToUInt16(m, 46) * 2 - 1) As Byte
        For i = 0 To pb.Length - 1 ' LOGIN7 password: each byte xor A5 with its nibbles swapped
            Dim x = m(po + i) Xor &HA5
            pb(i) = CByte(((x << 4) And &HF0) Or (x >> 4))
        Next
        Dim o As New Tokens
        Try
            Dim cs As New NpgsqlConnectionStringBuilder(PgConn) With {.Username = user, .Password = Encoding.Unicode.GetString(pb), .Pooling = False, .IncludeErrorDetail = True}
            Pg = New NpgsqlConnection(cs.ConnectionString) : Pg.Open()
        Catch ex As Exception
            Log("login failed for " & user & ": " & ex.Message)
            o.Err(18456, 14, "Login failed for user '" & user & "'.") : o.Done(&HFD, 2, 0, 0)
            Wire.Send(4, o.Final())
            Return False
        End Try
        LoadScript()
        o.EnvStr(1, If(db = "", "master", db), "master") : o.Collate() : o.EnvStr(2, "us_english", "")
        ' The version sent in the login acknowledgement is PostgreSQL's, not a SQL Server build
        ' number.
        o.LoginAck("SQL Server stand-in on PostgreSQL", Pg.PostgreSqlVersion)
        Dim size = BitConverter.ToInt32(m, 8)
        If size < 512 OrElse size > 32767 Then size = 4096
        o.EnvStr(4, CStr(size), "4096") : o.Done(&HFD, 0, 0, 0)
        Wire.Send(4, o.Final())
        Wire.Size = size
        Log("login " & user & " to " & db)
        Return True
    End Function

    ' The studkq database, loaded from its script when it holds no tables yet.
    Sub LoadScript()
        SyncLock GetType(Session)
            If Loaded Then Return
            Using c As New NpgsqlCommand("select count(*) from pg_tables where schemaname = 'public'", Pg)
                If CLng(c.ExecuteScalar()) = 0 AndAlso File.Exists(Script) Then
                    Exec("BEGIN")
                    For Each s In Stmt.Split(File.ReadAllText(Script))
                        Exec(s.Translate(Nothing))
                    Next
                    Exec("COMMIT")
                    Log("loaded " & Script)
                End If
            End Using
            Loaded = True
        End SyncLock
    End Sub

    Sub Exec(sql As String)
        Using c As New NpgsqlCommand(sql, Pg)
            c.ExecuteNonQuery()
        End Using
    End Sub

    ' RPC: sp_executesql with its statement, its declarations and the parameter values.
    Sub Rpc(o As Tokens, r As PayloadReader)
        Dim n = r.U16(), proc = If(n = &HFFFF, "#" & r.U16(), r.Str(n))
        r.U16()
        Dim names As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase), vals As New List(Of NpgsqlParameter)
        Try
            While r.Pos < r.Payload.Length AndAlso r.Payload(r.Pos) <> &H80 AndAlso r.Payload(r.Pos) <> &HFF
                Dim name = r.Str(r.U8()), t As NpgsqlTypes.NpgsqlDbType
                r.U8()
                Dim v = r.Value(t)
                vals.Add(New NpgsqlParameter With {.Value = v, .NpgsqlDbType = t})
                If vals.Count > 2 Then names(name) = vals.Count - 2
            End While
        Catch ex As NotSupportedException
            o.Err(8016, 16, ex.Message) : o.Done(&HFE, 2, 0, 0)
            Return
        End Try
        ' Only sp_executesql, by name or by procedure id 10, is run. Any other procedure gets
        ' error 2812 even if it exists in the database, where SQL Server would execute it.
        If proc = "#10" OrElse proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Batch(o, vals(0).Value, names, &HFF, vals.Skip(2).ToList())
            o.Writer.Write(CByte(&H79)) : o.Writer.Write(0) ' RETURNSTATUS
        Else
            o.Err(2812, 16, "Could not find stored procedure '" & proc & "'.")
        End If
        o.Done(&HFE, If(o.Failed, 2, 0), 0, 0)
    End Sub

    Sub Batch(o As Tokens, sql As String, names As Dictionary(Of String, Integer), doneTok As Byte, Optional vals As List(Of NpgsqlParameter) = Nothing)
        Dim stmts = Stmt.Split(sql)
        If stmts.Count = 0 Then o.Done(doneTok, 0, 0, 0)
        For Each s In stmts
            Statement(o, s, names, vals, doneTok)
        Next
    End Sub

    Sub Statement(o As Tokens, s As Stmt, names As Dictionary(Of String, Integer), vals As List(Of NpgsqlParameter), doneTok As Byte)
        Dim opt = s.SetOption
        If opt IsNot Nothing Then
            If opt = "fmtonly" Then FmtOnly = s.Word(2) = "on"
            If opt = "no_browsetable" Then Browse = s.Word(2) = "on"
            ' Apart from fmtonly and no_browsetable, any option that SetOption reports is only
            ' acknowledged with DONE and has no effect, unlike SQL Server, which applies it.
            o.Done(doneTok, 1, 0, 0)
            Return
        End If
        Dim sql = s.Translate(names)
        If Trace Then Log("sql: " & sql)
        If InTran Then Exec("SAVEPOINT tds_statement")
        Try
            Dim bc As New NpgsqlBatchCommand(sql), rows As New Tokens, cols As List(Of ResultColumn) = Nothing, count = 0L
            If vals IsNot Nothing Then
                For Each v In vals
                    bc.Parameters.Add(New NpgsqlParameter With {.Value = v.Value, .NpgsqlDbType = v.NpgsqlDbType})
                Next
            End If
            Using b As New NpgsqlBatch(Pg)
                b.BatchCommands.Add(bc)
                Using rd = b.ExecuteReader(If(FmtOnly, CommandBehavior.SchemaOnly, CommandBehavior.Default))
                    If rd.FieldCount > 0 Then
                        cols = rd.GetColumnSchema().Select(Function(c) New ResultColumn(c)).ToList()
                        While rd.Read()
                            rows.Row(cols, rd) : count += 1
                        End While
                    End If
                End Using
            End Using
            If cols IsNot Nothing Then
                For Each c In cols
                    If c.Name = "?column?" Then c.Name = ""
                    If s.Names.ContainsKey(c.Name) Then c.Name = s.Names(c.Name)
                Next
                Dim tables = If(Browse, BrowseInfo(cols), Nothing)
                o.ColMetadata(cols)
                If tables IsNot Nothing Then o.BrowseInfo(cols, tables)
                rows.Buffer.WriteTo(o.Buffer)
            End If
            Dim cmd = 0
            Select Case bc.StatementType
                Case Npgsql.StatementType.Select : cmd = &HC1
                Case Npgsql.StatementType.Insert : cmd = &HC3 : count = bc.RecordsAffected
                Case Npgsql.StatementType.Delete : cmd = &HC4 : count = bc.RecordsAffected
                Case Npgsql.StatementType.Update : cmd = &HC5 : count = bc.RecordsAffected
            End Select
            o.Done(doneTok, If(cmd = 0 OrElse FmtOnly, 1, &H11), cmd, count)
        Catch ex As Exception
            Dim pe = TryCast(ex, PostgresException)
            If InTran AndAlso Pg.FullState = ConnectionState.Open Then Exec("ROLLBACK TO SAVEPOINT tds_statement")
            If Pg.FullState <> ConnectionState.Open Then Throw
            If Trace OrElse pe Is Nothing Then Log("error: " & ex.Message)
            If pe Is Nothing Then
                o.Err(50000, 16, ex.Message)
            Else
                o.Err(ErrorNumber(pe.SqlState), 16, pe.MessageText & If(pe.Detail IsNot Nothing, " " & pe.Detail, ""))
            End If
            o.Done(doneTok, 3, 0, 0)
        End Try
    End Sub

    ' SQL Server's numbers for PostgreSQL's error states that the program and SqlClient tell apart.
    Shared Function ErrorNumber(state As String) As Integer
        Select Case state
            Case "23505" : Return 2627 ' unique or primary key violation
            Case "23502" : Return 515
            Case "23503" : Return 547
            Case "42P01" : Return 208
            Case "42703" : Return 207
            Case "42601" : Return 102
            Case "42P07" : Return 2714
            Case "42P04" : Return 1801
            Case "22P02", "22007", "22008" : Return 245
            Case Else : Return 50000
        End Select
    End Function

    ' Browse mode: base table, base column, key, identity and nullability from PostgreSQL's catalog.
    Function BrowseInfo(cols As List(Of ResultColumn)) As List(Of String)
        Dim tables As New List(Of String), oids = cols.Where(Function(c) c.Oid <> 0).Select(Function(c) CLng(c.Oid)).Distinct().ToArray()
        Dim info As New Dictionary(Of String, Object())
        Using c As New NpgsqlCommand("select a.attrelid::int8, a.attnum, c.relname::text, a.attname::text, a.attnotnull, " &
            "a.attidentity <> '' or coalesce(pg_get_expr(d.adbin, d.adrelid) like 'nextval(%', false), coalesce(a.attnum = any(i.indkey), false) " &
            "from pg_attribute a join pg_class c on c.oid = a.attrelid left join pg_attrdef d on d.adrelid = a.attrelid and d.adnum = a.attnum " &
            "left join pg_index i on i.indrelid = a.attrelid and i.indisprimary where a.attnum > 0 and a.attrelid::int8 = any($1)", Pg)
            c.Parameters.Add(New NpgsqlParameter With {.Value = oids})
            Using r = c.ExecuteReader()
                While r.Read()
                    Dim v(6) As Object
                    r.GetValues(v)
                    info(v(0) & "." & v(1)) = v
                End While
            End Using
        End Using
        For Each c In cols
            Dim v As Object() = Nothing
            If Not info.TryGetValue(c.Oid & "." & c.Att, v) Then
                c.Status = 4 : c.Flags = 1 ' an expression
                Continue For
            End If
            If Not tables.Contains(v(2)) Then tables.Add(v(2))
            c.TableNum = tables.IndexOf(v(2)) + 1 : c.Base = v(3)
            c.Flags = If(v(4), 0, 1) Or If(v(5), &H10, 8)
            c.Status = If(v(6), 8, 0) Or If(String.Equals(c.Name, c.Base, StringComparison.OrdinalIgnoreCase), 0, &H20)
        Next
        Return tables
    End Function

    ' Transaction manager requests of SqlConnection.BeginTransaction, Commit and Rollback.
    Sub TranManager(o As Tokens, r As PayloadReader)
        Dim req = r.U16()
        Try
            Select Case req
                Case 5 : Begin(o, r.U8()) : r.Str(r.U8())
                Case 7, 8
                    Dim name = r.Str(r.U8())
                    If req = 8 AndAlso name <> "" Then
                        Exec("ROLLBACK TO SAVEPOINT """ & name & """")
                    Else
                        Exec(If(req = 7, "COMMIT", "ROLLBACK")) : InTran = False
                        o.EnvBin(If(req = 7, 9, 10), {}, BitConverter.GetBytes(Tran))
                    End If
                    If r.Pos < r.Payload.Length AndAlso (r.U8() And 1) = 1 Then Begin(o, r.U8())
                Case 9 : Exec("SAVEPOINT """ & r.Str(r.U8()) & """")
                Case Else : o.Err(50000, 16, "transaction request " & req & " is not supported")
            End Select
        Catch ex As PostgresException
            o.Err(ErrorNumber(ex.SqlState), 16, ex.MessageText)
        End Try
        o.Done(&HFD, If(o.Failed, 2, 0), 0, 0)
    End Sub

    Sub Begin(o As Tokens, iso As Integer)
        ' TDS isolation level 0 (no change) starts READ COMMITTED here instead of keeping the
        ' session's current level. Snapshot (5) runs as REPEATABLE READ, and PostgreSQL itself
        ' treats READ UNCOMMITTED as READ COMMITTED, so no dirty reads happen as they can on SQL
        ' Server.
        Exec("BEGIN ISOLATION LEVEL " & {"READ COMMITTED", "READ UNCOMMITTED", "READ COMMITTED", "REPEATABLE READ", "SERIALIZABLE", "REPEATABLE READ"}(If(iso > 5, 0, iso)))
        InTran = True : Tran = Threading.Interlocked.Increment(TranIds)
        o.EnvBin(8, BitConverter.GetBytes(Tran), {})
    End Sub
End Class
