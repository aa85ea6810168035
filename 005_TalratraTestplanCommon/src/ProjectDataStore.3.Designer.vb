Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common
Partial Public Class ProjectDataStore
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TestStepHoleDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepHoleRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Function AddTestStepHoleRow( _
                    ByVal Number As Integer,  _
                    ByVal Name As String,  _
                    ByVal Text As String,  _
                    ByVal MultiValue As Integer,  _
                    ByVal StampPositionX As Double,  _
                    ByVal StampPositionY As Double,  _
                    ByVal StampAngle As Integer,  _
                    ByVal OverwriteStampAngle As Boolean,  _
                    ByVal Page As Integer,  _
                    ByVal DrillType As Integer,  _
                    ByVal HoleType As Integer,  _
                    ByVal TerminationType As Integer,  _
                    ByVal DrillPointType As Integer,  _
                    ByVal DrillPointAngle As Double,  _
                    ByVal DrillPointAngleDeviationType As Integer,  _
                    ByVal DrillPointAngleLower As Double,  _
                    ByVal DrillPointAngleUpper As Double,  _
                    ByVal DrillPointAngleISO As String,  _
                    ByVal DrillPointAnglePrecision As Integer,  _
                    ByVal DrillPointAngleTolPrecision As Integer,  _
                    ByVal DrillPointAngleUnit As String,  _
                    ByVal DrillPointAngleRefValue As Double,  _
                    ByVal DrillPointAngleRefUnit As String,  _
                    ByVal FastenerData As String,  _
                    ByVal Thread As String,  _
                    ByVal CenterHoleDepth As Double,  _
                    ByVal CenterHoleDepthDeviationType As Integer,  _
                    ByVal CenterHoleDepthLower As Double,  _
                    ByVal CenterHoleDepthUpper As Double,  _
                    ByVal CenterHoleDepthISO As String,  _
                    ByVal CenterHoleDepthPrecision As Integer,  _
                    ByVal CenterHoleDepthTolPrecision As Integer,  _
                    ByVal CenterHoleDepthUnit As String,  _
                    ByVal CenterHoleDiameter As Double,  _
                    ByVal CenterHoleDiameterDeviationType As Integer,  _
                    ByVal CenterHoleDiameterLower As Double,  _
                    ByVal CenterHoleDiameterUpper As Double,  _
                    ByVal CenterHoleDiameterISO As String,  _
                    ByVal CenterHoleDiameterPrecision As Integer,  _
                    ByVal CenterHoleDiameterTolPrecision As Integer,  _
                    ByVal CenterHoleDiameterUnit As String,  _
                    ByVal ThreadDepth As Double,  _
                    ByVal ThreadDepthDeviationType As Integer,  _
                    ByVal ThreadDepthLower As Double,  _
                    ByVal ThreadDepthUpper As Double,  _
                    ByVal ThreadDepthISO As String,  _
                    ByVal ThreadDepthPrecision As Integer,  _
                    ByVal ThreadDepthTolPrecision As Integer,  _
                    ByVal ThreadDepthUnit As String,  _
                    ByVal CountersunkHeadDiameter As Double,  _
                    ByVal CountersunkHeadDiameterDeviationType As Integer,  _
                    ByVal CountersunkHeadDiameterLower As Double,  _
                    ByVal CountersunkHeadDiameterUpper As Double,  _
                    ByVal CountersunkHeadDiameterISO As String,  _
                    ByVal CountersunkHeadDiameterPrecision As Integer,  _
                    ByVal CountersunkHeadDiameterTolPrecision As Integer,  _
                    ByVal CountersunkHeadDiameterUnit As String,  _
                    ByVal CountersunkHeadDepth As Double,  _
                    ByVal CountersunkHeadDepthDeviationType As Integer,  _
                    ByVal CountersunkHeadDepthLower As Double,  _
                    ByVal CountersunkHeadDepthUpper As Double,  _
                    ByVal CountersunkHeadDepthISO As String,  _
                    ByVal CountersunkHeadDepthPrecision As Integer,  _
                    ByVal CountersunkHeadDepthTolPrecision As Integer,  _
                    ByVal CountersunkHeadDepthUnit As String,  _
                    ByVal CountersunkHeadAngle As Double,  _
                    ByVal CountersunkHeadAngleDeviationType As Integer,  _
                    ByVal CountersunkHeadAngleLower As Double,  _
                    ByVal CountersunkHeadAngleUpper As Double,  _
                    ByVal CountersunkHeadAngleISO As String,  _
                    ByVal CountersunkHeadAnglePrecision As Integer,  _
                    ByVal CountersunkHeadAngleTolPrecision As Integer,  _
                    ByVal CountersunkHeadAngleUnit As String,  _
                    ByVal CountersunkHeadAngleRefValue As Double,  _
                    ByVal CountersunkHeadAngleRefUnit As String,  _
                    ByVal ThreadFullDepth As Integer) As TestStepHoleRow
            Dim row As TestStepHoleRow = CType(Me.NewRow,TestStepHoleRow)
            Dim columnValuesArray() As Object = New Object() {Number, Name, Text, MultiValue, StampPositionX, StampPositionY, StampAngle, OverwriteStampAngle, Page, DrillType, HoleType, TerminationType, DrillPointType, DrillPointAngle, DrillPointAngleDeviationType, DrillPointAngleLower, DrillPointAngleUpper, DrillPointAngleISO, DrillPointAnglePrecision, DrillPointAngleTolPrecision, DrillPointAngleUnit, DrillPointAngleRefValue, DrillPointAngleRefUnit, FastenerData, Thread, CenterHoleDepth, CenterHoleDepthDeviationType, CenterHoleDepthLower, CenterHoleDepthUpper, CenterHoleDepthISO, CenterHoleDepthPrecision, CenterHoleDepthTolPrecision, CenterHoleDepthUnit, CenterHoleDiameter, CenterHoleDiameterDeviationType, CenterHoleDiameterLower, CenterHoleDiameterUpper, CenterHoleDiameterISO, CenterHoleDiameterPrecision, CenterHoleDiameterTolPrecision, CenterHoleDiameterUnit, ThreadDepth, ThreadDepthDeviationType, ThreadDepthLower, ThreadDepthUpper, ThreadDepthISO, ThreadDepthPrecision, ThreadDepthTolPrecision, ThreadDepthUnit, CountersunkHeadDiameter, CountersunkHeadDiameterDeviationType, CountersunkHeadDiameterLower, CountersunkHeadDiameterUpper, CountersunkHeadDiameterISO, CountersunkHeadDiameterPrecision, CountersunkHeadDiameterTolPrecision, CountersunkHeadDiameterUnit, CountersunkHeadDepth, CountersunkHeadDepthDeviationType, CountersunkHeadDepthLower, CountersunkHeadDepthUpper, CountersunkHeadDepthISO, CountersunkHeadDepthPrecision, CountersunkHeadDepthTolPrecision, CountersunkHeadDepthUnit, CountersunkHeadAngle, CountersunkHeadAngleDeviationType, CountersunkHeadAngleLower, CountersunkHeadAngleUpper, CountersunkHeadAngleISO, CountersunkHeadAnglePrecision, CountersunkHeadAngleTolPrecision, CountersunkHeadAngleUnit, CountersunkHeadAngleRefValue, CountersunkHeadAngleRefUnit, ThreadFullDepth}
            row.ItemArray = columnValuesArray
            Me.Rows.Add(row)
            Return row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepHoleDataTable = CType(MyBase.Clone,TestStepHoleDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepHoleDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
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
            Me.columnDrillType = MyBase.Columns("DrillType")
            Me.columnHoleType = MyBase.Columns("HoleType")
            Me.columnTerminationType = MyBase.Columns("TerminationType")
            Me.columnDrillPointType = MyBase.Columns("DrillPointType")
            Me.columnDrillPointAngle = MyBase.Columns("DrillPointAngle")
            Me.columnDrillPointAngleDeviationType = MyBase.Columns("DrillPointAngleDeviationType")
            Me.columnDrillPointAngleLower = MyBase.Columns("DrillPointAngleLower")
            Me.columnDrillPointAngleUpper = MyBase.Columns("DrillPointAngleUpper")
            Me.columnDrillPointAngleISO = MyBase.Columns("DrillPointAngleISO")
            Me.columnDrillPointAnglePrecision = MyBase.Columns("DrillPointAnglePrecision")
            Me.columnDrillPointAngleTolPrecision = MyBase.Columns("DrillPointAngleTolPrecision")
            Me.columnDrillPointAngleUnit = MyBase.Columns("DrillPointAngleUnit")
            Me.columnDrillPointAngleRefValue = MyBase.Columns("DrillPointAngleRefValue")
            Me.columnDrillPointAngleRefUnit = MyBase.Columns("DrillPointAngleRefUnit")
            Me.columnFastenerData = MyBase.Columns("FastenerData")
            Me.columnThread = MyBase.Columns("Thread")
            Me.columnCenterHoleDepth = MyBase.Columns("CenterHoleDepth")
            Me.columnCenterHoleDepthDeviationType = MyBase.Columns("CenterHoleDepthDeviationType")
            Me.columnCenterHoleDepthLower = MyBase.Columns("CenterHoleDepthLower")
            Me.columnCenterHoleDepthUpper = MyBase.Columns("CenterHoleDepthUpper")
            Me.columnCenterHoleDepthISO = MyBase.Columns("CenterHoleDepthISO")
            Me.columnCenterHoleDepthPrecision = MyBase.Columns("CenterHoleDepthPrecision")
            Me.columnCenterHoleDepthTolPrecision = MyBase.Columns("CenterHoleDepthTolPrecision")
            Me.columnCenterHoleDepthUnit = MyBase.Columns("CenterHoleDepthUnit")
            Me.columnCenterHoleDiameter = MyBase.Columns("CenterHoleDiameter")
            Me.columnCenterHoleDiameterDeviationType = MyBase.Columns("CenterHoleDiameterDeviationType")
            Me.columnCenterHoleDiameterLower = MyBase.Columns("CenterHoleDiameterLower")
            Me.columnCenterHoleDiameterUpper = MyBase.Columns("CenterHoleDiameterUpper")
            Me.columnCenterHoleDiameterISO = MyBase.Columns("CenterHoleDiameterISO")
            Me.columnCenterHoleDiameterPrecision = MyBase.Columns("CenterHoleDiameterPrecision")
            Me.columnCenterHoleDiameterTolPrecision = MyBase.Columns("CenterHoleDiameterTolPrecision")
            Me.columnCenterHoleDiameterUnit = MyBase.Columns("CenterHoleDiameterUnit")
            Me.columnThreadDepth = MyBase.Columns("ThreadDepth")
            Me.columnThreadDepthDeviationType = MyBase.Columns("ThreadDepthDeviationType")
            Me.columnThreadDepthLower = MyBase.Columns("ThreadDepthLower")
            Me.columnThreadDepthUpper = MyBase.Columns("ThreadDepthUpper")
            Me.columnThreadDepthISO = MyBase.Columns("ThreadDepthISO")
            Me.columnThreadDepthPrecision = MyBase.Columns("ThreadDepthPrecision")
            Me.columnThreadDepthTolPrecision = MyBase.Columns("ThreadDepthTolPrecision")
            Me.columnThreadDepthUnit = MyBase.Columns("ThreadDepthUnit")
            Me.columnCountersunkHeadDiameter = MyBase.Columns("CountersunkHeadDiameter")
            Me.columnCountersunkHeadDiameterDeviationType = MyBase.Columns("CountersunkHeadDiameterDeviationType")
            Me.columnCountersunkHeadDiameterLower = MyBase.Columns("CountersunkHeadDiameterLower")
            Me.columnCountersunkHeadDiameterUpper = MyBase.Columns("CountersunkHeadDiameterUpper")
            Me.columnCountersunkHeadDiameterISO = MyBase.Columns("CountersunkHeadDiameterISO")
            Me.columnCountersunkHeadDiameterPrecision = MyBase.Columns("CountersunkHeadDiameterPrecision")
            Me.columnCountersunkHeadDiameterTolPrecision = MyBase.Columns("CountersunkHeadDiameterTolPrecision")
            Me.columnCountersunkHeadDiameterUnit = MyBase.Columns("CountersunkHeadDiameterUnit")
            Me.columnCountersunkHeadDepth = MyBase.Columns("CountersunkHeadDepth")
            Me.columnCountersunkHeadDepthDeviationType = MyBase.Columns("CountersunkHeadDepthDeviationType")
            Me.columnCountersunkHeadDepthLower = MyBase.Columns("CountersunkHeadDepthLower")
            Me.columnCountersunkHeadDepthUpper = MyBase.Columns("CountersunkHeadDepthUpper")
            Me.columnCountersunkHeadDepthISO = MyBase.Columns("CountersunkHeadDepthISO")
            Me.columnCountersunkHeadDepthPrecision = MyBase.Columns("CountersunkHeadDepthPrecision")
            Me.columnCountersunkHeadDepthTolPrecision = MyBase.Columns("CountersunkHeadDepthTolPrecision")
            Me.columnCountersunkHeadDepthUnit = MyBase.Columns("CountersunkHeadDepthUnit")
            Me.columnCountersunkHeadAngle = MyBase.Columns("CountersunkHeadAngle")
            Me.columnCountersunkHeadAngleDeviationType = MyBase.Columns("CountersunkHeadAngleDeviationType")
            Me.columnCountersunkHeadAngleLower = MyBase.Columns("CountersunkHeadAngleLower")
            Me.columnCountersunkHeadAngleUpper = MyBase.Columns("CountersunkHeadAngleUpper")
            Me.columnCountersunkHeadAngleISO = MyBase.Columns("CountersunkHeadAngleISO")
            Me.columnCountersunkHeadAnglePrecision = MyBase.Columns("CountersunkHeadAnglePrecision")
            Me.columnCountersunkHeadAngleTolPrecision = MyBase.Columns("CountersunkHeadAngleTolPrecision")
            Me.columnCountersunkHeadAngleUnit = MyBase.Columns("CountersunkHeadAngleUnit")
            Me.columnCountersunkHeadAngleRefValue = MyBase.Columns("CountersunkHeadAngleRefValue")
            Me.columnCountersunkHeadAngleRefUnit = MyBase.Columns("CountersunkHeadAngleRefUnit")
            Me.columnThreadFullDepth = MyBase.Columns("ThreadFullDepth")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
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
            Me.columnDrillType = New Global.System.Data.DataColumn("DrillType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillType)
            Me.columnHoleType = New Global.System.Data.DataColumn("HoleType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHoleType)
            Me.columnTerminationType = New Global.System.Data.DataColumn("TerminationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTerminationType)
            Me.columnDrillPointType = New Global.System.Data.DataColumn("DrillPointType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointType)
            Me.columnDrillPointAngle = New Global.System.Data.DataColumn("DrillPointAngle", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngle)
            Me.columnDrillPointAngleDeviationType = New Global.System.Data.DataColumn("DrillPointAngleDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleDeviationType)
            Me.columnDrillPointAngleLower = New Global.System.Data.DataColumn("DrillPointAngleLower", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleLower)
            Me.columnDrillPointAngleUpper = New Global.System.Data.DataColumn("DrillPointAngleUpper", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleUpper)
            Me.columnDrillPointAngleISO = New Global.System.Data.DataColumn("DrillPointAngleISO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleISO)
            Me.columnDrillPointAnglePrecision = New Global.System.Data.DataColumn("DrillPointAnglePrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAnglePrecision)
            Me.columnDrillPointAngleTolPrecision = New Global.System.Data.DataColumn("DrillPointAngleTolPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleTolPrecision)
            Me.columnDrillPointAngleUnit = New Global.System.Data.DataColumn("DrillPointAngleUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleUnit)
            Me.columnDrillPointAngleRefValue = New Global.System.Data.DataColumn("DrillPointAngleRefValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleRefValue)
            Me.columnDrillPointAngleRefUnit = New Global.System.Data.DataColumn("DrillPointAngleRefUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDrillPointAngleRefUnit)
            Me.columnFastenerData = New Global.System.Data.DataColumn("FastenerData", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFastenerData)
            Me.columnThread = New Global.System.Data.DataColumn("Thread", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThread)
            Me.columnCenterHoleDepth = New Global.System.Data.DataColumn("CenterHoleDepth", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepth)
            Me.columnCenterHoleDepthDeviationType = New Global.System.Data.DataColumn("CenterHoleDepthDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepthDeviationType)
            Me.columnCenterHoleDepthLower = New Global.System.Data.DataColumn("CenterHoleDepthLower", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepthLower)
            Me.columnCenterHoleDepthUpper = New Global.System.Data.DataColumn("CenterHoleDepthUpper", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepthUpper)
            Me.columnCenterHoleDepthISO = New Global.System.Data.DataColumn("CenterHoleDepthISO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepthISO)
            Me.columnCenterHoleDepthPrecision = New Global.System.Data.DataColumn("CenterHoleDepthPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepthPrecision)
            Me.columnCenterHoleDepthTolPrecision = New Global.System.Data.DataColumn("CenterHoleDepthTolPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepthTolPrecision)
            Me.columnCenterHoleDepthUnit = New Global.System.Data.DataColumn("CenterHoleDepthUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDepthUnit)
            Me.columnCenterHoleDiameter = New Global.System.Data.DataColumn("CenterHoleDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameter)
            Me.columnCenterHoleDiameterDeviationType = New Global.System.Data.DataColumn("CenterHoleDiameterDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameterDeviationType)
            Me.columnCenterHoleDiameterLower = New Global.System.Data.DataColumn("CenterHoleDiameterLower", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameterLower)
            Me.columnCenterHoleDiameterUpper = New Global.System.Data.DataColumn("CenterHoleDiameterUpper", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameterUpper)
            Me.columnCenterHoleDiameterISO = New Global.System.Data.DataColumn("CenterHoleDiameterISO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameterISO)
            Me.columnCenterHoleDiameterPrecision = New Global.System.Data.DataColumn("CenterHoleDiameterPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameterPrecision)
            Me.columnCenterHoleDiameterTolPrecision = New Global.System.Data.DataColumn("CenterHoleDiameterTolPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameterTolPrecision)
            Me.columnCenterHoleDiameterUnit = New Global.System.Data.DataColumn("CenterHoleDiameterUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCenterHoleDiameterUnit)
            Me.columnThreadDepth = New Global.System.Data.DataColumn("ThreadDepth", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepth)
            Me.columnThreadDepthDeviationType = New Global.System.Data.DataColumn("ThreadDepthDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepthDeviationType)
            Me.columnThreadDepthLower = New Global.System.Data.DataColumn("ThreadDepthLower", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepthLower)
            Me.columnThreadDepthUpper = New Global.System.Data.DataColumn("ThreadDepthUpper", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepthUpper)
            Me.columnThreadDepthISO = New Global.System.Data.DataColumn("ThreadDepthISO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepthISO)
            Me.columnThreadDepthPrecision = New Global.System.Data.DataColumn("ThreadDepthPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepthPrecision)
            Me.columnThreadDepthTolPrecision = New Global.System.Data.DataColumn("ThreadDepthTolPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepthTolPrecision)
            Me.columnThreadDepthUnit = New Global.System.Data.DataColumn("ThreadDepthUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadDepthUnit)
            Me.columnCountersunkHeadDiameter = New Global.System.Data.DataColumn("CountersunkHeadDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameter)
            Me.columnCountersunkHeadDiameterDeviationType = New Global.System.Data.DataColumn("CountersunkHeadDiameterDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameterDeviationType)
            Me.columnCountersunkHeadDiameterLower = New Global.System.Data.DataColumn("CountersunkHeadDiameterLower", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameterLower)
            Me.columnCountersunkHeadDiameterUpper = New Global.System.Data.DataColumn("CountersunkHeadDiameterUpper", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameterUpper)
            Me.columnCountersunkHeadDiameterISO = New Global.System.Data.DataColumn("CountersunkHeadDiameterISO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameterISO)
            Me.columnCountersunkHeadDiameterPrecision = New Global.System.Data.DataColumn("CountersunkHeadDiameterPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameterPrecision)
            Me.columnCountersunkHeadDiameterTolPrecision = New Global.System.Data.DataColumn("CountersunkHeadDiameterTolPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameterTolPrecision)
            Me.columnCountersunkHeadDiameterUnit = New Global.System.Data.DataColumn("CountersunkHeadDiameterUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDiameterUnit)
            Me.columnCountersunkHeadDepth = New Global.System.Data.DataColumn("CountersunkHeadDepth", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepth)
            Me.columnCountersunkHeadDepthDeviationType = New Global.System.Data.DataColumn("CountersunkHeadDepthDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepthDeviationType)
            Me.columnCountersunkHeadDepthLower = New Global.System.Data.DataColumn("CountersunkHeadDepthLower", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepthLower)
            Me.columnCountersunkHeadDepthUpper = New Global.System.Data.DataColumn("CountersunkHeadDepthUpper", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepthUpper)
            Me.columnCountersunkHeadDepthISO = New Global.System.Data.DataColumn("CountersunkHeadDepthISO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepthISO)
            Me.columnCountersunkHeadDepthPrecision = New Global.System.Data.DataColumn("CountersunkHeadDepthPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepthPrecision)
            Me.columnCountersunkHeadDepthTolPrecision = New Global.System.Data.DataColumn("CountersunkHeadDepthTolPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepthTolPrecision)
            Me.columnCountersunkHeadDepthUnit = New Global.System.Data.DataColumn("CountersunkHeadDepthUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadDepthUnit)
            Me.columnCountersunkHeadAngle = New Global.System.Data.DataColumn("CountersunkHeadAngle", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngle)
            Me.columnCountersunkHeadAngleDeviationType = New Global.System.Data.DataColumn("CountersunkHeadAngleDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleDeviationType)
            Me.columnCountersunkHeadAngleLower = New Global.System.Data.DataColumn("CountersunkHeadAngleLower", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleLower)
            Me.columnCountersunkHeadAngleUpper = New Global.System.Data.DataColumn("CountersunkHeadAngleUpper", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleUpper)
            Me.columnCountersunkHeadAngleISO = New Global.System.Data.DataColumn("CountersunkHeadAngleISO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleISO)
            Me.columnCountersunkHeadAnglePrecision = New Global.System.Data.DataColumn("CountersunkHeadAnglePrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAnglePrecision)
            Me.columnCountersunkHeadAngleTolPrecision = New Global.System.Data.DataColumn("CountersunkHeadAngleTolPrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleTolPrecision)
            Me.columnCountersunkHeadAngleUnit = New Global.System.Data.DataColumn("CountersunkHeadAngleUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleUnit)
            Me.columnCountersunkHeadAngleRefValue = New Global.System.Data.DataColumn("CountersunkHeadAngleRefValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleRefValue)
            Me.columnCountersunkHeadAngleRefUnit = New Global.System.Data.DataColumn("CountersunkHeadAngleRefUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountersunkHeadAngleRefUnit)
            Me.columnThreadFullDepth = New Global.System.Data.DataColumn("ThreadFullDepth", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThreadFullDepth)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Function NewTestStepHoleRow() As TestStepHoleRow
            Return CType(Me.NewRow,TestStepHoleRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepHoleRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepHoleRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.TestStepHoleRowChangedEvent) Is Nothing) Then
                RaiseEvent TestStepHoleRowChanged(Me, New TestStepHoleRowChangeEvent(CType(e.Row,TestStepHoleRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
End Namespace
