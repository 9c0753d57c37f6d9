<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test shows Form1 as the program shows it, under the display that stubs/link.sh gives, and
' acts as the clock on the cable's other end, with the serial driver's event from DataReceivedPump.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly Form As New Form1()
    Private Clock As SerialPort

    Public Sub New()
        DataReceivedPump.Start()
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
        Clock?.Close()
    End Sub

    ' Runs the form's message loop until the condition holds, for at most five seconds.
    Private Shared Sub PumpUntil(condition As Func(Of Boolean))
        Dim deadline = Date.Now.AddSeconds(5)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Assert.True(condition())
    End Sub

    ' Opens the clock's end of the cable and picks the program's end in the list, as a user does.
    Private Sub Connect(Optional picker As Form1 = Nothing)
        Clock = New SerialPort(Environment.GetEnvironmentVariable("VFD_CLOCK_END")) With {.NewLine = vbLf, .ReadTimeout = 5000}
        Clock.Open()
        Clock.DiscardInBuffer()
        If picker Is Nothing Then picker = Form
        picker.ListBox1.SelectedItem = Environment.GetEnvironmentVariable("VFD_PORT")
        Assert.Equal("$#?", Clock.ReadLine())
    End Sub

    ' Writes a line as the clock does and waits until the form has shown it.
    Private Sub ClockSends(line As String)
        Clock.Write(line & vbCrLf)
        PumpUntil(Function() Form.Label_recieve_setup.Text = line)
    End Sub

    ' Waits on another thread for the message box that the form shows, closes it and gives its title.
    Private Shared Function CloseMessageBox() As Task(Of String)
        Return Task.Run(Function()
                            Dim box As Form = Nothing
                            For wait = 1 To 100
                                Thread.Sleep(50)
                                box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(open) TypeOf open IsNot Form1)
                                If box IsNot Nothing Then Exit For
                            Next
                            box.Invoke(New MethodInvoker(AddressOf box.Close))
                            Return box.Text
                        End Function)
    End Function

    <Fact>
    Public Sub StartTitlesTheWindowAndListsThePorts()
        Assert.Equal("VFD Clock V1.0.00", Form.Text)
        Assert.Equal(My.Computer.Ports.SerialPortNames.ToArray(), Form.ListBox1.Items.Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub TickShowsTheLocalTime()
        PumpUntil(Function() Form.Label_Time.Visible)
        Dim shown = Date.ParseExact(Form.Label_Time.Text, "yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        Assert.InRange((Date.Now - shown).TotalSeconds, 0, 2)
    End Sub

    <Fact>
    Public Sub PickingThePortQueriesTheClockAndEnablesTheAlarmControls()
        Connect()
        Assert.Equal("$#?", Form.Label_send_setup.Text)
        For Each control As Control In {Form.Button_alarm, Form.Button_down, Form.Button_up, Form.DateTimePicker1, Form.RadioButton_OFF, Form.RadioButton_ON}
            Assert.True(control.Enabled, control.Name)
        Next
        ' Picking another entry while the port is open moves to it; here it is the same port again.
        Form.ListBox1.Items.Add(Environment.GetEnvironmentVariable("VFD_PORT"))
        Form.ListBox1.SelectedIndex = Form.ListBox1.Items.Count - 1
        Assert.Equal("$#?", Clock.ReadLine())
    End Sub

    <Fact>
    Public Sub PortThatCannotOpenWarns()
        Dim warning = CloseMessageBox()
        Form.ListBox1.Items.Add("/dev/ttyUSB9")
        Form.ListBox1.SelectedItem = "/dev/ttyUSB9"
        Assert.Equal("ERROR", warning.Result)
        Assert.False(Form.Button_alarm.Enabled)
    End Sub

    <Fact>
    Public Sub TickSendsTheUtcTimeToTheClock()
        Connect()
        PumpUntil(Function() Form.Label_send_time.Text <> "_")
        Dim line = Clock.ReadLine()
        Assert.Equal(Form.Label_send_time.Text, line)
        Dim sent = Date.ParseExact(line, "'$GPRMC,'HHmmss'.00,,,,,,,,'ddMMyy", Globalization.CultureInfo.InvariantCulture)
        Assert.InRange((Date.UtcNow - sent).TotalSeconds, 0, 2)
    End Sub

    <Fact>
    Public Sub CalibrationStepsStopAt99AndMinus99()
        Connect()
        Form.TextBox_cal.Text = "98"
        Form.Button_up.PerformClick()
        Form.Button_up.PerformClick()
        Assert.Equal("99", Form.TextBox_cal.Text)
        Form.TextBox_cal.Text = "-98"
        Form.DateTimePicker1.Value = #1/1/2000 6:30:00 AM#
        Form.Button_down.PerformClick()
        Form.Button_down.PerformClick()
        Assert.Equal("-99", Form.TextBox_cal.Text)
        Assert.Equal("07:00", Form.DateTimePicker1.Value.ToString("HH:mm"))
    End Sub

    <Fact>
    Public Sub SetSendsTheAlarmAndCalibrationWithTheirCrc()
        Connect()
        Form.DateTimePicker1.Value = #1/1/2000 6:30:00 AM#
        Form.RadioButton_ON.Checked = True
        Form.TextBox_cal.Text = "-4"
        Form.Button_alarm.PerformClick()
        Assert.Equal("$#C  ,  ,06:30,E,-04 5B45", Clock.ReadLine())
        Assert.Equal("$#C  ,  ,06:30,E,-04 5B45", Form.Label_send_setup.Text)
        Form.DateTimePicker1.Value = #1/1/2000 7:00:00 AM#
        Form.RadioButton_OFF.Checked = True
        Form.TextBox_cal.Text = "0"
        Form.Button_alarm.PerformClick()
        Assert.Equal("$#C  ,  ,07:00,D,+00 660B", Clock.ReadLine())
    End Sub

    <Fact>
    Public Sub SettingsLineSetsTheAlarmAndCalibrationAndOtherLinesAreIgnored()
        Connect()
        ClockSends("R  ,  ,06:30,E,-07 746E")
        Assert.Equal("06:30", Form.DateTimePicker1.Value.ToString("HH:mm"))
        Assert.True(Form.RadioButton_ON.Checked)
        Assert.Equal("-7", Form.TextBox_cal.Text)
        ' The same fields with a good CRC, but not an R line.
        Clock.Write("X  ,  ,21:15,D,+12 750D" & vbCrLf)
        PumpUntil(Function() Form.SerialPort1.BytesToRead = 0)
        Thread.Sleep(300)
        Application.DoEvents()
        Assert.Equal("R  ,  ,06:30,E,-07 746E", Form.Label_recieve_setup.Text)
        Assert.Equal("-7", Form.TextBox_cal.Text)
    End Sub

    <Fact>
    Public Sub SecondSettingsLineIsReadOnItsOwn()
        Connect()
        ClockSends("R  ,  ,06:30,E,-07 746E")
        ClockSends("R  ,  ,21:15,D,+12 739D")
        Assert.Equal("21:15", Form.DateTimePicker1.Value.ToString("HH:mm"))
        Assert.True(Form.RadioButton_OFF.Checked)
        Assert.Equal("12", Form.TextBox_cal.Text)
    End Sub

    <Fact>
    Public Sub ReceiveHandlerReturnsOnceTheWaitingBytesAreRead()
        ' A form that is not shown is not one the pump watches, so the test raises DataReceived itself.
        Dim unshown As New Form1()
        unshown.ListBox1.Items.Add(Environment.GetEnvironmentVariable("VFD_PORT"))
        Try
            Connect(unshown)
            Clock.Write("X  ,  ,21:15,D,+12 750D" & vbCrLf)
            PumpUntil(Function() unshown.SerialPort1.BytesToRead = 25)
            Assert.True(Task.Run(Sub() DataReceivedPump.Raise(unshown.SerialPort1)).Wait(2000))
        Finally
            unshown.SerialPort1.Close()
            unshown.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BadCrcWarnsAndChangesNothing()
        Connect()
        ' A wrong CRC, a line cut short, and CRC digits that are not hex.
        For Each line In {"R  ,  ,21:15,D,+12 739E", "R  ,  ,21:15", "R  ,  ,21:15,D,+12 73G9"}
            Dim warning = CloseMessageBox()
            Clock.Write(line & vbCrLf)
            PumpUntil(Function() warning.IsCompleted)
            Assert.Equal("ERROR", warning.Result)
            Assert.Equal("_", Form.Label_recieve_setup.Text)
            Assert.Equal("0", Form.TextBox_cal.Text)
        Next
        ClockSends("R  ,  ,21:15,D,+12 739D")
    End Sub

    <Fact>
    Public Sub Button1QueriesTheClockAgain()
        Connect()
        Form.Button1.PerformClick()
        Assert.Equal("$#?", Clock.ReadLine())
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesThePort()
        Connect()
        Form.Close()
        Assert.False(Form.SerialPort1.IsOpen)
    End Sub
End Class
