' Queries an NTP server over UDP, converts the transmit timestamp in the reply to local time, and
' sets the machine clock with the Win32 SetLocalTime call. SyncWithNtpServer returns 0 when every
' step completes. It returns 1 if any step throws, such as a failed name lookup or a receive that
' waits longer than three seconds.
Imports System.Runtime.InteropServices


Public Class TimeAdjuster
    <StructLayout(LayoutKind.Sequential)>
    Private Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure

    Private Declare Function SetLocalTime Lib "kernel32.dll" (ByRef lpSystemTime As SYSTEMTIME) As Boolean

    'Set Date & Time  
    Private Shared Sub SetDateTime(ByVal newDateTime As DateTime)
        Dim timeValue As New SYSTEMTIME With {
            .wYear = CType(newDateTime.Year, Short),
            .wMonth = CType(newDateTime.Month, Short),
            .wDayOfWeek = CType(newDateTime.DayOfWeek, Short),
            .wDay = CType(newDateTime.Day, Short),
            .wHour = CType(newDateTime.Hour, Short),
            .wMinute = CType(newDateTime.Minute, Short),
            .wSecond = CType(newDateTime.Second, Short),
            .wMilliseconds = CType(newDateTime.Millisecond, Short)
        }

        ' You can Also use GMT Time using SetSystemTime
        SetLocalTime(timeValue)

    End Sub

    'Get NTP Server Time  
    Public Shared Function SyncWithNtpServer() As Integer
        ' Synchronize with NTP Server
        Try
            ' NtpServer
            Dim ntpData(47) As Byte
            ' First byte 27 (binary 00011011) sets leap indicator 0, version 3 and mode 3 (client)
            ' in the NTP header. The other 47 bytes of the request stay zero.
            ntpData(0) = 27
            ' Only the first address returned by the lookup is tried.
            Dim addresses() As System.Net.IPAddress = System.Net.Dns.GetHostEntry("pool.ntp.org").AddressList
            Dim endPoint As New System.Net.IPEndPoint(addresses(0), 123)

            ' Connection
            Using ntpSocket As New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Dgram, System.Net.Sockets.ProtocolType.Udp)
                ntpSocket.ReceiveTimeout = 3000
                ntpSocket.Connect(endPoint)
                ntpSocket.Send(ntpData)
                ' The reply overwrites the request buffer, which is why it can be read below at
                ' fixed offsets.
                ntpSocket.Receive(ntpData)
            End Using
            ' Bytes 40 to 43 are the big-endian whole seconds of the transmit timestamp, counted
            ' from the 1900 start used below. Bytes 44 to 47 are its fraction in units of 2^-32
            ' second.
            Dim intPart As ULong = CULng(ntpData(40)) << 24 Or CULng(ntpData(41)) << 16 Or CULng(ntpData(42)) << 8 Or ntpData(43)
            Dim fractPart As ULong = CULng(ntpData(44)) << 24 Or CULng(ntpData(45)) << 16 Or CULng(ntpData(46)) << 8 Or ntpData(47)
            ' Scales the fraction to milliseconds and truncates. For example, a fraction of
            ' &H80000000 gives 2^31 × 1000 / 2^32 = 500, so intPart 5 with that fraction yields
            ' 5500 ms.
            Dim milliseconds As ULong = intPart * 1000UL + ((fractPart * 1000UL) \ &H100000000UL)

            Dim networkDateTime As DateTime = New DateTime(1900, 1, 1).AddMilliseconds(milliseconds)
            ' NTP time is UTC, so it is shifted to the local zone first, because SetLocalTime
            ' expects local time.
            SetDateTime(TimeZone.CurrentTimeZone.ToLocalTime(networkDateTime))
            Return 0
        Catch
        End Try

        Return 1
    End Function

End Class
