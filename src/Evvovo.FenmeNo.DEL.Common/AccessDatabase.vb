Imports System.Data.SqlClient
Imports System.Data.Common
Imports Evvovo.FenmeNo.DAL.Data

Public Class AccessDatabase
    ''2009-05-11新增
    ''' <summary>
    ''' 数据库连接事务
    ''' 日期:2009-05-11
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared g_transaction As DbTransaction

    ''' <summary>
    ''' Number of queued statements, which is also the highest used index of Tasks. The count, Tasks
    ''' and IsTransaction are shared by every caller in the process.
    ''' </summary>
    Private Shared CurrentTaskCount As Integer
    Private Shared Tasks() As String

    ''' <summary>
    ''' While True, ExecuteUpdateSQL and ExecuteNonQuery(String) queue statements instead of running
    ''' them.
    ''' </summary>
    Public Shared IsTransaction As Boolean
#Region "2015-06-15修改"
    ''' <summary>
    ''' This property always returns "sql", so every Select Case on it takes the "sql" branch. As a
    ''' result every statement that goes through these helpers is passed to ReplaceSpecialSymbol.
    ''' </summary>
    Public Shared ReadOnly Property DatabaseType() As String
        Get
            Return "sql"
        End Get
    End Property
    Public Shared Sub ExcuteReduceTransIsolation()


    End Sub
#End Region
#Region "<<<<<修改全局事务 2011-02-21 >>>>>"
    ''' <summary>
    ''' 开始一个事务连接
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub StartGlobalTransaction()
        ' The connection is opened here and is held only as g_transaction.Connection. Because the
        ' field is shared, this is one transaction for the whole process, and a second start
        ' replaces the reference to the first.
        Dim con As DbConnection = CreateConnection()
        con.Open()
        g_transaction = con.BeginTransaction
    End Sub

    ''' <summary>
    ''' 提交事务
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CommitGlobalTransaction()
        ' A transaction must be open. With g_transaction Nothing this call throws. Clearing the
        ' field afterwards sends the one-argument helpers back to running outside any transaction.
        Dim con As DbConnection = g_transaction.Connection
        g_transaction.Commit()
        con.Close()
        g_transaction = Nothing
    End Sub

    ''' <summary>
    ''' 回滚事务
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub RollbackGlobalTransaction()
        ' Same precondition as the commit: a transaction must have been started.
        Dim con As DbConnection = g_transaction.Connection
        g_transaction.Rollback()
        con.Close()
        g_transaction = Nothing
    End Sub

    ''' <summary>
    ''' 是否存在事务
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsExistGlobalTransaction() As Boolean
        ' Only ExecuteDataReader(String, Integer), and through it ExecuteDataReader(String), plus
        ' ExecuteScalar(String), ExecuteNonQuery(String) and GetDataAdapter(String) move into
        ' g_transaction when this returns True. Every other overload runs outside it unless it is
        ' given the transaction.
        If g_transaction Is Nothing Then
            Return False
        End If
        Return True
    End Function
#End Region
    ''' <summary>
    ''' 开始执行事物
    ''' 日期:2009-04-28
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub StartTransTasks()
        ' Starting resets the count, so statements left from an earlier StartTransTasks that never
        ' ran are dropped.
        IsTransaction = True
        CurrentTaskCount = 0
    End Sub
    ''' <summary>
    ''' 放弃事物
    ''' 日期:2009-04-28
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CancelTransTasks()
        ' Only the count is reset. Old strings stay in Tasks but lie past CurrentTaskCount, and
        ' the next queued statements overwrite them.
        IsTransaction = False
        CurrentTaskCount = 0
    End Sub
    ''' <summary>
    ''' 执行事务处理，一次性提交事务，要么一起成功，要么一起失败
    ''' 日期:2009-04-28
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function ExecuteTransTasks() As String
        Dim i As Integer
        Dim rtnString As String
        Using con As System.Data.Common.DbConnection = CreateConnection()
            con.Open()
            Dim tran As System.Data.Common.DbTransaction = con.BeginTransaction
            Try
                ' All queued statements share one new connection and one transaction, and run in
                ' the order they were queued. The first failure stops the loop and rolls back
                ' every earlier statement. With an empty queue nothing runs, an empty transaction
                ' is committed and an empty string is returned.
                For i = 1 To CurrentTaskCount
                    ' This must call the overload that takes a transaction. IsTransaction is still
                    ' True inside this loop, so the one-argument ExecuteNonQuery would put the
                    ' statement back into the queue instead of running it. Each statement is
                    ' rewritten to Access syntax on its way through.
                    ExecuteNonQuery(Tasks(i), tran)
                Next
                tran.Commit()
                rtnString = ""
            Catch ex As Exception
                tran.Rollback()
                ' i still holds the slot of the statement that threw, so the returned text is the
                ' error message followed directly by the SQL that failed.
                rtnString = ex.Message & Tasks(i)
            Finally
                ' The queue is cleared on success and failure alike. A failed batch therefore has
                ' to be queued again before it can be retried.
                CurrentTaskCount = 0
                IsTransaction = False
            End Try
        End Using
        Return rtnString
    End Function
    ''' <summary>
    ''' 有条件执行更新语句，若是事物处理则将该语句放到事物处理任务中，否则就执行单条更新语句
    ''' 日期:2009-04-28
    ''' </summary>
    ''' <param name="commandText">Sql语句</param>
    ''' <param name="transaction">事物</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteUpdateSQL(ByVal commandText As String, Optional ByVal transaction As System.Data.Common.DbTransaction = Nothing) As Long
        If IsTransaction Then
            ' Tasks is 1-based: slot 0 stays empty and CurrentTaskCount is the last filled slot.
            ' While queuing, the statement is only stored, the transaction argument is ignored and
            ' the function returns 0. The real row count is not known until ExecuteTransTasks
            ' runs.
            ReDim Preserve Tasks(CurrentTaskCount + 1)
            Tasks(CurrentTaskCount + 1) = commandText
            CurrentTaskCount = CurrentTaskCount + 1
        Else
            ' The Integer row count is widened to Long here.
            Return ExecuteNonQuery(commandText, transaction)
        End If
    End Function
    ''' <summary>
    ''' 获取数据库命令构建器
    ''' 日期:2009-04-28
    ''' </summary>
    ''' <param name="dbDataAdapter">数据适配器 </param>
    ''' <returns> Common.DbCommandBuilder构建器. </returns>
    ''' <remarks></remarks>
    Public Shared Function GetDbCommandBuilder(ByVal dbDataAdapter As System.Data.Common.DbDataAdapter) As System.Data.Common.DbCommandBuilder
        ' The builder comes from the provider of the SelectCommand's connection, so the adapter
        ' passed in must have its SelectCommand set. The builder derives the insert, update and
        ' delete commands from that SelectCommand.
        Dim cb As System.Data.Common.DbCommandBuilder = DbProviderFactories.GetFactory(dbDataAdapter.SelectCommand.Connection).CreateCommandBuilder()
        cb.DataAdapter = dbDataAdapter
        Return cb
    End Function

    ''' <summary>
    ''' 创建数据库实例
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <returns>Database 实例.</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateDatabase() As Database
        Return DatabaseFactory.CreateDatabase()
    End Function

    ''' <summary>
    ''' 通过数据库命令对象执行数据库操作（返回DataReader）
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">打算执行的Sql语句</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataReader(ByVal commandText As String) As IDataReader
        ' 30 is in seconds, the unit of DbCommand.CommandTimeout.
        Return ExecuteDataReader(commandText, 30)
    End Function


    ''' <summary>
    ''' 通过数据库命令对象执行数据库操作（返回DataReader）
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">打算执行的Sql语句</param>
    ''' <param name="commandTimeout">超时值</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataReader(ByVal commandText As String, ByVal commandTimeout As Integer) As IDataReader
        ' On the global transaction path the commandTimeout argument is not applied to the
        ' command.
        If IsExistGlobalTransaction() Then
            Return ExecuteDataReader(commandText, g_transaction)
        Else
            Dim db As Database
            Dim cmd As DbCommand
            Select Case DatabaseType
                Case "sql"
                    commandText = ReplaceSpecialSymbol(commandText)
            End Select
            db = DatabaseFactory.CreateDatabase()
            cmd = db.GetSqlStringCommand(commandText)
            cmd.CommandTimeout = commandTimeout
            ' The reader is returned open, and the caller is responsible for closing it.
            Return db.ExecuteReader(cmd)
        End If

    End Function
    ''' <summary>
    ''' 通过数据库命令对象执行数据库操作（返回DataReader）
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">打算执行的Sql语句.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataReader(ByVal commandText As String, ByVal db As Database) As IDataReader
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Dim cmd As DbCommand = db.GetSqlStringCommand(commandText)
        Return db.ExecuteReader(cmd)
    End Function
    ''' <summary>
    ''' 通过数据库命令对象执行数据库操作（返回DataReader）
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">打算执行的Sql语句</param>
    ''' <param name="transaction">事物.</param>
    ''' <returns> IDataReader对象.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataReader(ByVal commandText As String, ByVal transaction As System.Data.Common.DbTransaction) As IDataReader
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Dim cmd As DbCommand = db.GetSqlStringCommand(commandText)
        Return db.ExecuteReader(cmd, transaction)
    End Function

    ''' <summary> 
    ''' 创建DbConnection对象 
    ''' 日期:2008-09-22
    ''' </summary> 
    ''' <returns> DbConnection对象. </returns> 
    ''' <remarks></remarks>
    Public Shared Function CreateConnection() As System.Data.Common.DbConnection
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.CreateConnection()
    End Function
    ''' <summary> 
    ''' 创建DbConnection对象 
    ''' 日期:2008-11-06
    ''' <param name="db">具有一致的功能和约定</param>
    ''' </summary> 
    ''' <returns> DbConnection对象 </returns>
    ''' <remarks></remarks>
    Public Shared Function CreateConnection(ByVal db As Database) As System.Data.Common.DbConnection
        Return db.CreateConnection()
    End Function
    ''' <summary>
    ''' 执行从数据库中得到结果集的第一行的第一列
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="transaction">事物</param>
    ''' <returns>结果的第一行的第一列</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar(ByVal commandText As String, ByVal transaction As System.Data.Common.DbTransaction) As Object
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.ExecuteScalar(transaction, CommandType.Text, commandText)
    End Function

    ''' <summary>
    ''' 执行从数据库中得到结果集的第一行的第一列
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <returns>结果的第一行的第一列</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar(ByVal commandText As String) As Object
        If IsExistGlobalTransaction() Then
            ' On this path the transaction overload does the rewrite, so the text is rewritten
            ' exactly once on either branch.
            Return ExecuteScalar(commandText, g_transaction)
        Else
            Select Case DatabaseType
                Case "sql"
                    commandText = ReplaceSpecialSymbol(commandText)
            End Select
            Dim db As Database = DatabaseFactory.CreateDatabase()
            Return db.ExecuteScalar(CommandType.Text, commandText)
        End If
    End Function
    ''' <summary>
    ''' 执行指定的Sql语句，从数据库中得到结果集的第一行的第一列
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandType">命令类型.</param>
    ''' <param name="commandText">甫有执行的Sql语句</param>
    ''' <returns>结果的第一行的第一列</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar(ByVal commandType As CommandType, ByVal commandText As String) As Object
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select

        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.ExecuteScalar(commandType, commandText)
    End Function
    ''' <summary>
    ''' 执行指定的Sql语句，从数据库中得到结果集的第一行的第一列
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandType">命令类型</param>
    ''' <param name="commandText">甫有执行的Sql语句</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <returns>结果的第一行的第一列</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteScalar(ByVal commandType As CommandType, ByVal commandText As String, ByVal db As Database) As Object
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Return db.ExecuteScalar(commandType, commandText)
    End Function


    ''' <summary>
    ''' 获取数据库命令对象
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">打算执行的Sql语句.</param>
    ''' <param name="commandTimeout">命令对象的超时时间.</param>
    ''' <returns>DbCommand对象.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDbCommand(ByVal commandText As String,  _
                                     Optional ByVal commandTimeout As Integer = 0) As System.Data.Common.DbCommand
        ' In ADO.NET a CommandTimeout of 0 means no time limit, so commands built with the default
        ' wait indefinitely. The text is not rewritten here. Callers that need Access syntax call
        ' ReplaceSpecialSymbol first, as GetDataAdapter does.
        Dim rtnValue As System.Data.Common.DbCommand = GetSqlStringCommand(commandText)
        rtnValue.CommandTimeout = commandTimeout
        Return rtnValue
    End Function


    ''' <summary>
    ''' 获取数据库命令对象
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">打算执行的Sql语句.</param> 
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <param name="commandTimeout">命令对象的超时时间.</param>
    ''' <returns>DbCommand对象.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDbCommand(ByVal commandText As String, ByVal db As Database, _
                                     Optional ByVal commandTimeout As Integer = 0) As System.Data.Common.DbCommand
        Dim rtnValue As System.Data.Common.DbCommand = GetSqlStringCommand(commandText, db)
        rtnValue.CommandTimeout = commandTimeout
        Return rtnValue
    End Function
    ''' <summary>
    ''' 有条件执行更新语句，若是事物处理则将该语句放到事物处理任务中，否则就执行单条更新语句
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">Sql语句</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String) As Integer
        If IsTransaction Then
            ' The queue is checked before the global transaction. While IsTransaction is True a
            ' statement goes into Tasks even if g_transaction is open, and the function returns 0.
            ReDim Preserve Tasks(CurrentTaskCount + 1)
            Tasks(CurrentTaskCount + 1) = commandText
            CurrentTaskCount = CurrentTaskCount + 1
        Else
            If IsExistGlobalTransaction() Then
                Return ExecuteNonQuery(commandText, g_transaction)
            Else
                Dim db As Database = DatabaseFactory.CreateDatabase()
                Select Case DatabaseType
                    Case "sql"
                        commandText = ReplaceSpecialSymbol(commandText)
                End Select
                Return db.ExecuteNonQuery(CommandType.Text, commandText)
            End If
        End If
    End Function
    ''' <summary>
    ''' 将VB的Sql替换为SqlServer的Sql
    ''' 日期:2008-11-17
    ''' </summary>
    ''' <param name="commandText">未替换的Sql语句.</param>
    ''' <returns>替换后的Sql</returns>
    ''' <remarks></remarks>
    Public Shared Function ReplaceSpecialSymbol(ByVal commandText As String) As String
        ' Renames SQL Server functions to their Access forms: ucase, lcase, now and
        ' iif(isnull(...)). Only the lowercase calls "upper(" and "lower(" are renamed, so a name
        ' or value that holds the word (Flower) stays as it is. Getdate is handled in exactly the
        ' three spellings listed.
        If commandText.IndexOf("upper") > 0 Then
            commandText = System.Text.RegularExpressions.Regex.Replace(commandText, "\bupper\(", "ucase(")
        End If
        If commandText.IndexOf("lower") > 0 Then
            commandText = System.Text.RegularExpressions.Regex.Replace(commandText, "\blower\(", "lcase(")
        End If
        If commandText.IndexOf("getdate") > 0 Or commandText.IndexOf("GetDate") > 0 Or commandText.IndexOf("GETDATE") > 0 Then
            commandText = commandText.Replace("getdate", "now")
            commandText = commandText.Replace("GetDate", "now")
            commandText = commandText.Replace("GETDATE", "now")
        End If
        ' Text that already holds the rewritten form is returned as it is. A second ReplaceIsNull
        ' pass would meet "isnull(qty)" with one argument and fail at Split(...)(1). This check
        ' also means that applying the method twice gives the same text as applying it once. A
        ' statement that mixes rewritten and bare isnull calls keeps its bare ones. The upper,
        ' lower and getdate renames above still apply before this return.
        If commandText.IndexOf("iif(isnull(") > 0 Then

            Return commandText
        End If
        If commandText.IndexOf("isnull") > 0 Then

            commandText = ReplaceIsNull(commandText)

        End If
        Return commandText
    End Function

    ''' <summary>
    ''' 替换Isnull
    ''' 日期:2010-09-20
    ''' </summary>
    ''' <param name="commandText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReplaceIsNull(ByVal commandText As String) As String
        ' Rewrites each two-argument isnull(a,b) into the Access form iif(isnull(a),b,a). Each
        ' pass takes the first "isnull" at or after fromindex, so the calls are handled left to
        ' right.
        Dim index As Integer = 0
        Dim fromindex As Integer = 0
        ' Worked example: in "select isnull(qty,0) from t", isnull is found at index 7 and the
        ' first ")" at 19. The call "isnull(qty,0)" is cut out and "iif(isnull(qty),0,qty)" goes
        ' in its place. The replacement is always longer than the original, so index 19 now falls
        ' inside the new call, past its own inner isnull, and the search goes on after it.
        While commandText.IndexOf("isnull", fromindex) > 0
            index = commandText.IndexOf("isnull", fromindex)
            ' The call ends at the ")" that closes "isnull(", and its arguments part at the first
            ' comma outside inner parentheses, so "isnull(convert(varchar(128),x),'')" has the
            ' arguments "convert(varchar(128),x)" and "''".
            Dim depth As Integer = 0
            Dim comma As Integer = -1
            fromindex = index + 6
            Do
                Select Case commandText.Chars(fromindex)
                    Case "("c : depth += 1
                    Case ")"c : depth -= 1
                    Case ","c : If depth = 1 And comma < 0 Then comma = fromindex
                End Select
                If depth = 0 Then Exit Do
                fromindex += 1
            Loop

            ' Mid is 1-based, hence index + 1. The length runs from index to fromindex inclusive,
            ' so the cut covers "isnull(" through the closing ")".
            Dim originalStr = Mid(commandText, index + 1, fromindex - index + 1)
            ' The +7 skips the seven characters of "isnull(". A call with a single argument has no
            ' comma and Substring throws.
            Dim firstStr = commandText.Substring(index + 7, comma - index - 7)
            Dim secondStr = commandText.Substring(comma + 1, fromindex - comma - 1)
            Dim newStr = "iif(isnull(" + firstStr + ")," + secondStr + "," + firstStr + ")"
            ' Replace swaps every identical occurrence at once, so repeated copies of the same
            ' isnull(a,b) call are all rewritten by one pass.
            commandText = commandText.Replace(originalStr, newStr)

        End While
        Return commandText
    End Function


    ''' <summary>
    ''' 执行一个 SQL 语句并返回受影响的行数
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">打算执行的Sql语句</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String, ByVal db As Database) As Integer
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Return db.ExecuteNonQuery(CommandType.Text, commandText)
    End Function
    ''' <summary>
    ''' 执行一个 SQL 语句并返回受影响的行数
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="commandTimeout">操作的超时时间</param>
    ''' <returns>受影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String, ByVal commandTimeout As Integer) As Integer
        Dim cmd As DbCommand = GetDbCommand(commandText, commandTimeout)
        Return ExecuteNonQuery(cmd)
    End Function
    ''' <summary>
    ''' 执行一个 SQL 语句并返回受影响的行数 
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="commandTimeout">操作的超时时间</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String, ByVal commandTimeout As Integer, ByVal db As Database) As Integer
        Dim cmd As DbCommand = GetSqlStringCommand(commandText, db)
        cmd.CommandTimeout = commandTimeout
        Return ExecuteNonQuery(cmd, db)
    End Function
    ''' <summary>
    ''' 执行一个 
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandType">命令类型.</param>
    ''' <param name="commandText">未执行的的Sql语句</param>
    ''' <returns> 执行sql语句.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandType As CommandType, ByVal commandText As String) As Integer
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Return db.ExecuteNonQuery(commandType, commandText)
    End Function
    ''' <summary>
    ''' 执行一个 SQL 语句          
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandType">命令类型.</param>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandType As CommandType, ByVal commandText As String, ByVal db As Database) As Integer
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Return db.ExecuteNonQuery(commandType, commandText)
    End Function

    ''' <summary>
    ''' 执行一个 SQL 语句
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="transaction">事务</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String, ByVal transaction As System.Data.Common.DbTransaction) As Integer
        Return ExecuteNonQuery(GetSqlStringCommand(commandText), transaction)
    End Function
    ''' <summary>
    ''' 执行一个 SQL 语句
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="transaction">事务</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String, ByVal transaction As System.Data.Common.DbTransaction, ByVal db As Database) As Integer
        Return ExecuteNonQuery(GetSqlStringCommand(commandText), transaction)
    End Function

#Region "<<<<< 2009-05-06 >>>>>"
    ''' <summary>
    ''' 日期:2009-05-06
    ''' 说明:设置超时时间的ExcuteNonQuery
    ''' </summary>
    ''' <param name="commandText"></param>
    ''' <param name="commandTimeout"></param>
    ''' <param name="transaction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String, ByVal commandTimeout As Integer, ByVal transaction As System.Data.Common.DbTransaction) As Integer
        Dim cmd As DbCommand = GetSqlStringCommand(commandText)
        cmd.CommandTimeout = commandTimeout
        Return ExecuteNonQuery(cmd, transaction)
    End Function
    ''' <summary>
    ''' 日期:2009-05-06
    ''' 说明:设置超时时间的ExcuteNonQuery
    ''' </summary>
    ''' <param name="commandText"></param>
    ''' <param name="commandTimeout"></param>
    ''' <param name="transaction"></param>
    ''' <param name="db"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal commandText As String, ByVal commandTimeout As Integer, ByVal transaction As System.Data.Common.DbTransaction, ByVal db As Database) As Integer
        Dim cmd As DbCommand = GetSqlStringCommand(commandText, db)
        cmd.CommandTimeout = commandTimeout
        Return ExecuteNonQuery(cmd, transaction, db)
    End Function
#End Region


    ''' <summary>
    ''' 执行命令对象并返回受影响的行数
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal command As System.Data.Common.DbCommand) As Integer
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Select Case DatabaseType
            Case "sql"
                ' The rewrite is written back into the caller's command, so after the call
                ' command.CommandText holds the Access form. The other DbCommand overloads behave
                ' the same way.
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Return db.ExecuteNonQuery(command)
    End Function
    ''' <summary>
    ''' 执行命令对象并返回受影响的行数
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal command As System.Data.Common.DbCommand, ByVal db As Database) As Integer
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Return db.ExecuteNonQuery(command)
    End Function
    ''' <summary>
    ''' 执行命令对象并返回受影响的行数
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="transaction">事务</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal command As System.Data.Common.DbCommand, ByVal transaction As System.Data.Common.DbTransaction) As Integer
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.ExecuteNonQuery(command, transaction)
    End Function

    ''' <summary>
    ''' 执行命令对象并返回受影响的行数
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="transaction">事务</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteNonQuery(ByVal command As System.Data.Common.DbCommand, ByVal transaction As System.Data.Common.DbTransaction, ByVal db As Database) As Integer
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Return db.ExecuteNonQuery(command, transaction)
    End Function
    ''' <summary>
    ''' 通过数据库命令对象执行数据库操作
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param> 
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataSet(ByVal command As System.Data.Common.DbCommand) As System.Data.DataSet
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.ExecuteDataSet(command)
    End Function
    ''' <summary>
    ''' 通过数据库命令对象执行数据库操作
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataSet(ByVal command As System.Data.Common.DbCommand, ByVal db As Database) As System.Data.DataSet
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Return db.ExecuteDataSet(command)
    End Function
    ''' <summary>
    ''' 在事务中的上下文执行数据库操作
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="transaction"> 事务对象.</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataSet(ByVal command As System.Data.Common.DbCommand, ByVal transaction As System.Data.Common.DbTransaction) As System.Data.DataSet
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.ExecuteDataSet(command, transaction)
    End Function
    ''' <summary>
    ''' 在事务中的上下文执行数据库操作
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="transaction">事务对象.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataSet(ByVal command As System.Data.Common.DbCommand, ByVal transaction As System.Data.Common.DbTransaction, ByVal db As Database) As System.Data.DataSet
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        Return db.ExecuteDataSet(command, transaction)
    End Function

    ''' <summary>
    ''' 执行sql并返回DataSet
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandType">命令的类型.</param>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataSet(ByVal commandType As System.Data.CommandType, ByVal commandText As String) As System.Data.DataSet
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.ExecuteDataSet(commandType, commandText)

    End Function
    ''' <summary>
    ''' 执行sql并返回DataSet
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandType">命令的类型.</param>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteDataSet(ByVal commandType As System.Data.CommandType, ByVal commandText As String, ByVal db As Database) As System.Data.DataSet
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        Return db.ExecuteDataSet(commandType, commandText)
    End Function
    ''' <summary>
    ''' 加载 DataSet
    ''' 日期:2008-09-25
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="dataSet">数据集 .</param>
    ''' <param name="tableName">表明的名字.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDataSet(ByVal command As System.Data.Common.DbCommand, ByRef dataSet As System.Data.DataSet, ByVal tableName As String)
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        db.LoadDataSet(command, dataSet, tableName)
    End Sub
    ''' <summary>
    ''' 加载 DataSet
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="dataSet">数据集 .</param>
    ''' <param name="tableName">表明的名字.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDataSet(ByVal command As System.Data.Common.DbCommand, ByRef dataSet As System.Data.DataSet, ByVal tableName As String, ByVal db As Database)
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        db.LoadDataSet(command, dataSet, tableName)
    End Sub
    ''' <summary>
    ''' 加载 DataSet并将事物作为上下文
    ''' 日期:2008-09-25
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="dataSet">数据集 .</param>
    ''' <param name="tableName">表明的名字.</param>
    ''' <param name="transaction">事务对象.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDataSet(ByVal command As System.Data.Common.DbCommand, ByRef dataSet As System.Data.DataSet, ByVal tableName As String, ByVal transaction As System.Data.Common.DbTransaction)
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        db.LoadDataSet(command, dataSet, tableName, transaction)
    End Sub
    ''' <summary>
    ''' 加载 DataSet并将事物作为上下文
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="dataSet">数据集 .</param>
    ''' <param name="tableName">表名称， 为方便后续操作，指.</param>
    ''' <param name="transaction">事务对象.</param>
    ''' <param name="db">数据库实例.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDataSet(ByVal command As System.Data.Common.DbCommand, ByRef dataSet As System.Data.DataSet, ByVal tableName As String, ByVal transaction As System.Data.Common.DbTransaction, ByVal db As Database)
        Select Case DatabaseType
            Case "sql"
                command.CommandText = ReplaceSpecialSymbol(command.CommandText)
        End Select
        db.LoadDataSet(command, dataSet, tableName, transaction)
    End Sub

    ''' <summary>
    ''' 执行sql并加载 DataSet 
    ''' 日期:2008-09-25
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="commandType">命令的类型.</param>
    ''' <param name="dataSet">数据集 .</param>
    ''' <param name="tableNames">数据表名称的数组.</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDataSet(ByVal commandType As System.Data.CommandType, ByVal commandText As String, ByRef dataSet As System.Data.DataSet, ByVal tableNames() As String)
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        db.LoadDataSet(commandType, commandText, dataSet, tableNames)
    End Sub

    ''' <summary>
    ''' 执行sql并加载 DataSet 
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">执行的Sql语句</param>
    ''' <param name="commandType">命令的类型.</param>
    ''' <param name="dataSet">数据集 .</param>
    ''' <param name="tableNames">数据表名称的数组.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadDataSet(ByVal commandType As System.Data.CommandType, ByVal commandText As String, ByRef dataSet As System.Data.DataSet, ByVal tableNames() As String, ByVal db As Database)
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        db.LoadDataSet(commandType, commandText, dataSet, tableNames)
    End Sub
#Region "<<<<< 2010-09-20 >>>>>"
    Public Shared Function GetSqlStringCommand(ByVal commandText As String) As System.Data.Common.DbCommand
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return GetSqlStringCommand(commandText, db)
    End Function
    ''' <summary>
    ''' 获取命令
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">Sql语句</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSqlStringCommand(ByVal commandText As String, ByVal db As Database) As System.Data.Common.DbCommand

        '将执行的Sql语句转化为命令对象
        Return db.GetSqlStringCommand(commandText)
    End Function
#End Region


    ''' <summary>
    ''' 更新DataSet
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="dataSet">数据集.</param>
    ''' <param name="tableName">数据表明</param>
    ''' <param name="insertCommand">插入语句对应的命令对象</param>
    ''' <param name="updateCommand">更新语句对应的命令对象</param>
    ''' <param name="deleteCommand">删除语句对应的命令对象</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdateDataSet(ByVal dataSet As System.Data.DataSet, ByVal tableName As String, ByVal insertCommand As System.Data.Common.DbCommand, ByVal updateCommand As System.Data.Common.DbCommand, ByVal deleteCommand As System.Data.Common.DbCommand) As Integer
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Select Case DatabaseType
            Case "sql"
                ' All three commands must be non-Nothing, since each CommandText is read and
                ' rewritten. The row count from db.UpdateDataSet is not passed on, so this
                ' function returns 0.
                insertCommand.CommandText = ReplaceSpecialSymbol(insertCommand.CommandText)
                updateCommand.CommandText = ReplaceSpecialSymbol(updateCommand.CommandText)
                deleteCommand.CommandText = ReplaceSpecialSymbol(deleteCommand.CommandText)
        End Select
        db.UpdateDataSet(dataSet, tableName, insertCommand, updateCommand, deleteCommand, UpdateBehavior.Standard)
    End Function
    ''' <summary>
    ''' 更新DataSet
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="dataSet">数据集.</param>
    ''' <param name="tableName">数据表明</param>
    ''' <param name="insertCommand">插入语句对应的命令对象</param>
    ''' <param name="updateCommand">更新语句对应的命令对象</param>
    ''' <param name="deleteCommand">删除语句对应的命令对象</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Function UpdateDataSet(ByVal dataSet As System.Data.DataSet, ByVal tableName As String, ByVal insertCommand As System.Data.Common.DbCommand, ByVal updateCommand As System.Data.Common.DbCommand, ByVal deleteCommand As System.Data.Common.DbCommand, ByVal db As Database) As Integer
        Select Case DatabaseType
            Case "sql"
                insertCommand.CommandText = ReplaceSpecialSymbol(insertCommand.CommandText)
                updateCommand.CommandText = ReplaceSpecialSymbol(updateCommand.CommandText)
                deleteCommand.CommandText = ReplaceSpecialSymbol(deleteCommand.CommandText)
        End Select
        db.UpdateDataSet(dataSet, tableName, insertCommand, updateCommand, deleteCommand, UpdateBehavior.Standard)
    End Function

    ''' <summary>
    ''' 获取DbDataAdapter对象实例
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <returns>DbDataAdapter</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataAdapter() As System.Data.Common.DbDataAdapter
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.GetDataAdapter()
    End Function
    ''' <summary>
    ''' 获取DbDataAdapter对象实例
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="db">数据库对象.</param>
    ''' <returns>DbDataAdapter</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataAdapter(ByVal db As Database) As System.Data.Common.DbDataAdapter
        Return db.GetDataAdapter()
    End Function
    ''' <summary>
    ''' 将全局事物作为上下文获取数据适配器实例
    ''' 日期:2008-10-06
    ''' </summary>
    ''' <param name="commandText">构造SelectCommand的Sql语句</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataAdapter(ByVal commandText As String) As System.Data.Common.DbDataAdapter
        If IsExistGlobalTransaction() Then
            Return GetDataAdapter(commandText, g_transaction)
        Else
            Dim commandSelect As System.Data.Common.DbCommand
            Dim con As DbConnection = CreateConnection()
            Dim dad As System.Data.Common.DbDataAdapter = GetDataAdapter()
            Dim cb As System.Data.Common.DbCommandBuilder
            Select Case DatabaseType
                Case "sql"
                    commandText = ReplaceSpecialSymbol(commandText)
            End Select
            commandSelect = GetDbCommand(commandText)
            commandSelect.Connection = con
            dad.SelectCommand = commandSelect
            cb = GetDbCommandBuilder(dad)
            ' Generated commands wrap table and column names in square brackets, the quoting
            ' Access accepts. Names with spaces or reserved words still work this way.
            cb.QuotePrefix = "["
            cb.QuoteSuffix = "]"
            ' The connection is never opened here, so Close leaves it closed. A DataAdapter opens
            ' a closed connection itself for Fill and Update and closes it again afterwards.
            con.Close()
            Return dad
        End If
    End Function

    ''' <summary>
    ''' 将全局事物作为上下文获取数据适配器实例
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="commandText">构造SelectCommand的Sql语句</param>
    ''' <param name="db">数据库对象.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataAdapter(ByVal commandText As String, ByVal db As Database) As System.Data.Common.DbDataAdapter
        Dim commandSelect As System.Data.Common.DbCommand
        Dim con As DbConnection = CreateConnection(db)
        Dim dad As System.Data.Common.DbDataAdapter = GetDataAdapter(db)
        Dim cb As System.Data.Common.DbCommandBuilder
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        commandSelect = GetDbCommand(commandText, db)
        commandSelect.Connection = con
        dad.SelectCommand = commandSelect
        cb = GetDbCommandBuilder(dad)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        con.Close()
        Return dad
    End Function
    ''' <summary>
    ''' 将事物作为上下文获取数据适配器实例
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="commandText">构造SelectCommand的Sql语句</param>
    ''' <param name="transaction">事务.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataAdapter(ByVal commandText As String, ByVal transaction As System.Data.Common.DbTransaction) As System.Data.Common.DbDataAdapter
        Dim commandSelect As System.Data.Common.DbCommand
        Dim dad As System.Data.Common.DbDataAdapter = GetDataAdapter()
        Dim cb As System.Data.Common.DbCommandBuilder
        Select Case DatabaseType
            Case "sql"
                commandText = ReplaceSpecialSymbol(commandText)
        End Select
        commandSelect = GetSqlStringCommand(commandText)
        ' The select runs on the transaction's own connection and inside that transaction. No
        ' connection is closed here because the transaction owns it.
        commandSelect.Connection = transaction.Connection
        commandSelect.Transaction = transaction
        dad.SelectCommand = commandSelect
        cb = GetDbCommandBuilder(dad)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        Return dad
    End Function

    ''' <summary>
    ''' 添加输入参数
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name">参数的名字.</param>
    ''' <param name="dbType">参数的类型.</param>
    ''' <param name="sourceColumn">相关联的列的名字.</param>
    ''' <remarks></remarks>
    Public Shared Sub AddInParameter(ByVal command As System.Data.Common.DbCommand, ByVal name As String, ByVal dbType As System.Data.DbType, ByVal sourceColumn As String)
        Dim db As Database = DatabaseFactory.CreateDatabase()
        ' Binding by sourceColumn with DataRowVersion.Current means that, when the command serves
        ' as an adapter update command, the value is taken from each row's current version.
        db.AddInParameter(command, name, dbType, sourceColumn, DataRowVersion.Current)
    End Sub
    ''' <summary>
    ''' 添加输入参数
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name">参数的名字.</param>
    ''' <param name="dbType">参数的类型.</param>
    ''' <param name="sourceColumn">相关联的列的名字.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Sub AddInParameter(ByVal command As System.Data.Common.DbCommand, ByVal name As String, ByVal dbType As System.Data.DbType, ByVal sourceColumn As String, ByVal db As Database)
        db.AddInParameter(command, name, dbType, sourceColumn, DataRowVersion.Current)
    End Sub
    ''' <summary>
    ''' 添加输入参数
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name">参数的名字.</param>
    ''' <param name="dbType">参数的类型.</param>
    ''' <param name="value">参数的值</param>
    ''' <remarks></remarks>
    Public Shared Sub AddInParameter(ByVal command As System.Data.Common.DbCommand, ByVal name As String, ByVal dbType As System.Data.DbType, ByVal value As Object)
        Dim db As Database = DatabaseFactory.CreateDatabase()
        db.AddInParameter(command, name, dbType, value)
    End Sub
    ''' <summary>
    ''' 添加输入参数
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name">参数的名字.</param>
    ''' <param name="dbType">参数的类型.</param>
    ''' <param name="value">参数的值</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Sub AddInParameter(ByVal command As System.Data.Common.DbCommand, ByVal name As String, ByVal dbType As System.Data.DbType, ByVal value As Object, ByVal db As Database)
        db.AddInParameter(command, name, dbType, value)
    End Sub
    ''' <summary>
    ''' 添加输出参数
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name">参数的名字.</param>
    ''' <param name="dbType">参数的类型.</param>
    ''' <param name="size"> 参数的大小.</param>
    ''' <remarks></remarks>
    Public Shared Sub AddOutParameter(ByVal command As System.Data.Common.DbCommand, ByVal name As String, ByVal dbType As System.Data.DbType, ByVal size As Integer)
        Dim db As Database = DatabaseFactory.CreateDatabase()
        db.AddOutParameter(command, name, dbType, size)
    End Sub
    ''' <summary>
    ''' 添加输出参数
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name">参数的名字.</param>
    ''' <param name="dbType">参数的类型.</param>
    ''' <param name="size"> 参数的大小.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <remarks></remarks>
    Public Shared Sub AddOutParameter(ByVal command As System.Data.Common.DbCommand, ByVal name As String, ByVal dbType As System.Data.DbType, ByVal size As Integer, ByVal db As Database)
        db.AddOutParameter(command, name, dbType, size)
    End Sub
    ''' <summary>
    ''' 获取参数值
    ''' 日期:2008-09-22
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name"> 参数的名字.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetParameterValue(ByVal command As System.Data.Common.DbCommand, ByVal name As String) As Object
        Dim db As Database = DatabaseFactory.CreateDatabase()
        Return db.GetParameterValue(command, name)
    End Function
    ''' <summary>
    ''' 获取参数值
    ''' 日期:2008-11-06
    ''' </summary>
    ''' <param name="command">命令对象.</param>
    ''' <param name="name"> 参数的名字.</param>
    ''' <param name="db">具有一致的功能和约定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetParameterValue(ByVal command As System.Data.Common.DbCommand, ByVal name As String, ByVal db As Database) As Object
        Return db.GetParameterValue(command, name)
    End Function


End Class
