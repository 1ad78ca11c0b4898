' Stands in for the three hosts the shipping portal needs (RFID reader, G120 IO device, core
' server) in one console program listening on 127.0.0.1; the console plays the dock door and tags.

Module Program

    ' A DorreLio128 tag of job 2001 (Fan, assembly 300A15, component 7), foreign to the sample jobs.
    Private Const FOREIGN_TAG As String = "D702000007D1012C410F00071E001210"

    Private Sub PrintHelp(reader As ReaderStandIn, io As IODeviceStandIn, core As CoreServerStandIn)
        Console.WriteLine("DorreLio stand-ins: reader 127.0.0.1:{0}, IO device 127.0.0.1:{1}, core server 127.0.0.1:{2}, key {3}",
                          reader.Port, io.Port, core.Port, reader.ActivationKey)
        Console.WriteLine("Commands:")
        Console.WriteLine("  input <0-9> <0|1>                    set an IO input (input 0 1 opens the dock door gate)")
        Console.WriteLine("  tag <epc> [tid] [antenna] [rssi]     the reader sees a tag (defaults: TID E28011000000000000000000, antenna 1, rssi -50)")
        Console.WriteLine("      e.g. tag D701000003E900644103000118080C00   (job 1001, 100A3, component 1)")
        Console.WriteLine("           tag {0}   (job 2001: an unexpected scan)", FOREIGN_TAG)
        Console.WriteLine("  help, quit | exit")
    End Sub

    Function Main(args As String()) As Integer
        Dim key As String = "DEMO-KEY-0001"
        Dim dataFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SampleJobs.txt")
        Dim readerPort As Integer = 5084, ioPort As Integer = 14220, corePort As Integer = 5090
        Try
            For i As Integer = 0 To args.Length - 1
                Select Case args(i).ToLowerInvariant()
                    Case "--key" : i += 1 : key = args(i)
                    Case "--data" : i += 1 : dataFile = args(i)
                    Case "--reader-port" : i += 1 : readerPort = Integer.Parse(args(i))
                    Case "--io-port" : i += 1 : ioPort = Integer.Parse(args(i))
                    Case "--core-port" : i += 1 : corePort = Integer.Parse(args(i))
                    Case Else : Throw New ArgumentException("unknown option " & args(i))
                End Select
            Next
        Catch ex As Exception
            Console.Error.WriteLine(If(TypeOf ex Is ArgumentException, ex.Message, "option value missing or not a number"))
            Console.Error.WriteLine("usage: DorreLio.StandIns [--key KEY] [--data FILE] [--reader-port N] [--io-port N] [--core-port N]")
            Return 2
        End Try

        Dim reader As New ReaderStandIn(readerPort, key)
        Dim io As New IODeviceStandIn(ioPort)
        Dim core As New CoreServerStandIn(corePort, dataFile)
        Try
            reader.Start()
            io.Start()
            core.Start()
        Catch ex As Exception
            Console.Error.WriteLine("cannot listen: " & ex.Message)
            reader.Stop()
            io.Stop()
            core.Stop()
            Return 1
        End Try
        PrintHelp(reader, io, core)

        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then Exit Do
            Dim f As String() = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length = 0 Then Continue Do
            Try
                Select Case f(0).ToLowerInvariant()
                    Case "help", "?"
                        PrintHelp(reader, io, core)
                    Case "quit", "exit"
                        Exit Do
                    Case "input"
                        If f.Length < 3 Then Throw New FormatException("usage: input <0-9> <0|1>")
                        io.SetInput(Integer.Parse(f(1)), Integer.Parse(f(2)))
                    Case "tag"
                        If f.Length < 2 Then Throw New FormatException("usage: tag <epc> [tid] [antenna] [rssi]")
                        reader.ReadTag(f(1), If(f.Length > 2, f(2), "E28011000000000000000000"),
                                       If(f.Length > 3, Integer.Parse(f(3)), 1), If(f.Length > 4, Integer.Parse(f(4)), -50))
                    Case Else
                        Console.WriteLine("unknown command; type help")
                End Select
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Loop

        reader.Stop()
        io.Stop()
        core.Stop()
        Return 0
    End Function

End Module
