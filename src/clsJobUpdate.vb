' Keeps the device's local SQL CE tables Jobs, TimeLog and ProductsUsed in step with the web
' service held in ws. getJobs replaces all local job data with the jobs downloaded for a region.
' doJobUpdateToPC first builds an upload with getDataFromMobileTables and sends it. It then trims
' the local tables and applies the jobs that the reply lists as deleted or new. insertJob is the
' one path both sync methods use to write a job row, and the smaller helpers write single time log
' and product rows. Every statement goes through SQLCEExecuteSQLStatement against
' strConnectionString, with text values quote-doubled.
Imports System.Data.SqlServerCe
Public Class clsJobUpdate
    ''' <summary>
    ''' Returns True when the download and the loop finish, even if some rows failed to insert,
    ''' because insertJob shows its own errors and does not rethrow.
    ''' </summary>
    Public Shared Function getJobs(ByVal intRegion As Integer) As Boolean
        Dim ds As New DataSet
        Try
            ' The download comes before ClearTables, so if the service call throws, the catch
            ' returns False and the existing local jobs, time logs and products are kept.
            ds = ws.DownloadJobs(intRegion)
            ' Delete Old Jobs - This scenario should only occur if
            ' we get some jobs from a user or group of users as the customer service
            ' will always be passed 0 which will return all.
            ' New Jobs do over-write old data
            ClearTables()
            ' ClearTables has already removed all jobs, time logs and products, so an exception
            ' here returns False with only the rows inserted so far. A null problem description or
            ' comment is taken as empty text. insertJob catches its own errors, so a failed insert
            ' does not stop the loop.
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim strServiceNumber As String
                Dim DateTimeStamp As Date
                Dim intLocationID As Integer
                Dim strLocationDescription As String
                Dim strProblemCode As String
                Dim strProblemCodeDescription As String
                Dim strComments As String
                Dim intPriority As Integer
                Dim intOnHold As Integer
                Dim intPending As Integer
                Dim intComplete As Integer
                Dim IsActive As Integer
                ' These casts are implicit, so a null service number, date, location, problem
                ' code, priority or status flag throws, and the row loop stops there.
                strServiceNumber = dr("JobServiceNumber")
                DateTimeStamp = dr("JobAddedDateTime")
                intLocationID = dr("JobLocationID")
                ' If the old barcode column holds X1 and the new one holds Y2, the description
                ' becomes the fixed label text with [X1] and [Y2] in brackets.
                strLocationDescription = "HANSEN ID [" & dr("ComponentOldBarcode") & "] Machine Barcode [" & dr("ComponentNewBarcode") & "]"
                strProblemCode = dr("Jobs_ProblemCode")
                strProblemCodeDescription = dr("Jobs_ProblemCodeDescription").ToString
                strComments = dr("JobComments").ToString
                intPriority = dr("Jobs_PriorityID")
                ' Downloaded jobs always start not on hold and active. blnNewJob is left at its
                ' default of False, so these two values are written as given.
                intOnHold = 0
                intPending = dr("JobPending")
                intComplete = dr("JobComplete")
                IsActive = 1
                insertJob(strServiceNumber, DateTimeStamp, intLocationID, strLocationDescription, strProblemCode, strProblemCodeDescription, strComments, intPriority, intOnHold, intPending, intComplete, IsActive)
            Next
            Return True
        Catch ex As Exception
            Return False
        Finally
            ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Instance method that uploads local changes and then applies the service's reply. It returns
    ''' False if the upload could not be built or if any step throws, including a reply without a
    ''' JobsDeleted or JobsNew table. In that case, local work done before the throw stays done.
    ''' </summary>
    Public Function doJobUpdateToPC() As Boolean
        Dim blnStatus As Boolean = False
        Try
            Dim ds As DataSet
            ds = getDataFromMobileTables()
            If ds Is Nothing Then
                ' The upload could not be built, so nothing is sent and nothing local is deleted.
                Return False
            Else
                ' The reply is used only after the send succeeds, so a failed call leaves all
                ' local tables untouched.
                Dim dsReply = ws.ReceiveJob(ds, intRegionID)
                ' This runs after the upload, so inactive jobs were already sent in the Jobs
                ' status table before they are removed here.
                deleteInactiveJobs() ' Remove all jobs that have been deleted or completed.
                ' Remove all Job Products and Time Logs
                Dim strQuery1 As String = "DELETE FROM ProductsUsed"
                SQLCEExecuteSQLStatement(strQuery1, strConnectionString)
                Dim strQuery2 As String = "DELETE FROM TimeLog"
                SQLCEExecuteSQLStatement(strQuery2, strConnectionString)

                Dim dr As DataRow
                Dim strDeleteQuery As String
                ' Each listed service number removes its local job. A number such as O'B is
                ' written as 'O''B' so the quote stays inside the literal.
                For Each dr In dsReply.Tables("JobsDeleted").Rows
                    Dim strDeletedServiceNumber As String
                    strDeletedServiceNumber = dr("ServiceNumber")
                    strDeleteQuery = "Delete from Jobs Where ServiceNumber='" & Replace(strDeletedServiceNumber, "'", "''") & "'"
                    SQLCEExecuteSQLStatement(strDeleteQuery, strConnectionString)
                Next
                Dim drN As DataRow
                Dim strComments As String
                Dim strLocationDescription As String
                Dim strProblemCode As String
                Dim strProblemCodeDescription As String
                Dim strServiceNumber As String
                Dim DateTimeStamp As Date
                Dim intLocationID As Integer
                Dim intPriorityID As Integer
                Dim intComplete As Integer
                Dim intPending As Integer
                Dim IsActive As Integer
                Dim intOnHold As Integer
                ' New jobs from the reply are mapped exactly as in getJobs. A row that fails to
                ' insert shows a message and the loop moves on.
                For Each drN In dsReply.Tables("JobsNew").Rows
                    strServiceNumber = drN("JobServiceNumber")
                    DateTimeStamp = drN("JobAddedDateTime")
                    intLocationID = drN("JobLocationID")
                    strLocationDescription = "HANSEN ID [" & drN("ComponentOldBarcode") & "] Machine Barcode [" & drN("ComponentNewBarcode") & "]"
                    strProblemCode = drN("Jobs_ProblemCode")
                    strProblemCodeDescription = drN("Jobs_ProblemCodeDescription").ToString
                    strComments = drN("JobComments").ToString

                    intPriorityID = drN("Jobs_PriorityID")
                    intOnHold = 0
                    intPending = drN("JobPending")
                    intComplete = drN("JobComplete")
                    IsActive = 1
                    insertJob(strServiceNumber, DateTimeStamp, intLocationID, strLocationDescription, strProblemCode, strProblemCodeDescription, strComments, intPriorityID, intOnHold, intPending, intComplete, IsActive)
                Next
            End If
            Return True ' No Error and at least one row has been transfered
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds four tables for upload: NewJob, TimeLog, ProductsUsed and Jobs (status flags only).
    ''' On error a message is shown and Nothing is returned, as it is when any of the four could not
    ''' be read, so a partial upload is never sent.
    ''' </summary>
    Private Function getDataFromMobileTables() As DataSet
        ' Each of the four reads below adds one named table to this DataSet. The table count check
        ' relies on all four names being distinct.
        Dim ds As New DataSet
        Try
            Dim strQuery As String = ""
            ' Substring throws if GetNewJobNumber returns fewer than four characters. The catch
            ' below then returns Nothing.
            Dim strServiceNumberKey As String = GetNewJobNumber.Substring(0, 4) ' Get first Four digits of Service Number 
            ' Only jobs sharing that prefix go into NewJob with their full details.
            strQuery = "SELECT ServiceNumber,DateTimeStamp,JobLocationDescription,ProblemCode,Comments,PriorityID FROM Jobs WHERE ServiceNumber LIKE '" & strServiceNumberKey & "%'"
            ReturnDataSet(strQuery, "NewJob", ds)
            strQuery = "SELECT * FROM TimeLog"
            ReturnDataSet(strQuery, "TimeLog", ds)
            strQuery = "SELECT * FROM ProductsUsed"
            ReturnDataSet(strQuery, "ProductsUsed", ds)
            ' Unlike NewJob, this table carries the status flags of every local job, whatever its
            ' prefix.
            strQuery = "SELECT ServiceNumber,OnHold,Pending,Complete FROM Jobs"
            ReturnDataSet(strQuery, "Jobs", ds)
            ' ReturnDataSet only shows its errors, so a table that could not be read is missing.
            If ds.Tables.Count < 4 Then Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
        Return ds

    End Function
    ''' <summary>
    ''' Fills ds with the query result under strTable, opening and closing its own connection for
    ''' each call. Any error is shown and not rethrown. When the database file is absent, nothing is
    ''' filled and nothing is shown, so the caller only sees a missing table.
    ''' </summary>
    Private Sub ReturnDataSet(ByVal strQuery As String, ByVal strTable As String, ByRef ds As DataSet)
        Dim cnMC As SqlCeConnection = Nothing
        Dim da As SqlCeDataAdapter = Nothing

        Try
            If IO.File.Exists(strDatabaseFile) Then
                cnMC = New SqlCeConnection(strConnectionString)
                cnMC.Open()
                da = New SqlCeDataAdapter(strQuery, cnMC)
                ' With an empty name the adapter uses its default table name, so callers that
                ' check named tables must pass a name.
                If strTable = "" Then
                    da.Fill(ds) ' NO Table Name - First Table uses ds.Tables(0)
                Else
                    da.Fill(ds, strTable) ' Table Name - First Table uses ds.Tables("strTable")
                End If
            End If

        Catch ex1 As SqlCeException
            ShowErrors(ex1)
        Catch ex2 As Exception
            ShowErrors(ex2)
        Finally
            If da IsNot Nothing Then da.Dispose()
            ' Close runs whether or not Open succeeded, so no connection is left open after a
            ' failed fill.
            If cnMC IsNot Nothing Then cnMC.Close()
        End Try
    End Sub
    ' -------------- Updating SQL Table to Mobile ------------------
    ' ----------------- Jobs -------------------
    Shared Function ClearTables() As Boolean
        Try
            ' ProductsUsed and TimeLog rows are keyed by ServiceNumber, and they are emptied
            ' before Jobs.
            Dim strQueryProductsUsed = "DELETE FROM ProductsUsed"
            SQLCEExecuteSQLStatement(strQueryProductsUsed, strConnectionString)
            Dim strQueryTimeLog As String = "DELETE FROM TimeLog"
            SQLCEExecuteSQLStatement(strQueryTimeLog, strConnectionString)
            Dim strQueryJobs As String = "DELETE FROM Jobs"
            SQLCEExecuteSQLStatement(strQueryJobs, strConnectionString)
            Return True
        Catch ex As Exception
            ' Do nothing
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Errors are shown and swallowed, so doJobUpdateToPC goes on to clear the other tables even if
    ''' this delete fails.
    ''' </summary>
    Private Sub deleteInactiveJobs()
        Dim strQuery As String = "Delete from Jobs Where IsActive=0"
        Try
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one INSERT with text values quote-doubled and numbers concatenated as they are.
    ''' Errors are shown but never thrown to the caller.
    ''' </summary>
    Public Shared Sub insertJob(ByVal strServiceNumber As String, ByVal DateTimeStamp As Date, ByVal intLocationID As Integer, ByVal strLocationDescription As String, ByVal strProblemCode As String, ByVal strProblemCodeDescription As String, ByVal strComments As String, ByVal intPriority As Integer, ByVal intOnHold As Integer, ByVal intPending As Integer, ByVal intComplete As Integer, ByVal IsActive As Integer, Optional ByVal blnNewJob As Boolean = False)
        Dim strQuery As String
        Try
            ' When blnNewJob is True, the second branch writes OnHold as 1 and ignores intOnHold.
            ' Both branches are otherwise identical.
            If blnNewJob = False Then
                ' The date text uses the 24-hour clock, so 14:05 is written as 14:05 whatever the
                ' device culture's AM/PM designators are.
                strQuery = "Insert INTO Jobs (ServiceNumber,DateTimeStamp,JobLocationID,JobLocationDescription,ProblemCode,ProblemCodeDescription,Comments,PriorityID,OnHold,Pending,Complete,IsActive) VALUES (" & "'" & Replace(strServiceNumber, "'", "''") & "'" & ",CONVERT(DATETIME, '" & Format(DateTimeStamp, "yyyy-MM-dd HH:mm:ss") & "', 102)," & intLocationID & ",'" & Replace(strLocationDescription, "'", "''") & "','" & Replace(strProblemCode, "'", "''") & "','" & Replace(strProblemCodeDescription, "'", "''") & "','" & Replace(strComments, "'", "''") & "'," & intPriority & "," & intOnHold & "," & intPending & "," & intComplete & "," & IsActive & ")"
            Else
                strQuery = "Insert INTO Jobs (ServiceNumber,DateTimeStamp,JobLocationID,JobLocationDescription,ProblemCode,ProblemCodeDescription,Comments,PriorityID,OnHold,Pending,Complete,IsActive) VALUES (" & "'" & Replace(strServiceNumber, "'", "''") & "'" & ",CONVERT(DATETIME, '" & Format(DateTimeStamp, "yyyy-MM-dd HH:mm:ss") & "', 102)," & intLocationID & ",'" & Replace(strLocationDescription, "'", "''") & "','" & Replace(strProblemCode, "'", "''") & "','" & Replace(strProblemCodeDescription, "'", "''") & "','" & Replace(strComments, "'", "''") & "'," & intPriority & "," & 1 & "," & intPending & "," & intComplete & "," & IsActive & ")"

            End If
            ' The statement runs on strConnectionString; a failure, such as a rejected duplicate,
            ' only shows the message.
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ' ------------------ TimeLog --------------------
    Public Shared Sub insertTimeLog(ByVal strServiceNumber As String, ByVal DateTimeStamp As Date, ByVal strStatus As String, ByVal intResolutionCodeID As Integer, ByVal strComments As String, ByVal strNotes As String)
        Dim strQuery As String
        Try
            strQuery = "INSERT INTO Timelog (ServiceNumber,DateTimeStamp,Status,ResolutionCodeID,Comments,Notes) Values (" & "'" & Replace(strServiceNumber, "'", "''") & "'" & ",CONVERT(DATETIME, '" & Format(DateTimeStamp, "yyyy-MM-dd HH:mm:ss") & "', 102),'" & Replace(strStatus, "'", "''") & "'," & intResolutionCodeID & ",'" & Replace(strComments, "'", "''") & "','" & Replace(strNotes, "'", "''") & "')"
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ' ------------------ ProductsUsed --------------------
    Public Shared Sub insertProductsUsed(ByVal strServiceNumber As String, ByVal DateTimeStamp As Date, ByVal strSerial As String, ByVal intQty As Integer, ByVal strNotes As String)
        Dim strQuery As String
        Try
            strQuery = "INSERT INTO ProductsUsed (ServiceNumber,DateTimeStamp,Serial,Quantity,Notes) Values (" & "'" & Replace(strServiceNumber, "'", "''") & "'" & ",CONVERT(DATETIME, '" & Format(DateTimeStamp, "yyyy-MM-dd HH:mm:ss") & "', 102),'" & Replace(strSerial, "'", "''") & "'," & intQty & ",'" & Replace(strNotes, "'", "''") & "')"
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the quantity on every row matching both service number and serial. When no row matches,
    ''' nothing changes and no error is shown.
    ''' </summary>
    Public Shared Sub updateProductsUsed(ByVal strServiceNumber As String, ByVal strSerial As String, ByVal intQty As Integer)
        Dim strQuery As String
        Try
            strQuery = "UPDATE ProductsUsed SET Quantity=" & intQty & " WHERE ServiceNumber='" & Replace(strServiceNumber, "'", "''") & "'" & " AND Serial='" & Replace(strSerial, "'", "''") & "'"
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Removes every row for that service number and serial pair. Other serials on the same job are
    ''' kept.
    ''' </summary>
    Public Shared Sub deleteProductsUsed(ByVal strServiceNumber As String, ByVal strSerial As String)
        Dim strQuery As String
        Try
            strQuery = "Delete From ProductsUsed Where ServiceNumber='" & Replace(strServiceNumber, "'", "''") & "' AND Serial ='" & Replace(strSerial, "'", "''") & "'"
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
