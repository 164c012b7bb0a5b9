' Drops any open RAS connections, then dials the phonebook entry named by strConnection and
' watches its status events until the link reports Connected with Success. The constructor fills
' lstEntries, so the list already has items when the load handler selects one and Dial reads that
' selection. Timer1 runs alongside each dial as a timeout: a tick hangs up and asks whether to
' retry, redialing with the timer restarted on Yes and closing with DialogResult.No otherwise. A
' successful connection waits intGPRSModemReset milliseconds, then closes the form.
Imports OpenNETCF.Net
Imports OpenNETCF.Net.Ras
Imports System.Threading

Public Class frmGPRSConnectSecurity

    ''' <summary>
    ''' Filled in the same order as lstEntries, so a list index is also an index into this
    ''' collection.
    ''' </summary>
    Private rasEntries As RasEntryCollection
    Private devices() As DeviceInfo

    Private Class DestinationInfoListItem


    End Class

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        LoadEntries(lstEntries)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub lstEntries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEntries.SelectedIndexChanged

        Dim entry As RasEntry = rasEntries(lstEntries.SelectedIndex)

    End Sub

    Private Sub frmGPRSConnectSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Existing sessions are cleared and the thread pauses five seconds before the new dial;
        ' DoEvents lets pending painting run before the blocking sleep.
        Hangup()
        Application.DoEvents()
        Thread.Sleep(5000)
        ' The timer is enabled before Dial, so the timeout covers the whole dial attempt.
        Timer1.Interval = intGPRSConnect  ' Timeout For GPRS Connection Timer

        Timer1.Enabled = True
        lstEntries.SelectedItem = strConnection   'Connection Name To Be Found
        Dial()
    End Sub

    Private Sub Hangup()

        Dim connections() As RasConnection = OpenNETCF.Net.Ras.ActiveConnections
        Dim conn As RasConnection

        For Each conn In connections
            OpenNETCF.Net.Ras.Hangup(conn)
        Next

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Hangup()
    End Sub

    Private Sub Dial()
        Try

            Dim entry As RasEntry = rasEntries(lstEntries.SelectedIndex)
            ' Removed first, so a redial after a timeout does not handle each status twice.
            RemoveHandler entry.RasStatus, AddressOf entry_RasStatus
            AddHandler entry.RasStatus, AddressOf entry_RasStatus
            cmbStatus.Items.Clear()
            Dim dialParams As RasDialParams = entry.GetDialParams()
            dialParams.UserName = "device.user@mobile.example"
            dialParams.Password = "<password>"
            ' Status changes for this dial arrive through entry_RasStatus.
            entry.Dial(True, dialParams)
        Catch ex As Exception
            ' The dial never started; the timeout still comes and offers to connect again.
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub entry_RasStatus(ByVal hConn As Integer, ByVal State As RasConnState, ByVal ErrorCode As RasError)
        Try
            ' Each status is appended and then selected, so the combo always shows the latest one.
            cmbStatus.Items.Add(State.ToString() & " " & ErrorCode.ToString())
            cmbStatus.SelectedIndex = cmbStatus.Items.Count - 1


            ' Both the state name and the error name must match, compared as their enum text.
            If State.ToString() = "Connected" And ErrorCode.ToString = "Success" Then
                Label2.Text = "Modem Resetting ... "
                Application.DoEvents()
                Thread.Sleep(intGPRSModemReset)

                MyBase.Close()

            End If
        Catch ex As ObjectDisposedException


        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so no further tick fires while the hangup, sleep and question below
        ' block.
        Timer1.Enabled = False

        Dim intRet As DialogResult

        Hangup()
        Application.DoEvents()
        Thread.Sleep(5000)
        intRet = MessageBox.Show("Connect Again ?", "Connection Timed Out", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If intRet = DialogResult.No Then
            MyBase.DialogResult = DialogResult.No
            MyBase.Close()

        Else
            Timer1.Enabled = True
            Dial()

        End If

    End Sub

    Private Sub frmGPRSConnectSecurity_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Stops the timeout so no tick reaches a closing form.
        Timer1.Enabled = False
        Timer1.Dispose()
    End Sub

    Private Sub connManager_ConnectionStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub
    Private Sub LoadConnections()


    End Sub

    Private Sub LoadEntries(ByVal lstList As ListBox)
        Me.rasEntries = OpenNETCF.Net.Ras.Entries

        lstEntries.Items.Clear()

        Dim i As Integer
        ' Adds names in entry order, keeping each list index aligned with rasEntries.
        For i = 0 To Me.rasEntries.Count - 1
            lstList.Items.Add(rasEntries(i).Name)
        Next
        ' Dial reads this selection; with no phonebook entries there is nothing to select, and
        ' Dial reports that.
        If lstList.Items.Count > 0 Then lstList.SelectedIndex = 0
    End Sub

    Private Sub LoadDevices()
        Me.devices = OpenNETCF.Net.Ras.Devices

        Dim i As Integer
        For i = 0 To Me.devices.Length - 1
        Next
    End Sub
End Class
