' Runs one dial attempt over a phone-book entry: the constructor lists every entry, and Load hangs
' up all active connections, selects the entry named by strConnection and dials it with fixed
' credentials. Each status report is added to cmbStatus, and once the entry reports Connected with
' Success the form waits intGPRSModemReset milliseconds and closes. Timer1 limits each attempt to
' intGPRSConnect milliseconds; on timeout it hangs up and asks whether to dial again. If the user
' declines, DialogResult is set to No and the form closes.
Imports System.Threading
Imports System.ComponentModel
Imports OpenNETCF.Net

Public Class frmGPRSConnect
    ''' <summary>
    ''' LoadEntries puts rasEntries(i).Name at list index i, so lstEntries.SelectedIndex indexes
    ''' this collection directly.
    ''' </summary>
    Private rasEntries As RasEntryCollection
    Private devices As DeviceInfo()

    Private Class DestinationInfoListItem

    End Class

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs before Load, so the list is filled before Load selects an entry by name.
        LoadEntries(lstEntries)

    End Sub

    Private Sub lstEntries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEntries.SelectedIndexChanged

        Dim entry As RasEntry = rasEntries(Me.lstEntries.SelectedIndex)
    End Sub 'lstEntries_SelectedIndexChanged


    Private Sub frmGPRSConnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Hangup()
        ' DoEvents lets the form repaint before the UI thread blocks for one second between
        ' hanging up and dialing.
        Application.DoEvents()
        Thread.Sleep(1000)
        ' Started before dialing, so a dial that never connects still times out.
        Timer1.Interval = intGPRSConnect
        Timer1.Enabled = True
        ' Setting the selection by name moves SelectedIndex, which Dial uses to pick the matching
        ' entry.
        lstEntries.SelectedItem = strConnection
        Call Dial()
    End Sub
    Private Sub Hangup()

        ' Every active connection is hung up, not only ones this form dialed.
        Dim rasConnections As RasConnection() = Ras.ActiveConnections
        For Each conn As RasConnection In rasConnections
            Ras.Hangup(conn)
        Next

    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Hangup()
    End Sub

    Private Sub Dial()
        Try
            Dim entry As RasEntry = rasEntries(Me.lstEntries.SelectedIndex)
            ' Removed first, so a redial after a timeout does not handle each status twice.
            RemoveHandler entry.RasStatus, New RasNotificationHandler(AddressOf entry_RasStatus)
            AddHandler entry.RasStatus, New RasNotificationHandler(AddressOf entry_RasStatus)
            Me.cmbStatus.Items.Clear()

            ' Add Connect Username and Password
            Dim rasDialParams As RasDialParams = entry.GetDialParams()
            rasDialParams.UserName = "mobileuser@council.example"
            rasDialParams.Password = "<GPRS_PASSWORD>"
            ' Status reports for this attempt are delivered to entry_RasStatus.
            entry.Dial(True, rasDialParams)
        Catch exp As Exception
            ' The dial never started; the timeout still comes and offers to connect again.
            MessageBox.Show(exp.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub 'Dial

    Private Sub entry_RasStatus(ByVal hConn As Integer, ByVal State As RasConnState, ByVal ErrorCode As RasError)
        Try
            Me.cmbStatus.Items.Add(State.ToString + " " + ErrorCode.ToString())
            ' Selecting the newest item keeps the latest status visible.
            Me.cmbStatus.SelectedIndex = Me.cmbStatus.Items.Count - 1
            ' Enum values are compared by name, and both must match before the form treats the
            ' dial as done.
            If State.ToString = "Connected" And ErrorCode.ToString = "Success" Then
                Label2.Text = "Modem Resetting ... "
                Application.DoEvents()
                Thread.Sleep(intGPRSModemReset)
                ' Closing disables Timer1, so no timeout prompt follows a successful connection.
                Me.Close()
            End If
        Catch exp As System.ObjectDisposedException
        End Try

    End Sub 'entry_RasStatus

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so no second tick fires during the five-second wait or while the modal
        ' prompt is open.
        Timer1.Enabled = False
        Call Hangup()
        Application.DoEvents()
        Thread.Sleep(5000)

        Dim result As DialogResult = MessageBox.Show("Connect Again ?", "Connection Timed Out", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If result = DialogResult.No Then
            Me.DialogResult = DialogResult.No
            Me.Close()
        Else
            ' Re-enabled before dialing so the new attempt gets a full interval.
            Timer1.Enabled = True
            Call Dial()
        End If


    End Sub

    Private Sub frmGPRSConnect_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Timer1.Enabled = False
        Timer1.Dispose()

    End Sub

    Private Sub connManager_ConnectionStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LoadConnections()

    End Sub 'LoadConnections

    Private Sub LoadEntries(ByVal lstList As ListBox)

        ' With no entries the loop adds nothing and nothing is selected.
        rasEntries = Ras.Entries
        Me.lstEntries.Items.Clear()
        Dim i As Integer
        For i = 0 To rasEntries.Count - 1
            lstList.Items.Add(rasEntries(i).Name)
        Next
        ' The first entry stays selected until a name is chosen on Load. With no entries there is
        ' nothing to select, and Dial reports that.
        If lstList.Items.Count > 0 Then lstList.SelectedIndex = 0


    End Sub
    Private Sub LoadDevices()
        devices = Ras.Devices
        Dim i As Integer
        For i = 0 To devices.Length - 1


        Next

    End Sub 'LoadDevices

End Class
