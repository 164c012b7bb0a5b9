' Drives a KScanbarNet barcode scanner and passes each scan to listeners through the DataRead
' event. The constructor sets a registry side-key value, opens the scanner and applies the module
' and read options. A scan arrives in OnScanData, which beeps and raises DataRead with the scanned
' text. StartScanner and StopScanner begin and cancel reads on the opened control. Dispose cancels
' any read, closes the scanner and resets the registry value.
Imports KScanbarNet
Imports Microsoft.Win32

Public Class clsM3Scanner

    Public Event DataRead(ByVal Data As String)


    Private ScanCtrl As ScannerControl
    Private M3BarCodeType As New MCBarCodeType
    Private M3ModuleOption As New MCModuleOption
    Private M3ReadOption As New MCReadOption
    Public m_bKeyFlag As Boolean = False
    Public m_bReading As Boolean = False
    Public m_nSyncMode As Integer = 0

    Public Sub New()

        ScanCtrl = New ScannerControl
        ' The handler is attached before ScanOpen, so no scan event can arrive without a listener.
        AddHandler ScanCtrl.ScannerDataEvent, AddressOf OnScanData
        ' RightDownKey is set to 3 while this object exists, and Dispose sets it back to 0.
        ' When the key does not exist yet, it is created and the value written to it too.
        Dim m_Key As RegistryKey = Registry.LocalMachine.OpenSubKey("ControlPanel\\KeyPad\\SideKey", True)

        If m_Key Is Nothing Then
            m_Key = Registry.LocalMachine.CreateSubKey("ControlPanel\\KeyPad\\SideKey")
        End If
        m_Key.SetValue("RightDownKey", 3)
        m_Key.Close()

        ' Opening comes after the registry write and before the options are applied.
        ScanCtrl.ScanOpen()

        ' Set Connected NcBarCodeType
        M3BarCodeType.bMC_UPCA = True
        M3BarCodeType.bMC_UPCE = True
        M3BarCodeType.bMC_EAN13 = True
        M3BarCodeType.bMC_BOOKLAND = True
        M3BarCodeType.bMC_EAN8 = True
        M3BarCodeType.bMC_CODE39 = True
        M3BarCodeType.bMC_CODE32 = True
        M3BarCodeType.bMC_PZN = True
        M3BarCodeType.bMC_CODE128 = True
        M3BarCodeType.bMC_UCCEAN128 = True
        M3BarCodeType.bMC_CODE93 = True
        M3BarCodeType.bMC_CODE35 = True
        M3BarCodeType.bMC_CODE11 = True
        M3BarCodeType.bMC_I2OF5 = True
        M3BarCodeType.bMC_MSI = True
        M3BarCodeType.bMC_PLESSEY = True
        M3BarCodeType.bMC_CODABAR = True
        M3BarCodeType.bMC_GS1 = True
        M3BarCodeType.bMC_GS1_LIMITED = True
        M3BarCodeType.bMC_GS1_EXPANDED = True

        ' Set Connected M3ModuleOption
        M3ModuleOption.nMC_TimeOutSec = 5
        M3ModuleOption.nMC_SecurityLevel = 1

        ' Set Connected M3ReadOption

        M3ReadOption.bMC_WIDESCANANGLE = True ' 1 ; used to efficiently read barcodes near the terminal and distorted barcodes
        M3ReadOption.bMC_HIGHFILTERMODE = True ' super-double check mode. unread in a low fax and scratched labels
        M3ReadOption.bMC_RETURNCHECK = False

        ' These two calls push the option objects to the opened scanner.
        ScanCtrl.SetModule_Option(M3ModuleOption)
        ScanCtrl.SetRead_Option(M3ReadOption)

    End Sub

    ''' <summary>
    ''' Handlers receive the scanned text unchanged, after the beep.
    ''' </summary>
    Private Sub OnScanData(ByVal sender As Object, ByVal e As ScannerDataArgs)
        Dim result As String = e.ScanData

        Beep()
        RaiseEvent DataRead(result)
    End Sub

    Public Sub Dispose()

        Dim i As Integer
        Dim bRet As Boolean
        ScanCtrl.ScanReadCancel()

        ' The extra i += 1 makes i run 0, then 2, so ScanClose is tried at most twice, each try
        ' followed by a 300 ms wait.
        For i = 0 To 3
            bRet = ScanCtrl.ScanClose()
            System.Threading.Thread.Sleep(300)
            If bRet Then
                Exit For
            End If
            i += 1
        Next

        Dim m_Key As RegistryKey = Registry.LocalMachine.OpenSubKey("ControlPanel\\KeyPad\\SideKey", True)
        ' When the key is missing, it is created but RightDownKey is not written to it.
        If m_Key Is Nothing Then
            m_Key = Registry.LocalMachine.CreateSubKey("ControlPanel\\KeyPad\\SideKey")
        Else
            m_Key.SetValue("RightDownKey", 0)
        End If
        m_Key.Close()
    End Sub

    Public Sub Info()
        Dim str As String = ScanCtrl.GetVersion
        MessageBox.Show(str)
    End Sub

    ''' <summary>
    ''' A successful read is delivered through DataRead and not as a return value.
    ''' </summary>
    Public Sub StartScanner()
        ScanCtrl.ScanRead()
    End Sub

    Public Sub StopScanner()
        ScanCtrl.ScanReadCancel()
    End Sub

End Class
