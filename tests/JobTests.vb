''' <summary>
''' One test for each job of the portal, through FrmMain (and its dialogs) as a user drives it.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Checks the steady state once all three links are up: the station name comes from
    ''' configuration, and the core, reader and IO status labels all turn LimeGreen.
    ''' </summary>
    <Fact>
    Public Sub Start_StatusLabelsTurnConnected()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             Assert.Equal("Test Door", s.Form.lblStationName.Text)
                             Assert.Equal(Color.LimeGreen, s.Form.lblCoreStatus.BackColor)
                             Assert.Equal(Color.LimeGreen, s.Form.lblReaderStatus.BackColor)
                             Assert.Equal(Color.LimeGreen, s.Form.lblIOStatus.BackColor)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Switching destination changes which counters are visible, whether the job number can be
    ''' typed, and the stored destination; it does not wait for any link to connect.
    ''' </summary>
    <Fact>
    Public Sub Destination_NoTestShowsTagCountAndIsSaved()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.ChooseDestination("No Test")
                             Assert.False(s.Form.lblExpectedScans.Visible)
                             Assert.False(s.Form.lblTotalItems.Visible)
                             Assert.True(s.Form.lblTagCount.Visible)
                             Assert.False(s.Form.txtJobNbr.Enabled)
                             ' The configuration is read straight after the choice, so the
                             ' destination is saved as soon as it is chosen, not when the form
                             ' closes.
                             Assert.Equal("No Test", App.Configuration.Destination)

                             ' Switching back to Unloading shows the change works both ways within
                             ' one session, not only from the starting destination.
                             s.ChooseDestination("Unloading")
                             Assert.True(s.Form.lblExpectedScans.Visible)
                             Assert.True(s.Form.lblUnexpectedScans.Visible)
                             Assert.False(s.Form.lblTagCount.Visible)
                             Assert.Equal("Unloading", App.Configuration.Destination)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Loading job 1001 gives seven rows, with JobTag on an unscanned 100A3 row. After a recorded
    ''' scan and a stop, Submit must show that row as scanned.
    ''' </summary>
    <Fact>
    Public Sub LoadJob_ListsEveryItemAndLoadedItemsStartScanned()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             s.LoadJob("1001")
                             Assert.Equal(7, s.Form.gvTags.RowCount)
                             Assert.Equal("Total Scan Items: 7", s.Form.lblTotalItems.Text)
                             Dim h = s.Form.gvTags.LocateByValue("Id", Station.JobTag)
                             Assert.Equal("100A3", s.Cell(h, "Assembly"))
                             Assert.False(CBool(s.Cell(h, "ScannedSuccess")))

                             ' Once the server records the item as unloaded, Submit lists it scanned.
                             s.StartReading()
                             s.Read(Station.JobTag)
                             ' The TAG line reaches the form over the reader connection, so the
                             ' test waits for the cell rather than asserting at once.
                             Station.Expect(Function() CBool(s.Cell(h, "ScannedSuccess")), "scan")
                             s.IO.SetInput(0, 0)
                             Station.Expect(Function() Not s.Reader.Reading, "reading stopped")
                             ' Clear only becomes enabled after reading stops, as the Clear test
                             ' shows, so Submit is pressed only after that state is reached.
                             Station.Expect(Function() s.Form.btnClear.Enabled, "clear enabled")

                             ' Submit leaves the row count at 7 but marks JobTag scanned and sets
                             ' the expected count to 1, so the reloaded list takes its state from
                             ' the server record.
                             s.Form.btnSubmit.PerformClick()
                             Assert.Equal(7, s.Form.gvTags.RowCount)
                             ' The row is looked up again rather than reused, so the check does
                             ' not depend on Submit keeping the old row handle.
                             h = s.Form.gvTags.LocateByValue("Id", Station.JobTag)
                             Assert.True(CBool(s.Cell(h, "ScannedSuccess")))
                             Assert.Equal("Expected Scan Items: 1", s.Form.lblExpectedScans.Text)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' A job tag marks its own row and is logged as Unloading. A tag from another job adds a row
    ''' that is not expected but is scanned, is logged as Unexpected, and turns the unexpected
    ''' counter red.
    ''' </summary>
    <Fact>
    Public Sub UnloadingScan_MarksJobTagsAndAddsForeignTagsAsUnexpected()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             s.LoadJob("1001")
                             s.StartReading()

                             s.Read(Station.JobTag)
                             Dim h = s.Form.gvTags.LocateByValue("Id", Station.JobTag)
                             Station.Expect(Function() CBool(s.Cell(h, "ScannedSuccess")), "job tag scanned")
                             ' Single shows exactly one observation for the read, so one TAG line
                             ' records one scan.
                             Assert.Contains("Unloading", s.Observed(Station.JobTag).Single())
                             Assert.Equal("Expected Scan Items: 1", s.Form.lblExpectedScans.Text)
                             ' The expected label keeps the neutral Control colour here because
                             ' only one of seven items is scanned; it turns green only when all
                             ' are, as the Totals test shows.
                             Assert.Equal(SystemColors.Control, s.Form.lblExpectedScans.BackColor)

                             s.Read(Station.ForeignTag)
                             ' A row count going from 7 to 8 is the sign that the foreign tag got
                             ' a row of its own.
                             Station.Expect(Function() s.Form.gvTags.RowCount = 8, "unexpected row")
                             Dim u = s.Form.gvTags.LocateByValue("Id", Station.ForeignTag)
                             Assert.False(CBool(s.Cell(u, "Expected")))
                             Assert.True(CBool(s.Cell(u, "ScannedSuccess")))
                             Assert.Contains("Unexpected", s.Observed(Station.ForeignTag).Single())
                             Assert.Equal("Unexpected Scan Items: 1", s.Form.lblUnexpectedScans.Text)
                             Assert.Equal(Color.Red, s.Form.lblUnexpectedScans.BackColor)
                             ' The total stays at 7 after the unexpected row, so unexpected rows
                             ' are not counted as job items.
                             Assert.Equal("Total Scan Items: 7", s.Form.lblTotalItems.Text)

                             s.IO.SetInput(0, 0)
                             Station.Expect(Function() Not s.Reader.Reading, "reading stopped after the delay")
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' In No Test mode a tag is listed without loading a job: its job number, assembly, component,
    ''' type and sizes are filled from the tag. Closing the door empties the list.
    ''' </summary>
    <Fact>
    Public Sub NoTestScan_ListsDecodedTagsAndClearsAfterTheResetTime()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.ChooseDestination("No Test")
                             s.WaitConnected()
                             s.StartReading()
                             s.Read(Station.ForeignTag)
                             Station.Expect(Function() s.Form.gvTags.RowCount = 1, "tag listed")
                             ' Row 0 is the tag just read because the No Test list starts empty.
                             Assert.Equal("2001", s.Cell(0, "JobNbr"))
                             Assert.Equal("200A3", s.Cell(0, "Assembly"))
                             Assert.Equal("10", s.Cell(0, "Component"))
                             Assert.Equal("Unknown", s.Cell(0, "Type"))
                             Assert.Equal(12.5D, s.Cell(0, "Height"))
                             Assert.Equal(10.25D, s.Cell(0, "Width"))
                             ' In No Test mode a tag from any job is logged as Expected, unlike in
                             ' Unloading.
                             Assert.Contains("Expected", s.Observed(Station.ForeignTag).Single())
                             Assert.Equal("Tags Successfully Audited: 1", s.Form.lblTagCount.Text)

                             s.IO.SetInput(0, 0)
                             ' The list is emptied after the door closes and the reset time
                             ' passes, so the test polls instead of asserting at once. The audit
                             ' counter drops back to 0 with it.
                             Station.Expect(Function() s.Form.gvTags.RowCount = 0, "list cleared")
                             Assert.Equal("Tags Successfully Audited: 0", s.Form.lblTagCount.Text)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Unload Tag undoes a scan differently for each kind of row: a job row is set back to
    ''' unscanned, an unexpected row is removed, and an unscanned row is refused with no
    ''' observation.
    ''' </summary>
    <Fact>
    Public Sub UnloadTag_ReversesScansAndRemovesUnexpectedRows()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             s.LoadJob("1001")
                             s.StartReading()
                             s.Read(Station.JobTag)
                             s.Read(Station.ForeignTag)
                             ' Both conditions are needed: eight rows proves the foreign tag
                             ' arrived, and the expected count ending in 1 proves the job tag was
                             ' counted.
                             Station.Expect(Function() s.Form.gvTags.RowCount = 8 AndAlso s.Form.lblExpectedScans.Text.EndsWith("1"), "two scans")

                             Dim h = s.Form.gvTags.LocateByValue("Id", Station.JobTag)
                             ' Unload Tag acts on the clicked row, so the row is selected first.
                             s.ClickRow(h)
                             s.Form.btnUnloadTag.PerformClick()
                             ' Last is used because the first scan's observation is still there;
                             ' the unload adds an UnloadingRemoved entry instead of replacing it.
                             Assert.Contains("UnloadingRemoved", s.Observed(Station.JobTag).Last())
                             Assert.False(CBool(s.Cell(h, "ScannedSuccess")))
                             Assert.Equal("Expected Scan Items: 0", s.Form.lblExpectedScans.Text)

                             s.ClickRow(s.Form.gvTags.LocateByValue("Id", Station.ForeignTag))
                             s.Form.btnUnloadTag.PerformClick()
                             Assert.Contains("UnexpectedRemoved", s.Observed(Station.ForeignTag).Last())
                             Assert.Equal(7, s.Form.gvTags.RowCount)
                             ' LocateByValue gives a negative value when no row matches, so the
                             ' unexpected row is removed, not just unscanned.
                             Assert.True(s.Form.gvTags.LocateByValue("Id", Station.ForeignTag) < 0)

                             ' The observation count is taken first so the test can show the
                             ' refused unload adds nothing.
                             Dim before = s.Core.Observations.Count
                             s.ClickRow(h)
                             ' The message shown by the refused unload is read back through
                             ' a.Messages within this Using block.
                             Using a = New Answers().Box()
                                 s.Form.btnUnloadTag.PerformClick()
                                 Assert.Equal("This tag has not been scanned... Only scanned tags can be unloaded.", a.Messages.Single())
                             End Using
                             Assert.Equal(before, s.Core.Observations.Count)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Clear is disabled while reading. Once reading stops it empties the grid, the job number box
    ''' and the total.
    ''' </summary>
    <Fact>
    Public Sub Clear_EmptiesTheListButNotWhileReading()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             s.LoadJob("1001")
                             s.StartReading()
                             ' Clear is checked straight after StartReading, so it is already
                             ' disabled once reading is on.
                             Assert.False(s.Form.btnClear.Enabled)

                             s.IO.SetInput(0, 0)
                             Station.Expect(Function() s.Form.btnClear.Enabled, "reading stopped")
                             s.Form.btnClear.PerformClick()
                             Assert.Equal(0, s.Form.gvTags.RowCount)
                             Assert.Equal("", s.Form.txtJobNbr.Text)
                             Assert.Equal("Total Scan Items: 0", s.Form.lblTotalItems.Text)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Starting without the reader lets the IO link come up alone. The stack light must show amber,
    ''' then green once the core connects, then red without the reader, and green blinking while
    ''' reading.
    ''' </summary>
    <Fact>
    Public Sub StackLight_FollowsReaderAndCoreAndBlinksWhileReading()
        Station.OnUi(Sub()
                         Using s As New Station(startReader:=False)
                             Station.Expect(Function() s.Form.lblIOStatus.Text = "G120 IO => Connected", "IO connected")
                             s.Reader.Start()
                             s.WaitConnected()
                             ' The last green-on must come after the first amber-on. Comparing
                             ' LastIndexOf with IndexOf allows either command to repeat.
                             Station.Expect(Function() s.IO.Received.LastIndexOf("SL GREEN 1") > s.IO.Received.IndexOf("SL AMBER 1") _
                                                AndAlso s.IO.Received.Contains("SL AMBER 1"), "amber before the core, then green")

                             s.Reader.Stop()
                             ' Green off must be the most recent command, while red on only has to
                             ' appear somewhere in what was received.
                             Station.Expect(Function() s.IO.Received.Last() = "SL GREEN 0" AndAlso s.IO.Received.Contains("SL RED 1"), "red without the reader")

                             s.Reader.Start()
                             s.WaitConnected()
                             s.LoadJob("1001")
                             s.StartReading()
                             Station.Expect(Function() s.IO.Received.Contains("SL GREENBLINK"), "green blink")
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' The reader is never started. The startup timer is cut to 300 ms so its expiry marks the
    ''' reader Disconnected and red within the test.
    ''' </summary>
    <Fact>
    Public Sub ReaderWatchdog_ShowsTheReaderDisconnected()
        Station.OnUi(Sub()
                         Using s As New Station(startReader:=False)
                             s.Form.tmrReaderStartupExpire.Interval = 300
                             Station.Expect(Function() s.Form.lblReaderStatus.Text = "Reader => Disconnected", "watchdog")
                             Assert.Equal(Color.Red, s.Form.lblReaderStatus.BackColor)
                         End Using
                     End Sub)
    End Sub

    <Fact>
    Public Sub CoreSignIn_RefusesAnEmptyKey()
        Station.OnUi(Sub()
                         Using s As New Station(readerKey:="")
                             Station.Expect(Function() s.Form.lblReaderStatus.Text = "Reader => Connected", "reader")
                             Station.Expect(Function() s.Form.lblCoreStatus.Text = "Core => Disconnected", "sign-in refused")
                             Assert.Equal(Color.Red, s.Form.lblCoreStatus.BackColor)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Options is behind a password, and a refused password restarts the reader control. With the
    ''' correct password the test walks the pages, has OK refused and Cancel save nothing, then runs
    ''' the registered entries in order.
    ''' </summary>
    <Fact>
    Public Sub Options_PasswordPagesLicenceAndSaving()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             Dim isPassword As Func(Of Form, Boolean) = Function(f) TypeOf f Is FrmEnterPassword
                             Dim isOptions As Func(Of Form, Boolean) = Function(f) TypeOf f Is FrmOptions

                             ' The private reader control is taken now so the test can later show
                             ' it was replaced by a new object.
                             Dim reader = Station.Field(s.Form, "mRFIDCtrl")
                             Using a = New Answers().When_(isPassword, Sub(f) Enter(f, "wrong")).Box()
                                 s.Form.mnuOptions.PerformClick()
                                 Assert.Equal("Invalid Password", a.Messages.Single())
                             End Using
                             Using a = New Answers().When_(isPassword, Sub(f) CType(f, FrmEnterPassword).btnCancel.PerformClick())
                                 s.Form.mnuOptions.PerformClick()
                                 Assert.True(a.Done)
                             End Using
                             ' Each refusal restarts the reader control in place of the running one, not beside it.
                             Station.Expect(Function() Station.Field(s.Form, "mRFIDCtrl") IsNot reader AndAlso Station.Field(s.Form, "mRFIDCtrl").IsConnected AndAlso s.Reader.ClientCount = 1, "one reader connection")

                             ' The licence refuses: no stored value is loaded, OK stays open, Cancel saves nothing.
                             Dim seen As New List(Of String)
                             ' The handler records the version, each page's tab, title and button
                             ' colour, and the empty station name. It then presses OK, checks the
                             ' form is still open, edits a field and cancels.
                             Using a = New Answers().When_(isPassword, Sub(f) Enter(f, "dorrelio")).When_(isOptions,
                                 Sub(f)
                                     Dim o = CType(f, FrmOptions)
                                     seen.Add(o.lblVersion.Text)
                                     For Each b In {o.btnGeneral, o.btnRFIDReader, o.btnIO}
                                         ' General is the page shown on opening, so it is not
                                         ' clicked. Every other button is clicked to switch tabs
                                         ' before its state is recorded.
                                         If b IsNot o.btnGeneral Then b.PerformClick()
                                         seen.Add(o.tbcPanels.SelectedTab.Name & "|" & o.lblOptionName.Text & "|" & (b.BackColor = Color.LightGreen))
                                     Next
                                     seen.Add("station=" & o.txtStationName.Text)
                                     o.btnOK.PerformClick()
                                     seen.Add("open=" & o.Visible)
                                     o.txtStationName.Text = "Changed"
                                     o.btnCancel.PerformClick()
                                 End Sub).Box()
                                 s.Form.mnuOptions.PerformClick()
                                 ' The only message is the core endpoint one, so this OK was
                                 ' refused with that single message.
                                 Assert.Equal({"Core Endpoint Name is invalid."}, a.Messages)
                             End Using
                             Assert.Equal({My.Application.Info.Version.ToString(), "tabGeneral|General Configuration|True",
                                           "tabRFIDReader|RFID Reader Configuration|True", "tabIO|IO Devices Configuration|True",
                                           "station=", "open=True"}, seen)
                             ' Cancel discarded the Changed edit: the saved station name is still
                             ' Test Door.
                             Assert.Equal("Test Door", App.Configuration.StationName)

                             ' Behind the check: entries registered as LoadOptions would, then checked in order.
                             seen.Clear()
                             ' Register fills the validator first. Each OK then reports the first
                             ' failing entry in registration order and shows that entry's page.
                             Using a = New Answers().When_(isPassword, Sub(f) Enter(f, "dorrelio")).When_(isOptions,
                                 Sub(f)
                                     Dim o = CType(f, FrmOptions)
                                     Register(o)
                                     ' Two invalid entries are set together. Only the station name
                                     ' is reported at first, and the General tab is shown; the IP
                                     ' is reported after the name is corrected.
                                     o.txtStationName.Text = ""
                                     ' 300 is outside 0 to 255, so the IPv4 filter rejects the
                                     ' address. The second refusal then switches to the IO tab and
                                     ' focuses txtIOIP.
                                     o.txtIOIP.Text = "300.1.1.1"
                                     o.btnOK.PerformClick()
                                     seen.Add(o.tbcPanels.SelectedTab.Name)
                                     o.txtStationName.Text = "Door 7"
                                     o.btnOK.PerformClick()
                                     seen.Add(o.tbcPanels.SelectedTab.Name & "|" & (o.ActiveControl Is o.txtIOIP) & "|" & o.lblOptionName.Text)
                                     o.txtIOIP.Text = "127.0.0.2"
                                     ' Twenty seconds is entered here. It is applied to the tag
                                     ' manager as 20 × 1000 = 20000 ms, which the last assertion
                                     ' checks.
                                     o.txtRescanResetTimer.Text = "20"
                                     o.btnOK.PerformClick()
                                 End Sub).Box().Box()
                                 s.Form.mnuOptions.PerformClick()
                                 Assert.Equal({"Station Name is empty or invalid.", "G120 IOIP addres invalid"}, a.Messages)
                             End Using
                             Assert.Equal({"tabGeneral", "tabIO|True|IO Devices Configuration"}, seen)
                             ' After the final OK, the station name, IO address and reset timer
                             ' are saved, and the main form's label shows the new name.
                             Assert.Equal("Door 7", App.Configuration.StationName)
                             Assert.Equal("127.0.0.2", App.Configuration.G120IPAddress)
                             Assert.Equal(20, App.Configuration.RescanResetTmr)
                             Assert.Equal("Door 7", s.Form.lblStationName.Text)
                             Assert.Equal(20000, CType(Station.Field(s.Form, "mTagMgr"), NorthernApex.Threading.TagManager).Remove_TimeOut)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Types the password into the password dialog and presses its OK button.
    ''' </summary>
    Private Shared Sub Enter(f As Form, password As String)
        Dim d = CType(f, FrmEnterPassword)
        d.txtPassword.Text = password
        d.btnOK.PerformClick()
    End Sub

    ''' <summary>Registers every entry with the form's validator, as LoadOptions would.</summary>
    Private Shared Sub Register(o As FrmOptions)
        ' The validator is reached through the form's private mValidator field, so entries can be
        ' added the same way the form's own code would add them.
        Dim v = CType(Station.Field(o, "mValidator"), NorthernApex.Windows.Forms.FormValidator)
        Dim c = App.Configuration
        v.AddNotBlank(o.txtCoreEndpointName, c.CoreEndPointName)
        v.AddNotBlank(o.txtStationName, c.StationName)
        v.AddCustomRegEx(o.txtIOIP, c.G120IPAddress, NorthernApex.Windows.Forms.RegExFilters.IPv4, False)
        ' The reset timer must be a whole number from 1 to 99999. Its starting value comes from
        ' the saved configuration.
        v.AddInteger(o.txtRescanResetTimer, c.RescanResetTmr, 1, 99999, False, False)
        v.AddInteger(o.txtDupTagReportTimer, c.RFID_ScanTime_Sec, 1, 99999, False, False)
        v.AddCustomRegEx(o.txtAssemblySuffixes, c.Assembly_Suffixes, NorthernApex.Windows.Forms.RegExFilters.Filters4, False)
        v.AddDouble(o.txtDisableReadTmr, c.RFID_DisableReadDelay, 0, 60, 4, False, False)
        v.AddDouble(o.txtTagCountResetTimer, c.Time_Reset_Count, 1, 3600, 4, False, False)
        For i = 1 To 8
            ' Controls.Find searches child controls because the boxes sit inside tab pages. Index
            ' 0 throws if no box has that name. Antennas 1 to 8 start at 30 dBm of power within 10
            ' to 32, and at -70 dBm of sensitivity within -80 to -30.
            v.AddDouble(CType(o.Controls.Find("txtAnt" & i & "RFIDPower", True)(0), TextBox), 30, 10, 32, 5, False, False)
            v.AddDouble(CType(o.Controls.Find("txtAnt" & i & "RxSensitivity", True)(0), TextBox), -70, -80, -30, 5, False, False)
        Next
        ' The reader IP starts at a fixed value, not at a configuration value like the other
        ' entries.
        v.AddCustomRegEx(o.txtReaderIP, "127.0.0.2", NorthernApex.Windows.Forms.RegExFilters.IPv4, False)
    End Sub

    ''' <summary>
    ''' After one recorded scan, the report for job 1001 lists all seven items, shows JobTag as
    ''' Loaded, and sums it up as one of seven loaded.
    ''' </summary>
    <Fact>
    Public Sub TagReport_ListsAJobWithItsLoadedItems()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             s.LoadJob("1001")
                             s.StartReading()
                             s.Read(Station.JobTag)
                             Station.Expect(Function() s.Observed(Station.JobTag).Count = 1, "scan recorded")

                             Dim items As Integer, summary As String = Nothing, status As String = Nothing
                             Using a = New Answers().When_(Function(f) TypeOf f Is FrmReport,
                                                           Sub(f)
                                                               Dim r = CType(f, FrmReport)
                                                               r.txtJobNbr.Text = "1001"
                                                               r.btnList.PerformClick()
                                                               items = r.lvItems.Items.Count
                                                               ' SubItems(4) is the fifth column of the report row,
                                                               ' which holds the item's status.
                                                               status = r.lvItems.Items.Cast(Of ListViewItem).First(Function(i) i.Text = Station.JobTag).SubItems(4).Text
                                                               summary = r.lblSummary.Text
                                                               ' The values are copied into locals and the report
                                                               ' is closed inside the handler; the assertions run
                                                               ' after the menu click returns.
                                                               r.Close()
                                                           End Sub)
                                 s.Form.mnuTags.PerformClick()
                             End Using
                             Assert.Equal(7, items)
                             Assert.Equal("Loaded", status)
                             Assert.Equal("Loaded: 1 of 7", summary)
                         End Using
                     End Sub)
    End Sub

    <Fact>
    Public Sub Exit_TurnsTheLightOffShutsDownAndSavesTheWindowState()
        Station.OnUi(Sub()
                         Using s As New Station
                             s.WaitConnected()
                             ' The time and bounds are taken before closing, so the saved values
                             ' can be checked against them.
                             Dim started = DateTime.Now
                             Dim bounds = s.Form.Bounds
                             s.Form.Close()
                             ' Either outcome counts: the form may be disposed or only hidden
                             ' after Close.
                             Assert.True(s.Form.IsDisposed OrElse Not s.Form.Visible)
                             Assert.Contains("LED OFF", s.IO.Received)
                             Assert.Equal("READY 0", s.IO.Received.Last())
                             Station.Expect(Function() s.Reader.ClientCount = 0 AndAlso s.IO.ClientCount = 0 AndAlso s.Core.ClientCount = 0, "clients gone")
                             Assert.Equal(bounds, App.Configuration.Bounds)
                             Assert.Equal(FormWindowState.Normal, App.Configuration.WindowState)
                             Assert.True(App.Configuration.Previous_Time_Interval >= started)
                         End Using
                     End Sub)
    End Sub

End Class
