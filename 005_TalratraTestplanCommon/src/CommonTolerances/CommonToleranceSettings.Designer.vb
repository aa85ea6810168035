Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.CommonTolerances
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("CommonToleranceSettings")>  _
Partial Public Class CommonToleranceSettings
    Inherits Global.System.Data.DataSet
    
    Private tableToleranceClass As ToleranceClassDataTable
    
    Private tableToleranceSet As ToleranceSetDataTable
    
    Private tableClassToSet As ClassToSetDataTable
    
    Private tablePrecisionSetRow As PrecisionSetRowDataTable
    
    Private tableTableSetRow As TableSetRowDataTable
    
    Private relationToleranceClass_ClassToSet As Global.System.Data.DataRelation
    
    Private relationToleranceSet_ClassToSet As Global.System.Data.DataRelation
    
    Private relationToleranceSet_PrecisionSetRow As Global.System.Data.DataRelation
    
    Private relationToleranceSet_TableSetRow As Global.System.Data.DataRelation
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property ToleranceClass() As ToleranceClassDataTable
        Get
            Return Me.tableToleranceClass
        End Get
    End Property
    
    Public ReadOnly Property ToleranceSet() As ToleranceSetDataTable
        Get
            Return Me.tableToleranceSet
        End Get
    End Property
    
    Public ReadOnly Property ClassToSet() As ClassToSetDataTable
        Get
            Return Me.tableClassToSet
        End Get
    End Property
    
    Public ReadOnly Property PrecisionSetRow() As PrecisionSetRowDataTable
        Get
            Return Me.tablePrecisionSetRow
        End Get
    End Property
    
    Public ReadOnly Property TableSetRow() As TableSetRowDataTable
        Get
            Return Me.tableTableSetRow
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "CommonToleranceSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CommonToleranceSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableToleranceClass = New ToleranceClassDataTable()
        MyBase.Tables.Add(Me.tableToleranceClass)
        Me.tableToleranceSet = New ToleranceSetDataTable()
        MyBase.Tables.Add(Me.tableToleranceSet)
        Me.tableClassToSet = New ClassToSetDataTable()
        MyBase.Tables.Add(Me.tableClassToSet)
        Me.tablePrecisionSetRow = New PrecisionSetRowDataTable()
        MyBase.Tables.Add(Me.tablePrecisionSetRow)
        Me.tableTableSetRow = New TableSetRowDataTable()
        MyBase.Tables.Add(Me.tableTableSetRow)
        Me.relationToleranceClass_ClassToSet = New Global.System.Data.DataRelation("ToleranceClass_ClassToSet", New Global.System.Data.DataColumn() {Me.tableToleranceClass.IDColumn}, New Global.System.Data.DataColumn() {Me.tableClassToSet.ClassIDColumn}, false)
        Me.Relations.Add(Me.relationToleranceClass_ClassToSet)
        Me.relationToleranceSet_ClassToSet = New Global.System.Data.DataRelation("ToleranceSet_ClassToSet", New Global.System.Data.DataColumn() {Me.tableToleranceSet.IDColumn}, New Global.System.Data.DataColumn() {Me.tableClassToSet.SetIDColumn}, false)
        Me.Relations.Add(Me.relationToleranceSet_ClassToSet)
        Me.relationToleranceSet_PrecisionSetRow = New Global.System.Data.DataRelation("ToleranceSet_PrecisionSetRow", New Global.System.Data.DataColumn() {Me.tableToleranceSet.IDColumn}, New Global.System.Data.DataColumn() {Me.tablePrecisionSetRow.SetIDColumn}, false)
        Me.Relations.Add(Me.relationToleranceSet_PrecisionSetRow)
        Me.relationToleranceSet_TableSetRow = New Global.System.Data.DataRelation("ToleranceSet_TableSetRow", New Global.System.Data.DataColumn() {Me.tableToleranceSet.IDColumn}, New Global.System.Data.DataColumn() {Me.tableTableSetRow.SetIDColumn}, false)
        Me.Relations.Add(Me.relationToleranceSet_TableSetRow)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ToleranceClassDataTable
        Inherits Global.System.Data.TypedTableBase(Of ToleranceClassRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ToleranceClass"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public Overloads Sub AddToleranceClassRow(ByVal row As ToleranceClassRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Function FindByID(ByVal ID As Integer) As ToleranceClassRow
            Return CType(Me.Rows.Find(New Object() {ID}),ToleranceClassRow)
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ToleranceClassDataTable = CType(MyBase.Clone,ToleranceClassDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ToleranceClassDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnName = MyBase.Columns("Name")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AllowDBNull = false
            Me.columnID.Unique = true
        End Sub
        
        Public Function NewToleranceClassRow() As ToleranceClassRow
            Return CType(Me.NewRow,ToleranceClassRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ToleranceClassRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ToleranceClassRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ToleranceSetDataTable
        Inherits Global.System.Data.TypedTableBase(Of ToleranceSetRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnDimensionClass As Global.System.Data.DataColumn
        
        Private columnSetType As Global.System.Data.DataColumn
        
        Private columnUnit As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ToleranceSet"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property DimensionClassColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDimensionClass
            End Get
        End Property
        
        Public ReadOnly Property SetTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSetType
            End Get
        End Property
        
        Public ReadOnly Property UnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUnit
            End Get
        End Property
        
        Public Overloads Sub AddToleranceSetRow(ByVal row As ToleranceSetRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Function FindByID(ByVal ID As Integer) As ToleranceSetRow
            Return CType(Me.Rows.Find(New Object() {ID}),ToleranceSetRow)
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ToleranceSetDataTable = CType(MyBase.Clone,ToleranceSetDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ToleranceSetDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnName = MyBase.Columns("Name")
            Me.columnDimensionClass = MyBase.Columns("DimensionClass")
            Me.columnSetType = MyBase.Columns("SetType")
            Me.columnUnit = MyBase.Columns("Unit")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnDimensionClass = New Global.System.Data.DataColumn("DimensionClass", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDimensionClass)
            Me.columnSetType = New Global.System.Data.DataColumn("SetType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSetType)
            Me.columnUnit = New Global.System.Data.DataColumn("Unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnit)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AllowDBNull = false
            Me.columnID.Unique = true
        End Sub
        
        Public Function NewToleranceSetRow() As ToleranceSetRow
            Return CType(Me.NewRow,ToleranceSetRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ToleranceSetRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ToleranceSetRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ClassToSetDataTable
        Inherits Global.System.Data.TypedTableBase(Of ClassToSetRow)
        
        Private columnClassID As Global.System.Data.DataColumn
        
        Private columnSetID As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ClassToSet"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property ClassIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnClassID
            End Get
        End Property
        
        Public ReadOnly Property SetIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSetID
            End Get
        End Property
        
        Public Overloads Sub AddClassToSetRow(ByVal row As ClassToSetRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ClassToSetDataTable = CType(MyBase.Clone,ClassToSetDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ClassToSetDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnClassID = MyBase.Columns("ClassID")
            Me.columnSetID = MyBase.Columns("SetID")
        End Sub
        
        Private Sub InitClass()
            Me.columnClassID = New Global.System.Data.DataColumn("ClassID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnClassID)
            Me.columnSetID = New Global.System.Data.DataColumn("SetID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSetID)
        End Sub
        
        Public Function NewClassToSetRow() As ClassToSetRow
            Return CType(Me.NewRow,ClassToSetRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ClassToSetRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ClassToSetRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class PrecisionSetRowDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrecisionSetRowRow)
        
        Private columnSetID As Global.System.Data.DataColumn
        
        Private columnPrecision As Global.System.Data.DataColumn
        
        Private columnDeviation As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "PrecisionSetRow"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property SetIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSetID
            End Get
        End Property
        
        Public ReadOnly Property PrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrecision
            End Get
        End Property
        
        Public ReadOnly Property DeviationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDeviation
            End Get
        End Property
        
        Public Overloads Sub AddPrecisionSetRowRow(ByVal row As PrecisionSetRowRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PrecisionSetRowDataTable = CType(MyBase.Clone,PrecisionSetRowDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PrecisionSetRowDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnSetID = MyBase.Columns("SetID")
            Me.columnPrecision = MyBase.Columns("Precision")
            Me.columnDeviation = MyBase.Columns("Deviation")
        End Sub
        
        Private Sub InitClass()
            Me.columnSetID = New Global.System.Data.DataColumn("SetID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSetID)
            Me.columnPrecision = New Global.System.Data.DataColumn("Precision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrecision)
            Me.columnDeviation = New Global.System.Data.DataColumn("Deviation", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeviation)
        End Sub
        
        Public Function NewPrecisionSetRowRow() As PrecisionSetRowRow
            Return CType(Me.NewRow,PrecisionSetRowRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PrecisionSetRowRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PrecisionSetRowRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TableSetRowDataTable
        Inherits Global.System.Data.TypedTableBase(Of TableSetRowRow)
        
        Private columnSetID As Global.System.Data.DataColumn
        
        Private columnMinValue As Global.System.Data.DataColumn
        
        Private columnMaxValue As Global.System.Data.DataColumn
        
        Private columnDeviation As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TableSetRow"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property SetIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSetID
            End Get
        End Property
        
        Public ReadOnly Property MinValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMinValue
            End Get
        End Property
        
        Public ReadOnly Property MaxValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaxValue
            End Get
        End Property
        
        Public ReadOnly Property DeviationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDeviation
            End Get
        End Property
        
        Public Overloads Sub AddTableSetRowRow(ByVal row As TableSetRowRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TableSetRowDataTable = CType(MyBase.Clone,TableSetRowDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TableSetRowDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnSetID = MyBase.Columns("SetID")
            Me.columnMinValue = MyBase.Columns("MinValue")
            Me.columnMaxValue = MyBase.Columns("MaxValue")
            Me.columnDeviation = MyBase.Columns("Deviation")
        End Sub
        
        Private Sub InitClass()
            Me.columnSetID = New Global.System.Data.DataColumn("SetID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSetID)
            Me.columnMinValue = New Global.System.Data.DataColumn("MinValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMinValue)
            Me.columnMaxValue = New Global.System.Data.DataColumn("MaxValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxValue)
            Me.columnDeviation = New Global.System.Data.DataColumn("Deviation", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeviation)
        End Sub
        
        Public Function NewTableSetRowRow() As TableSetRowRow
            Return CType(Me.NewRow,TableSetRowRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TableSetRowRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TableSetRowRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ToleranceClassRow
        Inherits Global.System.Data.DataRow
        
        Private tableToleranceClass As ToleranceClassDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableToleranceClass = CType(Me.Table,ToleranceClassDataTable)
        End Sub
        
        Public Property ID() As Integer
            Get
                Return CType(Me(Me.tableToleranceClass.IDColumn),Integer)
            End Get
            Set
                Me(Me.tableToleranceClass.IDColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableToleranceClass.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'ToleranceClass' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableToleranceClass.NameColumn) = value
            End Set
        End Property
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableToleranceClass.NameColumn)
        End Function
        
        Public Function GetClassToSetRows() As ClassToSetRow()
            If (Me.Table.ChildRelations("ToleranceClass_ClassToSet") Is Nothing) Then
                Return New ClassToSetRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("ToleranceClass_ClassToSet")),ClassToSetRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ToleranceSetRow
        Inherits Global.System.Data.DataRow
        
        Private tableToleranceSet As ToleranceSetDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableToleranceSet = CType(Me.Table,ToleranceSetDataTable)
        End Sub
        
        Public Property ID() As Integer
            Get
                Return CType(Me(Me.tableToleranceSet.IDColumn),Integer)
            End Get
            Set
                Me(Me.tableToleranceSet.IDColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableToleranceSet.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'ToleranceSet' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableToleranceSet.NameColumn) = value
            End Set
        End Property
        
        Public Property DimensionClass() As String
            Get
                Try 
                    Return CType(Me(Me.tableToleranceSet.DimensionClassColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DimensionClass' in table 'ToleranceSet' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableToleranceSet.DimensionClassColumn) = value
            End Set
        End Property
        
        Public Property SetType() As String
            Get
                Try 
                    Return CType(Me(Me.tableToleranceSet.SetTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SetType' in table 'ToleranceSet' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableToleranceSet.SetTypeColumn) = value
            End Set
        End Property
        
        Public Property Unit() As String
            Get
                Try 
                    Return CType(Me(Me.tableToleranceSet.UnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Unit' in table 'ToleranceSet' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableToleranceSet.UnitColumn) = value
            End Set
        End Property
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableToleranceSet.NameColumn)
        End Function
        
        Public Function IsDimensionClassNull() As Boolean
            Return Me.IsNull(Me.tableToleranceSet.DimensionClassColumn)
        End Function
        
        Public Function IsSetTypeNull() As Boolean
            Return Me.IsNull(Me.tableToleranceSet.SetTypeColumn)
        End Function
        
        Public Function IsUnitNull() As Boolean
            Return Me.IsNull(Me.tableToleranceSet.UnitColumn)
        End Function
        
        Public Function GetClassToSetRows() As ClassToSetRow()
            If (Me.Table.ChildRelations("ToleranceSet_ClassToSet") Is Nothing) Then
                Return New ClassToSetRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("ToleranceSet_ClassToSet")),ClassToSetRow())
            End If
        End Function
        
        Public Function GetPrecisionSetRowRows() As PrecisionSetRowRow()
            If (Me.Table.ChildRelations("ToleranceSet_PrecisionSetRow") Is Nothing) Then
                Return New PrecisionSetRowRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("ToleranceSet_PrecisionSetRow")),PrecisionSetRowRow())
            End If
        End Function
        
        Public Function GetTableSetRowRows() As TableSetRowRow()
            If (Me.Table.ChildRelations("ToleranceSet_TableSetRow") Is Nothing) Then
                Return New TableSetRowRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("ToleranceSet_TableSetRow")),TableSetRowRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ClassToSetRow
        Inherits Global.System.Data.DataRow
        
        Private tableClassToSet As ClassToSetDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableClassToSet = CType(Me.Table,ClassToSetDataTable)
        End Sub
        
        Public Property ClassID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableClassToSet.ClassIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClassID' in table 'ClassToSet' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableClassToSet.ClassIDColumn) = value
            End Set
        End Property
        
        Public Property SetID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableClassToSet.SetIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SetID' in table 'ClassToSet' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableClassToSet.SetIDColumn) = value
            End Set
        End Property
        
        Public Function IsClassIDNull() As Boolean
            Return Me.IsNull(Me.tableClassToSet.ClassIDColumn)
        End Function
        
        Public Function IsSetIDNull() As Boolean
            Return Me.IsNull(Me.tableClassToSet.SetIDColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PrecisionSetRowRow
        Inherits Global.System.Data.DataRow
        
        Private tablePrecisionSetRow As PrecisionSetRowDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePrecisionSetRow = CType(Me.Table,PrecisionSetRowDataTable)
        End Sub
        
        Public Property SetID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrecisionSetRow.SetIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SetID' in table 'PrecisionSetRow' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrecisionSetRow.SetIDColumn) = value
            End Set
        End Property
        
        Public Property Precision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrecisionSetRow.PrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Precision' in table 'PrecisionSetRow' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrecisionSetRow.PrecisionColumn) = value
            End Set
        End Property
        
        Public Property Deviation() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrecisionSetRow.DeviationColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Deviation' in table 'PrecisionSetRow' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrecisionSetRow.DeviationColumn) = value
            End Set
        End Property
        
        Public Function IsSetIDNull() As Boolean
            Return Me.IsNull(Me.tablePrecisionSetRow.SetIDColumn)
        End Function
        
        Public Function IsPrecisionNull() As Boolean
            Return Me.IsNull(Me.tablePrecisionSetRow.PrecisionColumn)
        End Function
        
        Public Function IsDeviationNull() As Boolean
            Return Me.IsNull(Me.tablePrecisionSetRow.DeviationColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TableSetRowRow
        Inherits Global.System.Data.DataRow
        
        Private tableTableSetRow As TableSetRowDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTableSetRow = CType(Me.Table,TableSetRowDataTable)
        End Sub
        
        Public Property SetID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTableSetRow.SetIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SetID' in table 'TableSetRow' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableSetRow.SetIDColumn) = value
            End Set
        End Property
        
        Public Property MinValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTableSetRow.MinValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MinValue' in table 'TableSetRow' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableSetRow.MinValueColumn) = value
            End Set
        End Property
        
        Public Property MaxValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTableSetRow.MaxValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaxValue' in table 'TableSetRow' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableSetRow.MaxValueColumn) = value
            End Set
        End Property
        
        Public Property Deviation() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTableSetRow.DeviationColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Deviation' in table 'TableSetRow' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableSetRow.DeviationColumn) = value
            End Set
        End Property
        
        Public Function IsSetIDNull() As Boolean
            Return Me.IsNull(Me.tableTableSetRow.SetIDColumn)
        End Function
        
        Public Function IsMinValueNull() As Boolean
            Return Me.IsNull(Me.tableTableSetRow.MinValueColumn)
        End Function
        
        Public Function IsMaxValueNull() As Boolean
            Return Me.IsNull(Me.tableTableSetRow.MaxValueColumn)
        End Function
        
        Public Function IsDeviationNull() As Boolean
            Return Me.IsNull(Me.tableTableSetRow.DeviationColumn)
        End Function
    End Class
End Class
End Namespace
