' Stand-in for the Oracle data provider (namespace Oracle.DataAccess.Client).
' No Oracle server can be had here: every call is handed on to PostgreSQL through Npgsql.
' SQL passes through unchanged (":name" placeholders work in Npgsql). Like Oracle, column names
' come back in upper case, readers are buffered (several may be open on one connection), and a
' failed statement inside a transaction is undone alone, leaving the transaction usable.
Imports Npgsql

Namespace Oracle.DataAccess.Client

    Public Class OracleConnection
        Implements IDisposable

        Friend mcnn As New NpgsqlConnection
        Friend mtrn As OracleTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnect As String)
            mcnn.ConnectionString = strConnect
        End Sub

        Public Property ConnectionString As String
            Get
                Return mcnn.ConnectionString
            End Get
            Set(value As String)
                mcnn.ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        Public Sub Open()
            mcnn.Open()
        End Sub

        Public Sub Close()
            mtrn = Nothing
            mcnn.Close()
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            mtrn = New OracleTransaction(Me, mcnn.BeginTransaction())
            Return mtrn
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OracleTransaction
        Implements IDisposable

        Friend mtrn As NpgsqlTransaction
        Private mcnnOwner As OracleConnection

        Friend Sub New(ByVal cnn As OracleConnection, ByVal trn As NpgsqlTransaction)
            mcnnOwner = cnn
            mtrn = trn
        End Sub

        Public Sub Commit()
            mtrn.Commit()
            subEnd()
        End Sub

        Public Sub Rollback()
            mtrn.Rollback()
            subEnd()
        End Sub

        Private Sub subEnd()
            If mcnnOwner IsNot Nothing AndAlso mcnnOwner.mtrn Is Me Then mcnnOwner.mtrn = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mtrn.Dispose()
            subEnd()
        End Sub
    End Class

    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal strName As String, ByVal objValue As Object)
            ParameterName = strName
            Value = objValue
        End Sub
    End Class

    Public Class OracleParameterCollection
        Implements IEnumerable

        Private mlst As New Collections.Generic.List(Of OracleParameter)

        Public Function Add(ByVal strName As String, ByVal objValue As Object) As OracleParameter
            Dim prm As New OracleParameter(strName, objValue)
            mlst.Add(prm)
            Return prm
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlst.GetEnumerator()
        End Function
    End Class

    Public Class OracleCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OracleConnection
        Public Property Transaction As OracleTransaction
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

        ' Builds the Npgsql command. Strings go untyped so PostgreSQL casts them to the column's
        ' type, as Oracle does.
        Friend Function fncNpgsql() As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(CommandText, Connection.mcnn)
            For Each prm As OracleParameter In Parameters
                ' Parameters are bound by name here, with a leading colon stripped, so their order
                ' in the collection does not matter; ODP.NET binds by position unless BindByName
                ' is set.
                Dim np As New NpgsqlParameter(prm.ParameterName.TrimStart(":"c), If(prm.Value, DBNull.Value))
                If TypeOf prm.Value Is String Then np.NpgsqlDbType = NpgsqlTypes.NpgsqlDbType.Unknown
                cmd.Parameters.Add(np)
            Next
            Return cmd
        End Function

        ' Runs one statement; inside a transaction a failure undoes only this statement.
        Friend Function fncRun(Of T)(ByVal fnc As Func(Of NpgsqlCommand, T)) As T
            Dim trn = Connection.mtrn
            Using cmd = fncNpgsql()
                If trn Is Nothing Then Return fnc(cmd)
                trn.mtrn.Save("ora_stmt")
                Try
                    Dim ret = fnc(cmd)
                    trn.mtrn.Release("ora_stmt")
                    Return ret
                Catch
                    trn.mtrn.Rollback("ora_stmt")
                    Throw
                End Try
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return fncRun(Function(cmd) cmd.ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar() As Object
            Return fncRun(Function(cmd) cmd.ExecuteScalar())
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Dim dt As New DataTable
            fncFill(dt)
            Return New OracleDataReader(dt)
        End Function

        ' Reads the result into dt: columns in upper case, added when missing; rows matched on
        ' dt's primary key are overwritten.
        Friend Function fncFill(ByVal dt As DataTable) As Integer
            Return fncRun(Function(cmd)
                              Dim intCount As Integer = 0
                              Using rdr = cmd.ExecuteReader()
                                  Dim strNames(rdr.FieldCount - 1) As String
                                  For i = 0 To rdr.FieldCount - 1
                                      strNames(i) = rdr.GetName(i).ToUpperInvariant()
                                      If Not dt.Columns.Contains(strNames(i)) Then dt.Columns.Add(strNames(i), rdr.GetFieldType(i))
                                  Next
                                  dt.BeginLoadData()
                                  While rdr.Read()
                                      Dim objRow(dt.Columns.Count - 1) As Object
                                      For i = 0 To rdr.FieldCount - 1
                                          objRow(dt.Columns(strNames(i)).Ordinal) = rdr.GetValue(i)
                                      Next
                                      dt.LoadDataRow(objRow, True)
                                      intCount += 1
                                  End While
                                  dt.EndLoadData()
                              End Using
                              Return intCount
                          End Function)
        End Function

        ''' <summary>
        ''' Does nothing here, unlike ODP.NET, which releases the command's resources; each Npgsql
        ''' command is already disposed inside fncRun.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OracleDataReader
        Implements IDisposable

        Private mrdr As DataTableReader

        Friend Sub New(ByVal dt As DataTable)
            mrdr = dt.CreateDataReader()
        End Sub

        Public Function Read() As Boolean
            Return mrdr.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal strName As String) As Object
            Get
                Return mrdr(strName)
            End Get
        End Property

        Public Function IsDBNull(ByVal intIndex As Integer) As Boolean
            Return mrdr.IsDBNull(intIndex)
        End Function

        Public Sub Close()
            mrdr.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OracleDataAdapter
        Implements IDisposable

        Private SelectCommand As OracleCommand

        Public Sub New(ByVal cmd As OracleCommand)
            SelectCommand = cmd
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Return SelectCommand.fncFill(dt)
        End Function

        ''' <summary>
        ''' Empty here, while the ODP.NET adapter releases its resources on Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
