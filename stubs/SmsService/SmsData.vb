' Part of the web service stand-in: the operations the program calls, each computed from one
' DataSet kept in an XML file with its schema, loaded at start and saved after each upload.
Public Class SmsData
    Public Const Ns As String = "http://tempuri.org/StockManagementSystem"

    Private ReadOnly fileName As String
    Private ReadOnly data As New DataSet

    Public Sub New(ByVal fileName As String)
        Me.fileName = fileName
        data.ReadXml(fileName, XmlReadMode.ReadSchema)
        data.AcceptChanges()
    End Sub

    ''' <summary>Runs one operation on the arguments of the request, by element name.</summary>
    Public Function Invoke(ByVal operation As String, ByVal args As Dictionary(Of String, XmlElement)) As Object
        Select Case operation
            Case "DownloadOperators", "DownloadLocations", "DownloadProductTypes", "DownloadRegions", "DownloadProblemCodes", "DownloadResolutionCodes"
                Return Download(operation.Substring("Download".Length), Nothing)
            Case "DownloadMachineLocations"
                Return Download("MachineLocations", Nothing, "Locations")
            Case "DownloadInventory"
                Return Download("Inventory", "ProductLocationID = " & CLng(args("lngLocationID").InnerText))
            Case "DownloadJobs"
                Return Download("Jobs", OpenJobs(CInt(args("intRegion").InnerText)))
            Case "ReceiveTimeSheet"
                For Each table As DataTable In ReadDataSet(args("ds")).Tables
                    Store(table, table.TableName)
                Next
                Save()
                Return Nothing
            Case "ReceiveSecurityDataset"
                For Each table As DataTable In ReadDataSet(args("ds")).Tables
                    Store(table, "SecurityDatasend")
                Next
                Save()
                Return Nothing
            Case "ReceiveDataset"
                Return ReceiveDataset(ReadDataSet(args("ds")))
            Case "ReceiveJob"
                Return ReceiveJob(ReadDataSet(args("ds")), CInt(args("intRegion").InnerText))
            Case "SynchDateTime"
                Return Date.Now
            Case Else
                Throw New NotSupportedException("Operation " & operation & " is not offered by this service.")
        End Select
    End Function

    ''' <summary>The rows of a table that pass the filter, in a DataSet of their own.</summary>
    Private Function Download(ByVal table As String, ByVal filter As String, Optional ByVal resultName As String = Nothing) As DataSet
        Dim result As New DataSet("NewDataSet")
        Dim copy As DataTable = data.Tables(table).Clone()
        copy.TableName = If(resultName, table)
        For Each row In data.Tables(table).Select(filter)
            copy.ImportRow(row)
        Next
        result.Tables.Add(copy)
        result.AcceptChanges()
        Return result
    End Function

    Private Shared Function OpenJobs(ByVal region As Integer) As String
        Return "JobComplete = 0" & If(region = 0, "", " AND JobRegionID = " & region)
    End Function

    Private Shared Function ReadDataSet(ByVal element As XmlElement) As DataSet
        Dim ds As New DataSet
        For Each part In element.ChildNodes.OfType(Of XmlElement)()
            If part.LocalName = "schema" Then ds.ReadXmlSchema(New XmlNodeReader(part))
            If part.LocalName = "diffgram" Then ds.ReadXml(New XmlNodeReader(part), XmlReadMode.DiffGram)
        Next
        Return ds
    End Function

    ''' <summary>Adds the rows to the table of that name, made from the received one when missing.</summary>
    Private Sub Store(ByVal received As DataTable, ByVal tableName As String)
        If Not data.Tables.Contains(tableName) Then
            Dim table As DataTable = received.Clone()
            table.TableName = tableName
            data.Tables.Add(table)
        End If
        For Each row As DataRow In received.Rows
            AddRow(data.Tables(tableName), row)
        Next
    End Sub

    Private Shared Sub AddRow(ByVal table As DataTable, ByVal row As DataRow)
        Dim added As DataRow = table.NewRow()
        For Each column As DataColumn In row.Table.Columns
            If table.Columns.Contains(column.ColumnName) Then added(column.ColumnName) = row(column)
        Next
        table.Rows.Add(added)
    End Sub

    ''' <summary>Stores the Datasend rows in dsID order; answers 0, or the dsID of the first row the table refuses.</summary>
    Private Function ReceiveDataset(ByVal ds As DataSet) As Integer
        Dim refused As Integer = 0
        If ds.Tables.Count > 0 Then
            For Each row In ds.Tables(0).Select("", "dsID")
                Try
                    AddRow(data.Tables("Datasend"), row)
                Catch ex As Exception
                    refused = CInt(row("dsID"))
                    Exit For
                End Try
            Next
        End If
        Save()
        Return refused
    End Function

    ''' <summary>
    ''' Takes the device's new jobs into the region under the service's own numbers, applies the
    ''' device's job flags, stores time logs and products used, and answers JobsDeleted (the device's
    ''' jobs that are complete or unknown here) and JobsNew (the region's open jobs it did not send).
    ''' </summary>
    Private Function ReceiveJob(ByVal ds As DataSet, ByVal region As Integer) As DataSet
        Dim jobs As DataTable = data.Tables("Jobs")
        If ds.Tables.Contains("NewJob") Then
            For Each newJob As DataRow In ds.Tables("NewJob").Rows
                Dim job As DataRow = jobs.NewRow()
                job("JobServiceNumber") = "SR" & (1001 + jobs.Rows.Count)
                job("JobRegionID") = region
                job("JobAddedDateTime") = newJob("DateTimeStamp")
                job("JobLocationID") = 0
                job("ComponentOldBarcode") = newJob("JobLocationDescription")
                job("ComponentNewBarcode") = ""
                job("Jobs_ProblemCode") = newJob("ProblemCode")
                Dim problem = data.Tables("ProblemCodes").Select("Jobs_ProblemCode = '" & CStr(newJob("ProblemCode")).Replace("'", "''") & "'")
                job("Jobs_ProblemCodeDescription") = If(problem.Length > 0, problem(0)("Jobs_ProblemCodeDescription"), "UNSPECIFIED")
                job("JobComments") = newJob("Comments")
                job("Jobs_PriorityID") = newJob("PriorityID")
                job("JobOnHold") = 0
                job("JobPending") = 0
                job("JobComplete") = 0
                jobs.Rows.Add(job)
            Next
        End If
        Dim sent As New List(Of String)
        If ds.Tables.Contains("Jobs") Then
            For Each deviceJob As DataRow In ds.Tables("Jobs").Rows
                Dim number As String = CStr(deviceJob("ServiceNumber"))
                sent.Add(number)
                For Each job In jobs.Select("JobServiceNumber = '" & number.Replace("'", "''") & "'")
                    job("JobOnHold") = deviceJob("OnHold")
                    job("JobPending") = deviceJob("Pending")
                    job("JobComplete") = deviceJob("Complete")
                Next
            Next
        End If
        For Each name In {"TimeLog", "ProductsUsed"}
            If ds.Tables.Contains(name) Then Store(ds.Tables(name), name)
        Next
        Save()

        Dim result As DataSet = Download("Jobs", OpenJobs(region) & If(sent.Count = 0, "", " AND NOT (JobServiceNumber IN (" & String.Join(",", sent.Select(Function(n) "'" & n.Replace("'", "''") & "'")) & "))"), "JobsNew")
        Dim deleted As DataTable = result.Tables.Add("JobsDeleted")
        deleted.Columns.Add("ServiceNumber", GetType(String))
        For Each number In sent
            If jobs.Select("JobComplete = 0 AND JobServiceNumber = '" & number.Replace("'", "''") & "'").Length = 0 Then deleted.Rows.Add(number)
        Next
        Return result
    End Function

    Private Sub Save()
        data.AcceptChanges()
        data.WriteXml(fileName, XmlWriteMode.WriteSchema)
    End Sub
End Class
