' Stand-in for the DevExpress XtraGrid GridView, which no registry serves: reads and writes the
' rows of its GridControl's bound list and raises the row events from the DataGridView's own.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum GridFindPanelLocation
        [Default]
        Panel
        GroupPanel
    End Enum

    ''' <summary>
    ''' A row handle is the row's index in the bound list (the DataView the currency manager
    ''' holds), which is also its DataGridView row index: columns cannot be sorted.
    ''' </summary>
    Public Class GridView
        Inherits BaseView

        Private Shared ReadOnly NoImage As New Bitmap(1, 1)

        Public Event RowStyle As RowStyleEventHandler
        Public Event RowClick As RowClickEventHandler
        Public Event CustomUnboundColumnData As CustomColumnDataEventHandler

        Public Sub New()
            Me.Columns = New GridColumnCollection(Me)
            AddHandler Me.Appearance.HeaderPanel.Changed, AddressOf Appearance_Changed
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsFind As New GridOptionsFind
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu
        Public ReadOnly Property OptionsEditForm As New GridOptionsEditForm
        Public Property DetailHeight As Integer = 350
        Public Property HorzScrollVisibility As ScrollVisibility = ScrollVisibility.Auto

        Private ReadOnly Property Grid As DataGridView
            Get
                Return If(Me.GridControl Is Nothing, Nothing, Me.GridControl.Grid)
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Dim list As IList = If(Me.GridControl Is Nothing, Nothing, Me.GridControl.GetList())
                Return If(list Is Nothing, 0, list.Count)
            End Get
        End Property

        ''' <summary>The current row of the DataGridView, or GridControl.InvalidRowHandle.</summary>
        Public Property FocusedRowHandle As Integer
            Get
                If Me.Grid Is Nothing OrElse Me.Grid.CurrentCell Is Nothing Then Return GridControl.InvalidRowHandle
                Return Me.Grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If Me.Grid Is Nothing Then Return
                If value < 0 OrElse value >= Me.Grid.Rows.Count OrElse Me.Grid.Columns.Count = 0 Then
                    Me.Grid.CurrentCell = Nothing
                Else
                    Me.Grid.CurrentCell = Me.Grid.Rows(value).Cells(0)
                End If
            End Set
        End Property

        ''' <summary>Only one row can be selected: the focused one.</summary>
        Public Function GetSelectedRows() As Integer()
            Dim handle As Integer = Me.FocusedRowHandle
            If handle >= 0 AndAlso handle < Me.RowCount Then Return New Integer() {handle}
            Return New Integer() {}
        End Function

        ''' <summary>The list item of the row (a DataRowView for a DataSet), or Nothing.</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            Dim list As IList = If(Me.GridControl Is Nothing, Nothing, Me.GridControl.GetList())
            If list Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= list.Count Then Return Nothing
            Return list(rowHandle)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            If column.IsUnbound Then Return RaiseUnboundData(column, rowHandle, Nothing)
            Return ReadField(GetRow(rowHandle), column.FieldName)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim column As GridColumn = Me.Columns.ColumnByFieldName(fieldName)
            If column IsNot Nothing Then Return GetRowCellValue(rowHandle, column)
            Return ReadField(GetRow(rowHandle), fieldName)
        End Function

        ''' <summary>
        ''' Writes a bound field into the row's DataRow; an unbound column's value is handed to
        ''' CustomUnboundColumnData and the row is repainted.
        ''' </summary>
        Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            If column Is Nothing Then Return
            If column.IsUnbound Then
                RaiseUnboundData(column, rowHandle, value)
                RefreshRow(rowHandle)
            Else
                WriteField(GetRow(rowHandle), column.FieldName, value)
            End If
        End Sub

        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim column As GridColumn = Me.Columns.ColumnByFieldName(fieldName)
            If column IsNot Nothing Then
                SetRowCellValue(rowHandle, column, value)
            Else
                WriteField(GetRow(rowHandle), fieldName, value)
            End If
        End Sub

        ''' <summary>The handle of the first row whose fieldName equals value, else GridControl.InvalidRowHandle.</summary>
        Public Function LocateByValue(fieldName As String, value As Object) As Integer
            For i As Integer = 0 To Me.RowCount - 1
                If Object.Equals(GetRowCellValue(i, fieldName), value) Then Return i
            Next
            Return GridControl.InvalidRowHandle
        End Function

        Public Sub DeleteRow(rowHandle As Integer)
            Dim rowView As DataRowView = TryCast(GetRow(rowHandle), DataRowView)
            If rowView IsNot Nothing Then rowView.Row.Delete()
        End Sub

        Public Sub RefreshRow(rowHandle As Integer)
            If Me.Grid IsNot Nothing AndAlso rowHandle >= 0 AndAlso rowHandle < Me.Grid.Rows.Count Then Me.Grid.InvalidateRow(rowHandle)
        End Sub

        Public Sub RefreshData()
            If Me.Grid IsNot Nothing Then Me.Grid.Invalidate()
        End Sub

        Private Shared Function ReadField(item As Object, fieldName As String) As Object
            If item Is Nothing Then Return Nothing
            Dim field As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(fieldName, True)
            If field Is Nothing Then Return Nothing
            Dim value As Object = field.GetValue(item)
            If TypeOf value Is DBNull Then Return Nothing
            Return value
        End Function

        Private Shared Sub WriteField(item As Object, fieldName As String, value As Object)
            Dim rowView As DataRowView = TryCast(item, DataRowView)
            If rowView Is Nothing OrElse Not rowView.Row.Table.Columns.Contains(fieldName) Then Return
            rowView.Row(fieldName) = If(value, DBNull.Value)
        End Sub

        ''' <summary>
        ''' Raises CustomUnboundColumnData. An exception from the handler (e.g. a row it has no
        ''' entry for yet) is swallowed and gives Nothing.
        ''' </summary>
        Private Function RaiseUnboundData(column As GridColumn, rowHandle As Integer, value As Object) As Object
            Dim e As New CustomColumnDataEventArgs(column, rowHandle, value)
            Try
                RaiseEvent CustomUnboundColumnData(Me, e)
            Catch ex As Exception
                Return Nothing
            End Try
            Return e.Value
        End Function

        Friend Overrides Sub Attach(grid As DataGridView)
            AddHandler grid.CellFormatting, AddressOf Grid_CellFormatting
            AddHandler grid.CellMouseClick, AddressOf Grid_CellMouseClick
        End Sub

        Friend Overrides Sub Detach(grid As DataGridView)
            RemoveHandler grid.CellFormatting, AddressOf Grid_CellFormatting
            RemoveHandler grid.CellMouseClick, AddressOf Grid_CellMouseClick
        End Sub

        ''' <summary>Adds the visible columns in VisibleIndex order and applies the view's options.</summary>
        Friend Overrides Sub BuildColumns(grid As DataGridView)
            grid.ReadOnly = Not Me.OptionsBehavior.Editable
            grid.AutoSizeColumnsMode = If(Me.OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            grid.ColumnHeadersHeightSizeMode = If(Me.OptionsView.ColumnHeaderAutoHeight = DefaultBoolean.True, DataGridViewColumnHeadersHeightSizeMode.AutoSize, DataGridViewColumnHeadersHeightSizeMode.EnableResizing)

            Dim headerFont As Font = Me.Appearance.HeaderPanel.GetFont(Nothing)
            If headerFont IsNot Nothing Then grid.ColumnHeadersDefaultCellStyle.Font = headerFont

            Dim shown As GridColumn() = Me.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToArray()
            Dim textHeight As Integer = grid.Font.Height
            For Each column As GridColumn In shown
                Dim gridColumn As DataGridViewColumn = column.CreateGridViewColumn(If(headerFont, grid.Font))
                If gridColumn.DefaultCellStyle.Font IsNot Nothing Then textHeight = Math.Max(textHeight, gridColumn.DefaultCellStyle.Font.Height)
                grid.Columns.Add(gridColumn)
            Next

            ' Rows tall enough for the largest cell font: Mono paints no text that does not fit.
            grid.RowTemplate.Height = textHeight + 8
        End Sub

        ''' <summary>Fills unbound cells from CustomUnboundColumnData and colours the row per RowStyle.</summary>
        Private Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return

            Dim column As GridColumn = TryCast(Me.Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            If column IsNot Nothing AndAlso column.IsUnbound Then
                e.Value = RaiseUnboundData(column, e.RowIndex, Nothing)
                ' Mono paints an error image for an empty image cell, so a blank image stands in.
                If e.Value Is Nothing AndAlso TypeOf Me.Grid.Columns(e.ColumnIndex) Is DataGridViewImageColumn Then e.Value = NoImage
            End If

            Dim style As New RowStyleEventArgs(e.RowIndex)
            RaiseEvent RowStyle(Me, style)
            If Not style.Appearance.BackColor.IsEmpty Then
                e.CellStyle.BackColor = style.Appearance.BackColor
                If style.HighPriority Then
                    e.CellStyle.SelectionBackColor = style.Appearance.BackColor
                    e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                End If
            End If
            If Not style.Appearance.ForeColor.IsEmpty Then
                e.CellStyle.ForeColor = style.Appearance.ForeColor
                If style.HighPriority Then e.CellStyle.SelectionForeColor = style.Appearance.ForeColor
            End If
        End Sub

        Private Sub Grid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.RowIndex < 0 Then Return
            If Me.FocusedRowHandle <> e.RowIndex Then Me.FocusedRowHandle = e.RowIndex
            RaiseEvent RowClick(Me, New RowClickEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta, e.RowIndex))
        End Sub

        Private Sub Appearance_Changed(sender As Object, e As EventArgs)
            LayoutChanged()
        End Sub
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property HeaderPanel As New AppearanceObject
    End Class

    ''' <summary>Editable False makes the grid read-only; read when the grid lays out.</summary>
    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
    End Class

    ''' <summary>
    ''' ColumnAutoWidth stretches the columns to the grid's width and ColumnHeaderAutoHeight
    ''' sizes the header row to its text; read when the grid lays out.
    ''' </summary>
    Public Class GridOptionsView
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ColumnHeaderAutoHeight As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowGroupPanel As Boolean = True
    End Class

    Public Class GridOptionsFind
        Public Property AllowFindPanel As Boolean = True
        Public Property FindPanelLocation As GridFindPanelLocation = GridFindPanelLocation.Default
    End Class

    Public Class GridOptionsMenu
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class GridOptionsEditForm
        Public Property PopupEditFormWidth As Integer
    End Class

    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    ''' <summary>Lets a handler colour the row at RowHandle; HighPriority puts the colour over the selection's.</summary>
    Public Class RowStyleEventArgs
        Inherits EventArgs

        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property HighPriority As Boolean
    End Class

    Public Delegate Sub RowClickEventHandler(sender As Object, e As RowClickEventArgs)

    Public Class RowClickEventArgs
        Inherits MouseEventArgs

        Public Sub New(button As MouseButtons, clicks As Integer, x As Integer, y As Integer, delta As Integer, rowHandle As Integer)
            MyBase.New(button, clicks, x, y, delta)
            Me.RowHandle = rowHandle
        End Sub

        Public ReadOnly Property RowHandle As Integer
    End Class

End Namespace
