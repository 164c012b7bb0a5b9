' Stand-in for KScanbarNet, the handheld terminal's barcode scanner (a device this machine lacks).
' A read takes the next line of a text file of pending scans: the file named by the environment
' variable KSCANBAR_SCANS, else scans.txt beside the program. A missing or empty file is an empty
' beam, and nothing is read.
Namespace KScanbarNet

    Public Class ScannerDataArgs
        Inherits EventArgs

        Public ReadOnly Property ScanData As String

        Public Sub New(ByVal scanData As String)
            Me.ScanData = scanData
        End Sub
    End Class

    Public Class MCBarCodeType
        Public bMC_UPCA, bMC_UPCE, bMC_EAN13, bMC_BOOKLAND, bMC_EAN8, bMC_CODE39, bMC_CODE32, bMC_PZN,
               bMC_CODE128, bMC_UCCEAN128, bMC_CODE93, bMC_CODE35, bMC_CODE11, bMC_I2OF5, bMC_MSI,
               bMC_PLESSEY, bMC_CODABAR, bMC_GS1, bMC_GS1_LIMITED, bMC_GS1_EXPANDED As Boolean
    End Class

    Public Class MCModuleOption
        Public nMC_TimeOutSec As Integer
        Public nMC_SecurityLevel As Integer
    End Class

    Public Class MCReadOption
        Public bMC_WIDESCANANGLE As Boolean
        Public bMC_HIGHFILTERMODE As Boolean
        Public bMC_RETURNCHECK As Boolean
    End Class

    Public Class ScannerControl
        Public Event ScannerDataEvent(ByVal sender As Object, ByVal e As ScannerDataArgs)

        Private opened As Boolean
        Private reading As Boolean

        Public Shared ReadOnly Property ScanFile As String
            Get
                Dim configured As String = Environment.GetEnvironmentVariable("KSCANBAR_SCANS")
                If String.IsNullOrEmpty(configured) Then Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "scans.txt")
                Return configured
            End Get
        End Property

        Public Function ScanOpen() As Boolean
            opened = True
            Return True
        End Function

        Public Function ScanClose() As Boolean
            opened = False
            reading = False
            Return True
        End Function

        ''' <summary>Starts a read: the next queued barcode is delivered at once, on the caller's thread. A read already under way is left as it is.</summary>
        Public Sub ScanRead()
            If Not opened OrElse reading Then Return
            reading = True
            Dim barcode As String = NextScan()
            If barcode IsNot Nothing Then RaiseEvent ScannerDataEvent(Me, New ScannerDataArgs(barcode))
        End Sub

        Public Sub ScanReadCancel()
            reading = False
        End Sub

        Public Function SetModule_Option(ByVal options As MCModuleOption) As Boolean
            Return opened
        End Function

        Public Function SetRead_Option(ByVal options As MCReadOption) As Boolean
            Return opened
        End Function

        Public Function GetVersion() As String
            Return "KScanbarNet stand-in (scans from " & ScanFile & ")"
        End Function

        Private Shared Function NextScan() As String
            Dim file As String = ScanFile
            If Not IO.File.Exists(file) Then Return Nothing
            Dim lines As New List(Of String)(IO.File.ReadAllLines(file))
            If lines.Count = 0 Then Return Nothing
            IO.File.WriteAllLines(file, lines.GetRange(1, lines.Count - 1).ToArray())
            Return lines(0).Trim()
        End Function
    End Class

End Namespace
