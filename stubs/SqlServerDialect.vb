' Stand-in part of the SQL Server dialect support: the plug-in's T-SQL stays as written, and what
' PostgreSQL syntax can't take is rewritten here before a command runs. The functions and operators
' PostgreSQL can be taught (len, isnull, getdate, charindex, text +, T-SQL LIKE) are in sqlserver-compat.sql.
Imports System.Text
Imports Npgsql

Namespace TORTERIO.XMLStructure

    Public Module SqlServerDialect

        ''' <summary>
        ''' Rewrites [name] to name, LIKE to ~~~ (ILIKE with no escape character, as SQL Server compares),
        ''' datename(ss|second|minute, x) to the whole number, convert(nvarchar, x) to a cast and
        ''' convert(datetime, 'dd/mm/yyyy ...', 103) to to_timestamp. String literals are kept.
        ''' </summary>
        Public Function Rewrite(sql As String) As String
            If sql Is Nothing Then Return Nothing
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c Then
                    Dim j As Integer = LiteralEnd(sql, i)
                    sb.Append(sql, i, j - i)
                    i = j
                ElseIf c = "["c Then
                    ' Brackets are dropped, so [CustomerName] reaches PostgreSQL as CustomerName
                    ' and is folded to customername; in SQL Server the brackets keep a quoted name
                    ' whole, spaces included, which this stub does not.
                    Dim j As Integer = sql.IndexOf("]"c, i)
                    sb.Append(sql, i + 1, j - i - 1)
                    i = j + 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j As Integer = i
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    Dim word As String = sql.Substring(i, j - i)
                    Dim args As List(Of String) = Nothing
                    Dim callEnd As Integer = j
                    If word.Equals("datename", StringComparison.OrdinalIgnoreCase) OrElse word.Equals("convert", StringComparison.OrdinalIgnoreCase) Then
                        args = Arguments(sql, j, callEnd)
                    End If
                    If word.Equals("like", StringComparison.OrdinalIgnoreCase) Then
                        sb.Append("~~~")
                    ElseIf args IsNot Nothing AndAlso word.Equals("datename", StringComparison.OrdinalIgnoreCase) Then
                        Dim part As String = args(0).Trim.ToLowerInvariant
                        If part = "ss" OrElse part = "s" Then part = "second"
                        If part = "mi" OrElse part = "n" Then part = "minute"
                        ' SQL Server's datename gives nvarchar text, but here the result is an
                        ' int: datename(ss, t) at 12:05:07 gives 7 rather than '7', and floor
                        ' drops PostgreSQL's fractional seconds.
                        sb.Append("cast(floor(extract(" & part & " from " & Rewrite(args(1)) & ")) as int)")
                        j = callEnd
                    ElseIf args IsNot Nothing AndAlso args(0).Trim.ToLowerInvariant.StartsWith("nvarchar") OrElse args IsNot Nothing AndAlso args(0).Trim.ToLowerInvariant.StartsWith("varchar") Then
                        ' In SQL Server, convert(nvarchar, x) with no length cuts the text to 30
                        ' characters; the cast to varchar here keeps it whole.
                        sb.Append("cast(" & Rewrite(args(1)) & " as varchar)")
                        j = callEnd
                    ElseIf args IsNot Nothing AndAlso args(0).Trim.ToLowerInvariant = "datetime" Then
                        ' Without style 103 only year-month-day text is read, while SQL Server's
                        ' convert to datetime also takes other layouts its language settings
                        ' allow; an argument of more than 12 characters once trimmed, such as
                        ' '01/02/2020 10:30' with its quotes, adds the time part.
                        Dim format As String = If(args.Count > 2 AndAlso args(2).Trim = "103", "DD/MM/YYYY", "YYYY-MM-DD")
                        If args(1).Trim.Length > 12 Then format &= " HH24:MI:SS"
                        sb.Append("cast(to_timestamp(" & Rewrite(args(1)) & ", '" & format & "') as timestamp)")
                        j = callEnd
                    Else
                        sb.Append(word)
                    End If
                    i = j
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString
        End Function

        Private Function LiteralEnd(sql As String, start As Integer) As Integer
            Dim j As Integer = start + 1
            While j < sql.Length
                If sql(j) = "'"c Then
                    If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then
                        j += 2
                        Continue While
                    End If
                    Return j + 1
                End If
                j += 1
            End While
            Return sql.Length
        End Function

        ''' <summary>The top-level arguments of a call whose name ends at start, or Nothing.</summary>
        Private Function Arguments(sql As String, start As Integer, ByRef callEnd As Integer) As List(Of String)
            Dim i As Integer = start
            While i < sql.Length AndAlso Char.IsWhiteSpace(sql(i))
                i += 1
            End While
            If i >= sql.Length OrElse sql(i) <> "("c Then Return Nothing
            Dim args As New List(Of String)
            Dim depth As Integer = 0
            Dim argStart As Integer = i + 1
            Dim j As Integer = i + 1
            While j < sql.Length
                Select Case sql(j)
                    Case "'"c
                        j = LiteralEnd(sql, j)
                        Continue While
                    Case "("c
                        depth += 1
                    Case ")"c
                        If depth = 0 Then
                            args.Add(sql.Substring(argStart, j - argStart))
                            callEnd = j + 1
                            Return If(args.Count >= 2, args, Nothing)
                        End If
                        depth -= 1
                    Case ","c
                        If depth = 0 Then
                            args.Add(sql.Substring(argStart, j - argStart))
                            argStart = j + 1
                        End If
                End Select
                j += 1
            End While
            Return Nothing
        End Function
    End Module

    ''' <summary>A connection whose commands take T-SQL: each command text passes through Rewrite.</summary>
    Friend Class SqlServerConnection
        Inherits DbConnection

        Friend ReadOnly Inner As NpgsqlConnection

        Public Sub New(inner As NpgsqlConnection)
            Me.Inner = inner
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                Inner.ConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub Open()
            Inner.Open()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlServerCommand(Inner.CreateCommand())
        End Function
    End Class

    Friend Class SqlServerCommand
        Inherits DbCommand

        Private ReadOnly m_Inner As NpgsqlCommand

        Public Sub New(inner As NpgsqlCommand)
            m_Inner = inner
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return m_Inner.CommandText
            End Get
            Set(value As String)
                m_Inner.CommandText = Rewrite(value)
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return m_Inner.CommandTimeout
            End Get
            Set(value As Integer)
                m_Inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return m_Inner.CommandType
            End Get
            Set(value As CommandType)
                m_Inner.CommandType = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return m_Inner.Connection
            End Get
            Set(value As DbConnection)
                m_Inner.Connection = If(TypeOf value Is SqlServerConnection, DirectCast(value, SqlServerConnection).Inner, DirectCast(value, NpgsqlConnection))
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return m_Inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return m_Inner.Transaction
            End Get
            Set(value As DbTransaction)
                m_Inner.Transaction = DirectCast(value, NpgsqlTransaction)
            End Set
        End Property

        Public Overrides Sub Cancel()
            m_Inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            m_Inner.Prepare()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Return m_Inner.ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return m_Inner.ExecuteScalar()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return m_Inner.CreateParameter()
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return m_Inner.ExecuteReader(behavior)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
