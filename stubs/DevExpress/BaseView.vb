' Stand-in for the DevExpress XtraGrid BaseView and its unbound-data event types, which no
' registry serves: the link between a view and the GridControl that shows it.

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum ScrollVisibility
        Never
        Always
        Auto
    End Enum

    Public Class BaseView
        Implements ISupportInitialize

        Private mGridControl As GridControl
        Private mInitializing As Boolean

        Public Property Name As String = ""

        ''' <summary>The control showing this view; setting it hooks the view to its grid's events.</summary>
        Public Property GridControl As GridControl
            Get
                Return mGridControl
            End Get
            Set(value As GridControl)
                If value Is mGridControl Then Return
                If mGridControl IsNot Nothing Then Detach(mGridControl.Grid)
                mGridControl = value
                If value IsNot Nothing Then Attach(value.Grid)
            End Set
        End Property

        Friend Overridable Sub Attach(grid As DataGridView)
        End Sub

        Friend Overridable Sub Detach(grid As DataGridView)
        End Sub

        Friend Overridable Sub BuildColumns(grid As DataGridView)
        End Sub

        ''' <summary>Rebuilds the grid's columns after a setting of the view or a column changed.</summary>
        Friend Sub LayoutChanged()
            If mInitializing OrElse mGridControl Is Nothing OrElse mGridControl.MainView IsNot Me Then Return
            mGridControl.Rebuild()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            LayoutChanged()
        End Sub
    End Class

    Public Delegate Sub CustomColumnDataEventHandler(sender As Object, e As CustomColumnDataEventArgs)

    ''' <summary>
    ''' Asks for or hands over the value of an unbound column in the row at ListSourceRowIndex of
    ''' the bound list.
    ''' </summary>
    Public Class CustomColumnDataEventArgs
        Inherits EventArgs

        Public Sub New(column As DevExpress.XtraGrid.Columns.GridColumn, listSourceRowIndex As Integer, value As Object)
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public Property Value As Object
    End Class

End Namespace
