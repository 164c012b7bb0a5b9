''' <summary>
''' Reads and sets the device clock through the CoreDll GetSystemTime and SetSystemTime calls, whose
''' SYSTEMTIME is in UTC. SetTime subtracts intTimeZone hours from the given local time, then copies
''' its parts into the structure. For example, with intTimeZone 10, an input of 18:30 is written as
''' 08:30. Any conversion error is swallowed, so the clock may stay unchanged without notice.
''' </summary>
Public Class clsSetDateTime

#Region "Constants, Structures and Functions"

    Public Structure SYSTEMTIME
        Public wYear As UShort
        Public wMonth As UShort
        Public wDayOfWeek As UShort
        Public wDay As UShort
        Public wHour As UShort
        Public wMinute As UShort
        Public wSecond As UShort
        Public wMilliseconds As UShort
    End Structure

    Public Declare Function GetSystemTime Lib "CoreDll.dll" _
        (ByRef lpSystemTime As SYSTEMTIME) As UInteger

    Public Declare Function SetSystemTime Lib "CoreDll.dll" _
        (ByRef lpSystemTime As SYSTEMTIME) As UInteger

#End Region

    Public Sub GetTime()
        'create instance of SystemTime structure
        Dim st As New SYSTEMTIME()
        GetSystemTime(st)
        MessageBox.Show("Current Time: " + st.wHour.ToString() + ":" + st.wMinute.ToString)
    End Sub

    Public Sub SetTime(ByVal dtDateTime As Date)
        Dim dtNew As Date
        Dim st As New SYSTEMTIME()
        Try
            dtNew = Format(dtDateTime.AddHours(0 - intTimeZone), "yyyy/MM/dd HH:mm:ss")
            st.wDay = Convert.ToUInt16(Format(dtNew, "dd"))
            st.wMonth = Convert.ToUInt16(Format(dtNew, "MM"))
            st.wYear = Convert.ToUInt16(Format(dtNew, "yyyy"))
            st.wHour = Convert.ToUInt16(Format(dtNew, "HH"))
            st.wMinute = Convert.ToUInt16(Format(dtNew, "mm"))
            st.wSecond = Convert.ToUInt16(Format(dtNew, "ss"))
            st.wMilliseconds = 0
            SetSystemTime(st)
        Catch ex As Exception

        End Try
    End Sub

End Class
