Imports System.Data.SqlServerCe

Public Class clsUpdate

    ''' <summary>
    ''' Uploads the DataSend queue. ReceiveDataset returns 0 when every row was stored. Otherwise it
    ''' returns the dsID of the first row that must be resent. For example, a return of 7 deletes
    ''' dsID 1 to 6, keeps 7 onward, and returns False.
    ''' </summary>
    Public Function doUpdateToPC() As Boolean
        Dim blnStatus As Boolean = False
        Try
            Dim ds As DataSet
            ds = getDataFromTableMobile()
            If ds Is Nothing Then
            Else
                Dim intId As Integer = ws.ReceiveDataset(ds) ' Returns the dsID of first File to be deleted
                If intId = 0 Then ' No Error -Delete all Rows and Clear Table
                    ' The entire table is cleared; a failed delete is reported as a failed update
                    blnStatus = ClearTables()
                Else ' Delete rows dsID < intId
                    DeleteRows(intId)
                    blnStatus = False
                End If
            End If
            If ds IsNot Nothing Then ds.Dispose()
            Return blnStatus ' All rows with dsID >= intID remain to be sent
        Catch ex As Exception
            ' An exception from the service leaves DataSend untouched and returns False, so every
            ' row is sent again next time.
            Return blnStatus
        End Try
    End Function

    ''' <summary>
    ''' If the query throws, the error is shown and Nothing is returned, so nothing is sent and no
    ''' row is deleted.
    ''' </summary>
    Private Function getDataFromTableMobile() As DataSet
        Dim strQuery As String = ""
        Dim ds As New DataSet
        Try
            strQuery = "Select * from DataSend"
            ds = SQLCEReturnDataSet(strQuery, "Update")
            ' SQLCEReturnDataSet shows its own errors and then returns no "Update" table.
            If Not ds.Tables.Contains("Update") Then Return Nothing
        Catch ex1 As SqlCeException
            MessageBox.Show(ex1.Message)
            Return Nothing
        Catch ex2 As Exception
            MessageBox.Show(ex2.Message)
            Return Nothing
        End Try
        Return ds
    End Function

    Private Function ClearTables() As Boolean
        Try
            Dim strQuery As String = "DELETE FROM DataSend"
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
            Return True
        Catch ex As Exception
            ' Do nothing
            Return False
        End Try
    End Function

    Private Sub DeleteRows(ByVal intID As Integer)
        ' Strictly less than, so the row with dsID = intID is kept for the next send.
        Dim strQuery As String = "DELETE from DataSend where dsID < " & intID
        Try
            SQLCEExecuteSQLStatement(strQuery, strConnectionString)
        Catch ex As Exception
            MessageBox.Show("Error Removing Record")
        End Try
    End Sub

End Class
