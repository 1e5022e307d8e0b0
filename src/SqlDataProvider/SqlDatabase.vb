' Wraps SQL Server access for a Windows Forms program. An instance holds a connection string, a
' SELECT text and a table name: getable or getable1 fill the public DataSet from that text, and
' upset writes edits back through commands built from the adapter left by the last fill. The other
' methods each open their own connection, run plain text, stored procedures, statement arrays or
' script batches (several inside a local transaction), and close it before returning; the reader
' methods instead hand the connection to the returned reader. Errors are shown in a message box or
' swallowed, and come back as return values such as -1, 0 or Nothing rather than exceptions.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Namespace SqlDataProvider
Public NotInheritable Class SqlDatabase

    ''' <summary>
    ''' Read by every method that opens a connection, so changing it through ConnectionString
    ''' affects all later calls.
    ''' </summary>
    Private _connectionString As String

    ''' <summary>
    ''' SELECT text used by getable and getable1; it must be set through sqlstrs before either is
    ''' called, because the constructor leaves it empty.
    ''' </summary>
    Dim sqlstr As String

    ''' <summary>
    ''' Name of the DataTable inside ds that the fill methods load and both upset overloads save.
    ''' </summary>
    Dim tablename As String

    ''' <summary>
    ''' Shared by the fill and save methods; filling again under the same table name adds rows to
    ''' the existing table rather than replacing it.
    ''' </summary>
    Public ds As New DataSet

    ''' <summary>
    ''' Replaced on every fill; upset builds its commands from this adapter's SelectCommand, so a
    ''' fill must run before upset.
    ''' </summary>
    Public da As New SqlClient.SqlDataAdapter

    Public tb As New DataTable

    Public bmdata As System.Windows.Forms.BindingManagerBase

    ''' <summary>
    ''' Only the connection string and table name are set here; the SELECT text is assigned
    ''' afterwards through sqlstrs.
    ''' </summary>
    Sub New(ByVal connectionString As String, ByVal tbname As String)

        _connectionString = connectionString

        tablename = tbname

    End Sub



    Public Property ConnectionString() As String
        Get
            Return _connectionString

        End Get
        Set(ByVal Value As String)

            _connectionString = Value

        End Set
    End Property

    Public Property sqlstrs() As String
        Get
            Return sqlstr

        End Get
        Set(ByVal Value As String)

            sqlstr = Value

        End Set
    End Property

    Public Property tablen() As String
        Get
            Return tablename

        End Get
        Set(ByVal Value As String)

            tablename = Value

        End Set
    End Property
    '取出数据库中的数据库到集数据中
    Public Sub getable()
        ' Open sits outside the Try, so a connection failure reaches the caller rather than the
        ' message box.
        Dim conn As New SqlConnection(_connectionString)

        conn.Open()
        ' A SqlException here is shown, and ds is left unchanged.
        Try
            da = New SqlClient.SqlDataAdapter(sqlstr, conn)

            da.Fill(ds, tablename)

        Catch ex As SqlException
            MsgBox(ex.Message)
        Finally

            conn.Close()

        End Try


    End Sub
    '从数据库中取出数据,返回到数据集。
    Public Sub getable1()


        ' Same work as getable, but a failure in Fill is not caught: the connection is closed and
        ' the exception goes on to the caller.
        Dim conn As New SqlConnection(_connectionString)

        conn.Open()
        Try
            da = New SqlClient.SqlDataAdapter(sqlstr, conn)

            da.Fill(ds, tablename)
        Finally
            conn.Close()
        End Try


    End Sub

    '将数据集中的数据保存到数据库中
    Public Sub upset()
        ' SqlCommandBuilder derives DELETE, UPDATE and INSERT from the SELECT of the last fill;
        ' that SELECT must return a primary key or unique column, otherwise building the commands
        ' throws outside the Try.
        Dim Mycmd As New SqlClient.SqlCommandBuilder(da)

        da.DeleteCommand = Mycmd.GetDeleteCommand

        da.UpdateCommand = Mycmd.GetUpdateCommand

        da.InsertCommand = Mycmd.GetInsertCommand()
        Try
            ' Update sends every added, changed and deleted row of the table, each through the
            ' matching generated command.
            da.Update(ds.Tables(tablename))
            MsgBox("保存成功！")
        Catch ex As SqlException
            Mycmd.Dispose()
            MsgBox("保存失败", vbExclamation)
            ' SQL Server reports error 2627 when a primary key or unique constraint is violated,
            ' so duplicates get an extra message.
            If ex.Number = 2627 Then MsgBox("主键字段内容重复，如学籍号或其它什么等，请修改后再保存。" & hcf & "详细见窗口提示")
            Exit Sub
        End Try

        Mycmd.Dispose()

        ' Only after a successful save are all tables taken out of ds, so the next fill starts
        ' empty; after a failure the pending changes stay in place for correction and another try.
        ds.Tables.Clear()
    End Sub
    '将数据集中数据保存到数据库中，带参数，是否提示保存成功。
    Public Sub upset(ByVal xs As Boolean)
        ' Unlike the parameterless overload, the tables stay in ds after saving, and xs decides
        ' whether the success message appears.
        Dim Mycmd As New SqlClient.SqlCommandBuilder(da)

        da.DeleteCommand = Mycmd.GetDeleteCommand

        da.UpdateCommand = Mycmd.GetUpdateCommand

        da.InsertCommand = Mycmd.GetInsertCommand()
        Try
            da.Update(ds.Tables(tablename))
            If xs Then
                MsgBox("保存成功！")
            End If
        Catch ex As SqlException
            Mycmd.Dispose()
            MsgBox("保存失败", vbExclamation)
            If ex.Number = 2627 Then MsgBox("主键字段内容重复，如学籍号等，请修改后再保存。")
            Exit Sub
        End Try

        Mycmd.Dispose()

    End Sub


    'Execute Nonquery

    Private Sub AssignParameters(ByVal cmd As SqlCommand, ByVal cmdParameters As SqlParameter())

        ' Nothing means the command has no parameters, so optional parameters can be passed
        ' straight through.
        If cmdParameters Is Nothing Then Exit Sub


        For Each param As SqlParameter In cmdParameters
            cmd.Parameters.Add(param)
        Next
    End Sub

    ''' <summary>
    ''' Expects the collection filled by DeriveParameters, whose first entry is the return value; a
    ''' procedure with two inputs gives three parameters and needs exactly two values.
    ''' </summary>
    Private Sub AssignParameters(ByVal cmd As SqlCommand, ByVal parameterValues As Object())
        Dim i As Integer
        If cmd.Parameters.Count - 1 <> parameterValues.Length Then
            Throw New ApplicationException("Stored procedure's parameters and parameter values does not match.")
        End If

        For Each prm As SqlParameter In cmd.Parameters
            ' Values are matched in order only to parameters that take input; output and
            ' return-value entries are skipped and keep no value from the array.
            If prm.Direction = ParameterDirection.Output OrElse prm.Direction = ParameterDirection.ReturnValue Then
                Continue For
            End If
            prm.Value = parameterValues(i)
            i += 1
        Next

    End Sub
    '无返回值的执行语句。不带参数的
    Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters As SqlParameter() = Nothing) As Integer


        ' Returns the rows affected, or -1 if anything fails; the error is rolled back and
        ' swallowed without a message.
        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim tran As SqlTransaction = Nothing

        Dim reValue As Integer = -1

        Try

            conn = New SqlConnection(_connectionString)

            com = New SqlCommand(cmd, conn)

            com.CommandType = cmdType


            ' Parameters are attached before the connection opens, because they come from the
            ' caller rather than from the server.
            AssignParameters(com, parameters)


            conn.Open()


            tran = conn.BeginTransaction

            com.Transaction = tran


            reValue = com.ExecuteNonQuery


            tran.Commit()

        Catch ex As Exception

            ' tran stays Nothing when the failure happens before BeginTransaction, so rollback
            ' only runs once a transaction exists.
            If Not tran Is Nothing Then tran.Rollback()


        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()

            If Not com Is Nothing Then com.Dispose()

            If Not tran Is Nothing Then tran.Dispose()

        End Try



        Return reValue


    End Function


    '无返回值的执行语句。带参数套预存过程的
    Function ExecuteNonQuery(ByVal spname As String, ByRef returnValue As Integer, ByVal ParamArray parameterValues As Object()) As Integer

        ' Runs a stored procedure with positional values; returnValue receives the procedure's
        ' RETURN value and is left unchanged on failure, when -1 is returned.
        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim tran As SqlTransaction = Nothing

        Dim reValue As Integer = -1

        Try

            conn = New SqlConnection(_connectionString)

            com = New SqlCommand(spname, conn)

            com.CommandType = CommandType.StoredProcedure

            conn.Open()

            ' DeriveParameters asks the server for the procedure's parameter list and needs an
            ' open connection, which is why Open comes first.
            SqlCommandBuilder.DeriveParameters(com)

            AssignParameters(com, parameterValues)


            tran = conn.BeginTransaction

            com.Transaction = tran


            reValue = com.ExecuteNonQuery

            ' Parameters(0) is the return-value parameter that DeriveParameters puts first.
            returnValue = CInt(com.Parameters(0).Value)

            tran.Commit()


        Catch ex As Exception

            If Not tran Is Nothing Then tran.Rollback()


        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()

            If Not com Is Nothing Then com.Dispose()

            If Not tran Is Nothing Then tran.Dispose()

        End Try


        Return reValue

    End Function


    '执行多语句，无返回值两条语句一起执行
    Function ExecuteNonQuery1(ByVal sqlstr1 As String, ByVal sqlstr2 As String) As Integer

        ' Runs two statements in one transaction, so either both take effect or neither does.
        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim tran As SqlTransaction = Nothing

        Dim reValue1 As Integer = -1
        Dim reValue2 As Integer = -1
        Dim reValue As Integer = -1

        Try

            conn = New SqlConnection(_connectionString)

            conn.Open()

            ' The first statement's command is created after the connection opens and is given the
            ' transaction before it runs.
            com = New SqlCommand(sqlstr1, conn)

            com.CommandType = CommandType.Text

            tran = conn.BeginTransaction

            com.Transaction = tran


            reValue1 = com.ExecuteNonQuery

            com = New SqlCommand(sqlstr2, conn)


            ' A command on a connection with a pending local transaction must carry that
            ' transaction, or SqlClient refuses to run it.
            com.Transaction = tran


            reValue2 = com.ExecuteNonQuery


            tran.Commit()
            ' The result is the sum of the row counts of both statements; it stays -1 when they
            ' were rolled back.
            reValue = reValue1 + reValue2

        Catch ex As Exception
            MsgBox(ex.Message)
            If Not tran Is Nothing Then tran.Rollback()


        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()

            If Not com Is Nothing Then com.Dispose()

            If Not tran Is Nothing Then tran.Dispose()

        End Try

        Return reValue


    End Function


    '执行数组中的所有语句，放在事务中，
    Function ExecuteNonQuery2(ByVal cmdstr() As String) As Integer

        ' Runs every statement in one transaction through a single reused command and adds up
        ' their row counts; statements changing 2 and 3 rows give 5, and an empty array commits
        ' nothing and returns 0.
        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim tran As SqlTransaction = Nothing

        Dim reValue1 As Integer = 0
        Dim reValue As Integer = 0

        Try

            conn = New SqlConnection(_connectionString)

            conn.Open()

            com = New SqlCommand("", conn)


            tran = conn.BeginTransaction

            com.Transaction = tran

            For i As Integer = 0 To cmdstr.Count - 1
                ' Only the text changes between statements; the connection and transaction stay
                ' the same for the whole loop.
                com.CommandText = cmdstr(i)
                reValue1 = com.ExecuteNonQuery()
                reValue = reValue + reValue1
            Next

            tran.Commit()

        Catch ex As Exception
            ' Any failed statement rolls back all the earlier ones, and -1 is returned.
            MsgBox(ex.Message)
            If Not tran Is Nothing Then tran.Rollback()
            reValue = -1


        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()

            If Not com Is Nothing Then com.Dispose()

            If Not tran Is Nothing Then tran.Dispose()

        End Try

        Return reValue

    End Function

    ''' <summary>
    ''' Runs one statement with no transaction and no parameters; it returns the rows affected, or
    ''' -1 after the error is shown.
    ''' </summary>
    Public Function ExecuteNonQuery0(ByVal sqlstr1 As String) As Integer

        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim tran As SqlTransaction = Nothing

        Dim reValue1 As Integer = -1


        Try

            conn = New SqlConnection(_connectionString)

            conn.Open()

            com = New SqlCommand(sqlstr1, conn)

            com.CommandType = CommandType.Text


            reValue1 = com.ExecuteNonQuery


        Catch ex As Exception
            MsgBox(ex.Message)

        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()

            If Not com Is Nothing Then com.Dispose()

        End Try

        Return reValue1

    End Function

    'scalar
    Function Executetran(ByVal cmdstr() As String) As Object

        ' Runs every statement in one transaction through ExecuteScalar and returns the first
        ' column of the first row from the last one; an empty array commits nothing and returns
        ' Nothing.
        Dim conn As SqlConnection = Nothing

        Dim com() As SqlCommand = Nothing

        Dim tran As SqlTransaction = Nothing

        Dim returnValue As Object = Nothing

        Try

            conn = New SqlConnection(_connectionString)

            conn.Open()

            ReDim com(cmdstr.Count - 1)

            tran = conn.BeginTransaction

            For i As Integer = 0 To cmdstr.Count - 1
                com(i) = New SqlCommand(cmdstr(i), conn)

                com(i).CommandType = CommandType.Text

                com(i).Transaction = tran

                ' Each statement overwrites the result, so only the last statement's value is
                ' returned on success.
                returnValue = com(i).ExecuteScalar

            Next

            tran.Commit()


        Catch ex As Exception

            If Not tran Is Nothing Then tran.Rollback()
            MsgBox(ex.Message)

        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()


            For i As Integer = 0 To cmdstr.Count - 1

            Next

            If Not tran Is Nothing Then tran.Dispose()

        End Try
        Return returnValue
    End Function


    '执行返回一数值的语句
    Function ExeScalar(ByVal cmdstr As String) As Integer

        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim returnValue As Integer = 0

        Try

            conn = New SqlConnection(_connectionString)

            conn.Open()

            ' No CommandType is set, so the text runs as a plain statement without transaction or
            ' parameters.
            com = New SqlCommand(cmdstr, conn)

            ' An empty result gives Nothing, which converts to 0; DBNull or an error is shown and
            ' also ends in 0.
            returnValue = CType(com.ExecuteScalar, Integer)

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()
            If Not com Is Nothing Then com.Dispose()
        End Try

        Return returnValue
    End Function

    '带参数的预存过程
    Function ExecuteScalar(ByVal spname As String, ByRef returnValue As Integer, ByVal ParamArray parameterValues As Object()) As Object

        ' Returns the procedure's first column of the first row, or Nothing on failure;
        ' returnValue receives the RETURN value and is left unchanged when the call fails.
        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim tran As SqlTransaction = Nothing

        Dim returnVal As Object = Nothing

        Try

            conn = New SqlConnection(_connectionString)

            com = New SqlCommand(spname, conn)

            com.CommandType = CommandType.StoredProcedure

            conn.Open()

            ' As in the other stored procedure overloads, the parameter list comes from the
            ' server, so the open connection must come first.
            SqlCommandBuilder.DeriveParameters(com)

            AssignParameters(com, parameterValues)


            tran = conn.BeginTransaction

            com.Transaction = tran


            returnVal = com.ExecuteScalar

            ' ExecuteScalar has already closed its reader, so the return-value parameter is filled
            ' by this point.
            returnValue = CType(com.Parameters(0).Value, Integer)

            tran.Commit()


        Catch ex As Exception

            If Not tran Is Nothing Then tran.Rollback()


        Finally

            If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()

            If Not com Is Nothing Then com.Dispose()

            If Not tran Is Nothing Then tran.Dispose()

        End Try

        Return returnVal

    End Function


    'ExecuteReader
    Function ExecuteReader(ByVal cmd As String) As SqlDataReader

        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim reader As SqlDataReader = Nothing

        Try

            conn = New SqlConnection(_connectionString)

            com = New SqlCommand(cmd, conn)

            conn.Open()

            ' CloseConnection ties the connection to the reader; the caller must close the reader
            ' to release it. On failure the connection is closed and Nothing is returned.
            reader = com.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            MsgBox(ex.Message)
            If Not conn Is Nothing Then conn.Close()

        End Try

        Return reader

    End Function

    '带参数的预存过程，返回读取器
    Function ExecuteReader(ByVal spname As String, ByRef returnValue As Integer, ByVal ParamArray parameterValues As Object()) As IDataReader

        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim reader As SqlDataReader = Nothing

        Try

            ' Goes through the ConnectionString property, which returns the same field the other
            ' methods read.
            conn = New SqlConnection(ConnectionString)

            com = New SqlCommand(spname, conn)

            com.CommandType = CommandType.StoredProcedure

            conn.Open()

            SqlCommandBuilder.DeriveParameters(com)

            AssignParameters(com, parameterValues)

            reader = com.ExecuteReader(CommandBehavior.CloseConnection)

            returnValue = CInt(com.Parameters(0).Value)

        Catch ex As Exception
            MsgBox(ex.Message)
            If Not conn Is Nothing Then conn.Close()
        End Try

        Return reader

    End Function

    '填充数据集
    Function FillDataset(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters As SqlParameter() = Nothing) As DataSet

        ' Fill names the result tables Table, Table1 and so on, one for each result set the
        ' command returns.
        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Dim sqlda As SqlDataAdapter = Nothing

        ' The result is never Nothing: on failure the error is shown and an empty DataSet comes
        ' back. Fill opens and closes the connection itself.
        Dim res As New DataSet

        Try

            conn = New SqlConnection(_connectionString)

            com = New SqlCommand(cmd, conn)

            com.CommandType = cmdType

            AssignParameters(com, parameters)

            sqlda = New SqlDataAdapter(com)

            sqlda.Fill(res)

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally

            If Not conn Is Nothing Then conn.Dispose()

            If Not com Is Nothing Then com.Dispose()

            If Not sqlda Is Nothing Then sqlda.Dispose()

        End Try

        Return res

    End Function

    '用给定的命令将数据集保存到数据库中
    Function ExecuteDataset(ByVal insertCmd As SqlCommand, ByVal updateCmd As SqlCommand, ByVal deleteCmd As SqlCommand, ByVal ds As DataSet, ByVal srcTable As String) As Integer

        ' Saves a table through caller-supplied commands and returns the rows changed. Any command
        ' passed as Nothing is left unset, so rows needing it make Update fail.
        Dim conn As SqlConnection = Nothing

        Dim sqlda As SqlDataAdapter = Nothing

        Dim res As Integer = 0

        Try

            ' Update opens and closes this connection itself, so it is never opened here.
            conn = New SqlConnection(_connectionString)

            sqlda = New SqlDataAdapter

            If Not insertCmd Is Nothing Then
                insertCmd.Connection = conn
                sqlda.InsertCommand = insertCmd
            End If

            If Not updateCmd Is Nothing Then
                updateCmd.Connection = conn
                sqlda.UpdateCommand = updateCmd
            End If

            If Not deleteCmd Is Nothing Then
                deleteCmd.Connection = conn
                sqlda.DeleteCommand = deleteCmd
            End If

            ' srcTable must name a table in ds; its added, changed and deleted rows are each sent
            ' through the matching command.
            res = sqlda.Update(ds, srcTable)

        Catch ex As Exception
            MsgBox(ex.Message)
            res = -1

        Finally

            If Not conn Is Nothing Then conn.Dispose()

            ' The caller's commands are disposed here, so they cannot be reused after this call.
            If Not insertCmd Is Nothing Then insertCmd.Dispose()

            If Not updateCmd Is Nothing Then updateCmd.Dispose()

            If Not deleteCmd Is Nothing Then deleteCmd.Dispose()

            If Not sqlda Is Nothing Then sqlda.Dispose()

        End Try

        ' The number of rows changed, or -1 if the update failed.
        Return res

    End Function

    '执行脚本文件，以GO分隔各批语句
    Sub ExecuteScript(ByVal filename As String, Optional ByVal parameters As SqlParameter() = Nothing)

        ' Reads the file line by line and splits it into batches at lines that hold only GO. Each
        ' batch runs on one open connection without a transaction, so a failing batch stops the
        ' rest while earlier batches stay applied.
        Dim fStream As FileStream = Nothing

        Dim sReader As StreamReader = Nothing

        Dim conn As SqlConnection = Nothing

        Dim com As SqlCommand = Nothing

        Try

            fStream = New FileStream(filename, FileMode.Open, FileAccess.Read)

            sReader = New StreamReader(fStream)

            conn = New SqlConnection(ConnectionString)

            com = conn.CreateCommand()

            conn.Open()

            ' The outer loop starts a new batch after each GO line; a GO on the last line ends the
            ' file, so no trailing empty batch runs.
            While Not sReader.EndOfStream

                Dim sb As New StringBuilder

                While Not sReader.EndOfStream

                    Dim s As String = sReader.ReadLine()

                    ' Case and surrounding spaces are ignored, so "  go " splits, while a line
                    ' such as "GO 5" is kept as SQL.
                    If Not String.IsNullOrEmpty(s) AndAlso s.ToUpper.Trim = "GO" Then
                        Exit While
                    End If

                    ' The GO line itself never reaches the batch text, since it ends the inner
                    ' loop before this append.
                    sb.AppendLine(s)

                End While

                com.CommandText = sb.ToString

                com.CommandType = CommandType.Text

                ' The same parameters serve every batch, so the previous batch's are taken off first.
                com.Parameters.Clear()
                AssignParameters(com, parameters)

                ' A file without a final GO still runs its last batch, because the inner loop also
                ' ends at end of file.
                com.ExecuteNonQuery()

            End While

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally

            If Not IsNothing(conn) AndAlso conn.State = ConnectionState.Open Then conn.Close()

            If Not IsNothing(com) Then com.Dispose()

            ' The reader is closed before the stream it wraps.
            If Not IsNothing(sReader) Then sReader.Close()

            If Not IsNothing(fStream) Then fStream.Close()

        End Try

    End Sub

End Class

End Namespace
