Imports System.Data.Sql
Imports System.Data.SqlTypes
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Shared helpers for AppSettings.xml, the local SQL Server Compact database and the log file. Most
''' methods rethrow a plain Exception that carries only the message, so callers cannot catch by the
''' original exception type.
''' </summary>
Module mdlGeneralMethods
    ''' <summary>
    ''' This is an absolute device path, not one in the application folder. WriteLog appends to it
    ''' and DeleteLog removes it.
    ''' </summary>
    Public Const strLogFile As String = "\My Documents\Msg.txt"

#Region "General Functions"

    'Function AssemblyInfo()
    Public Function AssemblyInfo() As String
        Try

            ' The title comes from the attribute built on this line rather than from the
            ' assembly's metadata, so it is always "Sample Company".
            Dim atCurrent As New System.Reflection.AssemblyTitleAttribute("Sample Company")
            Dim strAssemblyTitle As String = atCurrent.Title
            Dim versionMajor As Integer = _
                System.Reflection.Assembly _
                .GetExecutingAssembly() _
                .GetName() _
                .Version _
                .Major

            Dim versionMinor As Integer = _
            System.Reflection.Assembly _
                .GetExecutingAssembly() _
                .GetName() _
                .Version _
                .Minor

            Return strAssemblyTitle & " Ver : " & versionMajor & "." & versionMinor
        Catch ex As Exception
            Throw New Exception("Assembly Info Error : " & ex.Message)
        End Try
    End Function

    Public Function GetFilePath(ByVal strXmlFileName As String) As String
        '================================================================
        ' Name:		GetFilePath
        ' Inputs:   ByVal strXmlFileName As String
        ' Returns:	String
        ' Effects:	Returns the full path of a file in the application folder
        '================================================================
        Try
            Dim strPath As String = ""
            Dim strFileName As String = ""
            ' Files are resolved beside the running program, whatever the current directory is.
            ' For a module at \Program Files\App\App.exe, "AppSettings.xml" gives "\Program
            ' Files\App\AppSettings.xml".
            strPath = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)
            strFileName = strPath & "\" & strXmlFileName
            Return strFileName
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

    Public Function GetNewJobNumber() As String
        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(mdlGeneralMethods.GetFilePath("AppSettings.xml"))
            Dim xmlNode As XmlNode
            ' The stored text is returned as is and is not incremented here. If the node is
            ' missing, xmlNode is Nothing and reading InnerText throws, which reaches the caller
            ' as a plain Exception.
            xmlNode = xmlDoc.SelectSingleNode("//Settings/NewJobNumber")
            Dim NewNumber As String = xmlNode.InnerText

            xmlNode = Nothing
            xmlDoc = Nothing

            Return NewNumber
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads the file, changes one node and saves the whole document back, so the other settings
    ''' are written out again unchanged.
    ''' </summary>
    Public Sub SetNewJobNumber(ByVal strNumber As String)

        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(mdlGeneralMethods.GetFilePath("AppSettings.xml"))
            Dim xmlNode As XmlNode
            xmlNode = xmlDoc.SelectSingleNode("//Settings/NewJobNumber")
            xmlNode.InnerText = strNumber
            xmlDoc.Save(mdlGeneralMethods.GetFilePath("AppSettings.xml"))

            xmlNode = Nothing
            xmlDoc = Nothing


        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Function CheckCurrentLocationID() As Integer
        Try
            Dim LocID As Integer
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(mdlGeneralMethods.GetFilePath("AppSettings.xml"))
            Dim xmlNode As XmlNode
            xmlNode = xmlDoc.SelectSingleNode("//Settings/LocationID")
            ' CInt throws on empty or non-numeric text, and the caller receives that failure as a
            ' plain Exception.
            LocID = CInt(xmlNode.InnerText)

            xmlNode = Nothing
            xmlDoc = Nothing

            Return LocID
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    Public Sub WriteCurrentLocationID(ByVal intLoc As Integer)
        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(mdlGeneralMethods.GetFilePath("AppSettings.xml"))
            Dim xmlNode As XmlNode
            xmlNode = xmlDoc.SelectSingleNode("//Settings/LocationID")
            xmlNode.InnerText = CStr(intLoc)
            xmlDoc.Save(mdlGeneralMethods.GetFilePath("AppSettings.xml"))

            xmlNode = Nothing
            xmlDoc = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Never throws. A missing setting, a database error or no matching row (result is Nothing, so
    ''' ToString fails) all return "N/A".
    ''' </summary>
    Public Function GetLocationName() As String
        Try
            Dim intLocationID As Integer = CheckCurrentLocationID()
            Dim result As Object
            ' The ID is an Integer, so concatenating it can only add digits to the query.
            Dim strQuery As String = "SELECT LocationName FROM Locations WHERE LocationID=" & intLocationID
            result = mdlGeneralMethods.SqlCommandReturnObject(strQuery)
            Return result.ToString
        Catch ex As Exception
            Return "N/A"

        End Try

    End Function

    Public Function getOperator(ByVal intOperator As Integer) As String
        Try
            Dim strQuery As String = "SELECT Username FROM Operators WHERE OperatorID=" & intOperator
            ' ExecuteScalar returns Nothing both when no operator matches and on a SqlCeException.
            Return CStr(ExecuteScalar(strQuery))
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Shows one box for the inner exception and then one box per SqlCeError.
    ''' </summary>
    Public Sub ShowErrors(ByVal e As SqlCeException)
        '================================================================
        ' Name:		ShowErrors(ByVal e As SqlCeException)
        ' Inputs:   ByVal e As SqlCeException
        ' Returns:	Sub
        ' Effects:	Shows the exception's inner exception and errors
        '================================================================
        Dim errorCollection As SqlCeErrorCollection = e.Errors
        Dim bld As New StringBuilder

        Dim i As Integer
        Dim j As String

        'Enumerate the inner exceptions
        Dim innerEx As Exception = e.InnerException
        If Not (innerEx Is Nothing) Then
            MessageBox.Show("Inner Exception: " + innerEx.ToString)
        End If
        'Enumerate each error
        For Each [Error] As SqlCeError In errorCollection
            bld.Append(vbCr + " Error Code: " + [Error].HResult.ToString("X"))
            bld.Append(vbCr + " Message   : " + [Error].Message)
            bld.Append(vbCr & " Minor Err.: " & [Error].NativeError)
            bld.Append(vbCr + " Source    : " + [Error].Source)

            For Each i In [Error].NumericErrorParameters
                ' Zero numeric parameters and empty string parameters are skipped, so each box
                ' lists only the parameters that carry a value.
                If 0 <> i Then bld.Append(vbCr & " Num. Par. : " & i)
            Next
            For Each j In [Error].ErrorParameters
                If String.Empty <> j Then bld.Append(vbCr + " Err. Par. : " + j)
            Next
            MessageBox.Show(bld.ToString)
            ' Clearing the builder makes each message box hold only its own error.
            bld.Remove(0, bld.Length)
        Next
    End Sub

    ''' <summary>
    ''' Every character other than a word character, dot, @ or hyphen becomes a space, so the length
    ''' stays the same. "O'Brien; x" becomes "O Brien  x". Passing Nothing makes Regex.Replace
    ''' throw.
    ''' </summary>
    Public Function CleanInput(ByVal strIn As String) As String
        '================================================================
        ' Name:		CleanInput(ByVal strIn As String)
        ' Inputs:   ByVal strIn As String
        ' Returns:	String
        ' Effects:	Special characters For inline SQL replacing
        '================================================================
        Return Regex.Replace(strIn, "[^\w\.@-]", " ")
    End Function

    ''' <summary>
    ''' Operator passwords are kept in this form: 8 characters of random salt, then 12 of a PBKDF2
    ''' hash of the password with that salt, 20 characters in all as the Password column holds. Given
    ''' the stored value, its salt is used again, so the result equals it only for the same password.
    ''' </summary>
    Public Function HashPassword(ByVal strPassword As String, Optional ByVal strStored As String = "") As String
        Dim strSalt As String = Left(strStored, 8)
        If strSalt.Length < 8 Then
            Dim bytSalt(5) As Byte
            Using rng As New Security.Cryptography.RNGCryptoServiceProvider
                rng.GetBytes(bytSalt)
            End Using
            strSalt = Convert.ToBase64String(bytSalt)
        End If
        Using pbkdf2 As New Security.Cryptography.Rfc2898DeriveBytes(strPassword, Encoding.UTF8.GetBytes(strSalt), 10000)
            Return strSalt & Convert.ToBase64String(pbkdf2.GetBytes(9))
        End Using
    End Function

    ''' <summary>
    ''' Sets a screen's idle timer to closeFormTimer and, when it is running, counts it again from
    ''' now: giving Interval the value it already has does not restart it.
    ''' </summary>
    Public Sub ResetCloseFormTimer(ByVal tmr As Windows.Forms.Timer)
        tmr.Interval = closeFormTimer
        If tmr.Enabled Then
            tmr.Enabled = False
            tmr.Enabled = True
        End If
    End Sub

#End Region

#Region "SQL Language Execution Methods"

    Public Sub CreateDatabase()
        '================================================================
        ' Name:		CreateDatabase()
        ' Inputs:   None
        ' Returns:	Sub
        ' Effects:	Creates a Database
        '================================================================
        Dim ceEngine As SqlCeEngine = Nothing
        Try
            ' The database is created only when the file is missing and is never replaced.
            ' strDatabaseFile and strConnectionString must already be loaded by
            ' GetConfigurationData.
            If Not (File.Exists(strDatabaseFile)) Then
                ceEngine = New SqlCeEngine(strConnectionString)
                ceEngine.CreateDatabase()
            End If
        Catch ex As SqlCeException
            ShowErrors(ex)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If ceEngine IsNot Nothing Then ceEngine.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' arrTblProperties(i) is the column definition for arrTblNames(i), so it must be at least as
    ''' long as the names array. Tables that already exist are left untouched. Nothing happens if
    ''' the database file is missing.
    ''' </summary>
    Public Sub CreateTables(ByVal arrTblNames() As String, ByVal arrTblProperties() As String)
        '================================================================
        ' Name:		CreateTables()
        ' Inputs:   Tables Names String Array, Table Properties String Array
        ' Returns:	Sub
        ' Effects:	Creates Tables From the Script
        '================================================================
        Try
            Dim i As Integer
            If File.Exists(strDatabaseFile) Then
                For i = 0 To arrTblNames.Length - 1
                    If Not (SQLCECheckTableExists(arrTblNames(i), strConnectionString) = True) Then
                        'Build the CREATE TABLE statement
                        Dim strSQLCreate As String = "CREATE TABLE " & arrTblNames(i) & " " & arrTblProperties(i)

                        'Execute the statement
                        SQLCEExecuteSQLStatement(strSQLCreate, strConnectionString)
                    End If
                Next
            End If
        Catch ex As FileNotFoundException
            MessageBox.Show(ex.Message)
        Catch ex As SqlCeException
            ShowErrors(ex)
        End Try
    End Sub

    Public Function SQLCECheckTableExists(ByVal strTableName As String, ByVal strConnectionStringCE As String) As Boolean
        '================================================================
        ' Name:		SQLCECheckTableExists(ByVal strTableName As String, ByVal strConnectionStringCE As String) As Boolean
        ' Inputs:   String Table Name, String Connection String
        ' Returns:	Boolean
        ' Effects:	Check whether a table exists
        '================================================================
        Dim intTablesCount As Integer
        Dim blnTableExists As Boolean = False

        Try
            Dim strSQLCheck As String
            Dim dsData As New DataSet

            If File.Exists(strDatabaseFile) Then
                'Build the SELECT statement
                strSQLCheck = "SELECT * FROM INFORMATION_SCHEMA.TABLES" & " " & "WHERE " & " TABLE_NAME = '" & Replace(strTableName, "'", "''") & "'"
                'Execute the statement
                dsData = SQLCEReturnDataSet(strSQLCheck, "")
                ' A failed query, already shown, returns no table and counts as no match.
                If dsData.Tables.Count > 0 Then intTablesCount = dsData.Tables(0).Rows.Count
            End If
            ' A table counts as existing only when exactly one schema row matches. A missing
            ' database file leaves the count at 0, giving False.
            If intTablesCount = 1 Then
                blnTableExists = True
            Else
                blnTableExists = False
            End If
        Catch ex As SqlCeException
            ShowErrors(ex)
        End Try
        Return blnTableExists
    End Function

    Public Function SQLCEReturnDataSet(ByVal strQuery As String, ByVal strTable As String) As DataSet
        '================================================================
        ' Name:		SQLCEReturnDataSet(ByVal strQuery As String, ByVal strTable As String) As DataSet
        ' Inputs:   String Query Command To Execute, String Table Name
        ' Returns:	DataSet
        ' Effects:	Returns Data Set
        '================================================================
        Dim ceConnection As SqlCeConnection = Nothing
        Dim ceDataAdapter As SqlCeDataAdapter = Nothing

        Dim dsReturnDataSet As New DataSet
        Try
            ' When the database file is missing, an empty DataSet with no tables is returned, and
            ' Tables(0) on it throws.
            If File.Exists(strDatabaseFile) Then
                ceConnection = New SqlCeConnection(strConnectionString)
                ceConnection.Open()
                ceDataAdapter = New SqlCeDataAdapter(strQuery, ceConnection)
                ' An empty name lets Fill use its default table name, "Table".
                If strTable = "" Then
                    ceDataAdapter.Fill(dsReturnDataSet)
                Else
                    ceDataAdapter.Fill(dsReturnDataSet, strTable)
                End If
            End If
        Catch ex As SqlCeException
            ShowErrors(ex)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If ceDataAdapter IsNot Nothing Then ceDataAdapter.Dispose()
            If ceConnection IsNot Nothing Then ceConnection.Close()
        End Try
        Return dsReturnDataSet
    End Function

    Public Function SqlCommandReturnObject(ByVal strQuery As String) As Object
        '================================================================
        ' Name:		SqlCommandReturnObject(ByVal strQuery As String) As Object
        ' Inputs:   String Query Command To Execute
        ' Returns:	Object
        ' Effects:	Returns First Row And Column Value
        '================================================================
        Dim ceConnection As SqlCeConnection = Nothing
        Dim ceQueryCommand As SqlCeCommand = Nothing
        Dim ceQueryResult As SqlCeDataReader = Nothing

        Try
            'Open a connection and command object.
            ceConnection = New SqlCeConnection(strConnectionString)
            ceConnection.Open()
            ceQueryCommand = New SqlCeCommand(strQuery, ceConnection)
            ceQueryCommand.CommandType = CommandType.Text

            ' Acquire the Value

            'Execute a query and read the first column in the first row.
            ceQueryResult = ceQueryCommand.ExecuteReader()
            ' Returns the first column of the first row; the Finally block still closes the reader
            ' and the connection. With no rows, or after an error has been shown, the result is
            ' Nothing, so callers cannot tell the two apart.
            Do While ceQueryResult.Read()
                Return ceQueryResult(0)
            Loop
        Catch ex As SqlCeException
            ShowErrors(ex)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If ceQueryResult IsNot Nothing Then ceQueryResult.Close()
            If ceQueryCommand IsNot Nothing Then ceQueryCommand.Dispose()
            If ceConnection IsNot Nothing Then ceConnection.Close()
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' There is no check that the database file exists. A SqlCeException is swallowed and returns
    ''' Nothing without any message, while other exceptions reach the caller.
    ''' </summary>
    Public Function ExecuteScalar(ByVal strQuery As String) As Object
        Dim ceConnection As SqlCeConnection = Nothing
        Dim ceQueryCommand As SqlCeCommand = Nothing

        Try
            'Open a connection and command object.
            ceConnection = New SqlCeConnection(strConnectionString)
            ceConnection.Open()
            ceQueryCommand = New SqlCeCommand(strQuery, ceConnection)
            ceQueryCommand.CommandType = CommandType.Text

            ' Acquire the Value
            Dim objValue As Object
            objValue = ceQueryCommand.ExecuteScalar
            Return objValue
        Catch ex As SqlCeException
            Return Nothing
        Finally
            If ceQueryCommand IsNot Nothing Then ceQueryCommand.Dispose()
            If ceConnection IsNot Nothing Then ceConnection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Executes against the connection string passed in, but the existence check uses the global
    ''' strDatabaseFile. When that file is missing, the method does nothing and reports nothing.
    ''' </summary>
    Public Sub SQLCEExecuteSQLStatement(ByVal strQuery As String, ByVal strConnectionStringCE As String)
        '================================================================
        ' Name:		SQLCEExecuteSQLStatement(ByVal strQuery As String, ByVal strConnectionStringCE As String)
        ' Inputs:   ByVal strQuery As String, ByVal strConnectionStringCE As String
        ' Returns:	Sub
        ' Effects:	Inserts, Updates and Creates Tables
        '================================================================
        Dim ceConnection As SqlCeConnection = Nothing
        Dim ceCommand As SqlCeCommand = Nothing

        Try
            If File.Exists(strDatabaseFile) Then
                ceConnection = New SqlCeConnection(strConnectionStringCE)
                ceConnection.Open()
                ceCommand = New SqlCeCommand(strQuery, ceConnection)
                ceCommand.CommandType = CommandType.Text
                ceCommand.ExecuteNonQuery()
            End If

        Catch ex As SqlCeException
            ShowErrors(ex)
        Finally
            If ceCommand IsNot Nothing Then ceCommand.Dispose()
            If ceConnection IsNot Nothing Then ceConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Empties a downloaded table and fills it again. Callers build every insert before calling, so
    ''' a row that cannot be read leaves the previous copy in place.
    ''' </summary>
    Public Sub SQLCEReplaceRows(ByVal strDelete As String, ByVal strInserts As List(Of String))
        SQLCEExecuteSQLStatement(strDelete, strConnectionString)
        For Each strInsert As String In strInserts
            SQLCEExecuteSQLStatement(strInsert, strConnectionString)
        Next
    End Sub

    Public Sub SQLCEDropTable(ByVal strTable As String, ByVal strConnectionStringCE As String)
        '================================================================
        ' Name:		Sub SQLCEDropTable(ByVal strTable As String, ByVal strConnectionStringCE As String)
        ' Inputs:   String Table Name, String Connection String
        ' Returns:	Sub
        ' Effects:	Deletes a table if it exists
        '================================================================
        Dim ceConnection As SqlCeConnection = Nothing
        Dim ceCommand As SqlCeCommand = Nothing
        Try
            ' And evaluates both sides, and SQLCECheckTableExists already returns False when the
            ' file is missing. The table name is concatenated unquoted, so it must be a plain
            ' identifier.
            If File.Exists(strDatabaseFile) And SQLCECheckTableExists(strTable, strConnectionStringCE) Then
                ceConnection = New SqlCeConnection(strConnectionStringCE)
                ceConnection.Open()
                Dim strDropSQL As String = "DROP TABLE " & strTable
                ceCommand = New SqlCeCommand(strDropSQL, ceConnection)
                ceCommand.CommandType = CommandType.Text
                ceCommand.ExecuteNonQuery()
            End If

        Catch ex As SqlCeException
            ShowErrors(ex)
        Finally
            If ceCommand IsNot Nothing Then ceCommand.Dispose()
            If ceConnection IsNot Nothing Then ceConnection.Close()
        End Try
    End Sub

#End Region

#Region "Log Functions"

    Public Sub WriteLog(ByVal strMsg As String)
        ' Append mode creates the file if it is missing. A separator line follows each entry.
        Using sr As New StreamWriter(strLogFile, True)
            sr.WriteLine(strMsg)
            sr.WriteLine("--------------------------------------------")
            sr.Close()
        End Using
    End Sub

    Public Sub DeleteLog()
        If File.Exists(strLogFile) Then
            File.Delete(strLogFile)
        End If
    End Sub
#End Region

End Module
