Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common
'''<summary>
'''Represents a strongly typed in-memory cache of data. The class stands in five files: this one holds
'''the DataSet itself, and the table and row members that projectDataStore.Designer.vb and
'''ProjectDataStore.2, .3 and .4 do not.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("ProjectDataStore")>  _
Partial Public Class ProjectDataStore
    Inherits Global.System.Data.DataSet
    
    Private tableProject As ProjectDataTable
    
    Private tableProjectParameter As ProjectParameterDataTable
    
    Private tablePropertyValues As PropertyValuesDataTable
    
    Private tableTestStepChamfer As TestStepChamferDataTable
    
    Private tableTestStepDimension As TestStepDimensionDataTable
    
    Private tableTestStepGeometricTolerance As TestStepGeometricToleranceDataTable
    
    Private tableTestStepHole As TestStepHoleDataTable
    
    Private tableTestStepHoleSimple As TestStepHoleSimpleDataTable
    
    Private tableTestStepSurface As TestStepSurfaceDataTable
    
    Private tableTestStepText As TestStepTextDataTable
    
    Private tableTestStepValue As TestStepValueDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property Project() As ProjectDataTable
        Get
            Return Me.tableProject
        End Get
    End Property
    
    Public ReadOnly Property ProjectParameter() As ProjectParameterDataTable
        Get
            Return Me.tableProjectParameter
        End Get
    End Property
    
    Public ReadOnly Property PropertyValues() As PropertyValuesDataTable
        Get
            Return Me.tablePropertyValues
        End Get
    End Property
    
    Public ReadOnly Property TestStepChamfer() As TestStepChamferDataTable
        Get
            Return Me.tableTestStepChamfer
        End Get
    End Property
    
    Public ReadOnly Property TestStepDimension() As TestStepDimensionDataTable
        Get
            Return Me.tableTestStepDimension
        End Get
    End Property
    
    Public ReadOnly Property TestStepGeometricTolerance() As TestStepGeometricToleranceDataTable
        Get
            Return Me.tableTestStepGeometricTolerance
        End Get
    End Property
    
    Public ReadOnly Property TestStepHole() As TestStepHoleDataTable
        Get
            Return Me.tableTestStepHole
        End Get
    End Property
    
    Public ReadOnly Property TestStepHoleSimple() As TestStepHoleSimpleDataTable
        Get
            Return Me.tableTestStepHoleSimple
        End Get
    End Property
    
    Public ReadOnly Property TestStepSurface() As TestStepSurfaceDataTable
        Get
            Return Me.tableTestStepSurface
        End Get
    End Property
    
    Public ReadOnly Property TestStepText() As TestStepTextDataTable
        Get
            Return Me.tableTestStepText
        End Get
    End Property
    
    Public ReadOnly Property TestStepValue() As TestStepValueDataTable
        Get
            Return Me.tableTestStepValue
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "ProjectDataStore"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProjectDataStore.xsd"
        Me.EnforceConstraints = true
        Me.tableProject = New ProjectDataTable()
        MyBase.Tables.Add(Me.tableProject)
        Me.tableProjectParameter = New ProjectParameterDataTable()
        MyBase.Tables.Add(Me.tableProjectParameter)
        Me.tablePropertyValues = New PropertyValuesDataTable()
        MyBase.Tables.Add(Me.tablePropertyValues)
        Me.tableTestStepChamfer = New TestStepChamferDataTable()
        MyBase.Tables.Add(Me.tableTestStepChamfer)
        Me.tableTestStepDimension = New TestStepDimensionDataTable()
        MyBase.Tables.Add(Me.tableTestStepDimension)
        Me.tableTestStepGeometricTolerance = New TestStepGeometricToleranceDataTable()
        MyBase.Tables.Add(Me.tableTestStepGeometricTolerance)
        Me.tableTestStepHole = New TestStepHoleDataTable()
        MyBase.Tables.Add(Me.tableTestStepHole)
        Me.tableTestStepHoleSimple = New TestStepHoleSimpleDataTable()
        MyBase.Tables.Add(Me.tableTestStepHoleSimple)
        Me.tableTestStepSurface = New TestStepSurfaceDataTable()
        MyBase.Tables.Add(Me.tableTestStepSurface)
        Me.tableTestStepText = New TestStepTextDataTable()
        MyBase.Tables.Add(Me.tableTestStepText)
        Me.tableTestStepValue = New TestStepValueDataTable()
        MyBase.Tables.Add(Me.tableTestStepValue)
    End Sub
    
    Public Delegate Sub TestStepChamferRowChangeEventHandler(ByVal sender As Object, ByVal e As TestStepChamferRowChangeEvent)
    
    Public Delegate Sub TestStepHoleRowChangeEventHandler(ByVal sender As Object, ByVal e As TestStepHoleRowChangeEvent)
    
    Public Delegate Sub TestStepSurfaceRowChangeEventHandler(ByVal sender As Object, ByVal e As TestStepSurfaceRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ProjectDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProjectRow)
        
        Private columnDrawingFileName As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Project"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property DrawingFileNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrawingFileName
            End Get
        End Property
        
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Overloads Sub AddProjectRow(ByVal row As ProjectRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProjectDataTable = CType(MyBase.Clone,ProjectDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ProjectDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnDrawingFileName = MyBase.Columns("DrawingFileName")
        End Sub
        
        Private Sub InitClass()
            Me.columnDrawingFileName = New Global.System.Data.DataColumn("DrawingFileName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrawingFileName)
        End Sub
        
        Public Function NewProjectRow() As ProjectRow
            Return CType(Me.NewRow,ProjectRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProjectRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProjectRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ProjectParameterDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProjectParameterRow)
        
        Private columnDefinitionID As Global.System.Data.DataColumn
        
        Private columnValue As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ProjectParameter"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property DefinitionIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDefinitionID
            End Get
        End Property
        
        Public ReadOnly Property ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValue
            End Get
        End Property
        
        Public Overloads Sub AddProjectParameterRow(ByVal row As ProjectParameterRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProjectParameterDataTable = CType(MyBase.Clone,ProjectParameterDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ProjectParameterDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnDefinitionID = MyBase.Columns("DefinitionID")
            Me.columnValue = MyBase.Columns("Value")
        End Sub
        
        Private Sub InitClass()
            Me.columnDefinitionID = New Global.System.Data.DataColumn("DefinitionID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDefinitionID)
            Me.columnValue = New Global.System.Data.DataColumn("Value", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValue)
        End Sub
        
        Public Function NewProjectParameterRow() As ProjectParameterRow
            Return CType(Me.NewRow,ProjectParameterRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProjectParameterRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProjectParameterRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class PropertyValuesDataTable
        Inherits Global.System.Data.TypedTableBase(Of PropertyValuesRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnDefinitionId As Global.System.Data.DataColumn
        
        Private columnValueBoolean As Global.System.Data.DataColumn
        
        Private columnValueDouble As Global.System.Data.DataColumn
        
        Private columnValueInteger As Global.System.Data.DataColumn
        
        Private columnValueList As Global.System.Data.DataColumn
        
        Private columnValueText As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "PropertyValues"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        Public ReadOnly Property DefinitionIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDefinitionId
            End Get
        End Property
        
        Public ReadOnly Property ValueBooleanColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueBoolean
            End Get
        End Property
        
        Public ReadOnly Property ValueDoubleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueDouble
            End Get
        End Property
        
        Public ReadOnly Property ValueIntegerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueInteger
            End Get
        End Property
        
        Public ReadOnly Property ValueListColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueList
            End Get
        End Property
        
        Public ReadOnly Property ValueTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueText
            End Get
        End Property
        
        Public Overloads Sub AddPropertyValuesRow(ByVal row As PropertyValuesRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PropertyValuesDataTable = CType(MyBase.Clone,PropertyValuesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PropertyValuesDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnNumber = MyBase.Columns("Number")
            Me.columnDefinitionId = MyBase.Columns("DefinitionId")
            Me.columnValueBoolean = MyBase.Columns("ValueBoolean")
            Me.columnValueDouble = MyBase.Columns("ValueDouble")
            Me.columnValueInteger = MyBase.Columns("ValueInteger")
            Me.columnValueList = MyBase.Columns("ValueList")
            Me.columnValueText = MyBase.Columns("ValueText")
        End Sub
        
        Private Sub InitClass()
            Me.columnNumber = New Global.System.Data.DataColumn("Number", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumber)
            Me.columnDefinitionId = New Global.System.Data.DataColumn("DefinitionId", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDefinitionId)
            Me.columnValueBoolean = New Global.System.Data.DataColumn("ValueBoolean", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueBoolean)
            Me.columnValueDouble = New Global.System.Data.DataColumn("ValueDouble", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueDouble)
            Me.columnValueInteger = New Global.System.Data.DataColumn("ValueInteger", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueInteger)
            Me.columnValueList = New Global.System.Data.DataColumn("ValueList", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueList)
            Me.columnValueText = New Global.System.Data.DataColumn("ValueText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueText)
        End Sub
        
        Public Function NewPropertyValuesRow() As PropertyValuesRow
            Return CType(Me.NewRow,PropertyValuesRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PropertyValuesRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PropertyValuesRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepChamferDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepChamferRow)
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepChamfer"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnText
            End Get
        End Property
        
        Public ReadOnly Property MultiValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMultiValue
            End Get
        End Property
        
        Public ReadOnly Property StampPositionXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionX
            End Get
        End Property
        
        Public ReadOnly Property StampPositionYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionY
            End Get
        End Property
        
        Public ReadOnly Property StampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampAngle
            End Get
        End Property
        
        Public ReadOnly Property OverwriteStampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOverwriteStampAngle
            End Get
        End Property
        
        Public ReadOnly Property PageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPage
            End Get
        End Property
        
        Public ReadOnly Property DistanceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDistance
            End Get
        End Property
        
        Public ReadOnly Property DistanceDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDistanceDeviationType
            End Get
        End Property
        
        Public ReadOnly Property DistanceLowerDeviationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDistanceLowerDeviation
            End Get
        End Property
        
        Public ReadOnly Property DistanceUpperDeviationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDistanceUpperDeviation
            End Get
        End Property
        
        Public ReadOnly Property DistanceUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDistanceUnit
            End Get
        End Property
        
        Public ReadOnly Property AngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngle
            End Get
        End Property
        
        Public ReadOnly Property AngleDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngleDeviationType
            End Get
        End Property
        
        Public ReadOnly Property AngleLowerDeviationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngleLowerDeviation
            End Get
        End Property
        
        Public ReadOnly Property AngleUpperDeviationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngleUpperDeviation
            End Get
        End Property
        
        Public ReadOnly Property DistancePrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDistancePrecision
            End Get
        End Property
        
        Public ReadOnly Property DistanceTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDistanceTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property AnglePrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnglePrecision
            End Get
        End Property
        
        Public ReadOnly Property AngleTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngleTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property AngleUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngleUnit
            End Get
        End Property
        
        Public ReadOnly Property AngleRefValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngleRefValue
            End Get
        End Property
        
        Public ReadOnly Property AngleRefUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAngleRefUnit
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepDimensionDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepDimensionRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnText As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnDimensionClass As Global.System.Data.DataColumn
        
        Private columnDimensionType As Global.System.Data.DataColumn
        
        Private columnNominalValue As Global.System.Data.DataColumn
        
        Private columnDeviationType As Global.System.Data.DataColumn
        
        Private columnLowerDeviationValue As Global.System.Data.DataColumn
        
        Private columnUpperDeviationValue As Global.System.Data.DataColumn
        
        Private columnISODeviation As Global.System.Data.DataColumn
        
        Private columnPrecision As Global.System.Data.DataColumn
        
        Private columnTolerancePrecision As Global.System.Data.DataColumn
        
        Private columnUnit As Global.System.Data.DataColumn
        
        Private columnReferenceValue As Global.System.Data.DataColumn
        
        Private columnReferenceUnit As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepDimension"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnText
            End Get
        End Property
        
        Public ReadOnly Property MultiValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMultiValue
            End Get
        End Property
        
        Public ReadOnly Property StampPositionXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionX
            End Get
        End Property
        
        Public ReadOnly Property StampPositionYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionY
            End Get
        End Property
        
        Public ReadOnly Property StampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampAngle
            End Get
        End Property
        
        Public ReadOnly Property OverwriteStampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOverwriteStampAngle
            End Get
        End Property
        
        Public ReadOnly Property PageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPage
            End Get
        End Property
        
        Public ReadOnly Property DimensionClassColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDimensionClass
            End Get
        End Property
        
        Public ReadOnly Property DimensionTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDimensionType
            End Get
        End Property
        
        Public ReadOnly Property NominalValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNominalValue
            End Get
        End Property
        
        Public ReadOnly Property DeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDeviationType
            End Get
        End Property
        
        Public ReadOnly Property LowerDeviationValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLowerDeviationValue
            End Get
        End Property
        
        Public ReadOnly Property UpperDeviationValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUpperDeviationValue
            End Get
        End Property
        
        Public ReadOnly Property ISODeviationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnISODeviation
            End Get
        End Property
        
        Public ReadOnly Property PrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrecision
            End Get
        End Property
        
        Public ReadOnly Property TolerancePrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTolerancePrecision
            End Get
        End Property
        
        Public ReadOnly Property UnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUnit
            End Get
        End Property
        
        Public ReadOnly Property ReferenceValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReferenceValue
            End Get
        End Property
        
        Public ReadOnly Property ReferenceUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReferenceUnit
            End Get
        End Property
        
        Public Overloads Sub AddTestStepDimensionRow(ByVal row As TestStepDimensionRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepDimensionDataTable = CType(MyBase.Clone,TestStepDimensionDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepDimensionDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnNumber = MyBase.Columns("Number")
            Me.columnName = MyBase.Columns("Name")
            Me.columnText = MyBase.Columns("Text")
            Me.columnMultiValue = MyBase.Columns("MultiValue")
            Me.columnStampPositionX = MyBase.Columns("StampPositionX")
            Me.columnStampPositionY = MyBase.Columns("StampPositionY")
            Me.columnStampAngle = MyBase.Columns("StampAngle")
            Me.columnOverwriteStampAngle = MyBase.Columns("OverwriteStampAngle")
            Me.columnPage = MyBase.Columns("Page")
            Me.columnDimensionClass = MyBase.Columns("DimensionClass")
            Me.columnDimensionType = MyBase.Columns("DimensionType")
            Me.columnNominalValue = MyBase.Columns("NominalValue")
            Me.columnDeviationType = MyBase.Columns("DeviationType")
            Me.columnLowerDeviationValue = MyBase.Columns("LowerDeviationValue")
            Me.columnUpperDeviationValue = MyBase.Columns("UpperDeviationValue")
            Me.columnISODeviation = MyBase.Columns("ISODeviation")
            Me.columnPrecision = MyBase.Columns("Precision")
            Me.columnTolerancePrecision = MyBase.Columns("TolerancePrecision")
            Me.columnUnit = MyBase.Columns("Unit")
            Me.columnReferenceValue = MyBase.Columns("ReferenceValue")
            Me.columnReferenceUnit = MyBase.Columns("ReferenceUnit")
        End Sub
        
        Private Sub InitClass()
            Me.columnNumber = New Global.System.Data.DataColumn("Number", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumber)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnText = New Global.System.Data.DataColumn("Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnText)
            Me.columnMultiValue = New Global.System.Data.DataColumn("MultiValue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMultiValue)
            Me.columnStampPositionX = New Global.System.Data.DataColumn("StampPositionX", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionX)
            Me.columnStampPositionY = New Global.System.Data.DataColumn("StampPositionY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionY)
            Me.columnStampAngle = New Global.System.Data.DataColumn("StampAngle", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampAngle)
            Me.columnOverwriteStampAngle = New Global.System.Data.DataColumn("OverwriteStampAngle", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOverwriteStampAngle)
            Me.columnPage = New Global.System.Data.DataColumn("Page", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPage)
            Me.columnDimensionClass = New Global.System.Data.DataColumn("DimensionClass", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDimensionClass)
            Me.columnDimensionType = New Global.System.Data.DataColumn("DimensionType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDimensionType)
            Me.columnNominalValue = New Global.System.Data.DataColumn("NominalValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNominalValue)
            Me.columnDeviationType = New Global.System.Data.DataColumn("DeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeviationType)
            Me.columnLowerDeviationValue = New Global.System.Data.DataColumn("LowerDeviationValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLowerDeviationValue)
            Me.columnUpperDeviationValue = New Global.System.Data.DataColumn("UpperDeviationValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUpperDeviationValue)
            Me.columnISODeviation = New Global.System.Data.DataColumn("ISODeviation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnISODeviation)
            Me.columnPrecision = New Global.System.Data.DataColumn("Precision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrecision)
            Me.columnTolerancePrecision = New Global.System.Data.DataColumn("TolerancePrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTolerancePrecision)
            Me.columnUnit = New Global.System.Data.DataColumn("Unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnit)
            Me.columnReferenceValue = New Global.System.Data.DataColumn("ReferenceValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnReferenceValue)
            Me.columnReferenceUnit = New Global.System.Data.DataColumn("ReferenceUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnReferenceUnit)
        End Sub
        
        Public Function NewTestStepDimensionRow() As TestStepDimensionRow
            Return CType(Me.NewRow,TestStepDimensionRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepDimensionRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepDimensionRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepGeometricToleranceDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepGeometricToleranceRow)
        
        Public ReadOnly Property Datum2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDatum2
            End Get
        End Property
        
        Public ReadOnly Property Datum3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDatum3
            End Get
        End Property
        
        Public ReadOnly Property NotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNotes
            End Get
        End Property
        
        Public Overloads Sub AddTestStepGeometricToleranceRow(ByVal row As TestStepGeometricToleranceRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepGeometricToleranceDataTable = CType(MyBase.Clone,TestStepGeometricToleranceDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepGeometricToleranceDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnNumber = MyBase.Columns("Number")
            Me.columnName = MyBase.Columns("Name")
            Me.columnText = MyBase.Columns("Text")
            Me.columnMultiValue = MyBase.Columns("MultiValue")
            Me.columnStampPositionX = MyBase.Columns("StampPositionX")
            Me.columnStampPositionY = MyBase.Columns("StampPositionY")
            Me.columnStampAngle = MyBase.Columns("StampAngle")
            Me.columnOverwriteStampAngle = MyBase.Columns("OverwriteStampAngle")
            Me.columnPage = MyBase.Columns("Page")
            Me.columnSymbol = MyBase.Columns("Symbol")
            Me.columnTolerance1 = MyBase.Columns("Tolerance1")
            Me.columnTolerance2 = MyBase.Columns("Tolerance2")
            Me.columnDatum1 = MyBase.Columns("Datum1")
            Me.columnDatum2 = MyBase.Columns("Datum2")
            Me.columnDatum3 = MyBase.Columns("Datum3")
            Me.columnNotes = MyBase.Columns("Notes")
        End Sub
        
        Private Sub InitClass()
            Me.columnNumber = New Global.System.Data.DataColumn("Number", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumber)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnText = New Global.System.Data.DataColumn("Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnText)
            Me.columnMultiValue = New Global.System.Data.DataColumn("MultiValue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMultiValue)
            Me.columnStampPositionX = New Global.System.Data.DataColumn("StampPositionX", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionX)
            Me.columnStampPositionY = New Global.System.Data.DataColumn("StampPositionY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionY)
            Me.columnStampAngle = New Global.System.Data.DataColumn("StampAngle", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampAngle)
            Me.columnOverwriteStampAngle = New Global.System.Data.DataColumn("OverwriteStampAngle", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOverwriteStampAngle)
            Me.columnPage = New Global.System.Data.DataColumn("Page", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPage)
            Me.columnSymbol = New Global.System.Data.DataColumn("Symbol", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSymbol)
            Me.columnTolerance1 = New Global.System.Data.DataColumn("Tolerance1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTolerance1)
            Me.columnTolerance2 = New Global.System.Data.DataColumn("Tolerance2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTolerance2)
            Me.columnDatum1 = New Global.System.Data.DataColumn("Datum1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDatum1)
            Me.columnDatum2 = New Global.System.Data.DataColumn("Datum2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDatum2)
            Me.columnDatum3 = New Global.System.Data.DataColumn("Datum3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDatum3)
            Me.columnNotes = New Global.System.Data.DataColumn("Notes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNotes)
        End Sub
        
        Public Function NewTestStepGeometricToleranceRow() As TestStepGeometricToleranceRow
            Return CType(Me.NewRow,TestStepGeometricToleranceRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepGeometricToleranceRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepGeometricToleranceRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepHoleDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepHoleRow)
        
        Public Event TestStepHoleRowChanged As TestStepHoleRowChangeEventHandler
        
        Public ReadOnly Property DrillTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillType
            End Get
        End Property
        
        Public ReadOnly Property HoleTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHoleType
            End Get
        End Property
        
        Public ReadOnly Property TerminationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTerminationType
            End Get
        End Property
        
        Public ReadOnly Property DrillPointTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointType
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngle
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleDeviationType
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleLowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleLower
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleUpperColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleUpper
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleISOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleISO
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAnglePrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAnglePrecision
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleUnit
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleRefValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleRefValue
            End Get
        End Property
        
        Public ReadOnly Property DrillPointAngleRefUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDrillPointAngleRefUnit
            End Get
        End Property
        
        Public ReadOnly Property FastenerDataColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFastenerData
            End Get
        End Property
        
        Public ReadOnly Property ThreadColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThread
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepth
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepthDeviationType
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthLowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepthLower
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthUpperColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepthUpper
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthISOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepthISO
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepthPrecision
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepthTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDepthUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDepthUnit
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameter
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameterDeviationType
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterLowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameterLower
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterUpperColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameterUpper
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterISOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameterISO
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameterPrecision
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameterTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property CenterHoleDiameterUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCenterHoleDiameterUnit
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepth
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepthDeviationType
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthLowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepthLower
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthUpperColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepthUpper
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthISOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepthISO
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepthPrecision
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepthTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property ThreadDepthUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadDepthUnit
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameter
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameterDeviationType
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterLowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameterLower
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterUpperColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameterUpper
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterISOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameterISO
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameterPrecision
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameterTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDiameterUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDiameterUnit
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepth
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepthDeviationType
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthLowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepthLower
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthUpperColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepthUpper
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthISOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepthISO
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepthPrecision
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepthTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadDepthUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadDepthUnit
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngle
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleDeviationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleDeviationType
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleLowerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleLower
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleUpperColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleUpper
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleISOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleISO
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAnglePrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAnglePrecision
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleTolPrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleTolPrecision
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleUnit
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleRefValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleRefValue
            End Get
        End Property
        
        Public ReadOnly Property CountersunkHeadAngleRefUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountersunkHeadAngleRefUnit
            End Get
        End Property
        
        Public ReadOnly Property ThreadFullDepthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadFullDepth
            End Get
        End Property
        
        Public Overloads Sub AddTestStepHoleRow(ByVal row As TestStepHoleRow)
            Me.Rows.Add(row)
        End Sub
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepHoleSimpleDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepHoleSimpleRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnText As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnValue As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepHoleSimple"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnText
            End Get
        End Property
        
        Public ReadOnly Property MultiValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMultiValue
            End Get
        End Property
        
        Public ReadOnly Property StampPositionXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionX
            End Get
        End Property
        
        Public ReadOnly Property StampPositionYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionY
            End Get
        End Property
        
        Public ReadOnly Property StampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampAngle
            End Get
        End Property
        
        Public ReadOnly Property OverwriteStampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOverwriteStampAngle
            End Get
        End Property
        
        Public ReadOnly Property PageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPage
            End Get
        End Property
        
        Public ReadOnly Property ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValue
            End Get
        End Property
        
        Public Overloads Sub AddTestStepHoleSimpleRow(ByVal row As TestStepHoleSimpleRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepHoleSimpleDataTable = CType(MyBase.Clone,TestStepHoleSimpleDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepHoleSimpleDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnNumber = MyBase.Columns("Number")
            Me.columnName = MyBase.Columns("Name")
            Me.columnText = MyBase.Columns("Text")
            Me.columnMultiValue = MyBase.Columns("MultiValue")
            Me.columnStampPositionX = MyBase.Columns("StampPositionX")
            Me.columnStampPositionY = MyBase.Columns("StampPositionY")
            Me.columnStampAngle = MyBase.Columns("StampAngle")
            Me.columnOverwriteStampAngle = MyBase.Columns("OverwriteStampAngle")
            Me.columnPage = MyBase.Columns("Page")
            Me.columnValue = MyBase.Columns("Value")
        End Sub
        
        Private Sub InitClass()
            Me.columnNumber = New Global.System.Data.DataColumn("Number", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumber)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnText = New Global.System.Data.DataColumn("Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnText)
            Me.columnMultiValue = New Global.System.Data.DataColumn("MultiValue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMultiValue)
            Me.columnStampPositionX = New Global.System.Data.DataColumn("StampPositionX", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionX)
            Me.columnStampPositionY = New Global.System.Data.DataColumn("StampPositionY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionY)
            Me.columnStampAngle = New Global.System.Data.DataColumn("StampAngle", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampAngle)
            Me.columnOverwriteStampAngle = New Global.System.Data.DataColumn("OverwriteStampAngle", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOverwriteStampAngle)
            Me.columnPage = New Global.System.Data.DataColumn("Page", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPage)
            Me.columnValue = New Global.System.Data.DataColumn("Value", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValue)
        End Sub
        
        Public Function NewTestStepHoleSimpleRow() As TestStepHoleSimpleRow
            Return CType(Me.NewRow,TestStepHoleSimpleRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepHoleSimpleRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepHoleSimpleRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepSurfaceDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepSurfaceRow)
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepSurface"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnText
            End Get
        End Property
        
        Public ReadOnly Property MultiValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMultiValue
            End Get
        End Property
        
        Public ReadOnly Property StampPositionXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionX
            End Get
        End Property
        
        Public ReadOnly Property StampPositionYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionY
            End Get
        End Property
        
        Public ReadOnly Property StampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampAngle
            End Get
        End Property
        
        Public ReadOnly Property OverwriteStampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOverwriteStampAngle
            End Get
        End Property
        
        Public ReadOnly Property PageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPage
            End Get
        End Property
        
        Public ReadOnly Property SurfaceTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSurfaceType
            End Get
        End Property
        
        Public ReadOnly Property RoughnessValue1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnRoughnessValue1
            End Get
        End Property
        
        Public ReadOnly Property RoughnessValue2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnRoughnessValue2
            End Get
        End Property
        
        Public ReadOnly Property ProcessNoteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProcessNote
            End Get
        End Property
        
        Public ReadOnly Property MachineAllowanceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMachineAllowance
            End Get
        End Property
        
        Public ReadOnly Property DirectionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDirection
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepTextDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepTextRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnText As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepText"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property MultiValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMultiValue
            End Get
        End Property
        
        Public ReadOnly Property StampPositionXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionX
            End Get
        End Property
        
        Public ReadOnly Property StampPositionYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionY
            End Get
        End Property
        
        Public ReadOnly Property StampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampAngle
            End Get
        End Property
        
        Public ReadOnly Property OverwriteStampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOverwriteStampAngle
            End Get
        End Property
        
        Public ReadOnly Property PageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPage
            End Get
        End Property
        
        Public ReadOnly Property TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnText
            End Get
        End Property
        
        Public Overloads Sub AddTestStepTextRow(ByVal row As TestStepTextRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepTextDataTable = CType(MyBase.Clone,TestStepTextDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepTextDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnNumber = MyBase.Columns("Number")
            Me.columnName = MyBase.Columns("Name")
            Me.columnMultiValue = MyBase.Columns("MultiValue")
            Me.columnStampPositionX = MyBase.Columns("StampPositionX")
            Me.columnStampPositionY = MyBase.Columns("StampPositionY")
            Me.columnStampAngle = MyBase.Columns("StampAngle")
            Me.columnOverwriteStampAngle = MyBase.Columns("OverwriteStampAngle")
            Me.columnPage = MyBase.Columns("Page")
            Me.columnText = MyBase.Columns("Text")
        End Sub
        
        Private Sub InitClass()
            Me.columnNumber = New Global.System.Data.DataColumn("Number", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumber)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnMultiValue = New Global.System.Data.DataColumn("MultiValue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMultiValue)
            Me.columnStampPositionX = New Global.System.Data.DataColumn("StampPositionX", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionX)
            Me.columnStampPositionY = New Global.System.Data.DataColumn("StampPositionY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionY)
            Me.columnStampAngle = New Global.System.Data.DataColumn("StampAngle", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampAngle)
            Me.columnOverwriteStampAngle = New Global.System.Data.DataColumn("OverwriteStampAngle", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOverwriteStampAngle)
            Me.columnPage = New Global.System.Data.DataColumn("Page", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPage)
            Me.columnText = New Global.System.Data.DataColumn("Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnText)
        End Sub
        
        Public Function NewTestStepTextRow() As TestStepTextRow
            Return CType(Me.NewRow,TestStepTextRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepTextRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepTextRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestStepValueDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepValueRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnNominalValue As Global.System.Data.DataColumn
        
        Private columnUnit As Global.System.Data.DataColumn
        
        Private columnPrecision As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepValue"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property MultiValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMultiValue
            End Get
        End Property
        
        Public ReadOnly Property StampPositionXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionX
            End Get
        End Property
        
        Public ReadOnly Property StampPositionYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionY
            End Get
        End Property
        
        Public ReadOnly Property StampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampAngle
            End Get
        End Property
        
        Public ReadOnly Property OverwriteStampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOverwriteStampAngle
            End Get
        End Property
        
        Public ReadOnly Property PageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPage
            End Get
        End Property
        
        Public ReadOnly Property NominalValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNominalValue
            End Get
        End Property
        
        Public ReadOnly Property UnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUnit
            End Get
        End Property
        
        Public ReadOnly Property PrecisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrecision
            End Get
        End Property
        
        Public Overloads Sub AddTestStepValueRow(ByVal row As TestStepValueRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepValueDataTable = CType(MyBase.Clone,TestStepValueDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepValueDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnNumber = MyBase.Columns("Number")
            Me.columnName = MyBase.Columns("Name")
            Me.columnMultiValue = MyBase.Columns("MultiValue")
            Me.columnStampPositionX = MyBase.Columns("StampPositionX")
            Me.columnStampPositionY = MyBase.Columns("StampPositionY")
            Me.columnStampAngle = MyBase.Columns("StampAngle")
            Me.columnOverwriteStampAngle = MyBase.Columns("OverwriteStampAngle")
            Me.columnPage = MyBase.Columns("Page")
            Me.columnNominalValue = MyBase.Columns("NominalValue")
            Me.columnUnit = MyBase.Columns("Unit")
            Me.columnPrecision = MyBase.Columns("Precision")
        End Sub
        
        Private Sub InitClass()
            Me.columnNumber = New Global.System.Data.DataColumn("Number", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumber)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnMultiValue = New Global.System.Data.DataColumn("MultiValue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMultiValue)
            Me.columnStampPositionX = New Global.System.Data.DataColumn("StampPositionX", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionX)
            Me.columnStampPositionY = New Global.System.Data.DataColumn("StampPositionY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampPositionY)
            Me.columnStampAngle = New Global.System.Data.DataColumn("StampAngle", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStampAngle)
            Me.columnOverwriteStampAngle = New Global.System.Data.DataColumn("OverwriteStampAngle", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOverwriteStampAngle)
            Me.columnPage = New Global.System.Data.DataColumn("Page", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPage)
            Me.columnNominalValue = New Global.System.Data.DataColumn("NominalValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNominalValue)
            Me.columnUnit = New Global.System.Data.DataColumn("Unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnit)
            Me.columnPrecision = New Global.System.Data.DataColumn("Precision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrecision)
        End Sub
        
        Public Function NewTestStepValueRow() As TestStepValueRow
            Return CType(Me.NewRow,TestStepValueRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepValueRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepValueRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ProjectRow
        Inherits Global.System.Data.DataRow
        
        Private tableProject As ProjectDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProject = CType(Me.Table,ProjectDataTable)
        End Sub
        
        Public Property DrawingFileName() As String
            Get
                Try 
                    Return CType(Me(Me.tableProject.DrawingFileNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrawingFileName' in table 'Project' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProject.DrawingFileNameColumn) = value
            End Set
        End Property
        
        Public Function IsDrawingFileNameNull() As Boolean
            Return Me.IsNull(Me.tableProject.DrawingFileNameColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ProjectParameterRow
        Inherits Global.System.Data.DataRow
        
        Private tableProjectParameter As ProjectParameterDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProjectParameter = CType(Me.Table,ProjectParameterDataTable)
        End Sub
        
        Public Property DefinitionID() As String
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameter.DefinitionIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DefinitionID' in table 'ProjectParameter' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameter.DefinitionIDColumn) = value
            End Set
        End Property
        
        Public Property Value() As String
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameter.ValueColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Value' in table 'ProjectParameter' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameter.ValueColumn) = value
            End Set
        End Property
        
        Public Function IsDefinitionIDNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameter.DefinitionIDColumn)
        End Function
        
        Public Function IsValueNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameter.ValueColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PropertyValuesRow
        Inherits Global.System.Data.DataRow
        
        Private tablePropertyValues As PropertyValuesDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePropertyValues = CType(Me.Table,PropertyValuesDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePropertyValues.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'PropertyValues' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyValues.NumberColumn) = value
            End Set
        End Property
        
        Public Property DefinitionId() As Guid
            Get
                Try 
                    Return CType(Me(Me.tablePropertyValues.DefinitionIdColumn),Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DefinitionId' in table 'PropertyValues' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyValues.DefinitionIdColumn) = value
            End Set
        End Property
        
        Public Property ValueBoolean() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePropertyValues.ValueBooleanColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueBoolean' in table 'PropertyValues' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyValues.ValueBooleanColumn) = value
            End Set
        End Property
        
        Public Property ValueDouble() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePropertyValues.ValueDoubleColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueDouble' in table 'PropertyValues' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyValues.ValueDoubleColumn) = value
            End Set
        End Property
        
        Public Property ValueInteger() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePropertyValues.ValueIntegerColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueInteger' in table 'PropertyValues' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyValues.ValueIntegerColumn) = value
            End Set
        End Property
        
        Public Property ValueList() As String
            Get
                Try 
                    Return CType(Me(Me.tablePropertyValues.ValueListColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueList' in table 'PropertyValues' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyValues.ValueListColumn) = value
            End Set
        End Property
        
        Public Property ValueText() As String
            Get
                Try 
                    Return CType(Me(Me.tablePropertyValues.ValueTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueText' in table 'PropertyValues' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyValues.ValueTextColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tablePropertyValues.NumberColumn)
        End Function
        
        Public Function IsDefinitionIdNull() As Boolean
            Return Me.IsNull(Me.tablePropertyValues.DefinitionIdColumn)
        End Function
        
        Public Function IsValueBooleanNull() As Boolean
            Return Me.IsNull(Me.tablePropertyValues.ValueBooleanColumn)
        End Function
        
        Public Function IsValueDoubleNull() As Boolean
            Return Me.IsNull(Me.tablePropertyValues.ValueDoubleColumn)
        End Function
        
        Public Function IsValueIntegerNull() As Boolean
            Return Me.IsNull(Me.tablePropertyValues.ValueIntegerColumn)
        End Function
        
        Public Function IsValueListNull() As Boolean
            Return Me.IsNull(Me.tablePropertyValues.ValueListColumn)
        End Function
        
        Public Function IsValueTextNull() As Boolean
            Return Me.IsNull(Me.tablePropertyValues.ValueTextColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepChamferRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepChamfer As TestStepChamferDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepChamfer = CType(Me.Table,TestStepChamferDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.NameColumn) = value
            End Set
        End Property
        
        Public Property Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Text' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.TextColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.PageColumn) = value
            End Set
        End Property
        
        Public Property Distance() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.DistanceColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Distance' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.DistanceColumn) = value
            End Set
        End Property
        
        Public Property DistanceDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.DistanceDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DistanceDeviationType' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.DistanceDeviationTypeColumn) = value
            End Set
        End Property
        
        Public Property DistanceLowerDeviation() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.DistanceLowerDeviationColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DistanceLowerDeviation' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.DistanceLowerDeviationColumn) = value
            End Set
        End Property
        
        Public Property DistanceUpperDeviation() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.DistanceUpperDeviationColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DistanceUpperDeviation' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.DistanceUpperDeviationColumn) = value
            End Set
        End Property
        
        Public Property DistanceUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.DistanceUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DistanceUnit' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.DistanceUnitColumn) = value
            End Set
        End Property
        
        Public Property Angle() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Angle' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleColumn) = value
            End Set
        End Property
        
        Public Property AngleDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AngleDeviationType' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleDeviationTypeColumn) = value
            End Set
        End Property
        
        Public Property AngleLowerDeviation() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleLowerDeviationColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AngleLowerDeviation' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleLowerDeviationColumn) = value
            End Set
        End Property
        
        Public Property AngleUpperDeviation() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleUpperDeviationColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AngleUpperDeviation' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleUpperDeviationColumn) = value
            End Set
        End Property
        
        Public Property DistancePrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.DistancePrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DistancePrecision' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.DistancePrecisionColumn) = value
            End Set
        End Property
        
        Public Property DistanceTolPrecision() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.DistanceTolPrecisionColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DistanceTolPrecision' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.DistanceTolPrecisionColumn) = value
            End Set
        End Property
        
        Public Property AnglePrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AnglePrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AnglePrecision' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AnglePrecisionColumn) = value
            End Set
        End Property
        
        Public Property AngleTolPrecision() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleTolPrecisionColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AngleTolPrecision' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleTolPrecisionColumn) = value
            End Set
        End Property
        
        Public Property AngleUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AngleUnit' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleUnitColumn) = value
            End Set
        End Property
        
        Public Property AngleRefValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleRefValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AngleRefValue' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleRefValueColumn) = value
            End Set
        End Property
        
        Public Property AngleRefUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepChamfer.AngleRefUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AngleRefUnit' in table 'TestStepChamfer' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepChamfer.AngleRefUnitColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.NameColumn)
        End Function
        
        Public Function IsTextNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.TextColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.PageColumn)
        End Function
        
        Public Function IsDistanceNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.DistanceColumn)
        End Function
        
        Public Function IsDistanceDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.DistanceDeviationTypeColumn)
        End Function
        
        Public Function IsDistanceLowerDeviationNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.DistanceLowerDeviationColumn)
        End Function
        
        Public Function IsDistanceUpperDeviationNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.DistanceUpperDeviationColumn)
        End Function
        
        Public Function IsDistanceUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.DistanceUnitColumn)
        End Function
        
        Public Function IsAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleColumn)
        End Function
        
        Public Function IsAngleDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleDeviationTypeColumn)
        End Function
        
        Public Function IsAngleLowerDeviationNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleLowerDeviationColumn)
        End Function
        
        Public Function IsAngleUpperDeviationNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleUpperDeviationColumn)
        End Function
        
        Public Function IsDistancePrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.DistancePrecisionColumn)
        End Function
        
        Public Function IsDistanceTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.DistanceTolPrecisionColumn)
        End Function
        
        Public Function IsAnglePrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AnglePrecisionColumn)
        End Function
        
        Public Function IsAngleTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleTolPrecisionColumn)
        End Function
        
        Public Function IsAngleUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleUnitColumn)
        End Function
        
        Public Function IsAngleRefValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleRefValueColumn)
        End Function
        
        Public Function IsAngleRefUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepChamfer.AngleRefUnitColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepDimensionRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepDimension As TestStepDimensionDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepDimension = CType(Me.Table,TestStepDimensionDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.NameColumn) = value
            End Set
        End Property
        
        Public Property Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Text' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.TextColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.PageColumn) = value
            End Set
        End Property
        
        Public Property DimensionClass() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.DimensionClassColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DimensionClass' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.DimensionClassColumn) = value
            End Set
        End Property
        
        Public Property DimensionType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.DimensionTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DimensionType' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.DimensionTypeColumn) = value
            End Set
        End Property
        
        Public Property NominalValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.NominalValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NominalValue' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.NominalValueColumn) = value
            End Set
        End Property
        
        Public Property DeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.DeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DeviationType' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.DeviationTypeColumn) = value
            End Set
        End Property
        
        Public Property LowerDeviationValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.LowerDeviationValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LowerDeviationValue' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.LowerDeviationValueColumn) = value
            End Set
        End Property
        
        Public Property UpperDeviationValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.UpperDeviationValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UpperDeviationValue' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.UpperDeviationValueColumn) = value
            End Set
        End Property
        
        Public Property ISODeviation() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.ISODeviationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ISODeviation' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.ISODeviationColumn) = value
            End Set
        End Property
        
        Public Property Precision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.PrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Precision' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.PrecisionColumn) = value
            End Set
        End Property
        
        Public Property TolerancePrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.TolerancePrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TolerancePrecision' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.TolerancePrecisionColumn) = value
            End Set
        End Property
        
        Public Property Unit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.UnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Unit' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.UnitColumn) = value
            End Set
        End Property
        
        Public Property ReferenceValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.ReferenceValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ReferenceValue' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.ReferenceValueColumn) = value
            End Set
        End Property
        
        Public Property ReferenceUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepDimension.ReferenceUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ReferenceUnit' in table 'TestStepDimension' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepDimension.ReferenceUnitColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.NameColumn)
        End Function
        
        Public Function IsTextNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.TextColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.PageColumn)
        End Function
        
        Public Function IsDimensionClassNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.DimensionClassColumn)
        End Function
        
        Public Function IsDimensionTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.DimensionTypeColumn)
        End Function
        
        Public Function IsNominalValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.NominalValueColumn)
        End Function
        
        Public Function IsDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.DeviationTypeColumn)
        End Function
        
        Public Function IsLowerDeviationValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.LowerDeviationValueColumn)
        End Function
        
        Public Function IsUpperDeviationValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.UpperDeviationValueColumn)
        End Function
        
        Public Function IsISODeviationNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.ISODeviationColumn)
        End Function
        
        Public Function IsPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.PrecisionColumn)
        End Function
        
        Public Function IsTolerancePrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.TolerancePrecisionColumn)
        End Function
        
        Public Function IsUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.UnitColumn)
        End Function
        
        Public Function IsReferenceValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.ReferenceValueColumn)
        End Function
        
        Public Function IsReferenceUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepDimension.ReferenceUnitColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepGeometricToleranceRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepGeometricTolerance As TestStepGeometricToleranceDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepGeometricTolerance = CType(Me.Table,TestStepGeometricToleranceDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.NameColumn) = value
            End Set
        End Property
        
        Public Property Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Text' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.TextColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.PageColumn) = value
            End Set
        End Property
        
        Public Property Symbol() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.SymbolColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Symbol' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.SymbolColumn) = value
            End Set
        End Property
        
        Public Property Tolerance1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.Tolerance1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tolerance1' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.Tolerance1Column) = value
            End Set
        End Property
        
        Public Property Tolerance2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.Tolerance2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tolerance2' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.Tolerance2Column) = value
            End Set
        End Property
        
        Public Property Datum1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.Datum1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Datum1' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.Datum1Column) = value
            End Set
        End Property
        
        Public Property Datum2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.Datum2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Datum2' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.Datum2Column) = value
            End Set
        End Property
        
        Public Property Datum3() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.Datum3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Datum3' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.Datum3Column) = value
            End Set
        End Property
        
        Public Property Notes() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepGeometricTolerance.NotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Notes' in table 'TestStepGeometricTolerance' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepGeometricTolerance.NotesColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.NameColumn)
        End Function
        
        Public Function IsTextNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.TextColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.PageColumn)
        End Function
        
        Public Function IsSymbolNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.SymbolColumn)
        End Function
        
        Public Function IsTolerance1Null() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.Tolerance1Column)
        End Function
        
        Public Function IsTolerance2Null() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.Tolerance2Column)
        End Function
        
        Public Function IsDatum1Null() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.Datum1Column)
        End Function
        
        Public Function IsDatum2Null() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.Datum2Column)
        End Function
        
        Public Function IsDatum3Null() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.Datum3Column)
        End Function
        
        Public Function IsNotesNull() As Boolean
            Return Me.IsNull(Me.tableTestStepGeometricTolerance.NotesColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepHoleRow
        Inherits Global.System.Data.DataRow
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepHole = CType(Me.Table,TestStepHoleDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.NameColumn) = value
            End Set
        End Property
        
        Public Property Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Text' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.TextColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.PageColumn) = value
            End Set
        End Property
        
        Public Property DrillType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillType' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillTypeColumn) = value
            End Set
        End Property
        
        Public Property HoleType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.HoleTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HoleType' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.HoleTypeColumn) = value
            End Set
        End Property
        
        Public Property TerminationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.TerminationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TerminationType' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.TerminationTypeColumn) = value
            End Set
        End Property
        
        Public Property DrillPointType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointType' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointTypeColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngle() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngle' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleDeviationType' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleDeviationTypeColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleLower() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleLowerColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleLower' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleLowerColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleUpper() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleUpperColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleUpper' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleUpperColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleISO() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleISOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleISO' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleISOColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAnglePrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAnglePrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAnglePrecision' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAnglePrecisionColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleTolPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleTolPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleTolPrecision' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleTolPrecisionColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleUnit' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleUnitColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleRefValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleRefValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleRefValue' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleRefValueColumn) = value
            End Set
        End Property
        
        Public Property DrillPointAngleRefUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.DrillPointAngleRefUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DrillPointAngleRefUnit' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.DrillPointAngleRefUnitColumn) = value
            End Set
        End Property
        
        Public Property FastenerData() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.FastenerDataColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FastenerData' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.FastenerDataColumn) = value
            End Set
        End Property
        
        Public Property Thread() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Thread' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadColumn) = value
            End Set
        End Property
        
        Public Property CenterHoleDepth() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CenterHoleDepth' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthColumn) = value
            End Set
        End Property
        
        Public Property CenterHoleDepthDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CenterHoleDepthDeviationType' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthDeviationTypeColumn) = value
            End Set
        End Property
        
        Public Property CenterHoleDepthLower() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthLowerColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CenterHoleDepthLower' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthLowerColumn) = value
            End Set
        End Property
        
        Public Property CenterHoleDepthUpper() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthUpperColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CenterHoleDepthUpper' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthUpperColumn) = value
            End Set
        End Property
        
        Public Property CenterHoleDepthISO() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthISOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CenterHoleDepthISO' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthISOColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadDepthUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadDepthUnit' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthUnitColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngle() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngle' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleDeviationType' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleDeviationTypeColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleLower() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleLowerColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleLower' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleLowerColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleUpper() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleUpperColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleUpper' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleUpperColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleISO() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleISOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleISO' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleISOColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAnglePrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAnglePrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAnglePrecision' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAnglePrecisionColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleTolPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleTolPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleTolPrecision' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleTolPrecisionColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleUnit' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleUnitColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleRefValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleRefValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleRefValue' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleRefValueColumn) = value
            End Set
        End Property
        
        Public Property CountersunkHeadAngleRefUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadAngleRefUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CountersunkHeadAngleRefUnit' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadAngleRefUnitColumn) = value
            End Set
        End Property
        
        Public Property ThreadFullDepth() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadFullDepthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ThreadFullDepth' in table 'TestStepHole' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadFullDepthColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.NameColumn)
        End Function
        
        Public Function IsTextNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.TextColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.PageColumn)
        End Function
        
        Public Function IsDrillTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillTypeColumn)
        End Function
        
        Public Function IsHoleTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.HoleTypeColumn)
        End Function
        
        Public Function IsTerminationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.TerminationTypeColumn)
        End Function
        
        Public Function IsDrillPointTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointTypeColumn)
        End Function
        
        Public Function IsDrillPointAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleColumn)
        End Function
        
        Public Function IsDrillPointAngleDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleDeviationTypeColumn)
        End Function
        
        Public Function IsDrillPointAngleLowerNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleLowerColumn)
        End Function
        
        Public Function IsDrillPointAngleUpperNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleUpperColumn)
        End Function
        
        Public Function IsDrillPointAngleISONull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleISOColumn)
        End Function
        
        Public Function IsDrillPointAnglePrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAnglePrecisionColumn)
        End Function
        
        Public Function IsDrillPointAngleTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleTolPrecisionColumn)
        End Function
        
        Public Function IsDrillPointAngleUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleUnitColumn)
        End Function
        
        Public Function IsDrillPointAngleRefValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleRefValueColumn)
        End Function
        
        Public Function IsDrillPointAngleRefUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.DrillPointAngleRefUnitColumn)
        End Function
        
        Public Function IsFastenerDataNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.FastenerDataColumn)
        End Function
        
        Public Function IsThreadNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadColumn)
        End Function
        
        Public Function IsCenterHoleDepthNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthColumn)
        End Function
        
        Public Function IsCenterHoleDepthDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthDeviationTypeColumn)
        End Function
        
        Public Function IsCenterHoleDepthLowerNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthLowerColumn)
        End Function
        
        Public Function IsCenterHoleDepthUpperNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthUpperColumn)
        End Function
        
        Public Function IsCenterHoleDepthISONull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthISOColumn)
        End Function
        
        Public Function IsCenterHoleDepthPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthPrecisionColumn)
        End Function
        
        Public Function IsCenterHoleDepthTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthTolPrecisionColumn)
        End Function
        
        Public Function IsCenterHoleDepthUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDepthUnitColumn)
        End Function
        
        Public Function IsCenterHoleDiameterNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterColumn)
        End Function
        
        Public Function IsCenterHoleDiameterDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterDeviationTypeColumn)
        End Function
        
        Public Function IsCenterHoleDiameterLowerNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterLowerColumn)
        End Function
        
        Public Function IsCenterHoleDiameterUpperNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterUpperColumn)
        End Function
        
        Public Function IsCenterHoleDiameterISONull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterISOColumn)
        End Function
        
        Public Function IsCenterHoleDiameterPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterPrecisionColumn)
        End Function
        
        Public Function IsCenterHoleDiameterTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterTolPrecisionColumn)
        End Function
        
        Public Function IsCenterHoleDiameterUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CenterHoleDiameterUnitColumn)
        End Function
        
        Public Function IsThreadDepthNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthColumn)
        End Function
        
        Public Function IsThreadDepthDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthDeviationTypeColumn)
        End Function
        
        Public Function IsThreadDepthLowerNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthLowerColumn)
        End Function
        
        Public Function IsThreadDepthUpperNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthUpperColumn)
        End Function
        
        Public Function IsThreadDepthISONull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthISOColumn)
        End Function
        
        Public Function IsThreadDepthPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthPrecisionColumn)
        End Function
        
        Public Function IsThreadDepthTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthTolPrecisionColumn)
        End Function
        
        Public Function IsThreadDepthUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadDepthUnitColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterDeviationTypeColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterLowerNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterLowerColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterUpperNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterUpperColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterISONull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterISOColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterPrecisionColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterTolPrecisionColumn)
        End Function
        
        Public Function IsCountersunkHeadDiameterUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDiameterUnitColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthDeviationTypeColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthLowerNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthLowerColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthUpperNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthUpperColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthISONull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthISOColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthPrecisionColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthTolPrecisionColumn)
        End Function
        
        Public Function IsCountersunkHeadDepthUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadDepthUnitColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleDeviationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleDeviationTypeColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleLowerNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleLowerColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleUpperNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleUpperColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleISONull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleISOColumn)
        End Function
        
        Public Function IsCountersunkHeadAnglePrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAnglePrecisionColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleTolPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleTolPrecisionColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleUnitColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleRefValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleRefValueColumn)
        End Function
        
        Public Function IsCountersunkHeadAngleRefUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.CountersunkHeadAngleRefUnitColumn)
        End Function
        
        Public Function IsThreadFullDepthNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHole.ThreadFullDepthColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepHoleSimpleRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepHoleSimple As TestStepHoleSimpleDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepHoleSimple = CType(Me.Table,TestStepHoleSimpleDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.NameColumn) = value
            End Set
        End Property
        
        Public Property Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Text' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.TextColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.PageColumn) = value
            End Set
        End Property
        
        Public Property Value() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHoleSimple.ValueColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Value' in table 'TestStepHoleSimple' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHoleSimple.ValueColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.NameColumn)
        End Function
        
        Public Function IsTextNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.TextColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.PageColumn)
        End Function
        
        Public Function IsValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepHoleSimple.ValueColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepSurfaceRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepSurface As TestStepSurfaceDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepSurface = CType(Me.Table,TestStepSurfaceDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.NameColumn) = value
            End Set
        End Property
        
        Public Property Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Text' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.TextColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.PageColumn) = value
            End Set
        End Property
        
        Public Property SurfaceType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.SurfaceTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SurfaceType' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.SurfaceTypeColumn) = value
            End Set
        End Property
        
        Public Property RoughnessValue1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.RoughnessValue1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RoughnessValue1' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.RoughnessValue1Column) = value
            End Set
        End Property
        
        Public Property RoughnessValue2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.RoughnessValue2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RoughnessValue2' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.RoughnessValue2Column) = value
            End Set
        End Property
        
        Public Property ProcessNote() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.ProcessNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProcessNote' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.ProcessNoteColumn) = value
            End Set
        End Property
        
        Public Property MachineAllowance() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.MachineAllowanceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MachineAllowance' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.MachineAllowanceColumn) = value
            End Set
        End Property
        
        Public Property Direction() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepSurface.DirectionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Direction' in table 'TestStepSurface' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepSurface.DirectionColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.NameColumn)
        End Function
        
        Public Function IsTextNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.TextColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.PageColumn)
        End Function
        
        Public Function IsSurfaceTypeNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.SurfaceTypeColumn)
        End Function
        
        Public Function IsRoughnessValue1Null() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.RoughnessValue1Column)
        End Function
        
        Public Function IsRoughnessValue2Null() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.RoughnessValue2Column)
        End Function
        
        Public Function IsProcessNoteNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.ProcessNoteColumn)
        End Function
        
        Public Function IsMachineAllowanceNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.MachineAllowanceColumn)
        End Function
        
        Public Function IsDirectionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepSurface.DirectionColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepTextRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepText As TestStepTextDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepText = CType(Me.Table,TestStepTextDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.NameColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.PageColumn) = value
            End Set
        End Property
        
        Public Property Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepText.TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Text' in table 'TestStepText' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepText.TextColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.NameColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.PageColumn)
        End Function
        
        Public Function IsTextNull() As Boolean
            Return Me.IsNull(Me.tableTestStepText.TextColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestStepValueRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepValue As TestStepValueDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestStepValue = CType(Me.Table,TestStepValueDataTable)
        End Sub
        
        Public Property Number() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.NumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Number' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.NumberColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.NameColumn) = value
            End Set
        End Property
        
        Public Property MultiValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.MultiValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MultiValue' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.MultiValueColumn) = value
            End Set
        End Property
        
        Public Property StampPositionX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.StampPositionXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionX' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.StampPositionXColumn) = value
            End Set
        End Property
        
        Public Property StampPositionY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.StampPositionYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampPositionY' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.StampPositionYColumn) = value
            End Set
        End Property
        
        Public Property StampAngle() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.StampAngleColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StampAngle' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.StampAngleColumn) = value
            End Set
        End Property
        
        Public Property OverwriteStampAngle() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.OverwriteStampAngleColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OverwriteStampAngle' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.OverwriteStampAngleColumn) = value
            End Set
        End Property
        
        Public Property Page() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.PageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Page' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.PageColumn) = value
            End Set
        End Property
        
        Public Property NominalValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.NominalValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NominalValue' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.NominalValueColumn) = value
            End Set
        End Property
        
        Public Property Unit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.UnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Unit' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.UnitColumn) = value
            End Set
        End Property
        
        Public Property Precision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepValue.PrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Precision' in table 'TestStepValue' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepValue.PrecisionColumn) = value
            End Set
        End Property
        
        Public Function IsNumberNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.NumberColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.NameColumn)
        End Function
        
        Public Function IsMultiValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.MultiValueColumn)
        End Function
        
        Public Function IsStampPositionXNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.StampPositionXColumn)
        End Function
        
        Public Function IsStampPositionYNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.StampPositionYColumn)
        End Function
        
        Public Function IsStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.StampAngleColumn)
        End Function
        
        Public Function IsOverwriteStampAngleNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.OverwriteStampAngleColumn)
        End Function
        
        Public Function IsPageNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.PageColumn)
        End Function
        
        Public Function IsNominalValueNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.NominalValueColumn)
        End Function
        
        Public Function IsUnitNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.UnitColumn)
        End Function
        
        Public Function IsPrecisionNull() As Boolean
            Return Me.IsNull(Me.tableTestStepValue.PrecisionColumn)
        End Function
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class TestStepChamferRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TestStepChamferRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As TestStepChamferRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As TestStepChamferRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class TestStepHoleRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TestStepHoleRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As TestStepHoleRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As TestStepHoleRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class TestStepSurfaceRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TestStepSurfaceRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As TestStepSurfaceRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As TestStepSurfaceRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
End Namespace
