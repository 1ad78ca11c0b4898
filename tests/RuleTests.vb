''' <summary>
''' The rules the jobs rest on, each through FrmMain against the stand-ins.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Suffixes separated by single spaces or by commas select the same kind of subset: A3 and A11
    ''' give five rows, and A11 and A15 give four.
    ''' </summary>
    <Fact>
    Public Sub AssemblySuffixes_SplitOnCommasOrOnSpaces()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             ' Two spaces give an empty suffix, which lists the A3 items again: that load fails, the next still runs.
                             App.Configuration.Assembly_Suffixes = "A3  A11"
                             ' The load with the empty suffix is not checked. The next load must
                             ' still work and replace its rows.
                             s.LoadJob("1001")
                             App.Configuration.Assembly_Suffixes = "A3 A11"
                             s.LoadJob("1001")
                             Assert.Equal(5, s.Form.gvTags.RowCount)

                             ' Spaces around the comma are ignored: this list splits into two
                             ' suffixes just as a space-separated list does.
                             App.Configuration.Assembly_Suffixes = "A11 , A15"
                             s.LoadJob("1001")
                             Assert.Equal(4, s.Form.gvTags.RowCount)
                         End Using
                     End Sub)
    End Sub

    <Fact>
    Public Sub InputRegister_ReplaysAnOpenDoorOnConnect()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.ChooseDestination("No Test")
                             s.WaitConnected()
                             ' The door opens while the IO link is down, so only the register sent on connect tells of it.
                             s.IO.Stop()
                             Station.Expect(Function() s.Form.lblIOStatus.Text = "G120 IO => Disconnected", "IO link dropped")
                             s.IO.SetInput(0, 1)
                             s.IO.Start()
                             Station.Expect(Function() s.Reader.Reading, "reading from the replayed register")
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Two reads within the duplicate report time log one observation. The 500 ms pump gives any
    ''' late second observation time to appear before Single checks.
    ''' </summary>
    <Fact>
    Public Sub RepeatedRead_WithinTheDuplicateReportTimeIsLoggedOnce()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             s.LoadJob("1001")
                             s.StartReading()
                             s.Read(Station.JobTag)
                             s.Read(Station.JobTag)
                             Station.Expect(Function() s.Observed(Station.JobTag).Count = 1, "first read logged")
                             Station.Pump(500)
                             Assert.Single(s.Observed(Station.JobTag))
                         End Using
                     End Sub)
    End Sub

    <Fact>
    Public Sub DecodedTags_NameTheirTypeAndAddThe32nds()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.ChooseDestination("No Test")
                             s.WaitConnected()
                             s.StartReading()
                             ' Fan 12 1/32 x 10 16/32, Vacuum, and an unnamed type 7.
                             For Each epc In {"D702000007D100C8410F00010C010A10", "D703000007D100C8410F0002", "D707000007D100C8410F0003"}
                                 s.Read(epc.PadRight(32, "0"c))
                             Next
                             Station.Expect(Function() s.Form.gvTags.RowCount = 3, "three tags listed")
                             Assert.Equal({"Fan", "Vacuum", "7"}, Enumerable.Range(0, 3).Select(Function(i) CStr(s.Cell(i, "Type"))))
                             ' 1/32 is 0.03125, so 12 1/32 appears as 12.0312 to four places.
                             ' 16/32 is 0.5, giving 10.5.
                             Assert.Equal(12.0312D, s.Cell(0, "Height"))
                             Assert.Equal(10.5D, s.Cell(0, "Width"))
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Totals stay Control while any job item is unscanned. They turn LimeGreen on the last scan,
    ''' and the unexpected label stays Control because no foreign tag was read.
    ''' </summary>
    <Fact>
    Public Sub Totals_TurnGreenOnlyWhenEveryJobItemIsScanned()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             s.LoadJob("1002")
                             s.StartReading()
                             ' The EPCs are read from the loaded grid, so the test does not depend
                             ' on listing job 1002's items itself.
                             Dim epcs = Enumerable.Range(0, s.Form.gvTags.RowCount).Select(Function(i) CStr(s.Cell(i, "Id"))).ToList()
                             For Each epc In epcs.Skip(1)
                                 s.Read(epc)
                             Next
                             ' The count is one less than the job's row count because the first
                             ' EPC was skipped.
                             Station.Expect(Function() s.Form.lblExpectedScans.Text = "Expected Scan Items: " & (epcs.Count - 1), "all but one")
                             Assert.Equal(SystemColors.Control, s.Form.lblExpectedScans.BackColor)
                             Assert.Equal(SystemColors.Control, s.Form.lblTotalItems.BackColor)

                             s.Read(epcs(0))
                             Station.Expect(Function() s.Form.lblExpectedScans.BackColor = Color.LimeGreen, "all scanned")
                             Assert.Equal(Color.LimeGreen, s.Form.lblTotalItems.BackColor)
                             Assert.Equal(SystemColors.Control, s.Form.lblUnexpectedScans.BackColor)
                         End Using
                     End Sub)
    End Sub

End Class
