Imports NorthernApex.DorreLio.Core

''' <summary>
''' The "Tag Report" dialog: lists a job's items from the core server, one request per configured
''' assembly suffix, with each item's load status and a count of the loaded items.
''' </summary>
Public Class FrmReport
    Inherits Form

    ''' <summary>
    ''' The core connection is read only by btnList_Click. A Nothing value is handled there by
    ''' showing a message instead of sending any request.
    ''' </summary>
    Private ReadOnly mCoreControl As CoreClientControl

    Friend WithEvents txtJobNbr As New TextBox
    Friend WithEvents btnList As New Button
    Friend WithEvents lvItems As New ListView
    Friend WithEvents lblSummary As New Label

    Public Sub New(coreControl As CoreClientControl)
        Me.mCoreControl = coreControl

        Dim lblJobNbr As New Label With {.Text = "Job Nbr", .AutoSize = True, .Location = New Point(12, 16)}
        Me.txtJobNbr.Location = New Point(110, 12)
        Me.txtJobNbr.Size = New Size(200, 29)
        Me.btnList.Text = "List"
        Me.btnList.Location = New Point(320, 10)
        Me.btnList.Size = New Size(100, 34)

        Me.lvItems.View = View.Details
        Me.lvItems.FullRowSelect = True
        Me.lvItems.Location = New Point(12, 54)
        Me.lvItems.Size = New Size(760, 340)
        Me.lvItems.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.lvItems.Columns.Add("EPC", 330)
        Me.lvItems.Columns.Add("Assembly", 110)
        Me.lvItems.Columns.Add("Component", 110)
        Me.lvItems.Columns.Add("Type", 90)
        Me.lvItems.Columns.Add("Load Status", 110)

        Me.lblSummary.AutoSize = True
        Me.lblSummary.Location = New Point(12, 404)
        Me.lblSummary.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left

        Me.Font = New Font("Arial", 12.0!)
        Me.Text = "Tag Report"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(784, 436)
        ' With this AcceptButton, pressing Enter in the job number box runs the same listing as
        ' clicking List.
        Me.AcceptButton = Me.btnList
        Me.Controls.AddRange(New Control() {lblJobNbr, Me.txtJobNbr, Me.btnList, Me.lvItems, Me.lblSummary})
    End Sub

    Private Sub btnList_Click(sender As Object, e As EventArgs) Handles btnList.Click
        ' The list is cleared first so each click shows only the current query's rows. It is
        ' cleared before the connection check, so a failed check leaves an empty list beside the
        ' message.
        Me.lvItems.Items.Clear()

        If Me.mCoreControl Is Nothing OrElse Not Me.mCoreControl.IsRunning Then
            Me.lblSummary.Text = "The core server is not connected."
            Return
        End If

        ' The suffixes are split as FrmMain.HandleJobNumberSubmission splits them.
        Dim s As String = App.Configuration.Assembly_Suffixes
        ' A comma-separated value has all its spaces removed before the split, so "A, B" gives A
        ' and B. Otherwise the value is split on single spaces, so "A  B" gives A, an empty suffix
        ' and B, and an empty setting gives one empty suffix. Each piece is sent as its own
        ' request.
        Dim suffixes As String() = If(s.Contains(","), s.Replace(" ", "").Split(","c), s.Split(" "c))
        Dim loaded As Integer = 0

        For Each suffix As String In suffixes
            Dim resp As AssetMstrListResponse = Nothing
            ' resp is read only when the call returns True. A suffix whose call fails adds no rows
            ' and is skipped without any message, while the rows from the other suffixes stay.
            If Me.mCoreControl.Ship_LoadItem(Me.txtJobNbr.Text, suffix, resp) Then
                For Each am As AssetMaster In resp.AssetList
                    Me.lvItems.Items.Add(New ListViewItem(New String() {am.RFIDEPC, am.Assembly, CStr(am.Component), am.Type, am.LoadStatus}))
                    ' Only a LoadStatus exactly equal to "Loaded" is counted. Every other status
                    ' is still listed but does not add to the count.
                    If am.LoadStatus = "Loaded" Then loaded += 1
                Next
            End If
        Next

        ' The total is taken from the list itself, so it covers all suffixes. For example, two
        ' suffixes returning 3 and 2 items, 4 of them "Loaded", show "Loaded: 4 of 5". A job with
        ' no items shows "Loaded: 0 of 0".
        Me.lblSummary.Text = String.Format("Loaded: {0} of {1}", loaded, Me.lvItems.Items.Count)
    End Sub

End Class
