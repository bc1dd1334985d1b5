' Stand-in for the platform's project structure (TORTERIO.XMLStructure): the active project with its
' named data sources, and the data source itself, which here talks to PostgreSQL through Npgsql and
' hands every command through the SQL Server dialect rewrite (SqlServerDialect.vb).
Imports Npgsql
Imports NpgsqlTypes

Namespace TORTERIO.XMLStructure

    Public Class XMLProject
        Public Shared Property ActiveProject As XMLProject

        Public ReadOnly Property DataSources As New Dictionary(Of String, TORTERIODataSource)(StringComparer.OrdinalIgnoreCase)

        Public Function GetDataSource(name As String) As TORTERIODataSource
            Return DataSources(name)
        End Function
    End Class

    Public Class TORTERIODataSource
        Private ReadOnly m_Connection As SqlServerConnection
        Private m_Transaction As NpgsqlTransaction

        Public Sub New(connectionString As String)
            m_Connection = New SqlServerConnection(New NpgsqlConnection(connectionString))
        End Sub

        ''' <summary>The open connection; its commands take T-SQL.</summary>
        Public ReadOnly Property Connection As DbConnection
            Get
                Return m_Connection
            End Get
        End Property

        Public Function OpenConnection() As Boolean
            If m_Connection.State <> ConnectionState.Open Then m_Connection.Open()
            Return True
        End Function

        ''' <summary>Closes the connection unless a transaction runs on it.</summary>
        Public Sub CloseConnection()
            If m_Transaction Is Nothing Then m_Connection.Close()
        End Sub

        Public Sub BeginTransaction()
            OpenConnection()
            m_Transaction = m_Connection.Inner.BeginTransaction()
        End Sub

        Public Sub CommitTransaction()
            m_Transaction.Commit()
            EndTransaction()
        End Sub

        Public Sub RollbackTransaction()
            If m_Transaction Is Nothing Then Exit Sub
            m_Transaction.Rollback()
            EndTransaction()
        End Sub

        Private Sub EndTransaction()
            m_Transaction.Dispose()
            m_Transaction = Nothing
            CloseConnection()
        End Sub

        ''' <summary>A parameter whose value PostgreSQL converts to the column's type, as SQL Server does.</summary>
        Public Function GetNewParameter(name As String, value As Object) As DbParameter
            ' A SqlParameter takes its type from the .NET value; here every value except a byte
            ' array goes as untyped text that PostgreSQL converts to the column's type, a Boolean
            ' becoming '1' or '0' and a date becoming invariant text to the millisecond.
            Dim p As New NpgsqlParameter(name.TrimStart("@"c), NpgsqlDbType.Unknown)
            If value Is Nothing OrElse IsDBNull(value) Then
                p.Value = DBNull.Value
            ElseIf TypeOf value Is Byte() Then
                p.NpgsqlDbType = NpgsqlDbType.Bytea
                p.Value = value
            ElseIf TypeOf value Is Boolean Then
                p.Value = If(CBool(value), "1", "0")
            ElseIf TypeOf value Is Date Then
                p.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture)
            Else
                p.Value = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            End If
            Return p
        End Function

        Public Function RunQuery(sql As String, ParamArray parameters As DbParameter()) As DataTable
            Return Execute(sql, parameters, Function(cmd)
                                                Dim tbl As New DataTable
                                                Using reader = cmd.ExecuteReader()
                                                    tbl.Load(reader)
                                                End Using
                                                Return tbl
                                            End Function)
        End Function

        Public Function ExcecuteNonQuery(sql As String, ParamArray parameters As DbParameter()) As Integer
            Return Execute(sql, parameters, Function(cmd) cmd.ExecuteNonQuery())
        End Function

        ''' <summary>The first column of the first row, or Nothing when there is no row.</summary>
        Public Function GetValue(sql As String, ParamArray parameters As DbParameter()) As Object
            Return Execute(sql, parameters, Function(cmd) cmd.ExecuteScalar())
        End Function

        ''' <summary>Calls a stored procedure with the given parameters, in their order.</summary>
        Public Function ExcecuteProcedure(name As String, parameters As DbParameter()) As Integer
            Dim args As String = String.Join(", ", parameters.Select(Function(p) "@" & p.ParameterName))
            Return ExcecuteNonQuery("CALL " & name & "(" & args & ")", parameters)
        End Function

        Private Function Execute(Of T)(sql As String, parameters As DbParameter(), work As Func(Of DbCommand, T)) As T
            Dim opened As Boolean = m_Connection.State <> ConnectionState.Open
            If opened Then m_Connection.Open()
            Try
                Using cmd = m_Connection.CreateCommand()
                    cmd.CommandText = sql
                    cmd.Transaction = m_Transaction
                    If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters)
                    Try
                        Return work(cmd)
                    Finally
                        cmd.Parameters.Clear()
                    End Try
                End Using
            Finally
                If opened AndAlso m_Transaction Is Nothing Then m_Connection.Close()
            End Try
        End Function
    End Class

End Namespace
