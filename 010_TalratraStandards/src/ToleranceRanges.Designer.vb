'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("ToleranceRanges")>  _
Partial Public Class ToleranceRanges
    Inherits Global.System.Data.DataSet

    Private tableRanges As RangesDataTable

    Private tableDeltas As DeltasDataTable

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Public ReadOnly Property Ranges() As RangesDataTable
        Get
            Return Me.tableRanges
        End Get
    End Property

    Public ReadOnly Property Deltas() As DeltasDataTable
        Get
            Return Me.tableDeltas
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "ToleranceRanges"
        Me.Prefix = ""
        Me.EnforceConstraints = true
        Me.tableRanges = New RangesDataTable()
        MyBase.Tables.Add(Me.tableRanges)
        Me.tableDeltas = New DeltasDataTable()
        MyBase.Tables.Add(Me.tableDeltas)
    End Sub

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class RangesDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnRangeName As Global.System.Data.DataColumn

        Private columnLowerBound As Global.System.Data.DataColumn

        Private columnUpperBound As Global.System.Data.DataColumn

        Private columnValidIT As Global.System.Data.DataColumn

        Private columnDelta As Global.System.Data.DataColumn

        Private columnIsLowerValue As Global.System.Data.DataColumn

        Private columnValue As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "Ranges"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property RangeNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRangeName
            End Get
        End Property

        Public ReadOnly Property DeltaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDelta
            End Get
        End Property

        Public ReadOnly Property IsLowerValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsLowerValue
            End Get
        End Property

        Public ReadOnly Property ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValue
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.columnRangeName = New Global.System.Data.DataColumn("RangeName", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnRangeName)
            Me.columnLowerBound = New Global.System.Data.DataColumn("LowerBound", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnLowerBound)
            Me.columnUpperBound = New Global.System.Data.DataColumn("UpperBound", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnUpperBound)
            Me.columnValidIT = New Global.System.Data.DataColumn("ValidIT", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnValidIT)
            Me.columnDelta = New Global.System.Data.DataColumn("Delta", GetType(Boolean), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnDelta)
            Me.columnIsLowerValue = New Global.System.Data.DataColumn("IsLowerValue", GetType(Boolean), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnIsLowerValue)
            Me.columnValue = New Global.System.Data.DataColumn("Value", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnValue)
            Me.columnRangeName.AllowDBNull = false
            Me.columnValidIT.AllowDBNull = false
            Me.columnDelta.AllowDBNull = false
            Me.columnIsLowerValue.AllowDBNull = false
            Me.columnValue.AllowDBNull = false
            Me.columnValidIT.DefaultValue = CType("IT0,IT1,IT2,IT3,IT4,IT5,IT6,IT7,IT8,IT9,IT10,IT11,IT12,IT13,IT14,IT15,IT16,IT17,IT18",String)
            Me.columnDelta.DefaultValue = CType(false,Boolean)
            Me.columnIsLowerValue.DefaultValue = CType(false,Boolean)
        End Sub

        Public Function NewRangesRow() As RangesRow
            Return CType(Me.NewRow,RangesRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RangesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RangesRow)
        End Function
    End Class

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class DeltasDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnIT As Global.System.Data.DataColumn

        Private columnLowerBound As Global.System.Data.DataColumn

        Private columnUpperBound As Global.System.Data.DataColumn

        Private columnValue As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "Deltas"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValue
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.columnIT = New Global.System.Data.DataColumn("IT", GetType(Integer), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnIT)
            Me.columnLowerBound = New Global.System.Data.DataColumn("LowerBound", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnLowerBound)
            Me.columnUpperBound = New Global.System.Data.DataColumn("UpperBound", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnUpperBound)
            Me.columnValue = New Global.System.Data.DataColumn("Value", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnValue)
            Me.columnValue.AllowDBNull = false
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DeltasRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DeltasRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class RangesRow
        Inherits Global.System.Data.DataRow

        Private tableRanges As RangesDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRanges = CType(Me.Table,RangesDataTable)
        End Sub

        Public ReadOnly Property RangeName() As String
            Get
                Return CType(Me(Me.tableRanges.RangeNameColumn),String)
            End Get
        End Property

        Public ReadOnly Property Delta() As Boolean
            Get
                Return CType(Me(Me.tableRanges.DeltaColumn),Boolean)
            End Get
        End Property

        Public Property IsLowerValue() As Boolean
            Get
                Return CType(Me(Me.tableRanges.IsLowerValueColumn),Boolean)
            End Get
            Set
                Me(Me.tableRanges.IsLowerValueColumn) = value
            End Set
        End Property

        Public Property Value() As Double
            Get
                Return CType(Me(Me.tableRanges.ValueColumn),Double)
            End Get
            Set
                Me(Me.tableRanges.ValueColumn) = value
            End Set
        End Property
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DeltasRow
        Inherits Global.System.Data.DataRow

        Private tableDeltas As DeltasDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDeltas = CType(Me.Table,DeltasDataTable)
        End Sub

        Public ReadOnly Property Value() As Double
            Get
                Return CType(Me(Me.tableDeltas.ValueColumn),Double)
            End Get
        End Property
    End Class
End Class
