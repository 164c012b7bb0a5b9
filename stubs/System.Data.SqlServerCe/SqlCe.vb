' Stand-in for System.Data.SqlServerCe (SQL Server Compact), which is not served for this platform.
' Each class hands its work on to SQLite through Mono.Data.Sqlite; the program's SQL is taken in
' SQL Server Compact's dialect and rewritten where SQLite reads it otherwise (SqlCeDialect).
Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Unlike the real SqlCeConnection, this stub keeps nothing from the connection string but the
    ''' Data Source file; any other keyword, such as a password, is dropped.
    ''' </summary>
    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Inner As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Inner = New SqliteConnection("Data Source=" & SqlCeDialect.DataSource(connectionString))
        End Sub

        Public Sub Open()
            SqlCeException.Wrap(Sub() Inner.Open())
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Inherits List(Of KeyValuePair(Of String, Object))

        ''' <summary>
        ''' This returns nothing, whereas the real AddWithValue returns the SqlCeParameter it adds.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Add(New KeyValuePair(Of String, Object)(parameterName, value))
        End Sub
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Private ReadOnly connection As SqlCeConnection
        Public Property CommandText As String
        ''' <summary>
        ''' The stub never reads CommandType: Build always runs CommandText as SQL text, whereas the
        ''' real command also opens a table by name under TableDirect.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.connection = connection
        End Sub

        Private Function Build() As SqliteCommand
            Dim cmd As New SqliteCommand(SqlCeDialect.Translate(CommandText), connection.Inner)
            For Each p In Parameters
                cmd.Parameters.AddWithValue(p.Key, If(p.Value, DBNull.Value))
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return SqlCeException.Wrap(Function()
                                           Using cmd = Build()
                                               Return cmd.ExecuteNonQuery()
                                           End Using
                                       End Function)
        End Function

        Public Function ExecuteScalar() As Object
            Return SqlCeException.Wrap(Function()
                                           Using cmd = Build()
                                               Return SqlCeDialect.Value(cmd.ExecuteScalar())
                                           End Using
                                       End Function)
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlCeDataReader
            Return SqlCeException.Wrap(Function() New SqlCeDataReader(Build().ExecuteReader(behavior)))
        End Function

        ''' <summary>
        ''' This Dispose is empty; the real SqlCeCommand releases its engine resources here.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeDataReader
        Implements IDisposable

        Private ReadOnly inner As SqliteDataReader

        Friend Sub New(ByVal inner As SqliteDataReader)
            Me.inner = inner
        End Sub

        Public Function Read() As Boolean
            Return SqlCeException.Wrap(Function() inner.Read())
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return SqlCeDialect.Value(inner.GetValue(index))
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return inner.FieldCount
            End Get
        End Property

        Public Function GetName(ByVal index As Integer) As String
            Return inner.GetName(index)
        End Function

        Friend Function DeclaredType(ByVal index As Integer) As Type
            Return SqlCeDialect.TypeOf(inner.GetDataTypeName(index))
        End Function

        Public Sub Close()
            inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Implements IDisposable

        Private ReadOnly command As SqlCeCommand

        Public Sub New(ByVal selectCommandText As String, ByVal connection As SqlCeConnection)
            command = New SqlCeCommand(selectCommandText, connection)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        ''' <summary>Adds the rows to the table of that name, made with the query's columns when missing.</summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Using reader = command.ExecuteReader()
                Dim table As DataTable = dataSet.Tables(srcTable)
                If table Is Nothing Then table = dataSet.Tables.Add(srcTable)
                Dim rows As New List(Of Object())
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    For i = 0 To reader.FieldCount - 1
                        values(i) = reader(i)
                    Next
                    rows.Add(values)
                End While
                For i = 0 To reader.FieldCount - 1
                    Dim index As Integer = i
                    If Not table.Columns.Contains(reader.GetName(i)) Then
                        Dim columnType As Type = reader.DeclaredType(i)
                        If columnType Is Nothing Then
                            Dim sample = rows.Select(Function(r) r(index)).FirstOrDefault(Function(v) Not TypeOf v Is DBNull)
                            columnType = If(sample Is Nothing, GetType(String), sample.GetType())
                        End If
                        table.Columns.Add(reader.GetName(i), columnType)
                    End If
                Next
                For Each values In rows
                    Dim row = table.NewRow()
                    For i = 0 To values.Length - 1
                        row(reader.GetName(i)) = values(i)
                    Next
                    table.Rows.Add(row)
                Next
                reader.Close()
                Return rows.Count
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeEngine
        Implements IDisposable

        Private ReadOnly fileName As String

        Public Sub New(ByVal connectionString As String)
            fileName = SqlCeDialect.DataSource(connectionString)
        End Sub

        ''' <summary>Creates the empty database file; fails when it exists already.</summary>
        Public Sub CreateDatabase()
            If IO.File.Exists(fileName) Then Throw New SqlCeException("The database file already exists. [ File name = " & fileName & " ]")
            SqlCeException.Wrap(Sub() SqliteConnection.CreateFile(fileName))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeError
        Public ReadOnly Property HResult As Integer
        Public ReadOnly Property Message As String
        Public ReadOnly Property NativeError As Integer
        Public ReadOnly Property Source As String = "SQL Server Compact (SQLite)"
        ''' <summary>
        ''' These arrays always stay at zeros and empty strings in the stub, whereas the real
        ''' SqlCeError fills them from the engine's error.
        ''' </summary>
        Public ReadOnly Property NumericErrorParameters As Integer() = New Integer(2) {}
        Public ReadOnly Property ErrorParameters As String() = {"", "", ""}

        Friend Sub New(ByVal message As String, ByVal hResult As Integer, ByVal nativeError As Integer)
            Me.Message = message
            Me.HResult = hResult
            Me.NativeError = nativeError
        End Sub
    End Class

    Public Class SqlCeErrorCollection
        Inherits List(Of SqlCeError)
    End Class

    Public Class SqlCeException
        Inherits Common.DbException

        Public ReadOnly Property Errors As New SqlCeErrorCollection

        Public Sub New(ByVal message As String, Optional ByVal nativeError As Integer = 0, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
            Errors.Add(New SqlCeError(message, HResult, nativeError))
        End Sub

        ''' <summary>Runs an engine call and hands any failure on as a SqlCeException carrying its message.</summary>
        Friend Shared Function Wrap(Of T)(ByVal work As Func(Of T)) As T
            Try
                Return work()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, CInt(ex.ErrorCode))
            Catch ex As SqlCeException
                Throw
            Catch ex As Exception
                Throw New SqlCeException(ex.Message)
            End Try
        End Function

        Friend Shared Sub Wrap(ByVal work As Action)
            Wrap(Function()
                     work()
                     Return True
                 End Function)
        End Sub
    End Class

End Namespace
