' Stand-in for the DevExpress XtraGrid GridControl, which no registry serves and which would not
' run under Mono: built on a WinForms DataGridView.
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid

    ''' <summary>
    ''' Hosts a DataGridView bound to DataSource and DataMember. Its MainView supplies the
    ''' columns and handles the grid's events.
    ''' </summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = Integer.MinValue

        Private ReadOnly mGrid As New DataGridView
        Private mDataSource As Object
        Private mDataMember As String = ""
        Private mMainView As BaseView
        Private mInitializing As Boolean

        Public Sub New()
            mGrid.Dock = DockStyle.Fill
            mGrid.AutoGenerateColumns = False
            mGrid.AllowUserToAddRows = False
            mGrid.AllowUserToDeleteRows = False
            mGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            mGrid.MultiSelect = False
            mGrid.RowHeadersVisible = False
            AddHandler mGrid.DataError, AddressOf Grid_DataError
            Me.Controls.Add(mGrid)
        End Sub

        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public ReadOnly Property EmbeddedNavigator As New GridControlNavigator

        Public Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(value As Object)
                If value Is mDataSource Then Return
                mDataSource = value
                Rebuild()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return mDataMember
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = mDataMember Then Return
                mDataMember = value
                Rebuild()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return mMainView
            End Get
            Set(value As BaseView)
                mMainView = value
                If value IsNot Nothing Then
                    If Not Me.ViewCollection.Contains(value) Then Me.ViewCollection.Add(value)
                    value.GridControl = Me
                End If
                Rebuild()
            End Set
        End Property

        Friend ReadOnly Property Grid As DataGridView
            Get
                Return mGrid
            End Get
        End Property

        ''' <summary>
        ''' The bound list whose indexes are the row handles: the list of the currency manager
        ''' the DataGridView uses, or the list DataSource and DataMember name when the control
        ''' has no BindingContext yet.
        ''' </summary>
        Friend Function GetList() As IList
            If mDataSource Is Nothing Then Return Nothing
            If Me.BindingContext IsNot Nothing Then
                Return CType(Me.BindingContext(mDataSource, mDataMember), CurrencyManager).List
            End If
            Return TryCast(ListBindingHelper.GetList(mDataSource, mDataMember), IList)
        End Function

        ''' <summary>
        ''' Builds the columns from MainView and binds the DataGridView again. DataSource goes
        ''' before DataMember: Mono's DataGridView clears DataMember when DataSource is set.
        ''' </summary>
        Friend Sub Rebuild()
            If mInitializing Then Return
            mGrid.DataSource = Nothing
            mGrid.DataMember = ""
            mGrid.Columns.Clear()
            If mMainView IsNot Nothing Then mMainView.BuildColumns(mGrid)
            Try
                ListBindingHelper.GetList(mDataSource, mDataMember)
            Catch ex As ArgumentException
                ' Mono cannot resolve a member through a BindingSource over a DataSet (the
                ' designer's binding); the grid stays unbound until a source it can resolve.
                Return
            End Try
            mGrid.DataSource = mDataSource
            mGrid.DataMember = mDataMember
        End Sub

        Private Sub Grid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            Rebuild()
        End Sub
    End Class

    ''' <summary>The record navigator under the grid; only its Margin is held.</summary>
    Public Class GridControlNavigator
        Public Property Margin As Padding
    End Class

End Namespace
