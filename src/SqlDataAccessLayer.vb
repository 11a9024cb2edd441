Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Wraps one SqlCommand on one connection. Use it in this order: CreateConnection, Query,
''' parameters, then an Execute method. Each Execute closes the connection it opened unless a
''' transaction is pending.
''' </summary>
Public NotInheritable Class SqlDataAccessLayer : Implements ICloneable, IDisposable
#Region "Member Variables"
    Public Shared ReadOnly TraceSource As New TraceSource("DataAccessLayer")
    ''' <summary>
    ''' Shared across all instances, so that each call takes the next trace id.
    ''' </summary>
    Private Shared _lastEventId As Integer = 0
    ''' <summary>
    ''' The id of this instance's current call, so that its start, parameters, result and duration
    ''' share one id.
    ''' </summary>
    Private _eventId As Integer = 0
    ''' <summary>
    ''' Set by this instance's Prepare, so TraceResult measures the duration of this call.
    ''' </summary>
    Private _callDurationBegin As Date

    Private _dbConnection As SqlConnection = Nothing
    Private _dbCommand As SqlCommand = Nothing
    Private _dbAdapter As SqlDataAdapter = Nothing
    Private _connectionOpened As Boolean = False
    Private _startNewTransaction As Boolean = False
    Private _disableSqlInjectionChecks As Boolean = False
    Private _isDisposed As Boolean = False
    Private _regExObj As Regex = Nothing

    Private Const DefaultCommandTimeout As Integer = 300
#End Region

#Region "Properties"
    ''' <summary>Gets or sets the query (stored procedure name) that will be executed.</summary>
    ''' <value>The query.</value>
    Public Property Query() As String
        Get
            CheckCommand()
            Return _dbCommand.CommandText
        End Get
        Set(ByVal Value As String)
            CheckCommand()
            _dbCommand.CommandText = Value
            ' Every assignment resets the command type and timeout, so set Timeout after Query,
            ' not before.
            _dbCommand.CommandType = CommandType.StoredProcedure
            _dbCommand.CommandTimeout = DefaultCommandTimeout ' default

            ' A command becomes Text only when it is longer than 6 characters and starts with one
            ' of these words, in any case. "SELECT 1" becomes Text with 180 s. "SELECT" alone, or
            ' text with a leading space, stays StoredProcedure with 300 s.
            If Value IsNot Nothing AndAlso Value.Length > 6 Then
                Select Case Value.Substring(0, 6).ToUpper
                    Case "SELECT", "INSERT", "UPDATE", "DELETE", "BEGIN " ' notice the last one is 6 chars
                        ' Note: the target command must leave a space following "BEGIN" since "BEGIN" is only 5 chars
                        _dbCommand.CommandType = CommandType.Text
                        _dbCommand.CommandTimeout = 180 ' for text commands dont wait as long
                End Select
            End If

            ' Parameters from the previous query are dropped, so add new ones only after setting
            ' Query.
            Parameters.Clear()
        End Set
    End Property

    ''' <summary>MS-SQL Command Timeout.  Maximum number of Seconds to run query.</summary>
    ''' <value>The timeout.</value>
    Public Property Timeout() As Integer
        Get
            CheckCommand()
            Return _dbCommand.CommandTimeout
        End Get
        Set(ByVal value As Integer)
            ' 0 is allowed; SqlCommand treats it as no time limit.
            If value < 0 Then
                Throw New ArgumentOutOfRangeException()
            End If
            CheckCommand()

            _dbCommand.CommandTimeout = value
        End Set
    End Property

    Public ReadOnly Property Command() As SqlCommand
        Get
            Return _dbCommand
        End Get
    End Property

    Public ReadOnly Property Connection() As SqlConnection
        Get
            CheckConnection()
            Return _dbConnection
        End Get
    End Property

    Public Property Transaction() As SqlTransaction
        Get
            CheckCommand()
            Return _dbCommand.Transaction
        End Get
        Set(ByVal value As SqlTransaction)
            CheckCommand()
            _dbCommand.Transaction = value
        End Set
    End Property

    Public ReadOnly Property Parameters() As SqlParameterCollection
        Get
            CheckCommand()
            Return _dbCommand.Parameters
        End Get
    End Property

    Public Property DisableSqlInjectionChecks As Boolean
        Get
            Return _disableSqlInjectionChecks
        End Get

        Set(ByVal value As Boolean)
            _disableSqlInjectionChecks = value
        End Set
    End Property
#End Region

#Region "Public Methods"
    Public Sub New()
    End Sub

    ''' <summary>
    '''   Creates the database connection object and the associated <see cref="System.Data.SqlClient.SqlCommand "/>.
    ''' </summary>
    ''' <param name="connString">Database connection string.</param>
    Public Sub CreateConnection(ByVal connString As String)
        CreateConnection(connString, Nothing)
    End Sub

    ''' <summary>
    '''   Creates the <see cref="System.Data.SqlClient.SqlConnection "/> and the
    '''   associated <see cref="System.Data.SqlClient.SqlCommand "/> if no existing
    '''   transaction is provided.
    ''' </summary>
    ''' <param name="connString">Database connection string.</param>
    ''' <param name="existingTransaction">
    '''   Transaction object if part of an existing transaction. Null/Nothing if this is to
    '''   represent a stand-alone transaction.
    ''' </param>
    Public Sub CreateConnection(ByVal connString As String, ByVal existingTransaction As SqlTransaction)
        If connString Is Nothing Then
            Throw New ArgumentNullException()
        ElseIf connString.Length = 0 Then
            Throw New ArgumentOutOfRangeException()
        ElseIf existingTransaction IsNot Nothing AndAlso existingTransaction.Connection Is Nothing Then
            existingTransaction = Nothing
        End If

        ' True means this instance owns its transaction. Otherwise BeginTransaction,
        ' CommitTransaction and RollbackTransaction do nothing, and the outer owner ends the
        ' transaction.
        _startNewTransaction = (existingTransaction Is Nothing)

        If existingTransaction IsNot Nothing Then
            ' Joining reuses the transaction's connection. connString is still validated but not
            ' used.
            _dbConnection = existingTransaction.Connection
        Else
            _dbConnection = New SqlConnection(connString)
        End If

        _dbCommand = New SqlCommand(Nothing, _dbConnection, existingTransaction)
        _dbCommand.CommandTimeout = DefaultCommandTimeout ' import to set initial value
        _dbCommand.CommandType = CommandType.StoredProcedure
    End Sub


    ''' <summary>Adds the parameter.</summary>
    ''' <param name="parameterName">Name of the parameter.</param>
    ''' <param name="value">        The value.</param>
    ''' <returns>The new SqlParameter.</returns>
    Public Function AddParameter(ByVal parameterName As String, ByVal value As Object) As SqlParameter
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        If String.IsNullOrEmpty(parameterName) Then
            Throw New ArgumentNullException()
        End If

        Dim param As New SqlParameter(parameterName, value)

        ' Checked here only if the command is already Text when the parameter is added. Prepare
        ' checks every value again before execution.
        If value IsNot Nothing AndAlso TypeOf value Is String AndAlso
                _dbCommand.CommandType = CommandType.Text Then
            ValidateValueForSqlInjection(CType(value, String))
        End If

        Parameters.Add(param)

        Return param
    End Function

    ''' <summary>
    '''   Adds parameter data to the <see cref="System.Data.SqlClient.SqlCommand "/>.
    ''' </summary>
    ''' <param name="parameterName">   Parameter Name. </param>
    ''' <param name="dbType">   Parameter Db Type. </param>
    ''' <param name="size">     Parameter Size. </param>
    ''' <param name="direction">Parameter Direction. </param>
    ''' <returns>Sql Parameter object.</returns>
    Public Function AddParameter(ByVal parameterName As String,
                                 ByVal dbType As SqlDbType,
                                 ByVal size As Integer,
                                 ByVal direction As ParameterDirection) As SqlParameter
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        If parameterName Is Nothing Then
            Throw New ArgumentNullException()
        ElseIf parameterName.Length = 0 Then
            Throw New ArgumentOutOfRangeException()
        End If

        Dim newParam As New SqlParameter(parameterName, dbType)
        newParam.Direction = direction
        ' A size of 0 or less leaves the size for the provider to infer.
        If size > 0 Then
            newParam.Size = size
        End If

        Parameters.Add(newParam)
        Return newParam
    End Function

    ''' <summary>
    '''   Adds parameter data to the <see cref="System.Data.SqlClient.SqlCommand "/>.
    ''' </summary>
    ''' <param name="parameterName">   Parameter Name. </param>
    ''' <param name="dbType">   Parameter Db Type. </param>
    ''' <param name="size">     Parameter Size. </param>
    ''' <param name="direction">Parameter Direction. </param>
    ''' <param name="value">    Parameter Value. </param>
    ''' <returns>Sql Parameter object.</returns>
    Public Function AddParameter(ByVal parameterName As String,
                                 ByVal dbType As SqlDbType,
                                 ByVal size As Integer,
                                 ByVal direction As ParameterDirection,
                                 ByVal value As Object) As SqlParameter
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        If String.IsNullOrEmpty(parameterName) Then
            Throw New ArgumentNullException()

        End If

        ' An empty name fails above with ArgumentNullException, before the called overload's
        ' ArgumentOutOfRangeException.
        Dim newParam As SqlParameter = AddParameter(parameterName, dbType, size, direction)
        If value Is Nothing Then
            newParam.IsNullable = True
        ElseIf value IsNot Nothing AndAlso TypeOf value Is String AndAlso
                _dbCommand.CommandType = CommandType.Text Then
            ValidateValueForSqlInjection(value.ToString)
        End If

        newParam.Value = value

        Return newParam
    End Function


    Public Sub Open()
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        If _dbConnection Is Nothing Then
            Throw New NullReferenceException()
        End If

        ' _connectionOpened is set only when this instance opened the connection. Close therefore
        ' never closes a connection that was already open, such as a joined transaction's.
        If _dbConnection.State <> ConnectionState.Open Then
            _dbConnection.Open()
            _connectionOpened = True
        End If
    End Sub

    Public Sub Close()
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        ' A pending transaction needs its connection, so the connection stays open until the
        ' transaction ends.
        If _dbCommand.Transaction Is Nothing Then
            If _connectionOpened Then
                _dbConnection.Close()
                _connectionOpened = False
            End If
        End If
    End Sub

    Private Sub CheckCommand()
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        If _dbCommand Is Nothing Then
            Throw New InvalidOperationException("Command object does not exist. Call 'CreateConnection' first.",
                                                New NullReferenceException())
        End If
    End Sub

    Private Sub CheckConnection()
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        If _dbConnection Is Nothing Then
            Throw New ApplicationException("Connection object does not exist.  Call 'CreateConnection' first.", New NullReferenceException())
        End If
    End Sub

    ''' <summary>Starts a database transaction.</summary>
    Public Sub BeginTransaction()
        CheckConnection()
        CheckCommand()

        If _startNewTransaction = True Then
            ' A Transaction whose Connection is Nothing has already ended, so a new one is
            ' started. A live transaction is kept, and the call does nothing.
            If _dbCommand.Transaction Is Nothing OrElse _dbCommand.Transaction.Connection Is Nothing Then
                Open()
                _dbCommand.Transaction = _dbConnection.BeginTransaction()
            End If
        End If
    End Sub

    ''' <summary>Starts a database transaction.</summary>
    Public Sub BeginTransaction(ByVal iso As IsolationLevel)
        CheckConnection()
        CheckCommand()

        If _startNewTransaction = True Then
            If _dbCommand.Transaction Is Nothing OrElse _dbCommand.Transaction.Connection Is Nothing Then
                Open()
                _dbCommand.Transaction = _dbConnection.BeginTransaction(iso)
            End If
        End If
    End Sub

    ''' <summary>
    '''   Commits the transaction.
    ''' </summary>
    Public Sub CommitTransaction()
        If _startNewTransaction = True Then
            CheckCommand()

            ' Unlike RollbackTransaction, committing with no transaction throws.
            If _dbCommand.Transaction Is Nothing Then
                Throw New InvalidOperationException("Transaction is not in a valid state for this operation.")
            End If

            _dbCommand.Transaction.Commit()
            Close()
        End If
    End Sub

    ''' <summary>
    '''   Rollback (undo) the transaction.
    ''' </summary>
    Public Sub RollbackTransaction()
        If _startNewTransaction = True Then
            CheckCommand()

            ' A missing or ended transaction is skipped, so a second call, or a call after a
            ' commit, only runs Close.
            If _dbCommand.Transaction IsNot Nothing AndAlso
                    _dbCommand.Transaction.Connection IsNot Nothing Then
                _dbCommand.Transaction.Rollback()
            End If

            Close()
        End If
    End Sub

    ''' <summary>
    '''   Tries to cancel the execution of a Sql Command
    ''' </summary>
    ''' <remarks>Attempts to cancel the execution of the <see cref="System.Data.SqlClient.SqlCommand "/>. There is no guarantee that this is possible.</remarks>
    Public Sub Cancel()
        CheckCommand()
        _dbCommand.Cancel()
    End Sub

    ''' <summary>
    '''   Executes the query, and returns the result set as a
    '''   <see cref="System.Data.DataSet "/>.
    ''' </summary>
    ''' <returns>DataSet of returned values</returns>
    Public Function ExecuteDataSet() As DataSet
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        Dim ds As New DataSet()
        ' Invariant culture makes string comparison in the DataSet independent of the machine's
        ' locale.
        ds.Locale = Globalization.CultureInfo.InvariantCulture
        ExecuteDataSet(ds)

        Return ds
    End Function

    ''' <summary> Executes the query, and returns the result set as a <see cref="System.Data.DataSet"/>. </summary>
    ''' <param name="existingDataSet">Incoming <see cref="System.Data.DataSet"/> to fill with data. Used in loop scenarios to avoid calling the constructor each time and taking the Constructor hit.</param>
    ''' <returns><see cref="System.Data.DataSet"/> of returned values</returns>
    Public Function ExecuteDataSet(ByVal existingDataSet As DataSet) As DataSet
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        If existingDataSet Is Nothing Then
            Throw New ArgumentNullException()
        End If

        Try
            Prepare("ExecuteDataSet")

            ' Construct adapter or reset the fill command if an
            ' adapter was already created
            If _dbAdapter Is Nothing Then
                _dbAdapter = New SqlDataAdapter(_dbCommand)
            End If

            ' The adapter wraps _dbCommand, so the next Fill uses any later changes to Query and
            ' Parameters.
            _dbAdapter.Fill(existingDataSet)
            TraceResult($"# Tables in DataSet = {existingDataSet.Tables.Count}")
        Catch ex As SqlException
            ' Only SqlException is translated. Other exceptions pass through unchanged, still
            ' after Close.
            Throw TranslateException(ex)
        Finally
            ' Runs on both success and failure, releasing the connection unless a transaction is
            ' pending.
            Close()
        End Try

        Return existingDataSet
    End Function

    ''' <summary>Executes the query, and returns the result set as a <see cref="System.Data.DataTable"/>.</summary>
    ''' <returns>DataTable object.</returns>
    Public Function ExecuteDataTable() As DataTable
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        Try
            Prepare("ExecuteDataTable")

            ' Construct adapter or reset the fill command if an
            ' adapter was already created
            If _dbAdapter Is Nothing Then
                _dbAdapter = New SqlDataAdapter(_dbCommand)
            End If

            Dim dt As New DataTable()
            dt.Locale = Globalization.CultureInfo.InvariantCulture
            _dbAdapter.Fill(dt)
            TraceResult($"# Rows in DataTable = {dt.Rows.Count}")
            Return dt
        Catch ex As SqlException
            Throw TranslateException(ex)
        Finally
            Close()
        End Try
    End Function

    ''' <summary>Executes a query that does not return rows.</summary>
    ''' <returns>Integer number of rows affected.</returns>
    ''' <remarks>For INSERT, UPDATE, or DELETE statements, the return value represents the number of rows affected. For CREATE TABLE or DROP TABLE statements, the return value is 0.</remarks>
    Public Function ExecuteNonQuery() As Integer
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        Try
            Prepare("ExecuteNonQuery")

            Dim recordsAffected As Integer = _dbCommand.ExecuteNonQuery()
            TraceResult($"RowsAffected = {recordsAffected}")
            Return recordsAffected
        Catch ex As SqlException
            Throw TranslateException(ex)
        Finally
            Close()
        End Try
    End Function

    ''' <summary>
    '''   Executes a query that returns rows.
    ''' </summary>
    ''' <returns>DataReader of returned rows.</returns>
    Public Function ExecuteReader() As SqlDataReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    ''' <summary>Executes a query that returns rows.</summary>
    ''' <param name="behavior">Command behavior.</param>
    ''' <returns>DataReader of returned rows.</returns>
    Public Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlDataReader
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        ' IsDefined accepts only single named values. Combined flags such as SequentialAccess Or
        ' CloseConnection are rejected.
        If [Enum].IsDefined(GetType(CommandBehavior), behavior) = False Then
            Throw New ArgumentOutOfRangeException()
        End If

        Dim sdr As SqlDataReader = Nothing
        Try
            Prepare("ExecuteReader")

            ' The reader needs the open connection, so it is closed here only when no reader was
            ' made. Close the reader, then call Close or Dispose on this object.
            sdr = _dbCommand.ExecuteReader(behavior)
            TraceResult($"RecordsAffected = {sdr.RecordsAffected}")
            Return sdr
        Catch ex As SqlException
            Throw TranslateException(ex)
        Finally
            If sdr Is Nothing Then
                Close()
            End If
        End Try
    End Function

    ''' <summary>
    '''   Executes a query, which returns a single value.
    ''' </summary>
    ''' <returns>Result set of the Scalar Value</returns>
    Public Function ExecuteScalar() As Object
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        Try
            Prepare("ExecuteScalar")

            ' Returns Nothing when no rows come back, and DBNull.Value when the first column is
            ' NULL.
            Dim o As Object = _dbCommand.ExecuteScalar()
            TraceResult(Nothing)
            Return o
        Catch ex As SqlException
            Throw TranslateException(ex)
        Finally
            Close()
        End Try
    End Function

    ''' <summary>
    '''   Executes a query, which returns a single Boolean value.
    ''' </summary>
    ''' <returns>Result set of the Scalar Value</returns>
    Public Function ExecuteScalarBool() As Boolean
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        ' No rows gives Nothing, which Convert turns into False. A NULL value (DBNull) throws
        ' InvalidCastException.
        Return Convert.ToBoolean(ExecuteScalar(), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    '''   Executes a query, which returns a single Int32 value.
    ''' </summary>
    ''' <returns>Result set of the Scalar Value</returns>
    Public Function ExecuteScalarInt() As Integer
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        ' No rows gives 0. A NULL value throws InvalidCastException.
        Return Convert.ToInt32(ExecuteScalar(), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    '''   Executes a query, which returns a single Decimal value.
    ''' </summary>
    ''' <returns>Result set of the Scalar Value</returns>
    Public Function ExecuteScalarDecimal() As Decimal
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)

        ' No rows gives 0. A NULL value throws InvalidCastException.
        Return Convert.ToDecimal(ExecuteScalar(), Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        If Not _isDisposed Then
            If disposing Then
                ' free other managed objects that implement IDisposable only

                If _dbCommand IsNot Nothing Then
                    ' If another Connection object has not
                    ' been started then rollback pending
                    ' transaction(s)
                    If _startNewTransaction Then
                        ' An owned transaction that was not committed before Dispose is rolled
                        ' back here. CommitTransaction must come first, or the work is lost.
                        RollbackTransaction()
                    End If

                    _dbCommand.Dispose()
                End If

                If _connectionOpened AndAlso _startNewTransaction = False AndAlso Not _dbConnection Is Nothing Then
                    If _dbConnection.State <> ConnectionState.Closed Then
                        _dbConnection.Close()
                    End If
                    _dbConnection.Dispose()
                End If

                If _dbAdapter IsNot Nothing Then
                    _dbAdapter.Dispose()
                    _dbAdapter = Nothing
                End If
            End If
        End If
        _isDisposed = True
    End Sub

    Protected Function Clone() As Object Implements ICloneable.Clone
        If _isDisposed Then Throw New ObjectDisposedException(Nothing)
        ' Shallow copy: the clone shares the connection, command, adapter and transaction with
        ' this instance, so disposing either one disposes them for both.
        Return Me.MemberwiseClone()
    End Function
#End Region

#Region "Private Methods"
    Private Sub ValidateValueForSqlInjection(ByVal value As String)
        If String.IsNullOrEmpty(value) = False AndAlso _disableSqlInjectionChecks = False Then
            ' Built once per instance, on first use.
            If _regExObj Is Nothing Then
                _regExObj = New Regex(";*'*(--)*(\057\052)*(\052\057)*(xp_)*",
                                           RegexOptions.Compiled Or RegexOptions.IgnoreCase)
            End If

            ' Every part of the pattern is optional, so it also matches empty strings at every
            ' position. Only a non-blank match rejects the value.
            If _regExObj.IsMatch(value) Then
                Dim matches As MatchCollection = _regExObj.Matches(value)
                For Each match As Match In matches
                    If match.Value.Trim <> String.Empty Then
                        ' The offending value is passed as paramName, so it appears in the
                        ' exception message and in any log of the exception.
                        Throw New ArgumentException("Parameter value contains invalid characters.", value)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the mapped exception rather than throwing it, so the caller's Throw statement raises
    ''' it. The SqlException is always kept as the InnerException.
    ''' </summary>
    Private Function TranslateException(ByVal ex As SqlException) As Exception
        If ex Is Nothing Then
            Throw New ArgumentNullException("ex")
        End If

        TraceSource.TraceEvent(TraceEventType.Error, _eventId, "{0} threw an exception: {1}", Query, ex.ToString())
        TraceSource.TraceEvent(TraceEventType.Error, _eventId, New String("-"c, 20))

        ' parse database specific error numbers into something more usable
        Dim daoEx As Exception = Nothing
        For Each sqlError As SqlError In ex.Errors
            ' issue RAISERROR results in slightly more user-readable errors than
            ' actually SQL exceptions that occur during statement execution,
            ' so for user-defined errors throw the base DataAccessLayerException
            ' mapped to the same error message using RAISERROR within a stored
            ' procedure
            If sqlError.Number >= 50000 Then
                daoEx = New DataAccessLayerException(sqlError.Message, ex)
            End If
        Next

        If daoEx Is Nothing Then
            ' ex.Number is the number of the first error in the collection.
            Select Case ex.Number
                ' 17: server not found or access denied; 18456: login failed; 4060: the requested
                ' database cannot be opened.
                Case 17, 18456, 4060
                    daoEx = New DataAccessLayerLoginException(ex.Message, ex)

                ' 547 covers every constraint conflict, CHECK constraints as well as FOREIGN KEY.
                Case 547
                    daoEx = New DataAccessLayerForeignKeyException(ex.Message, ex)

                Case 1205
                    daoEx = New DataAccessLayerDeadLockException(ex.Message, ex)

                ' 2601: duplicate key in a unique index; 2627: violation of a PRIMARY KEY or
                ' UNIQUE constraint.
                Case 2601, 2627
                    daoEx = New DataAccessLayerUniqueConstraintException(ex.Message, ex)

                Case Else
                    daoEx = New DataAccessLayerException(ex.Message, ex)
            End Select
        End If

        If daoEx Is Nothing Then
            daoEx = New Exception("Unknown data access layer exception.", ex)
        End If

        Return daoEx
    End Function

    Private Sub Prepare(ByVal executeType As String)
        ' Takes the next shared id at once, so two threads never share one. Keeps trace ids in
        ' the range 0 to 65535.
        _eventId = Threading.Interlocked.Increment(_lastEventId) And UInt16.MaxValue

        TraceSource.TraceEvent(TraceEventType.Information, _eventId, "{0}: {1}", executeType, Query)
        TraceParameters(True)
        ' check for SQL injection in TEXT commands
        If _dbCommand.CommandType <> CommandType.StoredProcedure Then
            ' Covers parameters whose Value was set after AddParameter. A Nothing value becomes an
            ' empty string and is skipped.
            For Each param As SqlParameter In _dbCommand.Parameters
                ValidateValueForSqlInjection(Convert.ToString(param.Value))
            Next
        End If
        ' Taken after tracing and validation but before Open, so the reported duration includes
        ' opening the connection.
        _callDurationBegin = DateTime.UtcNow

        Open()
    End Sub

    Private Sub TraceParameters(ByVal input As Boolean)
        ' Listing parameters loops on every call, so it runs only when Verbose tracing is enabled.
        If TraceSource.Switch.ShouldTrace(TraceEventType.Verbose) Then
            If Parameters.Count > 0 Then
                For Each param As SqlParameter In Parameters
                    ' do some filtering depending on the call is input or output
                    ' e.g. we aren't very interested in the receiving method seeing INPUT parameters and visa versa
                    Dim isInputParam As Boolean = (param.Direction <> ParameterDirection.ReturnValue _
                               AndAlso param.Direction <> ParameterDirection.Output)
                    ' InputOutput parameters count as both, so they are traced before and after
                    ' the call. ReturnValue and Output parameters are traced only after.
                    Dim isOutputParam As Boolean = (param.Direction <> ParameterDirection.Input)
                    If ((input AndAlso isInputParam) OrElse (Not input AndAlso isOutputParam)) Then
                        TraceSource.TraceEvent(TraceEventType.Verbose, _eventId,
                                               "SqlParameter: Name = {0}, Value = '{1}', Type = {2}, Size = {3}",
                                               param.ParameterName, param.Value, param.DbType, param.Size)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub TraceResult(ByVal result As String)
        If (Not String.IsNullOrEmpty(result)) Then
            TraceSource.TraceEvent(TraceEventType.Verbose, _eventId, "Result: {0}", result)
        End If

        ' Called only after a successful execute, so a failed call has no duration entry.
        Dim duration As TimeSpan = DateTime.UtcNow.Subtract(_callDurationBegin)
        TraceSource.TraceEvent(TraceEventType.Information, _eventId, "Duration: {0}ms", duration.TotalMilliseconds)
        TraceSource.TraceEvent(TraceEventType.Information, _eventId, New String("-"c, 20))

        TraceParameters(False) ' TraceResult will only be executed after the call...so these are OUTput parameters
    End Sub
#End Region
End Class
