' Part of the SQL Server Compact stand-in: reads the program's SQL Server Compact SQL and connection
' strings and gives SQLite what it takes for the same meaning.
Imports System.Globalization

Namespace System.Data.SqlServerCe

    Friend Module SqlCeDialect

        ' CONVERT(DATETIME, 'text', style): the moment itself, stored as SQLite reads dates back.
        Private ReadOnly ConvertDate As New Regex("CONVERT\s*\(\s*DATETIME\s*,\s*'([^']*)'\s*,\s*\d+\s*\)", RegexOptions.IgnoreCase)
        Private ReadOnly Literal As New Regex("('(?:[^']|'')*')")
        Private ReadOnly Identity As New Regex("\bINT\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)\s*PRIMARY\s+KEY", RegexOptions.IgnoreCase)
        Private ReadOnly SchemaTables As New Regex("\bINFORMATION_SCHEMA\.TABLES\b", RegexOptions.IgnoreCase)
        Private ReadOnly TextType As New Regex("\bNVARCHAR\s*\(\s*\d+\s*\)", RegexOptions.IgnoreCase)
        Private ReadOnly NumberIntoWord As New Regex("(?<![\w.\]])(\d+)(?=[A-Za-z_])")

        ''' <summary>The file named by Data Source, with the device's backslashes turned to this system's separator.</summary>
        Function DataSource(ByVal connectionString As String) As String
            Dim builder As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Dim file As String = CStr(builder("Data Source"))
            Return file.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        Function Translate(ByVal sql As String) As String
            sql = ConvertDate.Replace(sql, Function(m) "'" & ParseDate(m.Groups(1).Value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'")
            ' Only the text outside string literals is rewritten.
            Dim parts As String() = Literal.Split(sql)
            For i = 0 To parts.Length - 1 Step 2
                Dim part As String = parts(i)
                part = Identity.Replace(part, "INTEGER PRIMARY KEY AUTOINCREMENT")
                part = SchemaTables.Replace(part, "(SELECT name COLLATE NOCASE AS TABLE_NAME FROM sqlite_master WHERE type='table' AND substr(name, 1, 7) <> 'sqlite_')")
                part = TextType.Replace(part, "$0 COLLATE NOCASE")
                part = NumberIntoWord.Replace(part, "$1 ")
                parts(i) = part
            Next
            Return String.Concat(parts)
        End Function

        Private Function ParseDate(ByVal text As String) As Date
            Dim result As Date
            If Date.TryParseExact(text, "yyyy-MM-dd hh:mm:ss tt", CultureInfo.CurrentCulture, DateTimeStyles.None, result) OrElse
               Date.TryParseExact(text, "yyyy-MM-dd hh:mm:ss tt", CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then
                Return result
            End If
            Return Date.Parse(text, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Values as SQL Server Compact types them: SQLite's 64-bit integers come back as Integer.</summary>
        Function Value(ByVal raw As Object) As Object
            If TypeOf raw Is Long AndAlso CLng(raw) >= Integer.MinValue AndAlso CLng(raw) <= Integer.MaxValue Then Return CInt(raw)
            Return raw
        End Function

        ''' <summary>The column type SQL Server Compact gives a declared type; Nothing for an expression.</summary>
        Function [TypeOf](ByVal declaredType As String) As Type
            Dim name As String = If(declaredType, "").ToUpperInvariant()
            If name = "INT" OrElse name = "INTEGER" Then Return GetType(Integer)
            If name = "DATETIME" Then Return GetType(Date)
            If name.StartsWith("NVARCHAR") Then Return GetType(String)
            Return Nothing
        End Function
    End Module

End Namespace
