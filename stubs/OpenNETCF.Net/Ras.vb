' Stand-in for OpenNETCF.Net's RAS dial-up, the handheld's GPRS modem (a device this machine lacks).
' The phonebook holds the entries named in the environment variable RAS_PHONEBOOK (separated by
' ";"), else one entry "GPRS". A dial goes through: it reports each state through RasStatus,
' ending in Connected with Success, and the connection is listed until it is hung up. A modem with no
' network: when the environment variable RAS_NO_CARRIER is set (any value), a dial reports its first
' states, then Disconnected with the error Unknown, never Connected, and its connection is not listed.
Imports System.Threading

Namespace OpenNETCF.Net

    Public Enum RasConnState
        OpenPort = 0
        PortOpened = 1
        ConnectDevice = 2
        DeviceConnected = 3
        Authenticate = 5
        Authenticated = 14
        Connected = &H2000
        Disconnected = &H2001
    End Enum

    Public Enum RasError
        Success = 0
        PortNotAvailable = 633
        Unknown = 635
    End Enum

    Public Delegate Sub RasNotificationHandler(ByVal hConn As Integer, ByVal State As RasConnState, ByVal ErrorCode As RasError)

    Public Class RasDialParams
        Public Property EntryName As String
        Public Property UserName As String
        Public Property Password As String
    End Class

    Public Class RasConnection
        Public ReadOnly Property Handle As Integer
        Public ReadOnly Property EntryName As String

        Friend Sub New(ByVal handle As Integer, ByVal entryName As String)
            Me.Handle = handle
            Me.EntryName = entryName
        End Sub
    End Class

    Public Class DeviceInfo
        Public ReadOnly Property DeviceName As String = "GPRS Modem"
        Public ReadOnly Property DeviceType As String = "modem"
    End Class

    Public Class RasEntry
        Public Event RasStatus As RasNotificationHandler
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Function GetDialParams() As RasDialParams
            Return New RasDialParams With {.EntryName = Name}
        End Function

        ''' <summary>Dials; with async the states arrive later on the caller's message loop, else before Dial returns.</summary>
        Public Function Dial(ByVal async As Boolean, ByVal dialParams As RasDialParams) As RasConnection
            Dim noCarrier As Boolean = Environment.GetEnvironmentVariable("RAS_NO_CARRIER") IsNot Nothing
            Dim connection = Ras.Open(Name, Not noCarrier)
            Dim states = {RasConnState.OpenPort, RasConnState.PortOpened, RasConnState.ConnectDevice, RasConnState.DeviceConnected,
                          RasConnState.Authenticate, RasConnState.Authenticated, RasConnState.Connected}
            If noCarrier Then states = {RasConnState.OpenPort, RasConnState.PortOpened, RasConnState.ConnectDevice, RasConnState.Disconnected}
            Dim context As SynchronizationContext = SynchronizationContext.Current
            For Each state In states
                Dim code As RasError = If(state = RasConnState.Disconnected, RasError.Unknown, RasError.Success)
                If async AndAlso context IsNot Nothing Then
                    context.Post(Sub(s) RaiseEvent RasStatus(connection.Handle, CType(s, RasConnState), code), state)
                Else
                    RaiseEvent RasStatus(connection.Handle, state, code)
                End If
            Next
            Return connection
        End Function
    End Class

    Public Class RasEntryCollection
        Inherits List(Of RasEntry)
    End Class

    Public Class Ras
        Private Shared ReadOnly connections As New List(Of RasConnection)
        Private Shared lastHandle As Integer

        Public Shared ReadOnly Property Entries As RasEntryCollection
            Get
                Dim names As String = Environment.GetEnvironmentVariable("RAS_PHONEBOOK")
                If String.IsNullOrEmpty(names) Then names = "GPRS"
                Dim result As New RasEntryCollection
                result.AddRange(names.Split(";"c).Select(Function(n) New RasEntry(n.Trim())))
                Return result
            End Get
        End Property

        Public Shared ReadOnly Property Devices As DeviceInfo()
            Get
                Return {New DeviceInfo()}
            End Get
        End Property

        Public Shared ReadOnly Property ActiveConnections As RasConnection()
            Get
                SyncLock connections
                    Return connections.ToArray()
                End SyncLock
            End Get
        End Property

        Public Shared Sub Hangup(ByVal connection As RasConnection)
            SyncLock connections
                connections.Remove(connection)
            End SyncLock
        End Sub

        Friend Shared Function Open(ByVal entryName As String, ByVal listed As Boolean) As RasConnection
            SyncLock connections
                lastHandle += 1
                Dim connection As New RasConnection(lastHandle, entryName)
                If listed Then connections.Add(connection)
                Return connection
            End SyncLock
        End Function
    End Class

End Namespace
