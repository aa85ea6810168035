'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("MetricThreads")>  _
Partial Public Class MetricThreads
    Inherits Global.System.Data.DataSet

    Private tableThreads As ThreadsDataTable

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Public ReadOnly Property Threads() As ThreadsDataTable
        Get
            Return Me.tableThreads
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "MetricThreads"
        Me.Prefix = ""
        Me.EnforceConstraints = true
        Me.tableThreads = New ThreadsDataTable()
        MyBase.Tables.Add(Me.tableThreads)
    End Sub

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ThreadsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnName As Global.System.Data.DataColumn

        Private columnNominalDiameter As Global.System.Data.DataColumn

        Private columnCenterholeDiameter As Global.System.Data.DataColumn

        Private columnPitch As Global.System.Data.DataColumn

        Private columnThreadExpire_Standard As Global.System.Data.DataColumn

        Private columnThreadExpire_Short As Global.System.Data.DataColumn

        Private columnThreadExpire_Long As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "Threads"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property

        Public ReadOnly Property NominalDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNominalDiameter
            End Get
        End Property

        Public ReadOnly Property CenterholeDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterholeDiameter
            End Get
        End Property

        Public ReadOnly Property PitchColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPitch
            End Get
        End Property

        Public ReadOnly Property ThreadExpire_StandardColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadExpire_Standard
            End Get
        End Property

        Public ReadOnly Property ThreadExpire_ShortColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadExpire_Short
            End Get
        End Property

        Public ReadOnly Property ThreadExpire_LongColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadExpire_Long
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnName)
            Me.columnNominalDiameter = New Global.System.Data.DataColumn("NominalDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnNominalDiameter)
            Me.columnCenterholeDiameter = New Global.System.Data.DataColumn("CenterholeDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnCenterholeDiameter)
            Me.columnPitch = New Global.System.Data.DataColumn("Pitch", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnPitch)
            Me.columnThreadExpire_Standard = New Global.System.Data.DataColumn("ThreadExpire_Standard", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnThreadExpire_Standard)
            Me.columnThreadExpire_Short = New Global.System.Data.DataColumn("ThreadExpire_Short", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnThreadExpire_Short)
            Me.columnThreadExpire_Long = New Global.System.Data.DataColumn("ThreadExpire_Long", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnThreadExpire_Long)
            Me.columnName.AllowDBNull = false
            Me.columnNominalDiameter.AllowDBNull = false
            Me.columnCenterholeDiameter.AllowDBNull = false
            Me.columnPitch.AllowDBNull = false
            Me.columnThreadExpire_Standard.AllowDBNull = false
            Me.columnThreadExpire_Short.AllowDBNull = false
            Me.columnThreadExpire_Long.AllowDBNull = false
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ThreadsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ThreadsRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ThreadsRow
        Inherits Global.System.Data.DataRow

        Private tableThreads As ThreadsDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableThreads = CType(Me.Table,ThreadsDataTable)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return CType(Me(Me.tableThreads.NameColumn),String)
            End Get
        End Property

        Public ReadOnly Property NominalDiameter() As Double
            Get
                Return CType(Me(Me.tableThreads.NominalDiameterColumn),Double)
            End Get
        End Property

        Public ReadOnly Property CenterholeDiameter() As Double
            Get
                Return CType(Me(Me.tableThreads.CenterholeDiameterColumn),Double)
            End Get
        End Property

        Public ReadOnly Property Pitch() As Double
            Get
                Return CType(Me(Me.tableThreads.PitchColumn),Double)
            End Get
        End Property

        Public ReadOnly Property ThreadExpire_Standard() As Double
            Get
                Return CType(Me(Me.tableThreads.ThreadExpire_StandardColumn),Double)
            End Get
        End Property

        Public ReadOnly Property ThreadExpire_Short() As Double
            Get
                Return CType(Me(Me.tableThreads.ThreadExpire_ShortColumn),Double)
            End Get
        End Property

        Public ReadOnly Property ThreadExpire_Long() As Double
            Get
                Return CType(Me(Me.tableThreads.ThreadExpire_LongColumn),Double)
            End Get
        End Property
    End Class
End Class
