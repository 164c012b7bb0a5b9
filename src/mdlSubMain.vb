' Holds the program's global settings and starts it. Main first loads AppSettings.xml into the
' public fields through GetConfigurationData, so code that reads strDatabaseFile,
' strConnectionString or closeFormTimer depends on that step having run. If the database file is
' missing but a backup exists, Main restores the backup, points the shared web service proxy at
' the configured URL and timeout, then runs one of three main screens. A failure while reading the
' settings is shown in a message box, and fields not yet read keep their defaults.
Imports System.Data.SqlServerCe
Imports System.IO
Module mdlSubMain
    ''' <summary>
    ''' One web service proxy shared by the whole program; Main sets its Timeout and Url once, after
    ''' the settings are loaded.
    ''' </summary>
    Public ws As New wsSMS.Service1
    Public strwebServiceUrl As String
    Public webServiceTimeout As Integer
    Public strDatabaseFile As String 'Global location of Database File
    Public strDatabaseFileBkp As String 'Global location of Database Backup File
    Public strConnectionString As String 'Global location of Database
    Public intRecordCount As Integer
    Public blnAuthenticated As Boolean

    Public strDeviceNumber As String 'PDA Number
    Public intOperatorID As Integer 'Logged On User Related ID Field
    ' for website Authentication
    Public strUserName As String

    Public strLogoutPassword As String
    Public webServiceTimer As Integer
    Public closeFormTimer As Integer
    Public strDeviceLocation As String
    Public strLocationCode As String
    Public strCheckOutDescription As String
    Public JobServiceNumber As String
    Public intResolutionCodeId As Integer
    Public strResolutionCode As String
    Public strProblemCode As String
    Public strProblemCodeDescription As String
    Public intRegionID As Integer
    Public strConnection As String
    Public strRegion As String = ""
    Public intGPRSConnect As Integer
    Public intGPRSModemReset As Integer
    Public strNumericResolutionCodes As String
    Public strApplicationToRun As String
    Public blnAutoUpdate As Boolean
    Public blnDebug As Boolean
    Public strUserLogonName As String
    Public intTimeZone As Integer

    Sub Main()
        Try
            GetConfigurationData()
            ' The backup is copied only when the database is absent and the backup exists; the
            ' overwrite flag True lets the copy proceed even if a file appears in between.
            If Not (File.Exists(strDatabaseFile)) And File.Exists(strDatabaseFileBkp) Then
                File.Copy(strDatabaseFileBkp, strDatabaseFile, True)
            End If

            ws.Timeout = webServiceTimeout
            ws.Url = strwebServiceUrl
            ' Debug takes precedence: Debug=1 opens the connection test whatever ApplicationToRun
            ' holds. Otherwise only the exact text "JMS" opens frmMainMenu, and any other value,
            ' including an empty one, opens frmMainMenuSecurity.
            If blnDebug Then
                Application.Run(New frmConnectionTest)
            Else
                If strApplicationToRun = "JMS" Then
                    Application.Run(New frmMainMenu)
                Else
                    Application.Run(New frmMainMenuSecurity)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Sub GetConfigurationData()
        Try
            Dim dsNew As New DataSet
            dsNew.ReadXml(GetFilePath("AppSettings.xml"))
            ' Every value comes from the first row of the first table that ReadXml builds. A
            ' missing column or bad conversion throws, and the Catch skips all later fields.
            strDatabaseFile = CStr(dsNew.Tables(0).Rows(0).Item("DatabaseFile"))
            strDatabaseFileBkp = CStr(dsNew.Tables(0).Rows(0).Item("DatabaseFileBkp"))
            strConnectionString = CStr(dsNew.Tables(0).Rows(0).Item("ConnectionString"))
            strDeviceNumber = CStr(dsNew.Tables(0).Rows(0).Item("DeviceNumber"))
            intRecordCount = CInt(dsNew.Tables(0).Rows(0).Item("RecordLength"))
            webServiceTimeout = CInt(dsNew.Tables(0).Rows(0).Item("WebServiceTimeOut"))
            strwebServiceUrl = CStr(dsNew.Tables(0).Rows(0).Item("WebServiceURL"))
            strLogoutPassword = CStr(dsNew.Tables(0).Rows(0).Item("LogoutPassword"))
            webServiceTimer = CInt(dsNew.Tables(0).Rows(0).Item("InvokeWebServiceTimer"))
            closeFormTimer = CInt(dsNew.Tables(0).Rows(0).Item("ClosingProcessFormsTimer"))
            ' Stored as text here, while CheckCurrentLocationID reads the same LocationID node as
            ' an Integer.
            strDeviceLocation = CStr(dsNew.Tables(0).Rows(0).Item("LocationID"))
            intGPRSConnect = CInt(dsNew.Tables(0).Rows(0).Item("GPRSConnectTimer"))
            intGPRSModemReset = CInt(dsNew.Tables(0).Rows(0).Item("GPRSModemReset"))
            strConnection = CStr(dsNew.Tables(0).Rows(0).Item("DialUpConnection"))
            strNumericResolutionCodes = CStr(dsNew.Tables(0).Rows(0).Item("NumericDescription"))
            strApplicationToRun = CStr(dsNew.Tables(0).Rows(0).Item("ApplicationToRun"))
            intTimeZone = CInt(dsNew.Tables(0).Rows(0).Item("TimeZone"))
            ' Only exactly 1 turns the flag on: 0 or 2 give False, while non-numeric text throws.
            If CInt(dsNew.Tables(0).Rows(0).Item("GPRSAuto")) = 1 Then
                blnAutoUpdate = True
            Else
                blnAutoUpdate = False
            End If

            If CInt(dsNew.Tables(0).Rows(0).Item("Debug")) = 1 Then
                blnDebug = True
            Else
                blnDebug = False
            End If
            dsNew.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Module
