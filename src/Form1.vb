' A serial-port front end for a clock device. Selecting a port opens it and sends the "$#?" query,
' and a timer then writes an RMC-style sentence with the current UTC time every tick. DataReceived
' builds each reply byte by byte in the shared buf_read field and checks its CRC at each line
' feed. It passes valid lines that begin with "R" to VFDclocksetup on the UI thread, which loads
' them into the controls. The alarm button builds a setup command and signs it with the same crc16
' routine.
Imports System.IO

Public Class Form1
    Const Max_on_time As Integer = 23
    Const Min_on_time As Integer = 3
    Const Default_on_time As Integer = 13
    Const Max_off_time As Integer = 31
    Const Min_off_time As Integer = 12
    Const Default_off_time As Integer = 22

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Label_Time.Text = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
        Label_Time.Visible = True
        If SerialPort1.IsOpen Then

            ' Only fields 1 and 9 are filled, with no checksum; at 12:34:56 UTC the time field
            ' reads "123456.00". WriteLine appends the port's NewLine.
            Dim pchar As String
            '$GPRMC,HHMMSS.ssss,?,?,?,?,?,?,?,DDMMYY,?,?,?*hh

            pchar = "$GPRMC," + Date.UtcNow.ToString("HHmmss") + ".00,,,,,,,," + Date.UtcNow.ToString("ddMMyy")
            Label_send_time.Text = pchar
            SerialPort1.WriteLine(pchar)
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The build number is padded to two digits, so build 5 shows as "05".
        Me.Text = "VFD Clock " + String.Format("V{0}.{1}.{2:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)

        If (My.Computer.Ports.SerialPortNames.Count = 0) Then
            ' The port list stays empty here, so no port can be selected and the setup controls
            ' stay disabled.
            MsgBox("VFD時計が接続されていない" + vbCr + "接続してからプログラムを再起動", MsgBoxStyle.Exclamation, "ERROR")
        Else
            For Each buf As String In My.Computer.Ports.SerialPortNames
                ListBox1.Items.Add(buf)
            Next

        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' PortName cannot be changed while the port is open, so any earlier port is closed first.
        If SerialPort1.IsOpen Then SerialPort1.Close()
        SerialPort1.PortName = CStr(ListBox1.SelectedItem)
        Try
            SerialPort1.Open()
            Threading.Thread.Sleep(2000)
            SerialPort1.WriteLine("$#?")
            Label_send_setup.Text = "$#?"
            ' The setup controls are enabled only after Open succeeded. The two-second Sleep
            ' blocks the UI thread.
            Button_alarm.Enabled = True
            Button_down.Enabled = True
            Button_up.Enabled = True
            DateTimePicker1.Enabled = True
            RadioButton_OFF.Enabled = True
            RadioButton_ON.Enabled = True
        Catch
            MsgBox("COMポート OPEN ERROR" + vbCr + "たぶんVFD時計ではないものを選択した", MsgBoxStyle.Exclamation, "ERROR")
        End Try
    End Sub

    Private Sub Button_alarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_alarm.Click
        Dim on_off As String
        Dim B_val As Integer
        Dim check_sum As UInt16
        Dim cal_sign As String


        ' Stop and Start restart the timer countdown, so the next time sentence comes a full
        ' interval after this command.
        Timer1.Stop()

        If RadioButton_ON.Checked Then
            on_off = "E"
        Else
            on_off = "D"
        End If

        B_val = CInt(TextBox_cal.Text)
        If (B_val < 0) Then
            cal_sign = "-"
            B_val = 0 - B_val
        Else
            cal_sign = "+"
        End If

        ' The command is exactly 20 characters. For 07:30, ON and -5 it is "$#C  ,  ,07:30,E,-05".
        ' This relies on the up/down buttons keeping the value within two digits.
        Label_send_setup.Text = "$#C  ,  ," + DateTimePicker1.Value.ToString("HH:mm") + "," + on_off + "," + cal_sign + B_val.ToString("D2")

        check_sum = crc16(&HFFFF, Label_send_setup.Text, 20)
        ' The CRC is sent as a space and four upper-case hex digits after the body.
        Label_send_setup.Text = Label_send_setup.Text + " " + check_sum.ToString("X4")


        SerialPort1.WriteLine(Label_send_setup.Text)
        Timer1.Start()
    End Sub

    Private Sub Button_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_up.Click
        Dim buf As Integer
        buf = CInt(TextBox_cal.Text)
        ' The buttons keep the calibration value within -99..99.
        If buf = 99 Then
            Exit Sub
        End If
        TextBox_cal.Text = CStr(buf + 1)
    End Sub

    Private Sub Button_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_down.Click
        Dim buf As Integer
        buf = CInt(TextBox_cal.Text)
        If buf <> -99 Then
            TextBox_cal.Text = CStr(buf - 1)
        End If

        DateTimePicker1.Value = CDate("2000/1/1 7:00")

    End Sub
    ''' <summary>
    ''' Reflected CRC-16 with polynomial &amp;H8408, processing each character's code low bit first.
    ''' Passing &amp;HFFFF makes the register start at zero, because Not &amp;HFFFF is 0. The result
    ''' is inverted on return. Reading past the end of str raises an exception.
    ''' </summary>
    Private Function crc16(ByVal crc As UShort, ByRef str As String, ByVal len As Integer) As UShort
        crc = Not crc
        For i As Integer = 0 To len - 1
            crc = crc Xor Convert.ToUInt16(str(i))
            For j As Integer = 0 To 7
                If crc And &H1 Then
                    crc = (crc >> 1) Xor &H8408US
                Else
                    crc = crc >> 1
                End If
            Next
        Next
        Return Not crc
    End Function
    Delegate Sub setupDelegate(ByVal str As String)
    Private Sub VFDclocksetup(ByVal str As String)
        Label_recieve_setup.Text = str
        ' Characters 7 to 11 hold HH:mm. The fixed date only gives CDate something to parse.
        DateTimePicker1.Value = CDate("2000/1/1 " + str(7) + str(8) + str(9) + str(10) + str(11))

        ' Char 13 is where the clock sends E or D.
        If str(13) = "E" Then
            RadioButton_ON.Checked = True
            RadioButton_OFF.Checked = False
        Else
            RadioButton_ON.Checked = False
            RadioButton_OFF.Checked = True
        End If

        Dim b_val As Integer
        ' Characters 15 to 17 hold the sign and two digits, so "-07" gives -7.
        b_val = Integer.Parse(str(16)) * 10 + Integer.Parse(str(17))
        If str(15) = "-" Then
            b_val = 0 - b_val
        End If


        TextBox_cal.Text = CStr(b_val)
    End Sub
    ''' <summary>
    ''' This event runs off the UI thread, which is why control updates go through Invoke.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim pstr As setupDelegate = AddressOf Me.VFDclocksetup
        Dim len As Integer
        Try
            len = SerialPort1.BytesToRead
            Do While len > 0 And SerialPort1.IsOpen
                Dim buf_char As Char
                buf_char = Chr(SerialPort1.ReadByte)
                len = len - 1


                Select Case (buf_char)
                    ' A CR only resets the index and does not clear buf_read. The line is handled
                    ' at the LF that follows.
                    Case Chr(13)
                        buf_read_index = 0
                    Case Chr(10)
                        Dim check_sum As UInt16
                        Dim check_sum_buf As String
                        Dim check_val As UInt16
                        buf_read_index = 0
                        Try
                            ' The CRC covers characters 0 to 17, and its hex digits sit at 19 to
                            ' 22.
                            check_sum = crc16(&HFFFF, buf_read, 18)
                            check_sum_buf = CStr(buf_read(19)) + CStr(buf_read(20)) + CStr(buf_read(21)) + CStr(buf_read(22))
                            check_val = Convert.ToUInt16(check_sum_buf, 16)
                        Catch
                            ' A shorter line, or one whose CRC digits are not hex, is a mismatch too.
                            check_val = Not check_sum
                        End Try
                        If check_sum <> check_val Then
                            MsgBox("CRCチェックサム通信エラー " + vbCr + "通信が途中で途切れたもしくはノイズ" + vbCr + "再起動してやり直す", MsgBoxStyle.Exclamation, "ERROR")
                        ElseIf buf_read(0) = "R" Then
                            ' Lines that pass the CRC but do not start with "R" are dropped.
                            Label_recieve_setup.Invoke(pstr, buf_read)
                        End If
                        buf_read = ""

                    Case Else
                        buf_read = buf_read + buf_char
                        buf_read_index = buf_read_index + 1


                End Select
            Loop

        Catch ex As IO.IOException
            ' An I/O failure on the port, such as the device being unplugged, ends the
            ' application.
            Application.Exit()
        End Try

    End Sub
    ''' <summary>
    ''' These fields persist across DataReceived calls, so a line split over several events is still
    ''' assembled.
    ''' </summary>
    Private buf_read_index As Integer = 0
    Private buf_read As String
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (SerialPort1.IsOpen) Then
            SerialPort1.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The reply comes back through DataReceived and refreshes the controls.
        SerialPort1.WriteLine("$#?")
    End Sub
End Class
