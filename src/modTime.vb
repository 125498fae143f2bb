Imports Microsoft.VisualBasic.Compatibility

Module modTime

    ''' <summary>
    ''' A 64-bit Win32 time value split into low and high 32-bit halves, laid out as the kernel32
    ''' calls expect.
    ''' </summary>
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    ''' <summary>
    ''' Matches the Win32 SYSTEMTIME layout of eight 16-bit fields.
    ''' </summary>
    Private Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure


    Private Declare Function FileTimeToLocalFileTime Lib "kernel32" ( _
            ByRef lpFileTime As FILETIME, _
            ByRef lpLocalFileTime As FILETIME) As Integer
    Private Declare Function LocalFileTimeToFileTime Lib "kernel32" ( _
            ByRef lpLocalFileTime As FILETIME, _
            ByRef lpFileTime As FILETIME) As Integer
    Private Declare Function FileTimeToSystemTime Lib "kernel32" ( _
            ByRef lpFileTime As FILETIME, _
            ByRef lpSystemTime As SYSTEMTIME) As Integer
    Private Declare Function SystemTimeToFileTime Lib "kernel32" ( _
            ByRef lpSystemTime As SYSTEMTIME, _
            ByRef lpFileTime As FILETIME) As Integer
    Private Declare Function SystemTimeToTzSpecificLocalTime Lib "kernel32" ( _
            ByVal lpTimeZoneInformation As IntPtr, _
            ByRef lpUniversalTime As SYSTEMTIME, _
            ByRef lpLocalTime As SYSTEMTIME) As Integer


    ''' <summary>
    ''' wDayOfWeek and wMilliseconds are not set. Both callers pass a freshly declared structure, so
    ''' those fields are zero.
    ''' </summary>
    Private Sub DateToSystemTime(the_date As Date, ByRef system_time As SYSTEMTIME)
        system_time.wYear = Year(the_date)
        system_time.wMonth = Month(the_date)
        system_time.wDay = Day(the_date)
        system_time.wHour = Hour(the_date)
        system_time.wMinute = Minute(the_date)
        system_time.wSecond = Second(the_date)
    End Sub

    Private Sub SystemTimeToDate(ByRef system_time As SYSTEMTIME, ByRef the_date As Date)
        ' Builds a "year-month-day h:mm:ss" string and parses it with CDate. Milliseconds are
        ' dropped, and the parse depends on CDate accepting this layout.
        the_date = CDate(VB6.Format(system_time.wYear) & "-" & _
            VB6.Format(system_time.wMonth) & "-" & _
            VB6.Format(system_time.wDay) & " " & _
            VB6.Format(system_time.wHour) & ":" & _
            VB6.Format(system_time.wMinute, "00") & ":" & _
            VB6.Format(system_time.wSecond, "00"))
    End Sub

    ''' <summary>
    ''' Converts the date to a SYSTEMTIME and then to a FILETIME, which is treated as local time.
    ''' LocalFileTimeToFileTime shifts it to UTC using the machine's current time-zone bias. The
    ''' result is converted back to a Date and returned as a formatted string, not a Date.
    ''' </summary>
    Public Function LocalToUTC(ByRef dLocalDate As Date) As String
        Dim dTemp As Date
        Dim local_ft As FILETIME
        Dim utc_ft As FILETIME
        Dim utc_st As SYSTEMTIME

        dTemp = dLocalDate

        DateToSystemTime(dTemp, utc_st)
        ' The integer results of these API calls are not checked. A failed call leaves the output
        ' structure at its previous contents.
        SystemTimeToFileTime(utc_st, local_ft)
        LocalFileTimeToFileTime(local_ft, utc_ft)
        FileTimeToSystemTime(utc_ft, utc_st)
        SystemTimeToDate(utc_st, dTemp)

        LocalToUTC = VB6.Format(dTemp)

    End Function

    Public Function UTCToLocal(ByRef dUTCDate As Date) As String

        Dim dTemp As Date
        Dim utc_st As SYSTEMTIME
        Dim local_st As SYSTEMTIME

        dTemp = dUTCDate

        ' Convert UTC to a SYSTEMTIME.
        DateToSystemTime(dTemp, utc_st)

        ' Convert from UTC to local, with the daylight saving in force on that date.
        SystemTimeToTzSpecificLocalTime(IntPtr.Zero, utc_st, local_st)

        ' Convert the local time into a DateTime.
        SystemTimeToDate(local_st, dTemp)

        ' Like LocalToUTC, this returns the VB6.Format text of the converted date.
        UTCToLocal = VB6.Format(dTemp)

    End Function


End Module
