''' <summary>
''' The typed DataSet behind the tag grid: table TagData, one row per listed tag, keyed by its EPC.
''' </summary>
<System.ComponentModel.DesignerCategory("code")>
Partial Public Class dsTagData
    Inherits DataSet

    ''' <summary>
    ''' The only table of the DataSet. It is created once in the constructor and returned as is by
    ''' TagData, so every caller works on the same instance.
    ''' </summary>
    Private ReadOnly tableTagData As TagDataDataTable

    Public Sub New()
        Me.DataSetName = "dsTagData"
        Me.tableTagData = New TagDataDataTable
        ' The table is registered in Tables under its name "TagData", so a binding can name it as
        ' a data member.
        Me.Tables.Add(Me.tableTagData)
    End Sub

    Public ReadOnly Property TagData As TagDataDataTable
        Get
            Return Me.tableTagData
        End Get
    End Property

    Public Class TagDataDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("TagData")
            Me.Columns.Add("Id", GetType(String))
            Me.Columns.Add("JobNbr", GetType(String))
            Me.Columns.Add("Assembly", GetType(String))
            Me.Columns.Add("Component", GetType(String))
            Me.Columns.Add("Type", GetType(String))
            ' Height, Width, ScannedSuccess and Expected are typed columns. The row properties
            ' below convert with CDec and CBool, and CStr for the string columns, so a cell still
            ' holding DBNull throws InvalidCastException when read through its property.
            Me.Columns.Add("Height", GetType(Decimal))
            Me.Columns.Add("Width", GetType(Decimal))
            Me.Columns.Add("ScannedSuccess", GetType(Boolean))
            Me.Columns.Add("TID", GetType(String))
            Me.Columns.Add("Expected", GetType(Boolean))
            ' Making Id the primary key makes the column unique and non-null. Adding a second row
            ' with an existing Id, or one with no Id, throws when the row is added.
            Me.PrimaryKey = New DataColumn() {Me.Columns("Id")}
        End Sub

        Public Function NewTagDataRow() As TagDataRow
            ' The cast holds because NewRow creates its rows through NewRowFromBuilder below. The
            ' row stays detached from the table until AddTagDataRow adds it.
            Return CType(Me.NewRow(), TagDataRow)
        End Function

        Public Sub AddTagDataRow(row As TagDataRow)
            ' The key constraint is checked here, not when the properties are set, so a duplicate
            ' Id fails at this call.
            Me.Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            ' DataTable creates every one of its rows through this override, including rows loaded
            ' or merged in. That is why a row of this table can always be cast to TagDataRow.
            Return New TagDataRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            ' DataTable uses this type when it builds arrays of its rows, for example in Select,
            ' so those arrays hold TagDataRow.
            Return GetType(TagDataRow)
        End Function
    End Class

    Public Class TagDataRow
        Inherits DataRow

        ''' <summary>
        ''' The constructor is Friend, so outside code gets rows only from NewTagDataRow.
        ''' </summary>
        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Id As String
            Get
                Return CStr(Me("Id"))
            End Get
            Set(value As String)
                Me("Id") = value
            End Set
        End Property

        Public Property JobNbr As String
            Get
                Return CStr(Me("JobNbr"))
            End Get
            Set(value As String)
                Me("JobNbr") = value
            End Set
        End Property

        ''' <summary>
        ''' The property is named _Assembly but reads and writes the column named "Assembly".
        ''' </summary>
        Public Property _Assembly As String
            Get
                Return CStr(Me("Assembly"))
            End Get
            Set(value As String)
                Me("Assembly") = value
            End Set
        End Property

        Public Property Component As String
            Get
                Return CStr(Me("Component"))
            End Get
            Set(value As String)
                Me("Component") = value
            End Set
        End Property

        Public Property Type As String
            Get
                Return CStr(Me("Type"))
            End Get
            Set(value As String)
                Me("Type") = value
            End Set
        End Property

        Public Property TID As String
            Get
                Return CStr(Me("TID"))
            End Get
            Set(value As String)
                Me("TID") = value
            End Set
        End Property

        Public Property Height As Decimal
            Get
                Return CDec(Me("Height"))
            End Get
            Set(value As Decimal)
                Me("Height") = value
            End Set
        End Property

        Public Property Width As Decimal
            Get
                Return CDec(Me("Width"))
            End Get
            Set(value As Decimal)
                Me("Width") = value
            End Set
        End Property

        Public Property ScannedSuccess As Boolean
            Get
                Return CBool(Me("ScannedSuccess"))
            End Get
            Set(value As Boolean)
                Me("ScannedSuccess") = value
            End Set
        End Property

        Public Property Expected As Boolean
            Get
                Return CBool(Me("Expected"))
            End Get
            Set(value As Boolean)
                Me("Expected") = value
            End Set
        End Property
    End Class

End Class
