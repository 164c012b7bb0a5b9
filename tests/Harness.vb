Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as Main does (settings, proxy), with its database in a fresh folder and the
''' web service stand-in on a free loopback port, and works its screens: clicks, keys, queued scans,
''' and answers to the dialogs and message boxes they open.
''' </summary>
Public Module Harness
    Private service As Process
    Public Folder As String
    Public ServiceDataFile As String
    Private ReadOnly handlers As New List(Of Timer)
    Private depth As Integer
    Private ReadOnly shown As New HashSet(Of Form)

    ''' <summary>Once: settings, service, and the logon screen's first start with Download Data at the first location.</summary>
    Public Sub StartProgram()
        If service IsNot Nothing Then Return
        GetConfigurationData()
        ' Screens left waiting close themselves after this idle time, as on the handheld.
        closeFormTimer = 20000
        Folder = Path.Combine(Path.GetTempPath(), "obviRix-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        UseDatabase(Path.Combine(Folder, "SMS.sdf"))
        WriteCurrentLocationID(0)
        SetNewJobNumber("0New1")
        Environment.SetEnvironmentVariable("KSCANBAR_SCANS", Path.Combine(Folder, "scans.txt"))
        StartService()
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf Finish
        AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf Finish
        Dim logon As New frmLogon
        logon.Show()
        logon.Close()
        Download(1)
    End Sub

    Public Sub UseDatabase(ByVal file As String)
        strDatabaseFile = file
        strDatabaseFileBkp = file & ".bkp"
        strConnectionString = "Data Source=" & file
    End Sub

    ''' <summary>Starts the service on a fresh copy of the sample data, or with keepData on the data file as it is.</summary>
    Public Sub StartService(Optional ByVal keepData As Boolean = False)
        If service IsNot Nothing Then StopService()
        ServiceDataFile = Path.Combine(Folder, "SmsData.xml")
        If Not keepData Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmsData.xml"), ServiceDataFile, True)
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        service = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmsService.exe") & """ " & port & " """ & ServiceDataFile & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        service.StandardOutput.ReadLine()
        strwebServiceUrl = "http://127.0.0.1:" & port & "/smsservice/Service1.asmx"
        ws.Timeout = webServiceTimeout
        ws.Url = strwebServiceUrl
    End Sub

    Private Sub Finish(ByVal sender As Object, ByVal e As EventArgs)
        StopService()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Runs the work on service data as the change leaves it (Nothing: the service stopped), with no wait for the modem''s reset; then the sample data again.</summary>
    Public Sub WithServiceData(ByVal change As Action(Of DataSet), ByVal work As Action)
        StopService()
        If change IsNot Nothing Then
            Dim data As New DataSet
            data.ReadXml(ServiceDataFile, XmlReadMode.ReadSchema)
            change(data)
            data.WriteXml(ServiceDataFile, XmlWriteMode.WriteSchema)
            StartService(True)
        End If
        Dim kept As Integer = intGPRSModemReset
        intGPRSModemReset = 0
        Try
            work()
        Finally
            intGPRSModemReset = kept
            StartService()
        End Try
    End Sub

    Public Sub StopService()
        If Not service.HasExited Then service.Kill()
        service.WaitForExit()
    End Sub

    ''' <summary>Download Data from the logon screen's download screen, then the location at that index of its list.</summary>
    Public Sub Download(ByVal locationIndex As Integer)
        Dim frm As New frmDownload
        frm.Show()
        frm.chkOperators.Checked = True
        frm.chkLocations.Checked = True
        frm.chkTypes.Checked = True
        frm.chkCodes.Checked = True
        frm.cbRegions.Checked = True
        Click(frm.btnDownloadData)
        frm.cbLocations.SelectedIndex = locationIndex
        Click(frm.btnBackToMain)
    End Sub

    ''' <summary>The next form of type T that opens while Run works is handed to the action.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        ' Each awaited form has a timer of its own, made here before any dialog opens, so that it
        ' still ticks in the dialogs that the actions of the others open and wait on.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim form = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible)
                                   If form Is Nothing Then Return
                                   timer.Stop()
                                   action(form)
                               End Sub
        handlers.Add(timer)
        timer.Start()
    End Sub

    ''' <summary>
    ''' Runs the work; meanwhile every message box is answered with the next of answers (else OK)
    ''' and its text kept, and each form awaited by WhenShown is handed on. Returns the texts.
    ''' </summary>
    Public Function Run(ByVal work As Action, ByVal ParamArray answers As DialogResult()) As List(Of String)
        Dim texts As New List(Of String)
        Dim queue As New Queue(Of DialogResult)(answers)
        Dim seen As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   shown.UnionWith(Application.OpenForms.Cast(Of Form)())
                                   For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm" AndAlso seen.Add(f)).ToList()
                                       texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                       box.DialogResult = If(queue.Count > 0, queue.Dequeue(), DialogResult.OK)
                                   Next
                               End Sub
        timer.Start()
        depth += 1
        Try
            work()
        Finally
            timer.Dispose()
            depth -= 1
            ' The awaited forms are given up once the outermost work is done.
            If depth = 0 Then
                handlers.ForEach(Sub(h) h.Dispose())
                handlers.Clear()
                ' Closed dialogs are disposed here, as Mono's finalizer fails on a form whose owner went first.
                For Each f In shown.Where(Function(x) Not x.Visible).ToList()
                    f.Dispose()
                    shown.Remove(f)
                Next
            End If
        End Try
        Return texts
    End Function

    Public Function Click(ByVal button As Button, ByVal ParamArray answers As DialogResult()) As List(Of String)
        Return Run(Sub() button.PerformClick(), answers)
    End Function

    ''' <summary>Presses and releases a key on the form, as the handheld's keys reach it.</summary>
    Public Function Press(ByVal form As Form, ByVal key As Keys, ByVal ParamArray answers As DialogResult()) As List(Of String)
        Return Run(Sub()
                       Dim args As New KeyEventArgs(key)
                       GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {args})
                       GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {args})
                   End Sub, answers)
    End Function

    ''' <summary>Presses a key while a control of the form has focus: the key reaches that control first.</summary>
    Public Function PressOn(ByVal control As Control, ByVal key As Keys, ByVal ParamArray answers As DialogResult()) As List(Of String)
        Return Run(Sub()
                       Dim msg As Message = Message.Create(control.Handle, &H100, New IntPtr(key), IntPtr.Zero)
                       GetType(Control).GetMethod("ProcessKeyMessage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {msg})
                   End Sub, answers)
    End Function

    ''' <summary>Lets the screens run, timers included, for that many milliseconds.</summary>
    Public Sub Wait(ByVal milliseconds As Integer)
        Run(Sub()
                Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
                Do While Date.Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop
            End Sub)
    End Sub

    ''' <summary>Counts the dial-up screens of type T that the work opens with the service stopped; at the fourth the service starts again, so that a retry loop without end still ends.</summary>
    Public Function DialsWithTheServiceDown(Of T As Form)(ByVal work As Action) As Integer
        Dim dials As New HashSet(Of Form)
        Dim watch As Action = Nothing
        watch = Sub() WhenShown(Of T)(Sub(f)
                                          If dials.Add(f) AndAlso dials.Count = 4 Then StartService(True)
                                          watch()
                                      End Sub)
        WithServiceData(Nothing, Sub()
                                     watch()
                                     work()
                                 End Sub)
        Return dials.Count
    End Function

    ''' <summary>Clicks a control that is no button, such as a grid row made current.</summary>
    Public Function ClickOn(ByVal control As Control, ByVal ParamArray answers As DialogResult()) As List(Of String)
        Return Run(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty}), answers)
    End Function

    ''' <summary>Queues a barcode for the scanner, then holds F14 on the form.</summary>
    Public Sub Scan(ByVal form As Form, ByVal barcode As String)
        File.WriteAllText(Environment.GetEnvironmentVariable("KSCANBAR_SCANS"), barcode & Environment.NewLine)
        Press(form, Keys.F14)
    End Sub

    ''' <summary>Runs the work while the table cannot be read (renamed away), then puts it back; returns the texts shown.</summary>
    Public Function WithTableAway(ByVal table As String, ByVal work As Action) As List(Of String)
        SQLCEExecuteSQLStatement("ALTER TABLE " & table & " RENAME TO " & table & "Away", strConnectionString)
        Try
            Return Run(work)
        Finally
            SQLCEExecuteSQLStatement("ALTER TABLE " & table & "Away RENAME TO " & table, strConnectionString)
        End Try
    End Function

    Public Function Query(ByVal sql As String) As DataTable
        Return SQLCEReturnDataSet(sql, "Result").Tables(0)
    End Function

    ''' <summary>The rows of a table in the service's data file.</summary>
    Public Function ServiceRows(ByVal table As String) As DataRowCollection
        Dim ds As New DataSet
        ds.ReadXml(ServiceDataFile, XmlReadMode.ReadSchema)
        Return ds.Tables(table).Rows
    End Function
End Module
