' Stand-in for the host's serial driver under Mono, with DataReceivedPump: starts VFDClock.exe,
' whose path is the first argument, in this process, its assemblies resolved from its own folder,
' with DataReceivedPump raising SerialPort.DataReceived as the driver does on Windows.
Module Launcher
    Function Main(args As String()) As Integer
        Dim folder = Path.GetDirectoryName(Path.GetFullPath(args(0)))
        AddHandler AppDomain.CurrentDomain.AssemblyResolve,
            Function(sender, e)
                Dim file = Path.Combine(folder, New AssemblyName(e.Name).Name & ".dll")
                Return If(IO.File.Exists(file), Assembly.LoadFrom(file), Nothing)
            End Function
        DataReceivedPump.Start()
        Return AppDomain.CurrentDomain.ExecuteAssembly(args(0))
    End Function
End Module
