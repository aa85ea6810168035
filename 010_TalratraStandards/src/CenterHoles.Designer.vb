'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("CenterHoles")>  _
Partial Public Class CenterHoles
    Inherits Global.System.Data.DataSet

    Private tableCenterHoleShapeB As CenterHoleShapeBDataTable

    Private tableCenterHoleShapeD As CenterHoleShapeDDataTable

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Public ReadOnly Property CenterHoleShapeB() As CenterHoleShapeBDataTable
        Get
            Return Me.tableCenterHoleShapeB
        End Get
    End Property

    Public ReadOnly Property CenterHoleShapeD() As CenterHoleShapeDDataTable
        Get
            Return Me.tableCenterHoleShapeD
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "CenterHoles"
        Me.Prefix = ""
        Me.EnforceConstraints = true
        Me.tableCenterHoleShapeB = New CenterHoleShapeBDataTable()
        MyBase.Tables.Add(Me.tableCenterHoleShapeB)
        Me.tableCenterHoleShapeD = New CenterHoleShapeDDataTable()
        MyBase.Tables.Add(Me.tableCenterHoleShapeD)
    End Sub

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class CenterHoleShapeBDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnName As Global.System.Data.DataColumn

        Private columnPilotDiameter As Global.System.Data.DataColumn

        Private columnCountersinkDiameter As Global.System.Data.DataColumn

        Private columnProtectiveCountersinkDiameter As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "CenterHoleShapeB"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property

        Public ReadOnly Property PilotDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPilotDiameter
            End Get
        End Property

        Public ReadOnly Property CountersinkDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersinkDiameter
            End Get
        End Property

        Public ReadOnly Property ProtectiveCountersinkDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProtectiveCountersinkDiameter
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnName)
            Me.columnPilotDiameter = New Global.System.Data.DataColumn("PilotDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnPilotDiameter)
            Me.columnCountersinkDiameter = New Global.System.Data.DataColumn("CountersinkDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnCountersinkDiameter)
            Me.columnProtectiveCountersinkDiameter = New Global.System.Data.DataColumn("ProtectiveCountersinkDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnProtectiveCountersinkDiameter)
            Me.columnName.AllowDBNull = false
            Me.columnPilotDiameter.AllowDBNull = false
            Me.columnCountersinkDiameter.AllowDBNull = false
            Me.columnProtectiveCountersinkDiameter.AllowDBNull = false
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CenterHoleShapeBRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CenterHoleShapeBRow)
        End Function
    End Class

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class CenterHoleShapeDDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnName As Global.System.Data.DataColumn

        Private columnThread As Global.System.Data.DataColumn

        Private columnCoreDrillDiameter As Global.System.Data.DataColumn

        Private columnCountersinkDiameter As Global.System.Data.DataColumn

        Private columnThreadDepth As Global.System.Data.DataColumn

        Private columnCoreDrillDepth As Global.System.Data.DataColumn

        Private columnShaftDiameterFrom As Global.System.Data.DataColumn

        Private columnShaftDiameterTo As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "CenterHoleShapeD"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property

        Public ReadOnly Property ThreadColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThread
            End Get
        End Property

        Public ReadOnly Property CoreDrillDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCoreDrillDiameter
            End Get
        End Property

        Public ReadOnly Property CountersinkDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersinkDiameter
            End Get
        End Property

        Public ReadOnly Property ThreadDepthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepth
            End Get
        End Property

        Public ReadOnly Property CoreDrillDepthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCoreDrillDepth
            End Get
        End Property

        Public ReadOnly Property ShaftDiameterFromColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShaftDiameterFrom
            End Get
        End Property

        Public ReadOnly Property ShaftDiameterToColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShaftDiameterTo
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnName)
            Me.columnThread = New Global.System.Data.DataColumn("Thread", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnThread)
            Me.columnCoreDrillDiameter = New Global.System.Data.DataColumn("CoreDrillDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnCoreDrillDiameter)
            Me.columnCountersinkDiameter = New Global.System.Data.DataColumn("CountersinkDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnCountersinkDiameter)
            Me.columnThreadDepth = New Global.System.Data.DataColumn("ThreadDepth", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnThreadDepth)
            Me.columnCoreDrillDepth = New Global.System.Data.DataColumn("CoreDrillDepth", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnCoreDrillDepth)
            Me.columnShaftDiameterFrom = New Global.System.Data.DataColumn("ShaftDiameterFrom", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnShaftDiameterFrom)
            Me.columnShaftDiameterTo = New Global.System.Data.DataColumn("ShaftDiameterTo", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnShaftDiameterTo)
            Me.columnName.AllowDBNull = false
            Me.columnThread.AllowDBNull = false
            Me.columnCoreDrillDiameter.AllowDBNull = false
            Me.columnCountersinkDiameter.AllowDBNull = false
            Me.columnThreadDepth.AllowDBNull = false
            Me.columnCoreDrillDepth.AllowDBNull = false
            Me.columnShaftDiameterFrom.AllowDBNull = false
            Me.columnShaftDiameterTo.AllowDBNull = false
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CenterHoleShapeDRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CenterHoleShapeDRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class CenterHoleShapeBRow
        Inherits Global.System.Data.DataRow

        Private tableCenterHoleShapeB As CenterHoleShapeBDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCenterHoleShapeB = CType(Me.Table,CenterHoleShapeBDataTable)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return CType(Me(Me.tableCenterHoleShapeB.NameColumn),String)
            End Get
        End Property

        Public ReadOnly Property PilotDiameter() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeB.PilotDiameterColumn),Double)
            End Get
        End Property

        Public ReadOnly Property CountersinkDiameter() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeB.CountersinkDiameterColumn),Double)
            End Get
        End Property

        Public ReadOnly Property ProtectiveCountersinkDiameter() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeB.ProtectiveCountersinkDiameterColumn),Double)
            End Get
        End Property
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class CenterHoleShapeDRow
        Inherits Global.System.Data.DataRow

        Private tableCenterHoleShapeD As CenterHoleShapeDDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCenterHoleShapeD = CType(Me.Table,CenterHoleShapeDDataTable)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.NameColumn),String)
            End Get
        End Property

        Public ReadOnly Property Thread() As String
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.ThreadColumn),String)
            End Get
        End Property

        Public ReadOnly Property CoreDrillDiameter() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.CoreDrillDiameterColumn),Double)
            End Get
        End Property

        Public ReadOnly Property CountersinkDiameter() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.CountersinkDiameterColumn),Double)
            End Get
        End Property

        Public ReadOnly Property ThreadDepth() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.ThreadDepthColumn),Double)
            End Get
        End Property

        Public ReadOnly Property CoreDrillDepth() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.CoreDrillDepthColumn),Double)
            End Get
        End Property

        Public ReadOnly Property ShaftDiameterFrom() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.ShaftDiameterFromColumn),Double)
            End Get
        End Property

        Public ReadOnly Property ShaftDiameterTo() As Double
            Get
                Return CType(Me(Me.tableCenterHoleShapeD.ShaftDiameterToColumn),Double)
            End Get
        End Property
    End Class
End Class
