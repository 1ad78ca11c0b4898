' Stand-in for the DevExpress XtraGrid GridColumn and its collection, which no registry serves:
' each visible column becomes one DataGridView column when the view lays out.
Imports System.Collections.ObjectModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Columns

    ''' <summary>
    ''' A column of the view. Settings that can change after the column is added (visibility,
    ''' width, unbound type, editor, appearance fonts) lay the grid out again.
    ''' </summary>
    Public Class GridColumn
        Private mVisible As Boolean
        Private mVisibleIndex As Integer = -1
        Private mWidth As Integer = 75
        Private mUnboundType As UnboundColumnType = UnboundColumnType.Bound
        Private mColumnEdit As RepositoryItem

        Public Sub New()
            AddHandler Me.AppearanceCell.Changed, AddressOf Appearance_Changed
            AddHandler Me.AppearanceHeader.Changed, AddressOf Appearance_Changed
        End Sub

        Friend Property View As GridView
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Name As String = ""
        Public Property MinWidth As Integer = 20
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public ReadOnly Property AppearanceHeader As New AppearanceObject

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                If value AndAlso mVisibleIndex < 0 Then mVisibleIndex = If(Me.View Is Nothing, 0, Me.View.Columns.NextVisibleIndex())
                OnChanged()
            End Set
        End Property

        ''' <summary>Place among the visible columns; -1 when hidden, and setting -1 hides the column.</summary>
        Public Property VisibleIndex As Integer
            Get
                Return If(mVisible, mVisibleIndex, -1)
            End Get
            Set(value As Integer)
                mVisibleIndex = value
                mVisible = value >= 0
                OnChanged()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(value As Integer)
                mWidth = value
                OnChanged()
            End Set
        End Property

        Public Property UnboundType As UnboundColumnType
            Get
                Return mUnboundType
            End Get
            Set(value As UnboundColumnType)
                mUnboundType = value
                OnChanged()
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return mColumnEdit
            End Get
            Set(value As RepositoryItem)
                mColumnEdit = value
                OnChanged()
            End Set
        End Property

        Friend ReadOnly Property IsUnbound As Boolean
            Get
                Return mUnboundType <> UnboundColumnType.Bound
            End Get
        End Property

        Private Sub Appearance_Changed(sender As Object, e As EventArgs)
            OnChanged()
        End Sub

        Private Sub OnChanged()
            If Me.View IsNot Nothing Then Me.View.LayoutChanged()
        End Sub

        ''' <summary>
        ''' The DataGridView column showing this column: an image column for a picture editor,
        ''' else a text column; bound columns read FieldName, unbound ones get their values from
        ''' the view's CustomUnboundColumnData.
        ''' </summary>
        Friend Function CreateGridViewColumn(headerFont As Font) As DataGridViewColumn
            Dim result As DataGridViewColumn
            Dim picture As RepositoryItemPictureEdit = TryCast(mColumnEdit, RepositoryItemPictureEdit)

            If picture IsNot Nothing Then
                Dim imageColumn As New DataGridViewImageColumn
                Select Case picture.SizeMode
                    Case DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
                        imageColumn.ImageLayout = DataGridViewImageCellLayout.Normal
                    Case DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
                        imageColumn.ImageLayout = DataGridViewImageCellLayout.Stretch
                    Case Else
                        imageColumn.ImageLayout = DataGridViewImageCellLayout.Zoom
                End Select
                imageColumn.DefaultCellStyle.NullValue = Nothing
                result = imageColumn
            Else
                result = New DataGridViewTextBoxColumn
            End If

            If Not Me.IsUnbound Then result.DataPropertyName = Me.FieldName
            result.Name = If(Me.Name <> "", Me.Name, Me.FieldName)
            result.HeaderText = If(Me.Caption <> "", Me.Caption, Me.FieldName)
            result.MinimumWidth = Math.Max(2, Me.MinWidth)
            result.Width = Math.Max(mWidth, result.MinimumWidth)
            ' Each column is made NotSortable, so a header click never reorders the rows, unlike
            ' DevExpress, where a GridColumn sorts on a header click by default.
            result.SortMode = DataGridViewColumnSortMode.NotSortable
            result.Tag = Me

            Dim cellFont As Font = Me.AppearanceCell.GetFont(Nothing)
            If cellFont IsNot Nothing Then result.DefaultCellStyle.Font = cellFont
            Select Case Me.AppearanceCell.TextOptions.HAlignment
                Case HorzAlignment.Near
                    result.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case HorzAlignment.Center
                    result.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case HorzAlignment.Far
                    result.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End Select

            Dim ownHeaderFont As Font = Me.AppearanceHeader.GetFont(headerFont)
            If ownHeaderFont IsNot Nothing Then result.HeaderCell.Style.Font = ownHeaderFont

            Return result
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Private ReadOnly mView As GridView

        Friend Sub New(view As GridView)
            mView = view
        End Sub

        Public Sub AddRange(columns As GridColumn())
            For Each column As GridColumn In columns
                Add(column)
            Next
        End Sub

        ''' <summary>Adds a column for fieldName, shown after the visible columns.</summary>
        Public Function AddVisible(fieldName As String) As GridColumn
            Dim column As New GridColumn
            column.FieldName = fieldName
            column.VisibleIndex = NextVisibleIndex()
            Add(column)
            Return column
        End Function

        Friend Function ColumnByFieldName(fieldName As String) As GridColumn
            For Each column As GridColumn In Me
                If String.Equals(column.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return column
            Next
            Return Nothing
        End Function

        Friend Function NextVisibleIndex() As Integer
            Dim result As Integer = 0
            For Each column As GridColumn In Me
                If column.VisibleIndex >= result Then result = column.VisibleIndex + 1
            Next
            Return result
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.View = mView
            MyBase.InsertItem(index, item)
            mView.LayoutChanged()
        End Sub
    End Class

End Namespace
