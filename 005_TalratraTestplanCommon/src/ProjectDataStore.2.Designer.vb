Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common
Partial Public Class ProjectDataStore
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TestStepSurfaceDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepSurfaceRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnText As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnSurfaceType As Global.System.Data.DataColumn
        
        Private columnRoughnessValue1 As Global.System.Data.DataColumn
        
        Private columnRoughnessValue2 As Global.System.Data.DataColumn
        
        Private columnProcessNote As Global.System.Data.DataColumn
        
        Private columnMachineAllowance As Global.System.Data.DataColumn
        
        Private columnDirection As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As TestStepSurfaceRow
            Get
                Return CType(Me.Rows(index),TestStepSurfaceRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepSurfaceRowChanging As TestStepSurfaceRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepSurfaceRowChanged As TestStepSurfaceRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepSurfaceRowDeleting As TestStepSurfaceRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepSurfaceRowDeleted As TestStepSurfaceRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Sub AddTestStepSurfaceRow(ByVal row As TestStepSurfaceRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Function AddTestStepSurfaceRow(ByVal Number As Integer, ByVal Name As String, ByVal Text As String, ByVal MultiValue As Integer, ByVal StampPositionX As Double, ByVal StampPositionY As Double, ByVal StampAngle As Integer, ByVal OverwriteStampAngle As Boolean, ByVal Page As Integer, ByVal SurfaceType As Integer, ByVal RoughnessValue1 As String, ByVal RoughnessValue2 As String, ByVal ProcessNote As String, ByVal MachineAllowance As String, ByVal Direction As Integer) As TestStepSurfaceRow
            Dim rowTestStepSurfaceRow As TestStepSurfaceRow = CType(Me.NewRow,TestStepSurfaceRow)
            Dim columnValuesArray() As Object = New Object() {Number, Name, Text, MultiValue, StampPositionX, StampPositionY, StampAngle, OverwriteStampAngle, Page, SurfaceType, RoughnessValue1, RoughnessValue2, ProcessNote, MachineAllowance, Direction}
            rowTestStepSurfaceRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowTestStepSurfaceRow)
            Return rowTestStepSurfaceRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepSurfaceDataTable = CType(MyBase.Clone,TestStepSurfaceDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepSurfaceDataTable()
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
            Me.columnSurfaceType = MyBase.Columns("SurfaceType")
            Me.columnRoughnessValue1 = MyBase.Columns("RoughnessValue1")
            Me.columnRoughnessValue2 = MyBase.Columns("RoughnessValue2")
            Me.columnProcessNote = MyBase.Columns("ProcessNote")
            Me.columnMachineAllowance = MyBase.Columns("MachineAllowance")
            Me.columnDirection = MyBase.Columns("Direction")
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
            Me.columnSurfaceType = New Global.System.Data.DataColumn("SurfaceType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSurfaceType)
            Me.columnRoughnessValue1 = New Global.System.Data.DataColumn("RoughnessValue1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRoughnessValue1)
            Me.columnRoughnessValue2 = New Global.System.Data.DataColumn("RoughnessValue2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRoughnessValue2)
            Me.columnProcessNote = New Global.System.Data.DataColumn("ProcessNote", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProcessNote)
            Me.columnMachineAllowance = New Global.System.Data.DataColumn("MachineAllowance", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMachineAllowance)
            Me.columnDirection = New Global.System.Data.DataColumn("Direction", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDirection)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Function NewTestStepSurfaceRow() As TestStepSurfaceRow
            Return CType(Me.NewRow,TestStepSurfaceRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepSurfaceRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepSurfaceRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.TestStepSurfaceRowChangedEvent) Is Nothing) Then
                RaiseEvent TestStepSurfaceRowChanged(Me, New TestStepSurfaceRowChangeEvent(CType(e.Row,TestStepSurfaceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.TestStepSurfaceRowChangingEvent) Is Nothing) Then
                RaiseEvent TestStepSurfaceRowChanging(Me, New TestStepSurfaceRowChangeEvent(CType(e.Row,TestStepSurfaceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.TestStepSurfaceRowDeletedEvent) Is Nothing) Then
                RaiseEvent TestStepSurfaceRowDeleted(Me, New TestStepSurfaceRowChangeEvent(CType(e.Row,TestStepSurfaceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.TestStepSurfaceRowDeletingEvent) Is Nothing) Then
                RaiseEvent TestStepSurfaceRowDeleting(Me, New TestStepSurfaceRowChangeEvent(CType(e.Row,TestStepSurfaceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub RemoveTestStepSurfaceRow(ByVal row As TestStepSurfaceRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As ProjectDataStore = New ProjectDataStore()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "TestStepSurfaceDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class TestStepHoleDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepHoleRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnText As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnDrillType As Global.System.Data.DataColumn
        
        Private columnHoleType As Global.System.Data.DataColumn
        
        Private columnTerminationType As Global.System.Data.DataColumn
        
        Private columnDrillPointType As Global.System.Data.DataColumn
        
        Private columnDrillPointAngle As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleDeviationType As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleLower As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleUpper As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleISO As Global.System.Data.DataColumn
        
        Private columnDrillPointAnglePrecision As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleTolPrecision As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleUnit As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleRefValue As Global.System.Data.DataColumn
        
        Private columnDrillPointAngleRefUnit As Global.System.Data.DataColumn
        
        Private columnFastenerData As Global.System.Data.DataColumn
        
        Private columnThread As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepth As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepthDeviationType As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepthLower As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepthUpper As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepthISO As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepthPrecision As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepthTolPrecision As Global.System.Data.DataColumn
        
        Private columnCenterHoleDepthUnit As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameter As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameterDeviationType As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameterLower As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameterUpper As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameterISO As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameterPrecision As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameterTolPrecision As Global.System.Data.DataColumn
        
        Private columnCenterHoleDiameterUnit As Global.System.Data.DataColumn
        
        Private columnThreadDepth As Global.System.Data.DataColumn
        
        Private columnThreadDepthDeviationType As Global.System.Data.DataColumn
        
        Private columnThreadDepthLower As Global.System.Data.DataColumn
        
        Private columnThreadDepthUpper As Global.System.Data.DataColumn
        
        Private columnThreadDepthISO As Global.System.Data.DataColumn
        
        Private columnThreadDepthPrecision As Global.System.Data.DataColumn
        
        Private columnThreadDepthTolPrecision As Global.System.Data.DataColumn
        
        Private columnThreadDepthUnit As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameter As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameterDeviationType As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameterLower As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameterUpper As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameterISO As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameterPrecision As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameterTolPrecision As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDiameterUnit As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepth As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepthDeviationType As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepthLower As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepthUpper As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepthISO As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepthPrecision As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepthTolPrecision As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadDepthUnit As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngle As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleDeviationType As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleLower As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleUpper As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleISO As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAnglePrecision As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleTolPrecision As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleUnit As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleRefValue As Global.System.Data.DataColumn
        
        Private columnCountersunkHeadAngleRefUnit As Global.System.Data.DataColumn
        
        Private columnThreadFullDepth As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepHole"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property NumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property MultiValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMultiValue
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property StampPositionXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property StampPositionYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampPositionY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property StampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStampAngle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property OverwriteStampAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOverwriteStampAngle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property PageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPage
            End Get
        End Property
        
    End Class
    
End Class
End Namespace
