'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("BaseTolerances")>  _
Partial Public Class BaseTolerances
    Inherits Global.System.Data.DataSet

    Private tableTolerances As TolerancesDataTable

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Public ReadOnly Property Tolerances() As TolerancesDataTable
        Get
            Return Me.tableTolerances
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "BaseTolerances"
        Me.Prefix = ""
        Me.EnforceConstraints = true
        Me.tableTolerances = New TolerancesDataTable()
        MyBase.Tables.Add(Me.tableTolerances)
    End Sub

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TolerancesDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnIT As Global.System.Data.DataColumn

        Private columnLowerBound As Global.System.Data.DataColumn

        Private columnUpperBound As Global.System.Data.DataColumn

        Private columnBaseTolerance As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "Tolerances"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property BaseToleranceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaseTolerance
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
            Me.columnBaseTolerance = New Global.System.Data.DataColumn("BaseTolerance", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnBaseTolerance)
            Me.columnBaseTolerance.AllowDBNull = false
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TolerancesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TolerancesRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TolerancesRow
        Inherits Global.System.Data.DataRow

        Private tableTolerances As TolerancesDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTolerances = CType(Me.Table,TolerancesDataTable)
        End Sub

        Public ReadOnly Property BaseTolerance() As Double
            Get
                Return CType(Me(Me.tableTolerances.BaseToleranceColumn),Double)
            End Get
        End Property
    End Class
End Class
