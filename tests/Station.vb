Imports System.Reflection
Imports System.Threading
Imports StandIns

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One dock-door station for a test: the stand-in reader, IO device and core server on free
''' loopback ports, App.Configuration pointed at them, and a real FrmMain shown against them.
''' Everything runs on the test's own UI thread (see OnUi).
''' </summary>
Public Class Station
    Implements IDisposable

    Public Const JobTag As String = "D701000003E900644103000118080C00"
    Public Const ForeignTag As String = "D70F000007D100C84103000A0C100A08"

    Public ReadOnly ReaderPort As Integer = FreePort()
    Public Reader As ReaderStandIn
    Public ReadOnly IO As New IODeviceStandIn(0)
    Public ReadOnly Core As New CoreServerStandIn(0, IO_Path("SampleJobs.txt"))
    Public Form As FrmMain

    Public Sub New(Optional readerKey As String = "TEST-KEY", Optional startReader As Boolean = True)
        Me.IO.Quiet = True
        Me.Core.Quiet = True
        Me.IO.Start()
        Me.Core.Start()
        Me.Reader = New ReaderStandIn(Me.ReaderPort, readerKey) With {.Quiet = True}
        If startReader Then Me.Reader.Start()

        Dim c = App.Configuration
        c.Impinj_Reader_Address = "127.0.0.1:" & Me.ReaderPort
        c.G120IPAddress = "127.0.0.1:" & Me.IO.Port
        c.CoreEndPointName = "127.0.0.1:" & Me.Core.Port
        c.StationName = "Test Door"
        c.UserG120 = True
        c.Ant1Enabled = True
        c.Ant1RxSens_dBm = -70
        c.Assembly_Suffixes = "A3, A11, A15"
        c.RescanResetTmr = 10
        c.RFID_ScanTime_Sec = 3
        c.RFID_DisableReadDelay = 0.3
        c.Time_Reset_Count = 1
        c.VerboseLoggingEnabled = False
        c.MsgToggle = False

        Me.Form = New FrmMain
        Me.Form.Show()
    End Sub

    Public Shared Function IO_Path(name As String) As String
        Return System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
    End Function

    Public Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>Waits until the Core, Reader and IO labels all say Connected.</summary>
    Public Sub WaitConnected()
        Expect(Function() Me.Form.lblCoreStatus.Text = "Core => Connected" AndAlso Me.Form.lblReaderStatus.Text = "Reader => Connected" _
                   AndAlso Me.Form.lblIOStatus.Text = "G120 IO => Connected" AndAlso CBool(Field(Me.Form, "MECC_Core_IsAuthenticated")), "station connected")
    End Sub

    ''' <summary>Types a job number and presses Enter in it.</summary>
    Public Sub LoadJob(job As String)
        Me.Form.txtJobNbr.Text = job
        Me.Form.txtJobNbr.Focus()
        Call New KeyPressEventArgs(ControlChars.Cr).Apply(Me.Form.txtJobNbr)
    End Sub

    ''' <summary>Opens the dock door (input 0 on) and waits until the reader is reading.</summary>
    Public Sub StartReading()
        Me.IO.SetInput(0, 1)
        Expect(Function() Me.Reader.Reading, "reading started")
    End Sub

    Public Sub Read(epc As String, Optional antenna As Integer = 1, Optional rssi As Integer = -50)
        Me.Reader.ReadTag(epc, "E2801160" & epc.Substring(24), antenna, rssi)
    End Sub

    ''' <summary>Clicks a grid row as a user does.</summary>
    Public Sub ClickRow(handle As Integer)
        Dim grid = Me.Form.gcTags.Controls.OfType(Of DataGridView)().First()
        Protected_(grid, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, handle, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        Assert.True(Me.Form.btnUnloadTag.Enabled, "Unload Tag enabled by the row click")
    End Sub

    Public Function Cell(handle As Integer, field As String) As Object
        Return Me.Form.gvTags.GetRowCellValue(handle, field)
    End Function

    ''' <summary>The type names of the observations the core server recorded for a tag, in order.</summary>
    Public Function Observed(epc As String) As List(Of String)
        Return Me.Core.Observations.Where(Function(o) o.EpcHex = epc).Select(Function(o) o.ObsType).ToList()
    End Function

    ''' <summary>Picks a destination as a user does: the item, then the drop-down closes.</summary>
    Public Sub ChooseDestination(item As String)
        Me.Form.cbDestination.SelectedItem = item
        Call Protected_(Me.Form.cbDestination, "OnDropDownClosed", EventArgs.Empty)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Me.Form IsNot Nothing AndAlso Not Me.Form.IsDisposed Then
            Me.Form.Close()
            Me.Form.Dispose()
        End If
        Me.Reader.Stop()
        Me.IO.Stop()
        Me.Core.Stop()
    End Sub

    ' ---- helpers for any form ----

    ''' <summary>Pumps the UI thread until cond holds; fails the test after timeoutMs.</summary>
    Public Shared Sub Expect(cond As Func(Of Boolean), what As String, Optional timeoutMs As Integer = 10000)
        Dim until = DateTime.Now.AddMilliseconds(timeoutMs)
        Do
            Application.DoEvents()
            If cond() Then Return
            Thread.Sleep(10)
        Loop While DateTime.Now < until
        Assert.True(cond(), "timed out waiting for " & what)
    End Sub

    ''' <summary>Pumps the UI thread for ms milliseconds.</summary>
    Public Shared Sub Pump(ms As Integer)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    Public Shared Function Protected_(target As Object, method As String, ParamArray args() As Object) As Object
        Dim m = target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing)
        If m Is Nothing Then m = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).First(Function(x) x.Name = method AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    Public Shared Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(target)
    End Function

    ''' <summary>Runs a test body on a new UI thread of its own and rethrows what it throws.</summary>
    Public Shared Sub OnUi(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

End Class

Public Module KeyPressExtensions
    ''' <summary>Raises KeyPress on a control as a typed key would.</summary>
    <Runtime.CompilerServices.Extension>
    Public Sub Apply(e As KeyPressEventArgs, c As Control)
        Station.Protected_(c, "OnKeyPress", e)
    End Sub
End Module

''' <summary>
''' Answers modal boxes as they open: each step waits for an open form that passes its test, then
''' runs its action on that form from the message loop. Every message shown is recorded.
''' </summary>
Public Class Answers
    Implements IDisposable

    Private ReadOnly mSteps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly mTimer As New Windows.Forms.Timer With {.Interval = 50}
    Private mBusy As Form
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        AddHandler mTimer.Tick, AddressOf Tick
        mTimer.Start()
    End Sub

    Public Function When_(match As Func(Of Form, Boolean), act As Action(Of Form)) As Answers
        mSteps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(match, act))
        Return Me
    End Function

    ''' <summary>Answers the next message box with OK (or its first button).</summary>
    Public Function Box() As Answers
        Return When_(Function(f) IsBox(f), Sub(f) f.DialogResult = DialogResult.OK)
    End Function

    Public ReadOnly Property Done As Boolean
        Get
            Return mSteps.Count = 0
        End Get
    End Property

    Public Shared Function IsBox(f As Form) As Boolean
        Return f.GetType().Name.Contains("MessageBox")
    End Function

    ''' <summary>The text a message box shows.</summary>
    Public Shared Function BoxText(f As Form) As String
        Dim lbl = f.Controls.Find("lblMessage", True)
        If lbl.Length > 0 Then Return lbl(0).Text
        Dim t = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(t Is Nothing, f.Text, CStr(t.GetValue(f)))
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        If mSteps.Count = 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f IsNot mBusy AndAlso f.Visible AndAlso f.IsHandleCreated AndAlso mSteps.Peek().Key(f) Then
                Dim act = mSteps.Dequeue().Value
                If IsBox(f) Then Messages.Add(BoxText(f))
                mBusy = f
                f.BeginInvoke(Sub() act(f))
                Return
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub

End Class
