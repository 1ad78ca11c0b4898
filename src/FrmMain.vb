' Runs an RFID unloading station: a reader control delivers tag batches, TagManager decides which
' reads to report, the grid bound to dsTagData shows rows with their scanned state, and
' CoreClientControl records accepted reads as Observations. In "Unloading" mode a job number loads
' expected rows from the server, and reads tick them off or add unexpected rows; in "No Test" mode
' each new tag becomes a row. Digital input 0 on G120_IO gates reading, and the stack light
' follows reader and server state. The core client is created once the reader reports Idle while
' connected, and its authentication then configures antennas and may start reading.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Reflection
Imports System.ComponentModel

Imports NorthernApex
Imports NorthernApex.Threading
Imports NorthernApex.Logger
Imports NorthernApex.MicroIO
Imports NorthernApex.Windows.Forms
Imports NorthernApex.RFID.Impinj
Imports NorthernApex.RFID.EPCGlobal
Imports NorthernApex.DorreLio.Core
Imports NorthernApex.DorreLio
Imports NorthernApex.DorreLio.Constants
Imports CabineTRACK.DorreLio.TagStructure
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' Created by Create_G120_IO and set to Nothing by Create_G120_IO_Unload. Every stack-light
    ''' call in this form first checks that it is not Nothing, that IsRunning is true and that
    ''' App.Configuration.UserG120 is set, so the unit can be absent or disabled without errors.
    ''' </summary>
    Private G120_IO As G120_IO

    ''' <summary>
    ''' Written only by G120_IO_ConnectionStatusChanged on the UI thread, where it also picks the
    ''' text and colour of lblIOStatus.
    ''' </summary>
    Private G120_IO_isConnected As Boolean = False

    ''' <summary>
    ''' Mirrors digital input 0: True when that input's state is nonzero, False when it is 0.
    ''' mnuOptions_Click and MECC_Core_Control_AuthenticationChanged start a read only while this is
    ''' True, so a read can start late once the server or reader becomes ready.
    ''' </summary>
    Private IsOperationEnabled As Boolean

    ''' <summary>
    ''' Each of these nine flags mirrors one of inputs 1 to 9 in G120_IO_InputChg_Action, and is
    ''' True when that input's state is 0 and False otherwise.
    ''' </summary>
    Private inStack_Green_Solid As Boolean = False
    Private inStack_Green_Blink As Boolean = False
    Private inStack_Amber_Solid As Boolean = False
    Private inStack_Amber_Blink As Boolean = False
    Private inStack_Red_Solid As Boolean = False
    Private inStack_Audio_1 As Boolean = False
    Private inStack_Audio_2 As Boolean = False
    Private inStack_Audio_3 As Boolean = False
    Private inStack_Audio_4 As Boolean = False

    ''' <summary>
    ''' The reader control is replaced as a whole rather than reconfigured: Create_RFID_Control
    ''' builds a new one and Create_RFID_Control_Unload detaches it and sets this to Nothing.
    ''' Several handlers test for Nothing because the field is empty during those swaps.
    ''' </summary>
    Protected mRFIDCtrl As LLRPControl

    ''' <summary>
    ''' Set from the connection event, and set to True again at the end of every handled status
    ''' change.
    ''' </summary>
    Protected mRFIDCtrl_isConnected As Boolean

    Protected RFIDCtrlState As LLRPControl.CtrlState

    ''' <summary>
    ''' Shared flag that lets tmrReaderStartupExpire_Tick act. Create_RFID_Control sets it True, and
    ''' mnuOptions_Click sets it False before the password prompt, so the startup timer does not
    ''' mark the reader as failed while the options flow is running.
    ''' </summary>
    Protected Shared mReaderCanError As Boolean = False

    ''' <summary>
    ''' Set when the reader connects and cleared when a disconnect re-arms tmrReaderStartupExpire.
    ''' This means each connected period re-arms the startup timer only once after it is lost.
    ''' </summary>
    Protected ReaderConnectionStatusWasConnected As Boolean

    ''' <summary>
    ''' Shared TagManager created once in OnLoad and shut down in OnFormClosing. Clear, a
    ''' destination change and the count-reset timer empty it. RFIDCtrl_TagsObserved passes each
    ''' read to AddTag and goes on only when the result is Report.
    ''' </summary>
    Protected Shared mTagMgr As TagManager

    ''' <summary>
    ''' True from EnableRead until tmrDisableReadDelay_Tick disables reading. While it is True,
    ''' Clear, a destination change, Options and job submission are refused with a message, and tag
    ''' batches are processed only while it is True.
    ''' </summary>
    Protected mScanning As Boolean
    ''' <summary>
    ''' Filled only by Create_RFID_AntennaSettings from the reader's antenna list. Every read-start
    ''' condition requires Count &gt; 0, so reading cannot begin until antennas have been applied to
    ''' a running reader.
    ''' </summary>
    Protected mAntennas As Hashtable

    ''' <summary>
    ''' Created by Create_MECC_Core_Control the first time the reader is connected and Idle.
    ''' Disconnect_MECC_Core_Control sets it back to Nothing, and the next Idle status from the
    ''' reader then builds a new one.
    ''' </summary>
    Private MECC_Core_Control As CoreClientControl
    ''' <summary>
    ''' Set by MECC_Core_Control_ConnectionStatusChanged; MECC_Core_Control_AuthenticationChanged
    ''' reads it to decide whether to append text to the error message.
    ''' </summary>
    Private MECC_Core_IsConnected As Boolean = False
    ''' <summary>
    ''' Set from the authentication response (not IsError). RFIDCtrl_TagsObserved ignores every tag
    ''' batch while this is False.
    ''' </summary>
    Private MECC_Core_IsAuthenticated As Boolean = False
    Private MECC_Core_WasConnected As Boolean = False

    Private m_Station_Name As String = ""
    Private m_Last_Destination As String = ""
    ''' <summary>
    ''' Replaced in mnuOptions_Click by 14, 18 or 22 according to the View_Font_Size setting.
    ''' </summary>
    Private m_textScale As Single = 39.0
    Private m_isTestActive As Boolean = False
    Private m_testScans As Boolean = False

    ''' <summary>
    ''' c_TotalItems holds the job row count, not a count of scans.
    ''' </summary>
    Private c_ExpectedScanItems As Integer = 0
    ''' <summary>
    ''' Recomputed from scratch by CalculateTotals as the number of scanned rows whose Expected
    ''' value is False.
    ''' </summary>
    Private c_UnexpectedScanItems As Integer = 0 ' Unexpected Scans
    ''' <summary>
    ''' Set from gvTags.RowCount right after a job load. It is not raised when RFIDCtrl_TagsObserved
    ''' appends unexpected rows, so the match test in CalculateTotals compares scanned expected rows
    ''' against the job size only.
    ''' </summary>
    Private c_TotalItems As Integer = 0

    ''' <summary>
    ''' Source and log name passed to the WindowsEventLogLogger added in OnLoad.
    ''' </summary>
    Public Const EVENTLOGGER_SOURCE = "DorreLio.ShippingPortal"
    Public Const EVENTLOGGER_LOGNAME = "DorreLio"
    Public elog As EventLog

    Private dtScans As dsTagData.TagDataDataTable
    Private ds As dsTagData

    ''' <summary>
    ''' Row handle returned by gvTags.LocateByValue for the tag just read; a negative value means no
    ''' row has that Id.
    ''' </summary>
    Private GridView_Selection As Integer
    ''' <summary>
    ''' Set True on each reader disconnect. The next connect event tears down and rebuilds the
    ''' reader control once, then clears this flag.
    ''' </summary>
    Private IsNotLastConfigured As Boolean

    Private GrdConLst As List(Of String)

    ''' <summary>
    ''' Maps a grid row position (0 to RowCount - 1) to whether that row shows the applied icon.
    ''' gvTags_CustomUnboundColumnData reads it to draw the "UnLoadEvent" column and throws for a
    ''' missing key, so every place that adds, deletes or clears rows must rebuild or extend it to
    ''' match.
    ''' </summary>
    Private tagObsStatusList As New Dictionary(Of Integer, Boolean)
    ''' <summary>
    ''' Re-entry guard held by btnSubmit_Click and txtJobNbr_KeyPress around
    ''' HandleJobNumberSubmission, so that a second submit raised while the first one's message box
    ''' is pumping messages is ignored.
    ''' </summary>
    Private isListUpdate As Boolean

    ''' <summary>
    ''' Inner guard inside HandleJobNumberSubmission. It is cleared at the end of a successful load
    ''' and in its Catch, so an exception does not leave submission blocked.
    ''' </summary>
    Private _txtSubmitExecuting As Boolean

    ''' <summary>
    ''' Holds "Unloading" or "No Test". It selects the branch in RFIDCtrl_TagsObserved, the row
    ''' colours, whether the unload button can be enabled, and whether the count-reset timer is
    ''' armed.
    ''' </summary>
    Private m_Destination As String = ""

    ''' <summary>
    ''' Load order: loggers, base load, station label, event log, reader control and TagManager, I/O
    ''' unit, grid binding, destination, the unbound icon column and grid handlers. The reader is
    ''' created before TagManager inside one Try, so a failure there also leaves mTagMgr Nothing;
    ''' the error is logged and the load continues.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        If App.Configuration.VerboseLoggingEnabled Then
            AppLogger.Add(New FileLogger(LogLevel.Trace))
        Else
            AppLogger.Add(New FileLogger(LogLevel.Information))
        End If

        ' Base OnLoad raises the Load event. The station label is positioned afterwards, using the
        ' form width it has at that point.
        MyBase.OnLoad(e)

        Me.RestoreWindowState()

        AppLogger.Add(New WindowsEventLogLogger(LogLevel.Debug, EVENTLOGGER_SOURCE, EVENTLOGGER_LOGNAME))

        Try
            If App.Configuration.VerboseLoggingEnabled Then
                AppLogger.Add(New FileLogger(LogLevel.Trace))
            Else
                AppLogger.Add(New FileLogger(LogLevel.Information))
            End If

            Create_RFID_Control()

            ' The time arguments are seconds from configuration times 1000. For RescanResetTmr =
            ' 30 and RFID_ScanTime_Sec = 5 the call receives 0, 30000, 5000 and CInt(5 / 2 * 1000)
            ' = 2500. The second and third values are the same ones mnuOptions_Click later writes
            ' to Remove_TimeOut and Dup_Report_Time.
            mTagMgr = New TagManager(0, App.Configuration.RescanResetTmr * 1000, App.Configuration.RFID_ScanTime_Sec * 1000, CInt(App.Configuration.RFID_ScanTime_Sec / 2 * 1000))
            mTagMgr.Start()

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Creating PositionManager Exception", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try

        ' The I/O unit is created even when UserG120 is off; each stack-light call checks UserG120
        ' separately.
        Create_G120_IO()

        Me.ds = New dsTagData
        ' The grid shows the TagData table of ds. The grid row positions used by tagObsStatusList
        ' and SetRowCellValue all refer to this binding.
        Me.gcTags.DataSource = Me.ds
        Me.gcTags.DataMember = "TagData"

        ' Setting SelectedItem in code does not raise DropDownClosed, so m_Destination is set
        ' from the selected item here.
        Me.cbDestination.SelectedItem = "Unloading"
        Me.m_Destination = CStr(Me.cbDestination.SelectedItem)

        ' Adds the unbound "UnLoadEvent" picture column whose images come from
        ' gvTags_CustomUnboundColumnData, wired on the next line.
        Me.Add_UnloadBtnColumn(Me.gvTags)

        AddHandler gvTags.CustomUnboundColumnData, AddressOf gvTags_CustomUnboundColumnData
        AddHandler gvTags.RowStyle, AddressOf Me.gvTags_RowStyle
        AddHandler gvTags.RowClick, AddressOf gvTags_RowClick

        DorreLio128Factory.Register()

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Cleanup runs after the FormClosing event even if a handler set e.Cancel. The order is
    ''' window state saved, stack light off, then server, TagManager, and reader. The server and
    ''' reader shutdowns each block the UI thread for at least 2.5 s.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)

        ' Runs before any device is shut down, so the saved bounds and timestamp are written even
        ' if a later shutdown step throws.
        Me.SaveWindowState()

        Create_G120_IO_Unload()
        Disconnect_MECC_Core_Control()

        If Not mTagMgr Is Nothing Then mTagMgr.Shutdown()
        mTagMgr = Nothing

        Create_RFID_Control_Unload()

        ' Looks up every process named "DorreLio.ShippingPortal" and kills only those whose
        ' MainWindowTitle is empty. The same test appears in RFIDCtrl_StatusChange when the reader
        ' is not connected.
        Dim myProcessesByName As Process() = Process.GetProcessesByName("DorreLio.ShippingPortal")

        For Each myProcess As Process In myProcessesByName
            If myProcess.MainWindowTitle = "" Then
                myProcess.Kill()
            End If
        Next

    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)


        ' Unlike OnFormClosing, this kills every process with that name without the title test.
        ' Kill ends a process at once, without its own close handlers.
        Dim myProcessesByName As Process() = Process.GetProcessesByName("DorreLio.ShippingPortal")

        For Each myProcess As Process In myProcessesByName
            myProcess.Kill()

        Next

    End Sub

    ''' <summary>
    ''' Submission from the button is accepted only in "Unloading" mode; the Enter key path in
    ''' txtJobNbr_KeyPress has no such check but works through the same text box, which is disabled
    ''' in "No Test".
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        If Not Me.isListUpdate And Me.m_Destination = "Unloading" Then
            Me.isListUpdate = True
            HandleJobNumberSubmission()
            Me.isListUpdate = False
        End If
    End Sub

    Private Sub txtJobNbr_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtJobNbr.KeyPress
        Try
            ' Only the Enter character (ControlChars.Cr) submits. Other keys fall through to
            ' normal text entry.
            If e.KeyChar = ControlChars.Cr AndAlso Not Me.isListUpdate Then
                Me.isListUpdate = True
                HandleJobNumberSubmission()
                Me.isListUpdate = False
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Information, "{0}: txtJobNbr_KeyPress Exception: {1}", Me.Text, ex.Message & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Refused while scanning. Otherwise it resets the same state as a destination change: grid
    ''' rows, tagObsStatusList, TagManager history, the three counters and their label colours.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, ByVal e As EventArgs) Handles btnClear.Click

        If Me.mScanning Then
            Dim msg = "Inventory in Progress... Cannot Clear Inventory at this time."

            BigMessageBox.Show(msg, "Inspection in Progress", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Return
        End If

        ' Each status label keeps a format string such as "Tags: {0}" in its Tag, and every update
        ' formats the new value into it.
        Me.lblTagCount.Text = String.Format(Me.lblTagCount.Tag.ToString, 0)
        Me.btnUnloadTag.Enabled = False
        Me.tagObsStatusList.Clear()
        If Not mTagMgr Is Nothing Then mTagMgr.Clear()
        ' Clear followed by AcceptChanges leaves the table with no pending row changes, so later
        ' AcceptChanges calls start from an empty baseline.
        Me.ds.TagData.Clear()
        Me.ds.TagData.AcceptChanges()

        Me.txtJobNbr.Text = String.Empty

        c_ExpectedScanItems = 0
        c_UnexpectedScanItems = 0
        c_TotalItems = 0

        Me.lblExpectedScans.Text = String.Format(Me.lblExpectedScans.Tag.ToString, Me.c_ExpectedScanItems)
        Me.lblUnexpectedScans.Text = String.Format(Me.lblUnexpectedScans.Tag.ToString, Me.c_UnexpectedScanItems)
        Me.lblTotalItems.Text = String.Format(Me.lblTotalItems.Tag.ToString, Me.c_TotalItems)

        Me.lblExpectedScans.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotalItems.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnexpectedScans.BackColor = System.Drawing.SystemColors.Control

    End Sub

    ''' <summary>
    ''' Records the removal of the first selected row as an Observation and updates the grid only
    ''' when LogObservation succeeds. An expected row stays in the grid, marked not scanned. An
    ''' unexpected row is deleted, and tagObsStatusList is rebuilt because its keys are row
    ''' positions.
    ''' </summary>
    Private Sub btnUnloadTag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUnloadTag.Click
        Try
            ' With no selected row, selRows(0) throws; the Catch at the end logs it and nothing
            ' changes.
            Dim selRows As Integer() = Me.gvTags.GetSelectedRows()
            Dim row As dsTagData.TagDataRow = CType(CType(Me.gvTags.GetRow(selRows(0)), DataRowView).Row, dsTagData.TagDataRow)

            If Not CBool(Me.gvTags.GetRowCellValue(selRows(0), Me.colScannedSuccess)) Then
                BigMessageBox.Show("This tag has not been scanned... Only scanned tags can be unloaded.", "Unload Tag", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Return
            End If

            ' The grid Id, with the PC word in front, goes to the same converters that take
            ' GetHexStringFull in RFIDCtrl_TagsObserved.
            Dim MC128 As DorreLio128 = DorreLio128.TryConvertTagHexToDorreLio128(EPCEncoding.PC_WORD_128 & row.Id)

            ' No physical read takes place, so the antenna and RSSI arguments are 0 and the
            ' antenna string is "0". The observation type is UnloadingRemoved for an expected row
            ' and UnexpectedRemoved for any other.
            Dim newOBS As New NorthernApex.DorreLio.Core.Observation(Now, DorreLio128.TryConvertTagHexToEPCEncoding(EPCEncoding.PC_WORD_128 & row.Id), row.TID, 0, 0, _
                                                                     App.Configuration.StationName, "", _
                                                                     If(Me.gvTags.GetRowCellValue(selRows(0), Me.colExpected) = True, Observation.ObservationType.UnloadingRemoved, Observation.ObservationType.UnexpectedRemoved), _
                                                                     "0", MC128.FilterValue, 0, "", "")

            newOBS.TagType = MC128.TagType

            ' If logging fails, the row, its icon and the totals stay as they were.
            If MECC_Core_Control.LogObservation(newOBS) Then
                ' Setting the key to False makes gvTags_CustomUnboundColumnData draw the cancel
                ' icon on the next refresh, matching the value written on the next line.
                Me.tagObsStatusList.Item(selRows(0)) = False
                Me.gvTags.SetRowCellValue(selRows(0), "UnLoadEvent", My.Resources.cancel_32x32)
                Me.gvTags.SetRowCellValue(selRows(0), Me.colScannedSuccess, False)

                If Me.gvTags.GetRowCellValue(selRows(0), Me.colExpected) = True Then
                    Me.gvTags.RefreshRow(selRows(0))
                Else
                    ' Deleting shifts every later row up by one. With rows 0, 1 and 2, deleting
                    ' row 1 moves old row 2 to position 1, so the old keys would point at the
                    ' wrong rows; the loop below rebuilds all keys from the current ScannedSuccess
                    ' values.
                    Me.gvTags.DeleteRow(selRows(0))

                    Me.tagObsStatusList.Clear()

                    For i As Integer = 0 To Me.gvTags.RowCount - 1
                        If Me.gvTags.GetRowCellValue(i, Me.colScannedSuccess) = True Then
                            Me.tagObsStatusList.Add(i, True)
                            Me.gvTags.SetRowCellValue(i, "UnLoadEvent", My.Resources.apply_32x32)
                        Else
                            Me.tagObsStatusList.Add(i, False)
                        End If
                    Next

                    ' Commits the deletion so that the table and grid no longer hold the removed
                    ' row as a pending change.
                    Me.ds.TagData.AcceptChanges()
                End If

                ' Recounts expected and unexpected scans for both removal kinds, since either one
                ' clears a ScannedSuccess value.
                Me.CalculateTotals()
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Exception occured within btnUnloadTag_Click.", ex)
        End Try
    End Sub

    Private Sub btnMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMenu.Click
        ' Or evaluates both sides, so both properties are read. A reader control that is not both
        ' connected and running is dropped here, and cmsMenu_Closed builds a fresh one when the
        ' menu closes.
        If Not Me.mRFIDCtrl.IsConnected Or Not Me.mRFIDCtrl.IsRunning Then
            Me.mRFIDCtrl.Shutdown()
            Me.mRFIDCtrl = Nothing
        End If

        ' The menu opens above and to the right of the button's top-left corner, in screen
        ' coordinates.
        Me.cmsMenu.Show(Me.btnMenu.PointToScreen(New Point(0, 0)), ToolStripDropDownDirection.AboveRight)
    End Sub

    Private Sub cmsMenu_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles cmsMenu.Closed
        ' Pairs with btnMenu_Click: the reader control is rebuilt only if opening the menu shut it
        ' down.
        If Me.mRFIDCtrl Is Nothing Then
            Create_RFID_Control()
        End If
    End Sub

    Private Sub cbDestination_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles cbDestination.DropDown
        ' Same drop-and-rebuild pattern as the menu: an unhealthy reader control is shut down on
        ' opening, and cbDestination_DropDownClosed recreates it.
        If Not Me.mRFIDCtrl Is Nothing AndAlso (Not Me.mRFIDCtrl.IsConnected Or Not Me.mRFIDCtrl.IsRunning) Then
            Me.mRFIDCtrl.Shutdown()
            Me.mRFIDCtrl = Nothing
        End If
    End Sub

    Private Sub cbDestination_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cbDestination.DropDownClosed

        ' The reader is rebuilt before the scanning check, so it comes back even when the change
        ' is refused.
        If Me.mRFIDCtrl Is Nothing Then Create_RFID_Control()
        If Me.mScanning Then

            Dim msg = "Inventory in Progress... Cannot Clear Inventory at this time."

            BigMessageBox.Show(msg, "Inventory in Progress", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Return
        End If


        ' Apart from the mode switch below, this reset matches btnClear_Click. It runs on every
        ' close of the drop-down, even when the selection did not change.
        Me.btnUnloadTag.Enabled = False
        Me.tagObsStatusList.Clear()
        If Not mTagMgr Is Nothing Then mTagMgr.Clear()
        Me.ds.TagData.Clear()
        Me.ds.TagData.AcceptChanges()

        Me.txtJobNbr.Text = String.Empty

        c_ExpectedScanItems = 0
        c_UnexpectedScanItems = 0
        c_TotalItems = 0

        Me.lblTagCount.Text = String.Format(Me.lblTagCount.Tag.ToString, 0)
        Me.lblExpectedScans.Text = String.Format(Me.lblExpectedScans.Tag.ToString, Me.c_ExpectedScanItems)
        Me.lblTotalItems.Text = String.Format(Me.lblTotalItems.Tag.ToString, Me.c_TotalItems)
        Me.lblUnexpectedScans.Text = String.Format(Me.lblUnexpectedScans.Tag.ToString, Me.c_UnexpectedScanItems)

        Me.lblExpectedScans.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotalItems.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnexpectedScans.BackColor = System.Drawing.SystemColors.Control

        ' Any item other than "Unloading" is treated as "No Test". That mode hides the job
        ' counters, shows the plain tag count and disables job entry.
        If Me.cbDestination.SelectedItem = "Unloading" Then
            Me.lblExpectedScans.Visible = True
            Me.lblUnexpectedScans.Visible = True
            Me.lblTotalItems.Visible = True
            Me.lblTagCount.Visible = False
            Me.txtJobNbr.Enabled = True
            Me.m_Destination = "Unloading"
            ' The periodic count reset is armed only for "No Test" in tmrDisableReadDelay_Tick, so
            ' a pending reset is cancelled when switching to "Unloading".
            Me.tmrCountResetCheck.Enabled = False
        Else
            Me.lblExpectedScans.Visible = False
            Me.lblUnexpectedScans.Visible = False
            Me.lblTotalItems.Visible = False
            Me.lblTagCount.Visible = True
            Me.txtJobNbr.Enabled = False
            Me.m_Destination = "No Test"
        End If

        ' Persists the chosen mode to the configuration file straight away.
        App.Configuration.Destination = Me.m_Destination
        App.Configuration.Write()

    End Sub

    ''' <summary>
    ''' Flow: refuse while scanning, ask for the password, shut the reader down, show the options
    ''' dialog, then rebuild whichever devices changed and restart reading if input 0 is still
    ''' active. The reader and server shutdowns each block the UI thread for at least 2.5 s.
    ''' </summary>
    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOptions.Click
        Try
            If Me.mScanning Then
                BigMessageBox.Show("Inventory in Progress... Cannot change Options at this time.", "Options Unavailable", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Else
                ' Stops tmrReaderStartupExpire_Tick from marking the reader as failed while the
                ' reader control is being replaced below.
                mReaderCanError = False

                Dim ResourceCode As String = App.Configuration.InstalledResourceCode
                Dim isValid As Boolean
                Dim isCancelled As Boolean = False
                ' On a wrong password or a cancel, CheckPasswordEntry has already replaced the
                ' reader control with a new one before this returns.
                isValid = CheckPasswordEntry(ResourceCode, isCancelled)
                If Not isValid Then Return

                ' Cancels any pending disable so it cannot fire against the control that is about
                ' to be unloaded.
                Me.tmrDisableReadDelay.Enabled = False

                Create_RFID_Control_Unload()

                ' isValid is True here because the invalid case returned above, so the first
                ' argument is False; mRFIDCtrl is Nothing after the unload on the line before.
                Using frm As New FrmOptions(Not isValid, Me.mRFIDCtrl)
                    ' The previous endpoint, station and I/O address are saved so that only the
                    ' parts the dialog changed are rebuilt.
                    Dim prevCoreEndPointName As String = App.Configuration.CoreEndPointName
                    Dim prevStationName As String = App.Configuration.StationName
                    Dim prevG120IPAddress As String = App.Configuration.G120IPAddress

                    frm.ShowDialog()

                    ' The I/O unit is torn down if its address changed or it was switched off, and
                    ' built again on the next step if it is enabled and none exists.
                    If prevG120IPAddress <> App.Configuration.G120IPAddress Or Not App.Configuration.UserG120 Then
                        Create_G120_IO_Unload()
                    End If

                    If App.Configuration.UserG120 AndAlso Me.G120_IO Is Nothing Then
                        Create_G120_IO()
                    End If

                    ' Both branches rebuild the reader. A changed endpoint also drops the core
                    ' client, which leaves MECC_Core_Control Nothing, so RFIDCtrl_StatusChange
                    ' creates a new one with the new endpoint at the reader's next connected Idle
                    ' status.
                    If prevCoreEndPointName <> App.Configuration.CoreEndPointName Then
                        Disconnect_MECC_Core_Control()
                        Create_RFID_Control()
                    Else
                        Create_RFID_Control()
                    End If

                    Me.tmrDisableReadDelay.Enabled = False
                    Me.tmrStatusFlasher.Enabled = False

                    ' Clears a scanning state left from before the dialog and shows the reader
                    ' label in its idle colour.
                    If Not Me.mRFIDCtrl Is Nothing AndAlso Me.mRFIDCtrl.IsRunning AndAlso Me.mScanning Then
                        Me.mScanning = False
                        Me.lblRFIDState.BackColor = Color.LimeGreen
                        Me.lblRFIDState.ForeColor = Color.Black
                    End If

                    If prevStationName <> App.Configuration.StationName Then
                        Me.lblStationName.Text = App.Configuration.StationName
                        ' Centres the label: with a form width of 1000 and a label width of 300,
                        ' Left becomes 350.
                        Me.lblStationName.Left = CInt(Me.Width / 2 - Me.lblStationName.Width / 2)
                    End If

                    ' Unknown values fall back to 18, the same as "Medium".
                    Select Case App.Configuration.View_Font_Size
                        Case "Small"
                            Me.m_textScale = 14
                        Case "Medium"
                            Me.m_textScale = 18
                        Case "Large"
                            Me.m_textScale = 22
                        Case Else
                            Me.m_textScale = 18
                    End Select

                    ' Applies antennas only if the new reader control already reports IsRunning;
                    ' otherwise RFIDCtrl_ConnectionStatusChanged and the authentication handler
                    ' apply them later.
                    Create_RFID_AntennaSettings()

                    If Not mTagMgr Is Nothing Then
                        ' Only these two timings are pushed to the existing TagManager; the other
                        ' constructor values from OnLoad are kept.
                        mTagMgr.Remove_TimeOut = App.Configuration.RescanResetTmr * 1000
                        mTagMgr.Dup_Report_Time = App.Configuration.RFID_ScanTime_Sec * 1000
                    End If

                    ' Same start condition as input 0 and authentication: input 0 active, not
                    ' already scanning, reader and core running, at least one antenna. And and
                    ' AndAlso share one precedence level and are evaluated left to right.
                    If Me.IsOperationEnabled And Not Me.mScanning AndAlso Not Me.mRFIDCtrl Is Nothing AndAlso Me.mRFIDCtrl.IsRunning _
                            AndAlso Not Me.MECC_Core_Control Is Nothing AndAlso Me.MECC_Core_Control.IsRunning AndAlso Me.mAntennas.Count > 0 Then

                        Me.tmrDisableReadDelay.Enabled = False

                        Me.mRFIDCtrl.EnableRead(LLRPControl.CtrlEventId.EnableRead)

                        Me.btnClear.Enabled = False

                        Me.mScanning = True
                        Me.tmrStatusFlasher.Enabled = True
                    End If
                End Using
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Exception occured within mnuOptions_Click.", ex)
        End Try
    End Sub

    Private Sub mnuTags_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTags.Click
        ' The report dialog receives the current core client, which is Nothing until the reader
        ' has first connected and reached Idle.
        Using frm As New FrmReport(Me.MECC_Core_Control)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' One-shot check armed by Create_RFID_Control and by a disconnect. It acts only while
    ''' mReaderCanError is True and marks the reader as disconnected if it has not connected by the
    ''' time it fires. Any exception is discarded by the empty Catch.
    ''' </summary>
    Private Sub tmrReaderStartupExpire_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrReaderStartupExpire.Tick
        Try
            If mReaderCanError Then
                Me.tmrReaderStartupExpire.Enabled = False

                AppLogger.LogMsg(LogLevel.Debug, "tmrReaderStartupExpire_Tick Reader Startup Time Expired")

                If Not Me.mRFIDCtrl.IsConnected Then
                    lblReaderStatus.Text = String.Format(Me.lblReaderStatus.Tag.ToString, "Disconnected")
                    lblReaderStatus.BackColor = Color.Red
                    lblRFIDState.BackColor = Color.Red

                    If Not Me.G120_IO Is Nothing AndAlso Me.G120_IO.IsRunning AndAlso App.Configuration.UserG120 Then
                        Me.G120_IO.SetSLRed(True)
                        Me.G120_IO.SetSLAmber(False)
                        Me.G120_IO.SetSLGreen(False)
                    End If

                    ' If the reader had been connected before, the timer is armed once more and
                    ' the flag cleared, so a lost reader gets one more interval before the form
                    ' stops checking.
                    If Me.ReaderConnectionStatusWasConnected Then
                        Me.tmrReaderStartupExpire.Enabled = True
                        Me.ReaderConnectionStatusWasConnected = False

                        AppLogger.LogMsg(LogLevel.Debug, "tmrReaderStartupExpire_Tick restarting ReaderStartUp Timer", _
                                         Me.ReaderConnectionStatusWasConnected.ToString())
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' One-shot timer armed by tmrDisableReadDelay_Tick in "No Test" mode. When it fires it empties
    ''' the grid, tagObsStatusList and TagManager history. A new tag in the "No Test" branch of
    ''' RFIDCtrl_TagsObserved disables it first.
    ''' </summary>
    Private Sub tmrCountResetCheck_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCountResetCheck.Tick
        Me.tmrCountResetCheck.Enabled = False

        If Not Me.ds Is Nothing Then
            Me.ds.TagData.Clear()
            Me.ds.TagData.AcceptChanges()
            Me.tagObsStatusList.Clear()
            If Not mTagMgr Is Nothing Then mTagMgr.Clear()
            Me.lblTagCount.Text = String.Format(Me.lblTagCount.Tag.ToString, 0)
        End If
    End Sub

    ''' <summary>
    ''' One-shot delay started when input 0 drops. It stops the status flasher, arms the count reset
    ''' in "No Test" mode, and disables reading only if a running reader is still scanning;
    ''' otherwise the state label turns red.
    ''' </summary>
    Private Sub tmrDisableReadDelay_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDisableReadDelay.Tick
        Me.tmrDisableReadDelay.Enabled = False
        Me.tmrStatusFlasher.Enabled = False

        If Not Me.tmrCountResetCheck.Enabled And Me.m_Destination = "No Test" Then
            ' Seconds to milliseconds: a Time_Reset_Count of 2.5 gives an interval of 2500 ms. The
            ' timer is armed only if it is not already pending, so repeated stops do not push the
            ' reset back.
            Me.tmrCountResetCheck.Interval = CInt(App.Configuration.Time_Reset_Count * 1000)
            Me.tmrCountResetCheck.Enabled = True
        End If

        If Not Me.mRFIDCtrl Is Nothing AndAlso Me.mRFIDCtrl.IsRunning AndAlso Me.mScanning Then
            Me.mRFIDCtrl.DisableRead()

            Me.btnClear.Enabled = True

            Me.mScanning = False
            Me.lblRFIDState.BackColor = Color.LimeGreen
            Me.lblRFIDState.ForeColor = Color.Black
        Else
            Me.lblRFIDState.BackColor = Color.Red
            Me.lblRFIDState.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Colours rows only in "Unloading" mode. A scanned expected row is green, an unexpected row is
    ''' pink, and the focused row uses the darker shade. An expected row not yet scanned keeps the
    ''' default look.
    ''' </summary>
    Private Sub gvTags_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs)


        ' Negative handles belong to special rows such as group rows, which have no data cells to
        ' read.
        If e.RowHandle >= 0 Then
            Dim bExpected As Boolean
            bExpected = CType(Me.gvTags.GetRowCellValue(e.RowHandle, Me.colExpected), Boolean)
            Dim bChecked As Boolean
            bChecked = CType(Me.gvTags.GetRowCellValue(e.RowHandle, Me.colScannedSuccess), Boolean)

            If Me.m_Destination = "Unloading" Then
                If bExpected Then
                    If bChecked Then
                        If Me.gvTags.FocusedRowHandle = e.RowHandle Then
                            e.Appearance.BackColor = Color.Green
                        Else
                            e.Appearance.BackColor = Color.LightGreen
                        End If
                    End If
                Else

                    If Me.gvTags.FocusedRowHandle = e.RowHandle Then

                        e.Appearance.BackColor = Color.Red
                    Else
                        e.Appearance.BackColor = Color.LightPink

                    End If
                End If

            End If
            ' HighPriority makes these colours win over the grid's own focused and selected row
            ' appearances.
            e.HighPriority = True
        End If
    End Sub

    ''' <summary>
    ''' Each tick toggles the reader-state label colour. If the stack light is in use and no reset
    ''' is pending, it sends one green-blink command and arms tmrStackLightReset, which later
    ''' restores a steady colour; this repeats while reading is active.
    ''' </summary>
    Private Sub tmrStatusFlasher_Tick(sender As Object, e As EventArgs) Handles tmrStatusFlasher.Tick

        Try
            Blink_G120_Indicator()
            If Not Me.G120_IO Is Nothing Then
                If (Me.G120_IO.IsRunning AndAlso App.Configuration.UserG120) AndAlso Not (Me.tmrStackLightReset.Enabled) Then
                    Me.G120_IO.SetSLGreenBlink()
                    Me.tmrStackLightReset.Enabled = True

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the label is touched here. LimeGreen and Green swap, Red and PaleVioletRed swap, and
    ''' any other colour is left as it is, so a label set to neither pair stops flashing.
    ''' </summary>
    Private Sub Blink_G120_Indicator()
        Try
            Dim curColor As Color = Me.lblRFIDState.BackColor

            If curColor = Color.LimeGreen Then
                Me.lblRFIDState.BackColor = Color.Green
                Me.lblRFIDState.ForeColor = Color.Black
            ElseIf curColor = Color.Green Then
                Me.lblRFIDState.BackColor = Color.LimeGreen
                Me.lblRFIDState.ForeColor = Color.Black
            ElseIf curColor = Color.Red Then
                Me.lblRFIDState.BackColor = Color.PaleVioletRed
                Me.lblRFIDState.ForeColor = Color.Black
            ElseIf curColor = Color.PaleVioletRed Then
                Me.lblRFIDState.BackColor = Color.Red
                Me.lblRFIDState.ForeColor = Color.Black
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' One-shot follow-up to the blink command. The light turns steady green if the core client is
    ''' running and steady red otherwise.
    ''' </summary>
    Private Sub tmrStackLightReset_Tick(sender As Object, e As EventArgs) Handles tmrStackLightReset.Tick
        Me.tmrStackLightReset.Enabled = False

        If Not Me.G120_IO Is Nothing AndAlso Me.G120_IO.IsRunning AndAlso App.Configuration.UserG120 Then
            If Not Me.MECC_Core_Control Is Nothing AndAlso Me.MECC_Core_Control.IsRunning Then
                Me.G120_IO.SetSLRed(False)
                Me.G120_IO.SetSLAmber(False)
                Me.G120_IO.SetSLGreen(True)
            Else
                Me.G120_IO.SetSLRed(True)
                Me.G120_IO.SetSLAmber(False)
                Me.G120_IO.SetSLGreen(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs for reads of the unbound "UnLoadEvent" column. Values written with SetRowCellValue
    ''' arrive with e.Value set and are not stored here, so the icon shown comes from
    ''' tagObsStatusList; that is why every place that changes the icon also updates the dictionary.
    ''' A row without a key makes Item throw.
    ''' </summary>
    Public Sub gvTags_CustomUnboundColumnData(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs)
        If e.Value Is Nothing Then

            If tagObsStatusList.Item(e.ListSourceRowIndex) Then
                e.Value = My.Resources.apply_32x32
            Else
                e.Value = My.Resources.cancel_32x32

            End If

        End If
    End Sub

    Private Sub Add_UnloadBtnColumn(gv As DevExpress.XtraGrid.Views.Grid.GridView)

        ' The field name "UnLoadEvent" is the key that SetRowCellValue uses elsewhere to push
        ' icons into this column.
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = gv.Columns.AddVisible("UnLoadEvent")

        col.AppearanceHeader.FontSizeDelta = 4

        ' An unbound Object column lets the handler return images instead of data from the table.
        col.UnboundType = DevExpress.Data.UnboundColumnType.Object

        Dim pictureEdit As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit

        ' Zoom scales each icon to the cell while keeping its proportions.
        pictureEdit.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom

        col.ColumnEdit = pictureEdit

        col.Width = 100

    End Sub

    Private Sub gvTags_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gvTags.RowClick

        ' Any handle other than -1 enables the unload button, and only in "Unloading" mode;
        ' btnUnloadTag_Click then checks that the row has actually been scanned.
        If (e.RowHandle <> -1) Then

            If Me.m_Destination = "Unloading" Then
                Me.btnUnloadTag.Enabled = True
            End If

        Else

            Me.btnUnloadTag.Enabled = False

        End If
    End Sub

#Region "MAIN PanelCONTROL ELEMENTS"


    ''' <summary>
    ''' Only the station label is set and centred here, and the configuration is written back; the
    ''' saved Bounds and WindowState are not applied.
    ''' </summary>
    Protected Sub RestoreWindowState()

        Me.lblStationName.Text = App.Configuration.StationName

        Me.lblStationName.Left = CInt(Me.Width / 2 - Me.lblStationName.Width / 2)

        App.Configuration.Write()

    End Sub

    Protected Sub SaveWindowState()
        ' When the form is maximised or minimised, RestoreBounds gives its normal-size rectangle,
        ' so the stored bounds always describe a normal window.
        If Me.WindowState = FormWindowState.Normal Then
            App.Configuration.Bounds = Me.Bounds
        Else
            App.Configuration.Bounds = Me.RestoreBounds
        End If

        App.Configuration.WindowState = Me.WindowState

        ' Stores the closing time in the configuration alongside the window data.
        App.Configuration.Previous_Time_Interval = Now
        'Here, write the configuration file...
        App.Configuration.Write()

    End Sub

    ''' <summary>
    ''' Hashes the typed password with EncryptStringSHA256 and compares it with the stored value. A
    ''' wrong password or a cancel rebuilds the reader control before returning False, and Cancelled
    ''' is set only on a cancel. An exception is logged and also returns False.
    ''' </summary>
    Protected Function CheckPasswordEntry(EncryptedValidPassword As String, Optional ByRef Cancelled As Boolean = False) As Boolean

        Dim Result As Boolean = False

        Try
            Using dlgPassword As New FrmEnterPassword
                If (dlgPassword.ShowDialog() = DialogResult.OK) Then
                    ' The comparison is an exact string match, so the stored value must be in the
                    ' same text form that EncryptStringSHA256 returns.
                    If (NorthernApex.Utility.Security.EncryptStringSHA256(dlgPassword.Password) = EncryptedValidPassword) Then
                        Result = True
                    Else
                        MessageBox.Show("Invalid Password", "Invalid Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Create_RFID_Control_Unload()
                        Create_RFID_Control()

                    End If
                Else
                    Cancelled = True
                    Create_RFID_Control_Unload()
                    Create_RFID_Control()
                End If
            End Using

        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Error, "Exception occured in CheckPasswordEntry", ex)

        End Try
        Return Result

    End Function

    ''' <summary>
    ''' Loads a job into the grid: for each configured assembly suffix it asks the core server for
    ''' the job's items, builds rows marked Expected, and then derives the status icons and totals.
    ''' It runs only when no read is in progress and the core client is running; otherwise it shows
    ''' a warning.
    ''' </summary>
    Protected Sub HandleJobNumberSubmission()

        Try
            ' A call made while a load is still executing returns without a message.
            If Not _txtSubmitExecuting Then


                ' Because And and AndAlso are evaluated left to right, this reads as (not scanning
                ' And a core client exists) AndAlso that client is running. The warning in the
                ' Else is shown when any part fails, including a missing core client.
                If Not Me.mScanning And Not MECC_Core_Control Is Nothing AndAlso MECC_Core_Control.IsRunning Then
                    _txtSubmitExecuting = True


                    Dim newTDR As dsTagData.TagDataRow
                    Dim NewData As New List(Of dsTagData.TagDataRow)

                    ' Clearing the dictionary and table first means the keys built below start
                    ' again at position 0.
                    Me.tagObsStatusList.Clear()

                    Me.ds.TagData.Clear()
                    Me.ds.TagData.AcceptChanges()

                    Me.btnUnloadTag.Enabled = False

                    Dim aryAsmSufx As String() = Nothing

                    Dim s As String = App.Configuration.Assembly_Suffixes

                    ' A list with commas has its spaces removed before splitting: "A3, A11,A15"
                    ' gives A3, A11 and A15. Without a comma it is split on single spaces, so "A3
                    ' A11" gives A3, an empty entry and A11, and each entry, empty ones included,
                    ' becomes a server call.
                    If s.Contains(",") Then
                        s = s.Replace(" ", "")
                        aryAsmSufx = s.Split(New Char() {","c})
                    Else
                        aryAsmSufx = s.Split(New Char() {" "c})
                    End If

                    Dim JobNbr As String = Me.txtJobNbr.Text
                    For Each AsmSufx As String In aryAsmSufx
                        Dim AssetResp As AssetMstrListResponse = Nothing
                        Dim bGetAssetSuccess As Boolean
                        ' A suffix whose call fails is skipped without a message; rows from the
                        ' other suffixes are still loaded.
                        bGetAssetSuccess = MECC_Core_Control.Ship_LoadItem(JobNbr, AsmSufx, AssetResp)

                        If bGetAssetSuccess Then

                            Dim AssetList As List(Of AssetMaster) = AssetResp.AssetList

                            For Each am As AssetMaster In AssetList
                                ' An empty type or "Table Fan" is replaced by a name chosen from
                                ' the suffix (A3, A11, A15), and any other suffix gives "Unknown".
                                If am.Type = "" Or am.Type = "Table Fan" Then
                                    If AsmSufx = "A3" Then
                                        am.Type = "Amine"
                                    ElseIf AsmSufx = "A11" Then
                                        am.Type = "Vacuum"
                                    ElseIf AsmSufx = "A15" Then
                                        am.Type = "Fan"
                                    Else
                                        am.Type = "Unknown"
                                    End If
                                End If

                                newTDR = Me.ds.TagData.NewTagDataRow
                                newTDR.Id = am.RFIDEPC
                                newTDR.JobNbr = am.JobNbr
                                newTDR._Assembly = am.Assembly
                                newTDR.Component = CStr(am.Component)
                                newTDR.Type = am.Type

                                newTDR.Height = am.Height
                                ' Rounded to 4 decimal places, so 12.34567 is stored as 12.3457.
                                newTDR.Height = Math.Round(newTDR.Height, 4)
                                newTDR.Width = am.Width
                                newTDR.Width = Math.Round(newTDR.Width, 4)

                                ' Items the server already reports as "Loaded" start checked, so a
                                ' job resumed after a restart keeps its progress.
                                newTDR.ScannedSuccess = am.LoadStatus = "Loaded"
                                newTDR.TID = am.RFIDTID
                                newTDR.Expected = True

                                newTDR.EndEdit()
                                NewData.Add(newTDR)
                            Next

                        End If


                    Next

                    ' Rows are collected first and added after all suffixes are read, so a failure
                    ' part way through leaves the table empty and no partial job is shown.
                    For Each NewDataRow As dsTagData.TagDataRow In NewData
                        Me.ds.TagData.AddTagDataRow(NewDataRow)

                    Next

                    Me.ds.TagData.AcceptChanges()

                    ' Keys are grid positions 0 to RowCount - 1 after the commit. A row already
                    ' loaded gets the applied icon and True, and every other row gets False.
                    For i As Integer = 0 To Me.gvTags.RowCount - 1

                        If Me.gvTags.GetRowCellValue(i, Me.colScannedSuccess) = True Then
                            Me.tagObsStatusList.Add(i, True)
                            Me.gvTags.SetRowCellValue(i, "UnLoadEvent", My.Resources.apply_32x32)
                        Else
                            Me.tagObsStatusList.Add(i, False)
                        End If

                    Next
                    ' The job size used by CalculateTotals for the match test.
                    Me.c_TotalItems = Me.gvTags.RowCount
                    Me.lblTotalItems.Text = String.Format(Me.lblTotalItems.Tag.ToString, Me.c_TotalItems)

                    ' Skipped for an empty job, where 0 expected scans equal 0 total items and
                    ' would turn the labels green.
                    If Me.c_TotalItems > 0 Then
                        Me.CalculateTotals()
                    End If

                    _txtSubmitExecuting = False

                Else
                    Dim Warning As String = "Inspection is in Progress... Cannot Retrieve other Inspections at this time."

                    BigMessageBox.Show(Warning, "Inspection in Progress", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                End If
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Exception occured within  HandleJobNumberSubmission.", ex)
            _txtSubmitExecuting = False

        End Try
    End Sub

    ''' <summary>
    ''' This function handles updating the count of how many scans are expected and what are found within the tag list.
    ''' Creating this as a function to streamline implementation.
    ''' </summary>
    Protected Sub CalculateTotals()

        ' Both counters are rebuilt from the grid on every call, so callers need not track
        ' increments themselves.
        c_ExpectedScanItems = 0

        c_UnexpectedScanItems = 0

        Dim i As Integer
        For i = 0 To Me.gvTags.RowCount - 1

            If Me.gvTags.GetRowCellValue(i, Me.colScannedSuccess) = True Then

                If Me.gvTags.GetRowCellValue(i, Me.colExpected) = True Then
                    c_ExpectedScanItems += 1

                Else
                    c_UnexpectedScanItems += 1
                End If

            End If

        Next

        Me.lblExpectedScans.Text = String.Format(Me.lblExpectedScans.Tag.ToString, Me.c_ExpectedScanItems)
        Me.lblUnexpectedScans.Text = String.Format(Me.lblUnexpectedScans.Tag.ToString, Me.c_UnexpectedScanItems)

        ' The labels turn green when every job row has been scanned: with c_TotalItems = 5, 5
        ' scanned expected rows give green and 4 give the default colour. Any scanned unexpected
        ' row turns its label red.
        If (Me.c_ExpectedScanItems = Me.c_TotalItems) Then
            Me.lblExpectedScans.BackColor = System.Drawing.Color.LimeGreen
            Me.lblTotalItems.BackColor = System.Drawing.Color.LimeGreen

        Else
            Me.lblExpectedScans.BackColor = System.Drawing.SystemColors.Control
            Me.lblTotalItems.BackColor = System.Drawing.SystemColors.Control

        End If
        If (Me.c_UnexpectedScanItems > 0) Then
            Me.lblUnexpectedScans.BackColor = System.Drawing.Color.Red
        Else
            Me.lblUnexpectedScans.BackColor = System.Drawing.SystemColors.Control

        End If

    End Sub

#End Region


#Region "IO HANDLERS"

    Private Sub Create_G120_IO()

        ' Handlers are attached before Start, so the first connection and input events raised
        ' after starting reach the form.
        Me.G120_IO = New G120_IO(App.Configuration.G120IPAddress, 14220)

        If Not Me.G120_IO Is Nothing Then
            AddHandler Me.G120_IO.ConnectionStatusChanged, AddressOf G120_IO_ConnectionStatusChanged
            AddHandler Me.G120_IO.InputChanged, AddressOf G120_IO_InputChanged

            Me.G120_IO.Start()

        End If

    End Sub

    Private Sub Create_G120_IO_Unload()
        If Not Me.G120_IO Is Nothing Then
            ' The LED is switched off and the ready state cleared while the handlers are still
            ' attached and the unit is still running, before the shutdown calls.
            Me.G120_IO.LED_Off()

            Me.G120_IO.SetSystemReadyState(False)

            RemoveHandler Me.G120_IO.ConnectionStatusChanged, AddressOf G120_IO_ConnectionStatusChanged
            RemoveHandler Me.G120_IO.InputChanged, AddressOf G120_IO_InputChanged

            ' Waits up to 500 ms for an orderly stop, then calls Shutdown. The field is set to
            ' Nothing even when no unit existed.
            Me.G120_IO.ShutdownWithWait(500)
            Me.G120_IO.Shutdown()

        End If

        Me.G120_IO = Nothing

    End Sub

    Private Sub G120_IO_ConnectionStatusChanged(ByVal caller As Object, ByVal connected As Boolean)

        ' Raised on the I/O unit's thread. BeginInvoke posts the same call to the UI thread and
        ' returns at once, and the posted call runs with InvokeRequired False.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New IOControl.ConnectionStatusChangedDelegate(AddressOf G120_IO_ConnectionStatusChanged), caller, connected)
        Else
            Me.G120_IO_isConnected = connected

            If Me.G120_IO_isConnected Then
                Me.lblIOStatus.Text = String.Format(Me.lblIOStatus.Tag.ToString, "Connected")
                Me.lblIOStatus.BackColor = System.Drawing.Color.LimeGreen
                Me.lblIOStatus.ForeColor = System.Drawing.Color.Black

            Else
                Me.lblIOStatus.Text = String.Format(Me.lblIOStatus.Tag.ToString, "Disconnected")
                Me.lblIOStatus.BackColor = System.Drawing.Color.Red
                Me.lblIOStatus.ForeColor = System.Drawing.Color.Black

            End If

            AppLogger.LogMsg(LogLevel.Debug, "G120_IO_ConnectionStatusChanged() G120_IO Connection Status Changed (HMI-End)")

        End If

    End Sub

    ' IO INPUT Change Handler
    Private Sub G120_IO_InputChanged(ByVal caller As Object, ByVal inputChange As NorthernApex.MicroIO.InputChange)
        ' THIS EVENT IS FIRED IN THE THREAD OF THE IO OBJECT
        If Me.InvokeRequired Then
            ' BeginInvoke does not block the I/O thread. Posted changes run on the UI thread in
            ' the order they were posted, so the input flags follow the input sequence.
            Me.BeginInvoke(New IOControl.InputChangedDelegate(AddressOf G120_IO_InputChanged), caller, inputChange)
        Else
            Handle_G120_IO_InputChange(inputChange)

        End If
    End Sub

    ''' <summary>
    ''' Input 0 gates reading, and inputs 1 to 9 set the stack flags. Indices above 9, including the
    ''' 255 marker, match no case and change nothing.
    ''' </summary>
    Private Sub G120_IO_InputChg_Action(inputIndex As Byte, InputState As Byte)

        Try

            Select Case inputIndex

                Case 0

                    ' Input 0 low: reading is not stopped at once. A disable is scheduled after
                    ' RFID_DisableReadDelay seconds (1.5 gives 1500 ms), provided a read is in
                    ' progress, antennas exist, and there are job rows or the mode is "No Test".
                    If InputState = 0 Then
                        Me.IsOperationEnabled = False

                        If (Me.gvTags.RowCount > 0 Or Me.m_Destination = "No Test") AndAlso (Me.mAntennas.Count > 0 And Me.mScanning) Then

                            'delay start of disable read about 1 se' to allow new tags to be read.
                            Me.tmrDisableReadDelay.Interval = CInt(App.Configuration.RFID_DisableReadDelay * 1000)
                            Me.tmrDisableReadDelay.Enabled = True

                        End If

                    Else
                        Me.IsOperationEnabled = True

                        ' Input 0 high: reading starts at once if there are job rows or the mode
                        ' is "No Test", and the reader and core client are running with at least
                        ' one antenna. In "Unloading" mode with an empty grid nothing starts until
                        ' a job is loaded.
                        If (Me.gvTags.RowCount > 0 Or Me.m_Destination = "No Test") AndAlso Not Me.mRFIDCtrl Is Nothing AndAlso Me.mRFIDCtrl.IsRunning _
                                AndAlso Not Me.MECC_Core_Control Is Nothing AndAlso Me.MECC_Core_Control.IsRunning _
                                AndAlso Me.mAntennas.Count > 0 Then
                            'delay start of read to allow the Disable Reader message to be processed.

                            Me.tmrDisableReadDelay.Enabled = False

                            Me.mRFIDCtrl.EnableRead(LLRPControl.CtrlEventId.EnableRead)

                            Me.btnClear.Enabled = False

                            Me.mScanning = True
                            Me.tmrStatusFlasher.Enabled = True
                        End If

                    End If

                ' Inputs 1 to 9 use inverted logic: state 0 sets the flag True and any other state
                ' sets it False.
                Case 1
                    If InputState = 0 Then
                        Me.inStack_Green_Solid = True

                    Else
                        Me.inStack_Green_Solid = False

                    End If

                Case 2
                    If InputState = 0 Then
                        Me.inStack_Green_Blink = True

                    Else
                        Me.inStack_Green_Blink = False

                    End If

                Case 3
                    If InputState = 0 Then
                        Me.inStack_Amber_Solid = True

                    Else
                        Me.inStack_Amber_Solid = False

                    End If

                Case 4
                    If InputState = 0 Then
                        Me.inStack_Amber_Blink = True

                    Else
                        Me.inStack_Amber_Blink = False

                    End If
                Case 5

                    If InputState = 0 Then
                        Me.inStack_Red_Solid = True
                    Else
                        Me.inStack_Red_Solid = False
                    End If

                Case 6
                    If InputState = 0 Then
                        Me.inStack_Audio_1 = True
                    Else
                        Me.inStack_Audio_1 = False
                    End If
                Case 7
                    If InputState = 0 Then
                        Me.inStack_Audio_2 = True
                    Else
                        Me.inStack_Audio_2 = False
                    End If
                Case 8
                    If InputState = 0 Then
                        Me.inStack_Audio_3 = True
                    Else
                        Me.inStack_Audio_3 = False
                    End If
                Case 9
                    If InputState = 0 Then
                        Me.inStack_Audio_4 = True
                    Else
                        Me.inStack_Audio_4 = False
                    End If


            End Select

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Information, "Handle_G120_IO_InputChange: Exception: {0}", "G120_IO_InputChg_Action", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' A change with Index and State both 255 carries the whole register. Bits 0 to 9 are each
    ''' dispatched as input 0 to 9; for InputRegister = 5 (binary 101), inputs 0 and 2 get state 1
    ''' and the rest get state 0. The final call then passes 255, which matches no case.
    ''' </summary>
    Private Sub Handle_G120_IO_InputChange(inputChange As NorthernApex.MicroIO.InputChange)

        AppLogger.LogMsg(LogLevel.Debug, "InputChange.Index={0}, InputChange.State={1}", inputChange.Index, inputChange.State)

        ' Here if an inputChange object, real or synthesized...so get the index and state for all
        If inputChange.Index = 255 AndAlso inputChange.State = 255 Then
            Dim InputState As Byte = 0
            For I As Int32 = 0 To 9
                InputState = CByte((inputChange.InputRegister >> I) And 1)
                G120_IO_InputChg_Action(CByte(I), InputState)

            Next

        End If

        G120_IO_InputChg_Action(inputChange.Index, inputChange.State)


    End Sub

#End Region

#Region "RFID CONTROL"

    ''' <summary>
    ''' Builds and starts a new reader control. Reader mode, search mode and session are mapped from
    ''' configuration strings, and unknown strings fall back to AutoSet, Single_Target and Session1.
    ''' The method overwrites mRFIDCtrl without detaching anything, so every call site here first
    ''' unloads the old control or checks that the field is Nothing.
    ''' </summary>
    Private Sub Create_RFID_Control()

        Me.mRFIDCtrl = New LLRPControl(App.Configuration.Impinj_Reader_Address)

        Dim rfidMode As New LLRPControl.RFIDMode

        Select Case App.Configuration.RFID_ReaderMode
            Case "Max Throughput"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.MaxThroughput
            Case "Hybrid Mode"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.HybridMode
            Case "Dense Reader M4"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.DenseReader_M4
            Case "Dense Reader M8"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.DenseReader_M8
            Case "Max Miller"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.MaxMiller
            Case "AutoSet"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet
            Case "AutoSet Static"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet_Statid
            Case "AutoSet Static Fast"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet_Static_Fast
            Case "AutoSet Static DRM"
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet_Static_DRM
            Case Else
                rfidMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet
        End Select

        Select Case App.Configuration.RFID_SearchMode
            Case "Reader Selected"
                rfidMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Reader_Selected
            ' This case string uses an underscore while the others use spaces; a stored "Single
            ' Target" falls to Case Else, which picks the same mode.
            Case "Single_Target"
                rfidMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Single_Target
            Case "Dual Target"
                rfidMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Dual_Target
            Case "Single Target With Suppression"
                rfidMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Single_Target_With_Suppression
            Case Else
                rfidMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Single_Target

        End Select

        Select Case App.Configuration.RFID_Session
            Case "Session 0"
                rfidMode.Session = LLRPControl.RFIDMode.RFIDSession.Session0
            Case "Session 1"
                rfidMode.Session = LLRPControl.RFIDMode.RFIDSession.Session1
            Case "Session 2"
                rfidMode.Session = LLRPControl.RFIDMode.RFIDSession.Session2
            Case "Session 3"
                rfidMode.Session = LLRPControl.RFIDMode.RFIDSession.Session3
            Case Else
                rfidMode.Session = LLRPControl.RFIDMode.RFIDSession.Session1

        End Select

        ' The settings go to the control before Start, so the reader is configured from its first
        ' connection.
        Me.mRFIDCtrl.SetRFIDConfig(rfidMode.ReaderMode, rfidMode.Session, rfidMode.SearchMode)

        AddHandler Me.mRFIDCtrl.ConnectionStatusChanged, AddressOf RFIDCtrl_ConnectionStatusChanged
        AddHandler Me.mRFIDCtrl.StatusChange, AddressOf RFIDCtrl_StatusChange
        AddHandler Me.mRFIDCtrl.TagsObserved, AddressOf RFIDCtrl_TagsObserved

        Me.mRFIDCtrl.Start()

        ' Arms the startup check: if the reader has not connected when tmrReaderStartupExpire
        ' fires, the form shows it as disconnected; a successful connect disables the timer first.
        mReaderCanError = True

        Me.tmrReaderStartupExpire.Enabled = True

    End Sub

    Private Sub Create_RFID_Control_Unload()
        Try
            If Not Me.mRFIDCtrl Is Nothing Then
                ' Handlers are removed before shutdown so that events from the old control do not
                ' reach the form while it stops or after mRFIDCtrl changes.
                RemoveHandler Me.mRFIDCtrl.ConnectionStatusChanged, AddressOf RFIDCtrl_ConnectionStatusChanged
                RemoveHandler Me.mRFIDCtrl.StatusChange, AddressOf RFIDCtrl_StatusChange
                RemoveHandler Me.mRFIDCtrl.TagsObserved, AddressOf RFIDCtrl_TagsObserved

                ' Waits up to 2 s and then always sleeps 2.5 s on the UI thread, so the window
                ' does not respond for at least 2.5 s. Shutdown is called only if the control
                ' still reports running after that.
                Me.mRFIDCtrl.ShutdownWithWait(2000)
                System.Threading.Thread.Sleep(2500)

                If Me.mRFIDCtrl.IsRunning Then
                    Me.mRFIDCtrl.Shutdown()

                End If
            End If

            Me.mRFIDCtrl = Nothing

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Create_RFID_Control_Unload Exception", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

    Private Sub RFIDCtrl_ConnectionStatusChanged(isConnected As Boolean)
        Try

            ' Raised on the reader's thread; the call is posted to the UI thread and handled
            ' there.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New LLRPControl.ConnectionStatusChangedDelegate(AddressOf RFIDCtrl_ConnectionStatusChanged), isConnected)
            Else

                Me.mRFIDCtrl_isConnected = isConnected

                AppLogger.LogMsg(LogLevel.Debug, "RFIDCtrl_ConnectionStatusChanged", Me.mRFIDCtrl_isConnected.ToString())

                If (isConnected) Then

                    ' The first connect after a disconnect rebuilds the reader control so it
                    ' starts from a fresh configuration.
                    If (Me.IsNotLastConfigured) Then

                        Create_RFID_Control_Unload()
                        Create_RFID_Control()

                        ' Cleared after the rebuild, so the new control's own connect event, which
                        ' comes back through this handler, does not rebuild again.
                        IsNotLastConfigured = False

                    End If

                    ' Green means the reader and the core client are both up; amber means the
                    ' reader is up but the core client is missing or not running.
                    If Not (Me.G120_IO Is Nothing) AndAlso (Me.G120_IO.IsRunning AndAlso App.Configuration.UserG120) Then
                        If Not Me.MECC_Core_Control Is Nothing AndAlso Me.MECC_Core_Control.IsRunning Then
                            Me.G120_IO.SetSLAmber(False)
                            Me.G120_IO.SetSLRed(False)
                            Me.G120_IO.SetSLGreen(True)
                        Else
                            Me.G120_IO.SetSLAmber(True)
                            Me.G120_IO.SetSLRed(False)
                            Me.G120_IO.SetSLGreen(False)

                        End If
                    End If

                    lblReaderStatus.Text = String.Format(Me.lblReaderStatus.Tag.ToString, "Connected")
                    lblReaderStatus.BackColor = Color.LimeGreen
                    lblRFIDState.BackColor = Color.LimeGreen

                    ' The reader connected within the startup window, so the failure check is
                    ' cancelled.
                    tmrReaderStartupExpire.Enabled = False

                    ' Antennas are applied here only when the core client is already connected;
                    ' otherwise MECC_Core_Control_AuthenticationChanged applies them once
                    ' authentication succeeds.
                    If Not Me.MECC_Core_Control Is Nothing AndAlso Me.MECC_Core_Control.IsConnected Then
                        Create_RFID_AntennaSettings()
                    End If

                    Me.ReaderConnectionStatusWasConnected = True

                Else

                    lblReaderStatus.Text = String.Format(Me.lblReaderStatus.Tag.ToString, "Disconnected")
                    lblReaderStatus.BackColor = Color.Red
                    lblRFIDState.BackColor = Color.Red

                    ' Marks the control for a rebuild on the next successful connect.
                    IsNotLastConfigured = True

                    If Not G120_IO Is Nothing AndAlso (G120_IO.IsRunning AndAlso App.Configuration.UserG120) Then
                        G120_IO.SetSLRed(True)
                        G120_IO.SetSLAmber(False)
                        G120_IO.SetSLGreen(False)
                    End If

                    ' The startup timer is re-armed only for the first disconnect after a
                    ' connected period, because the flag is cleared here and set again only on the
                    ' next connect.
                    If (Me.ReaderConnectionStatusWasConnected) Then

                        tmrReaderStartupExpire.Enabled = True
                        Me.ReaderConnectionStatusWasConnected = False

                        AppLogger.LogMsg(LogLevel.Debug, "RFIDCtrl_ConnectionStatusChanged starting ReaderStartUp Timer", _
                                         Me.ReaderConnectionStatusWasConnected.ToString())

                    End If


                End If

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "RFIDCtrl_ConnectionStatusChanged EXCEPTION", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the reader state on lblRFIDState and, the first time the reader is connected and Idle,
    ''' creates the core client with the reader's ActivationKey. Events that arrive while mRFIDCtrl
    ''' is Nothing, during a rebuild, are ignored.
    ''' </summary>
    Private Sub RFIDCtrl_StatusChange(caller As LLRPControl, state As LLRPControl.CtrlState)
        Try

            If Me.InvokeRequired Then
                Me.BeginInvoke(New LLRPControl.StatusChangeDelegate(AddressOf RFIDCtrl_StatusChange), caller, state)
            ElseIf Not Me.mRFIDCtrl Is Nothing Then

                Dim isConnected As Boolean = Me.mRFIDCtrl.IsConnected

                Me.RFIDCtrlState = state

                Me.lblRFIDState.Text = String.Format(Me.lblRFIDState.Tag.ToString, state.ToString())

                ' A state whose name contains "Unknown" is shown as "Not Ready".
                If Me.lblRFIDState.Text.Contains("Unknown") Then
                    Me.lblRFIDState.Text = String.Format(Me.lblRFIDState.Tag.ToString, "Not Ready")
                End If

                If isConnected Then
                    ' Only Idle, Faulted and Running change the colour; any other state keeps the
                    ' current colour.
                    Select Case Me.RFIDCtrlState
                        Case LLRPControl.CtrlState.Idle
                            Me.lblRFIDState.BackColor = Color.LimeGreen
                        Case LLRPControl.CtrlState.Faulted
                            Me.lblRFIDState.BackColor = Color.Red
                        Case LLRPControl.CtrlState.Running
                            Me.lblRFIDState.BackColor = Color.LimeGreen
                    End Select
                Else
                    Dim myProcessesByName As Process() = Process.GetProcessesByName("DorreLio.ShippingPortal")

                    For Each myProcess As Process In myProcessesByName
                        If myProcess.MainWindowTitle = "" Then
                            myProcess.Kill()
                        End If
                    Next
                End If

                ' MECC_Core_Control is Nothing both at start-up and after
                ' Disconnect_MECC_Core_Control, so this also rebuilds the client after an endpoint
                ' change in Options.
                If isConnected AndAlso Me.RFIDCtrlState = LLRPControl.CtrlState.Idle AndAlso Me.MECC_Core_Control Is Nothing Then
                    Create_MECC_Core_Control(Me.mRFIDCtrl.ActivationKey)
                End If

                Me.mRFIDCtrl_isConnected = True

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "RFIDCtrl_StatusChange EXCEPTION", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Does nothing unless the reader is running. Otherwise it clears the reader's antenna setup,
    ''' writes the eight configured slots, and refreshes mAntennas from the reader, which the
    ''' read-start conditions check.
    ''' </summary>
    Private Sub Create_RFID_AntennaSettings()

        If (Not Me.mRFIDCtrl Is Nothing AndAlso Me.mRFIDCtrl.IsRunning) Then

            Me.mRFIDCtrl.ClearAntennaConfiguration()

            ' Configuration slots Ant1 to Ant8 are passed as antenna numbers 1, 2, 3, 4, 5, 9, 17
            ' and 25, each with its enabled flag, transmit power and receive sensitivity.
            Me.mRFIDCtrl.SetAntennaConfiguration(1, App.Configuration.Ant1Enabled, App.Configuration.Ant1TxPower_dBm, App.Configuration.Ant1RxSens_dBm)
            Me.mRFIDCtrl.SetAntennaConfiguration(2, App.Configuration.Ant2Enabled, App.Configuration.Ant2TxPower_dBm, App.Configuration.Ant2RxSens_dBm)
            Me.mRFIDCtrl.SetAntennaConfiguration(3, App.Configuration.Ant3Enabled, App.Configuration.Ant3TxPower_dBm, App.Configuration.Ant3RxSens_dBm)
            Me.mRFIDCtrl.SetAntennaConfiguration(4, App.Configuration.Ant4Enabled, App.Configuration.Ant4TxPower_dBm, App.Configuration.Ant4RxSens_dBm)
            Me.mRFIDCtrl.SetAntennaConfiguration(5, App.Configuration.Ant5Enabled, App.Configuration.Ant5TxPower_dBm, App.Configuration.Ant5RxSens_dBm)
            Me.mRFIDCtrl.SetAntennaConfiguration(9, App.Configuration.Ant6Enabled, App.Configuration.Ant6TxPower_dBm, App.Configuration.Ant6RxSens_dBm)
            Me.mRFIDCtrl.SetAntennaConfiguration(17, App.Configuration.Ant7Enabled, App.Configuration.Ant7TxPower_dBm, App.Configuration.Ant7RxSens_dBm)
            Me.mRFIDCtrl.SetAntennaConfiguration(25, App.Configuration.Ant8Enabled, App.Configuration.Ant8TxPower_dBm, App.Configuration.Ant8RxSens_dBm)

            Me.mAntennas = Me.mRFIDCtrl.GetAntennaList()
        End If


    End Sub

    ''' <summary>
    ''' Handles one batch of tag reads. Nothing happens unless the batch is non-empty, the core
    ''' client is authenticated and a read is in progress. intSwitch records the stage reached,
    ''' which the Catch uses to pick the text it shows.
    ''' </summary>
    Private Sub RFIDCtrl_TagsObserved(caller As Object, activity As ArrayList)
        Dim intSwitch As Integer = 0

        Try

            If Me.InvokeRequired Then
                Me.BeginInvoke(New LLRPControl.TagObservedDelegate(AddressOf RFIDCtrl_TagsObserved), caller, activity)
            Else

                Dim MC128 As DorreLio128 = Nothing
                If activity.Count > 0 And Me.MECC_Core_IsAuthenticated And Me.mScanning Then

                    If Me.m_Destination = "Unloading" Then

                        For Each Item As LLRPControl.TagActivity In activity

                            intSwitch = 0

                            Dim CertType As String = ""

                            ' TagManager decides whether this read is reported; only Report
                            ' continues, so repeated reads within its timing windows produce no
                            ' observation.
                            Dim tagStat As TagManager.TagStatus = mTagMgr.AddTag(Item.EPCTag.GetHexStringFull)

                            intSwitch = 1
                            ' Only Report goes on. Any other status from TagManager drops this
                            ' read without an observation.
                            If tagStat = TagManager.TagStatus.Report Then
                                MC128 = DorreLio128.TryConvertTagHexToDorreLio128(Item.EPCTag.GetHexStringFull)

                                ' A tag that does not convert ends the whole handler with Return,
                                ' so the reads after it in this batch are not processed.
                                If MC128 Is Nothing Then Return
                                intSwitch = 2
                                Dim tagtype As String = ""

                                intSwitch = 3

                                Dim newOBS As New NorthernApex.DorreLio.Core.Observation(Now, Item.EPCTag, Item.SerializedTIDString, Item.Antenna, Item.RSSI, _
                                                                                         App.Configuration.StationName, CertType, _
                                                                                         Observation.ObservationType.Unloading, _
                                                                                         CStr(Item.Antenna), MC128.FilterValue, 0, "", "")

                                newOBS.TagType = MC128.TagType

                                intSwitch = 4
                                ' Grid Ids hold GetHexString, the EPC without the PC word, while
                                ' TagManager and the converter take GetHexStringFull.
                                Me.GridView_Selection = Me.gvTags.LocateByValue("Id", Item.EPCTag.GetHexString)

                                If Me.GridView_Selection >= 0 Then
                                    ' A job row is checked off only when logging succeeds and it
                                    ' is not checked already. A second accepted read of the same
                                    ' tag is still logged but leaves the row as it is.
                                    If MECC_Core_Control.LogObservation(newOBS) AndAlso Not Me.tagObsStatusList.Item(GridView_Selection) Then
                                        Me.tagObsStatusList.Item(GridView_Selection) = True

                                        Me.gvTags.SetRowCellValue(GridView_Selection, "UnLoadEvent", My.Resources.apply_32x32)
                                        Me.gvTags.SetRowCellValue(GridView_Selection, Me.colScannedSuccess, True)
                                        Me.gvTags.RefreshRow(GridView_Selection)
                                        Me.CalculateTotals()
                                    End If
                                Else
                                    ' Codes 1, 2, 3 and 15 become names, and any other code is
                                    ' shown as its number.
                                    Select Case MC128.TagType
                                        Case 1
                                            tagtype = "Pump"
                                        Case 2
                                            tagtype = "Fan"
                                        Case 3
                                            tagtype = "Vacuum"
                                        Case 15
                                            tagtype = "Unknown"
                                        Case Else
                                            tagtype = MC128.TagType.ToString
                                    End Select

                                    Dim DBSources As dsTagData.TagDataRow
                                    DBSources = Me.ds.TagData.NewTagDataRow()

                                    DBSources.Id = Item.EPCTag.GetHexString()
                                    DBSources.JobNbr = MC128.JobNbr
                                    DBSources._Assembly = MC128.AssemblyPrefix.ToString & MC128.AssemblySuffix
                                    DBSources.Component = CStr(MC128.Component)
                                    DBSources.Type = tagtype

                                    ' Height in inches plus thirty-seconds: HeightIN 12 and
                                    ' Height32nd 5 give 12.15625, which Math.Round to 4 places
                                    ' with round-half-to-even stores as 12.1562.
                                    DBSources.Height = CDec((MC128.HeightIN + MC128.Height32nd / 32).ToString)
                                    DBSources.Height = Math.Round(DBSources.Height, 4)
                                    DBSources.Width = CDec((MC128.WidthIN + MC128.Width32nd / 32).ToString)
                                    DBSources.Width = Math.Round(DBSources.Width, 4)

                                    DBSources.ScannedSuccess = False

                                    DBSources.TID = Item.SerializedTIDString()
                                    DBSources.Expected = False

                                    DBSources.EndEdit()
                                    ds.TagData.AddTagDataRow(DBSources)
                                    ds.TagData.AcceptChanges()

                                    Me.GridView_Selection = Me.gvTags.LocateByValue("Id", Item.EPCTag.GetHexString)

                                    ' The new row is assumed to be the last one, so its key is
                                    ' RowCount - 1, and it starts unchecked.
                                    Me.tagObsStatusList.Add(Me.gvTags.RowCount - 1, False)

                                    ' The same observation object is reused with its type changed,
                                    ' so the server records this read as unexpected rather than as
                                    ' an unload.
                                    newOBS.ObsType = Observation.ObservationType.Unexpected

                                    If MECC_Core_Control.LogObservation(newOBS) AndAlso Not Me.tagObsStatusList.Item(GridView_Selection) Then
                                        Me.tagObsStatusList.Item(GridView_Selection) = True
                                        Me.gvTags.SetRowCellValue(GridView_Selection, "UnLoadEvent", My.Resources.apply_32x32)
                                        Me.gvTags.SetRowCellValue(GridView_Selection, Me.colScannedSuccess, True)
                                        Me.gvTags.RefreshRow(GridView_Selection)
                                        Me.CalculateTotals()
                                    End If

                                End If

                            End If

                        Next

                    Else

                        For Each Item As LLRPControl.TagActivity In activity

                            intSwitch = 0

                            Dim CertType As String = ""

                            Dim tagStat As TagManager.TagStatus = mTagMgr.AddTag(Item.EPCTag.GetHexStringFull)

                            intSwitch = 1

                            If tagStat = TagManager.TagStatus.Report Then
                                MC128 = DorreLio128.TryConvertTagHexToDorreLio128(Item.EPCTag.GetHexStringFull)

                                If MC128 Is Nothing Then Return

                                intSwitch = 2

                                ' A tag already in the grid ends the handler with Return, so in
                                ' "No Test" mode each tag appears once, and the rest of the batch
                                ' is skipped.
                                If Not Me.ds.TagData.Rows.Find(Item.EPCTag.GetHexString()) Is Nothing Then Return

                                Dim tagtype As String = ""

                                Select Case MC128.TagType
                                    Case 1
                                        tagtype = "Pump"
                                    Case 2
                                        tagtype = "Fan"
                                    Case 3
                                        tagtype = "Vacuum"
                                    Case 15
                                        tagtype = "Unknown"
                                    Case Else
                                        tagtype = MC128.TagType.ToString
                                End Select

                                intSwitch = 3

                                Dim DBSources As dsTagData.TagDataRow
                                DBSources = Me.ds.TagData.NewTagDataRow()

                                DBSources.Id = Item.EPCTag.GetHexString()
                                DBSources.JobNbr = MC128.JobNbr
                                DBSources._Assembly = MC128.AssemblyPrefix.ToString & MC128.AssemblySuffix
                                DBSources.Component = CStr(MC128.Component)
                                DBSources.Type = tagtype

                                DBSources.Height = MC128.HeightIN + MC128.Height32nd / 32
                                DBSources.Height = Math.Round(DBSources.Height, 4)
                                DBSources.Width = MC128.WidthIN + MC128.Width32nd / 32
                                DBSources.Width = Math.Round(DBSources.Width, 4)

                                DBSources.ScannedSuccess = False

                                DBSources.TID = Item.SerializedTIDString()
                                ' In "No Test" mode every new tag is entered as expected, so no
                                ' row is coloured as unexpected.
                                DBSources.Expected = True

                                DBSources.EndEdit()
                                ds.TagData.AddTagDataRow(DBSources)
                                ds.TagData.AcceptChanges()

                                Me.GridView_Selection = Me.gvTags.LocateByValue("Id", Item.EPCTag.GetHexString)

                                Me.tagObsStatusList.Add(Me.gvTags.RowCount - 1, False)
                                Me.gvTags.RefreshData()

                                Me.lblTagCount.Text = String.Format(Me.lblTagCount.Tag.ToString, Me.gvTags.RowCount)

                                ' A new tag cancels a pending count reset, so the list is kept
                                ' while tags keep arriving.
                                If Me.tmrCountResetCheck.Enabled Then Me.tmrCountResetCheck.Enabled = False
                                intSwitch = 4
                                Dim newOBS As New NorthernApex.DorreLio.Core.Observation(Now, Item.EPCTag, Item.SerializedTIDString, Item.Antenna, Item.RSSI, _
                                                                                   App.Configuration.StationName, CertType, _
                                                                                   Observation.ObservationType.Expected, _
                                                                                   CStr(Item.Antenna), MC128.FilterValue, 0, "", "")

                                newOBS.TagType = MC128.TagType

                                ' The icon and ScannedSuccess value change only if the server
                                ' accepts the observation; the row itself is already added either
                                ' way.
                                If MECC_Core_Control.LogObservation(newOBS) Then


                                    Me.tagObsStatusList.Item(GridView_Selection) = True
                                    Me.gvTags.SetRowCellValue(GridView_Selection, "UnLoadEvent", My.Resources.apply_32x32)
                                    Me.gvTags.SetRowCellValue(GridView_Selection, Me.colScannedSuccess, True)

                                End If

                            End If

                        Next

                    End If

                End If

            End If

        Catch ex As Exception
            ' With MsgToggle set, a dialog shows text chosen by the last intSwitch stage reached.
            ' The exception is logged in every case.
            If App.Configuration.MsgToggle Then
                Dim CatchString As String = ""
                Select Case intSwitch
                    Case 0
                        CatchString = "mTagMgr.AddTag(Item.EPCTag.GetHexStringFull)" & vbCrLf & _
                                     "DorreLio128.TryConvertTagHexToDorreLio128(Item.EPCTag.GetHexStringFull)"
                    Case 1
                        CatchString = "tagtype = NorthernApex.DorreLio.Core.DorreLio128.ASSEMBLY_TYPE_BASEPLATE" & _
                                      "tagtype = NorthernApex.DorreLio.Core.DorreLio128.ASSEMBLY_TYPE_MOTORBASE" & _
                                      "tagtype = NorthernApex.DorreLio.Core.DorreLio128.ASSEMBLY_TYPE_PUMP_ASSY" & _
                                      "tagtype = MC128.TagType.ToString" & vbCrLf & _
                                      "Dim DBSources As dsTagData.TagDataRow" & vbCrLf & _
                                      "DBSources = Me.ds.TagData.NewTagDataRow()" & vbCrLf & _
                                      "DBSources.Height = MC128.HeightIN + MC128.Height32nd / 32" & vbCrLf & _
                                      "DBSources.Height = Math.Round(DBSources.Height, 4)" & vbCrLf & _
                                      "DBSources.Width = Math.Round(DBSources.Width, 4)" & vbCrLf
                    Case 2
                        CatchString = "Me.GridView_Selection = Me.gvTags.LocateByValue(col_Id.FieldName, Item.EPCTag.GetHexString)" & vbCrLf & _
                                      "Me.tagObsStatusList.Add(Me.gvTags.RowCount - 1, False)" & vbCrLf & _
                                      "MECC_Core_Control.LogObservation(newOBS)"
                    Case 3

                        CatchString = "Me.gvTags.SetRowCellValue(GridView_Selection, Me.)" & vbCrLf & vbCrLf & _
                                      "Me.CalculateTotals()"
                    Case 4

                        CatchString = "MECC_Core_Control.LogObservation(newOBS)"
                End Select
                BigMessageBox.Show(CatchString, "Source of Exception: ", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, Nothing)
            End If

            AppLogger.LogMsg(LogLevel.Error, "Exception occured within  HandleRFIDControlTagObserveEvent", ex)
        End Try
    End Sub

#End Region


#Region "CABINETRACK CONTROL"

    ''' <summary>
    ''' Connect to the CabineTRACK Server
    ''' </summary>
    Private Sub Create_MECC_Core_Control(ActivationKey As String)
        Try

            ' Any existing client is disconnected first, which blocks the UI thread for at least
            ' 2.5 s.
            If Not MECC_Core_Control Is Nothing Then Disconnect_MECC_Core_Control()

            ' The activation key comes from the reader control, so the core client can only be
            ' created after the reader has connected.
            MECC_Core_Control = New CoreClientControl(App.Configuration.CoreEndPointName, ActivationKey)

            ' Handlers are attached before Start so the first connection and authentication events
            ' reach the form.
            AddHandler MECC_Core_Control.ConnectionStatusChanged, AddressOf MECC_Core_Control_ConnectionStatusChanged

            AddHandler MECC_Core_Control.AuthenticationChanged, AddressOf MECC_Core_Control_AuthenticationChanged

            MECC_Core_Control.Start()

        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Error, "Exception occured within  Create_MECC_Core_Control", ex.Message & ControlChars.NewLine & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Disconnect from the CabineTRACK Server
    ''' </summary>
    Private Sub Disconnect_MECC_Core_Control()
        Try

            If Not MECC_Core_Control Is Nothing Then

                ' Handlers are removed first so that the stopping client raises no events back
                ' into the form.
                RemoveHandler MECC_Core_Control.ConnectionStatusChanged, AddressOf MECC_Core_Control_ConnectionStatusChanged

                RemoveHandler MECC_Core_Control.AuthenticationChanged, AddressOf MECC_Core_Control_AuthenticationChanged

                ' Waits up to 2 s, sleeps 2.5 s on the UI thread, and then calls Shutdown in every
                ' case.
                MECC_Core_Control.ShutdownWithWait(2000)
                System.Threading.Thread.Sleep(2500)

                MECC_Core_Control.Shutdown()

            End If

            ' The label is set to disconnected here because the handlers are already detached and
            ' no event will do it.
            MECC_Core_Control = Nothing
            Me.lblCoreStatus.Text = String.Format(Me.lblCoreStatus.Tag.ToString, "Disconnected")
            Me.lblCoreStatus.BackColor = Color.Red
            Me.lblCoreStatus.ForeColor = Color.Black
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Disconnect_MECC_Core_Control", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

    Private Sub MECC_Core_Control_AuthenticationChanged(sender As Object, e As CoreAuthResponse)

        Try

            ' Raised on the client's thread and posted to the UI thread with the same sender and
            ' response.
            If Me.InvokeRequired Then

                Me.BeginInvoke(New CoreClientControl.AuthenticationChangedDelegate(AddressOf Me.MECC_Core_Control_AuthenticationChanged), sender, e)

            Else
                ' A missing response is replaced by one built with ErrorCode.AuthServerNotRunning,
                ' so the checks below always have an object to read.
                If e Is Nothing Then
                    e = New CoreAuthResponse(ErrorCode.AuthServerNotRunning, "Authentication with CabineTRACK-Server Failed.")
                End If

                AppLogger.LogMsg(LogLevel.Debug, "MECC_Core_Control_AuthenticationChanged({0})", e.ErrMsg.ToString())

                ' Appends the text to ErrMsg when the client has not reported a connection. Only
                ' the message changes; the authenticated flag below comes from IsError.
                If Not Me.MECC_Core_IsConnected AndAlso Not e.ErrMsg.Contains("Test Authenticated Successfully") Then

                    e.ErrMsg += "Test Authenticated Successfully"

                End If
                Me.MECC_Core_IsAuthenticated = (Not e.IsError)

                ' Success needs both a non-error response and a connected client; failure in
                ' either turns the label and stack light red.
                If Me.MECC_Core_IsAuthenticated And MECC_Core_Control.IsConnected Then

                    Me.lblCoreStatus.Text = String.Format(Me.lblCoreStatus.Tag.ToString, "Connected")
                    Me.lblCoreStatus.BackColor = Color.LimeGreen
                    Me.lblCoreStatus.ForeColor = Color.Black

                    If (Not Me.G120_IO Is Nothing AndAlso Me.G120_IO.IsRunning AndAlso App.Configuration.UserG120) Then
                        Me.G120_IO.SetSLAmber(False)
                        Me.G120_IO.SetSLRed(False)
                        Me.G120_IO.SetSLGreen(True)
                    End If

                    ' Antennas are applied on every successful authentication, so a reader that
                    ' connected before the server still gets its antenna setup.
                    Create_RFID_AntennaSettings()

                    ' If input 0 is already active, reading starts as soon as the server is ready,
                    ' using the same conditions as the input handler.
                    If Me.IsOperationEnabled And Not Me.mScanning AndAlso Not Me.mRFIDCtrl Is Nothing AndAlso Me.mRFIDCtrl.IsRunning _
                            AndAlso Not Me.MECC_Core_Control Is Nothing AndAlso Me.MECC_Core_Control.IsRunning AndAlso Me.mAntennas.Count > 0 Then
                        Me.tmrDisableReadDelay.Enabled = False

                        Me.mRFIDCtrl.EnableRead(LLRPControl.CtrlEventId.EnableRead)

                        Me.btnClear.Enabled = False

                        Me.mScanning = True
                        Me.tmrStatusFlasher.Enabled = True
                    End If

                Else

                    Me.lblCoreStatus.Text = String.Format(Me.lblCoreStatus.Tag.ToString, "Disconnected")
                    Me.lblCoreStatus.BackColor = Color.Red
                    Me.lblCoreStatus.ForeColor = Color.Black

                    If Not Me.G120_IO Is Nothing AndAlso (Me.G120_IO.IsRunning AndAlso App.Configuration.UserG120) Then
                        Me.G120_IO.SetSLRed(True)
                        Me.G120_IO.SetSLAmber(False)
                        Me.G120_IO.SetSLGreen(False)
                    End If
                End If

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "MECC_Core_Control_AuthenticationChanged EXCEPTION", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Records the server connection state. This handler updates the label and stack light only for
    ''' a connect; a disconnect here only records the flag, and the red label comes from the
    ''' authentication handler or Disconnect_MECC_Core_Control.
    ''' </summary>
    Private Sub MECC_Core_Control_ConnectionStatusChanged(sender As Object, connected As Boolean)

        Try

            If Me.InvokeRequired Then

                Me.BeginInvoke(New CoreClientControl.ConnectionStatusChangedDelegate(AddressOf Me.MECC_Core_Control_ConnectionStatusChanged), sender, connected)

            Else
                AppLogger.LogMsg(LogLevel.Debug, "CabineTRACK Connection Status Changed: {0}", connected.ToString())

                Me.MECC_Core_IsConnected = connected

                ' Both the event argument and the client's own IsConnected must be True before the
                ' status shows connected.
                If Me.MECC_Core_IsConnected And MECC_Core_Control.IsConnected Then

                    Me.lblCoreStatus.Text = String.Format(Me.lblCoreStatus.Tag.ToString, "Connected")

                    Me.lblCoreStatus.BackColor = Color.LimeGreen
                    Me.lblCoreStatus.ForeColor = Color.Black

                    If Not Me.G120_IO Is Nothing AndAlso Me.G120_IO.IsRunning AndAlso App.Configuration.UserG120 Then

                        Me.G120_IO.SetSLAmber(False)
                        Me.G120_IO.SetSLRed(False)
                        Me.G120_IO.SetSLGreen(True)

                    End If

                End If

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "MECC_Core_Control_ConnectionStatusChanged EXCEPTION", ex.Message & ControlChars.NewLine & ex.ToString)
        End Try
    End Sub

#End Region

End Class
