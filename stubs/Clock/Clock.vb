' Stand-in for the VFD clock, written from Form1's side of the protocol: it listens on the clock's
' end of the cable (the first argument; link.sh makes it) and prints each line it gets and what
' it did. "$GPRMC" sets its clock; "$#?" is answered with its settings line; a "$#C" line whose
' CRC checks replaces its settings and is answered with the new settings line.
Module Clock
    Private ClockTime As Date
    Private AlarmTime As String = "06:30"
    Private AlarmOn As Boolean = True
    Private Calibration As Integer = -7

    Sub Main(args As String())
        Using port As New SerialPort(args(0), 9600) With {.NewLine = vbLf}
            port.Open()
            Console.WriteLine("VFD clock stand-in on " & args(0))
            Do
                Dim line = port.ReadLine()
                Console.WriteLine("got  " & line)
                Console.WriteLine("     " & Answer(line, port))
            Loop
        End Using
    End Sub

    Private Function Answer(line As String, port As SerialPort) As String
        If line.StartsWith("$GPRMC,") Then
            Dim fields = line.Split(","c)
            ClockTime = Date.ParseExact(fields(1).Substring(0, 6) & fields(9), "HHmmssddMMyy", CultureInfo.InvariantCulture)
            Return "clock set to " & ClockTime.ToString("yyyy/MM/dd HH:mm:ss") & " UTC"
        ElseIf line = "$#?" Then
            Return SendSettings(port)
        ElseIf line.StartsWith("$#C") Then
            If line.Length < 25 OrElse Crc(line, 20).ToString("X4") <> line.Substring(21, 4) Then
                Return "CRC does not check: refused, settings unchanged"
            End If
            AlarmTime = line.Substring(9, 5)
            AlarmOn = line(15) = "E"c
            Calibration = CInt(line.Substring(18, 2)) * If(line(17) = "-"c, -1, 1)
            Return "settings changed, " & SendSettings(port)
        End If
        Return "ignored"
    End Function

    Private Function SendSettings(port As SerialPort) As String
        Dim settings = "R  ,  ," & AlarmTime & "," & If(AlarmOn, "E", "D") & "," & If(Calibration < 0, "-", "+") & Math.Abs(Calibration).ToString("D2")
        settings &= " " & Crc(settings, 18).ToString("X4")
        port.Write(settings & vbCrLf)
        Return "sent " & settings
    End Function

    ' The clock's CRC: reflected CRC-16, polynomial 8408, register from 0, result inverted.
    Private Function Crc(text As String, length As Integer) As UShort
        Dim register As Integer = 0
        For Each c In text.Substring(0, length)
            register = register Xor AscW(c)
            For bit = 1 To 8
                register = If((register And 1) <> 0, (register >> 1) Xor &H8408, register >> 1)
            Next
        Next
        Return CUShort(register Xor &HFFFF)
    End Function
End Module
