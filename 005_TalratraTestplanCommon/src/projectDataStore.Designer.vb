Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common
Partial Public Class ProjectDataStore
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TestStepChamferDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepChamferRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnText As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnDistance As Global.System.Data.DataColumn
        
        Private columnDistanceDeviationType As Global.System.Data.DataColumn
        
        Private columnDistanceLowerDeviation As Global.System.Data.DataColumn
        
        Private columnDistanceUpperDeviation As Global.System.Data.DataColumn
        
        Private columnDistanceUnit As Global.System.Data.DataColumn
        
        Private columnAngle As Global.System.Data.DataColumn
        
        Private columnAngleDeviationType As Global.System.Data.DataColumn
        
        Private columnAngleLowerDeviation As Global.System.Data.DataColumn
        
        Private columnAngleUpperDeviation As Global.System.Data.DataColumn
        
        Private columnDistancePrecision As Global.System.Data.DataColumn
        
        Private columnDistanceTolPrecision As Global.System.Data.DataColumn
        
        Private columnAnglePrecision As Global.System.Data.DataColumn
        
        Private columnAngleTolPrecision As Global.System.Data.DataColumn
        
        Private columnAngleUnit As Global.System.Data.DataColumn
        
        Private columnAngleRefValue As Global.System.Data.DataColumn
        
        Private columnAngleRefUnit As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepChamferRowChanging As TestStepChamferRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepChamferRowChanged As TestStepChamferRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepChamferRowDeleting As TestStepChamferRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event TestStepChamferRowDeleted As TestStepChamferRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Sub AddTestStepChamferRow(ByVal row As TestStepChamferRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Function AddTestStepChamferRow( _
                    ByVal Number As Integer,  _
                    ByVal Name As String,  _
                    ByVal Text As String,  _
                    ByVal MultiValue As Integer,  _
                    ByVal StampPositionX As Double,  _
                    ByVal StampPositionY As Double,  _
                    ByVal StampAngle As Integer,  _
                    ByVal OverwriteStampAngle As Boolean,  _
                    ByVal Page As Integer,  _
                    ByVal Distance As Double,  _
                    ByVal DistanceDeviationType As Integer,  _
                    ByVal DistanceLowerDeviation As Double,  _
                    ByVal DistanceUpperDeviation As Double,  _
                    ByVal DistanceUnit As String,  _
                    ByVal Angle As Double,  _
                    ByVal AngleDeviationType As Integer,  _
                    ByVal AngleLowerDeviation As Double,  _
                    ByVal AngleUpperDeviation As Double,  _
                    ByVal DistancePrecision As Integer,  _
                    ByVal DistanceTolPrecision As Double,  _
                    ByVal AnglePrecision As Integer,  _
                    ByVal AngleTolPrecision As Double,  _
                    ByVal AngleUnit As String,  _
                    ByVal AngleRefValue As Double,  _
                    ByVal AngleRefUnit As String) As TestStepChamferRow
            Dim rowTestStepChamferRow As TestStepChamferRow = CType(Me.NewRow,TestStepChamferRow)
            Dim columnValuesArray() As Object = New Object() {Number, Name, Text, MultiValue, StampPositionX, StampPositionY, StampAngle, OverwriteStampAngle, Page, Distance, DistanceDeviationType, DistanceLowerDeviation, DistanceUpperDeviation, DistanceUnit, Angle, AngleDeviationType, AngleLowerDeviation, AngleUpperDeviation, DistancePrecision, DistanceTolPrecision, AnglePrecision, AngleTolPrecision, AngleUnit, AngleRefValue, AngleRefUnit}
            rowTestStepChamferRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowTestStepChamferRow)
            Return rowTestStepChamferRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestStepChamferDataTable = CType(MyBase.Clone,TestStepChamferDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestStepChamferDataTable()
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
            Me.columnDistance = MyBase.Columns("Distance")
            Me.columnDistanceDeviationType = MyBase.Columns("DistanceDeviationType")
            Me.columnDistanceLowerDeviation = MyBase.Columns("DistanceLowerDeviation")
            Me.columnDistanceUpperDeviation = MyBase.Columns("DistanceUpperDeviation")
            Me.columnDistanceUnit = MyBase.Columns("DistanceUnit")
            Me.columnAngle = MyBase.Columns("Angle")
            Me.columnAngleDeviationType = MyBase.Columns("AngleDeviationType")
            Me.columnAngleLowerDeviation = MyBase.Columns("AngleLowerDeviation")
            Me.columnAngleUpperDeviation = MyBase.Columns("AngleUpperDeviation")
            Me.columnDistancePrecision = MyBase.Columns("DistancePrecision")
            Me.columnDistanceTolPrecision = MyBase.Columns("DistanceTolPrecision")
            Me.columnAnglePrecision = MyBase.Columns("AnglePrecision")
            Me.columnAngleTolPrecision = MyBase.Columns("AngleTolPrecision")
            Me.columnAngleUnit = MyBase.Columns("AngleUnit")
            Me.columnAngleRefValue = MyBase.Columns("AngleRefValue")
            Me.columnAngleRefUnit = MyBase.Columns("AngleRefUnit")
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
            Me.columnDistance = New Global.System.Data.DataColumn("Distance", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDistance)
            Me.columnDistanceDeviationType = New Global.System.Data.DataColumn("DistanceDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDistanceDeviationType)
            Me.columnDistanceLowerDeviation = New Global.System.Data.DataColumn("DistanceLowerDeviation", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDistanceLowerDeviation)
            Me.columnDistanceUpperDeviation = New Global.System.Data.DataColumn("DistanceUpperDeviation", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDistanceUpperDeviation)
            Me.columnDistanceUnit = New Global.System.Data.DataColumn("DistanceUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDistanceUnit)
            Me.columnAngle = New Global.System.Data.DataColumn("Angle", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngle)
            Me.columnAngleDeviationType = New Global.System.Data.DataColumn("AngleDeviationType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngleDeviationType)
            Me.columnAngleLowerDeviation = New Global.System.Data.DataColumn("AngleLowerDeviation", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngleLowerDeviation)
            Me.columnAngleUpperDeviation = New Global.System.Data.DataColumn("AngleUpperDeviation", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngleUpperDeviation)
            Me.columnDistancePrecision = New Global.System.Data.DataColumn("DistancePrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDistancePrecision)
            Me.columnDistanceTolPrecision = New Global.System.Data.DataColumn("DistanceTolPrecision", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDistanceTolPrecision)
            Me.columnAnglePrecision = New Global.System.Data.DataColumn("AnglePrecision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnglePrecision)
            Me.columnAngleTolPrecision = New Global.System.Data.DataColumn("AngleTolPrecision", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngleTolPrecision)
            Me.columnAngleUnit = New Global.System.Data.DataColumn("AngleUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngleUnit)
            Me.columnAngleRefValue = New Global.System.Data.DataColumn("AngleRefValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngleRefValue)
            Me.columnAngleRefUnit = New Global.System.Data.DataColumn("AngleRefUnit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAngleRefUnit)
            Me.columnDistance.Caption = "NominalValue"
            Me.columnDistanceDeviationType.Caption = "DeviationType"
            Me.columnDistanceLowerDeviation.Caption = "LowerDeviationValue"
            Me.columnDistanceUpperDeviation.Caption = "UpperDeviationValue"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Function NewTestStepChamferRow() As TestStepChamferRow
            Return CType(Me.NewRow,TestStepChamferRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestStepChamferRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestStepChamferRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.TestStepChamferRowChangedEvent) Is Nothing) Then
                RaiseEvent TestStepChamferRowChanged(Me, New TestStepChamferRowChangeEvent(CType(e.Row,TestStepChamferRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.TestStepChamferRowChangingEvent) Is Nothing) Then
                RaiseEvent TestStepChamferRowChanging(Me, New TestStepChamferRowChangeEvent(CType(e.Row,TestStepChamferRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.TestStepChamferRowDeletedEvent) Is Nothing) Then
                RaiseEvent TestStepChamferRowDeleted(Me, New TestStepChamferRowChangeEvent(CType(e.Row,TestStepChamferRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.TestStepChamferRowDeletingEvent) Is Nothing) Then
                RaiseEvent TestStepChamferRowDeleting(Me, New TestStepChamferRowChangeEvent(CType(e.Row,TestStepChamferRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub RemoveTestStepChamferRow(ByVal row As TestStepChamferRow)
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
            attribute2.FixedValue = "TestStepChamferDataTable"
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
    Partial Public Class TestStepGeometricToleranceDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestStepGeometricToleranceRow)
        
        Private columnNumber As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnText As Global.System.Data.DataColumn
        
        Private columnMultiValue As Global.System.Data.DataColumn
        
        Private columnStampPositionX As Global.System.Data.DataColumn
        
        Private columnStampPositionY As Global.System.Data.DataColumn
        
        Private columnStampAngle As Global.System.Data.DataColumn
        
        Private columnOverwriteStampAngle As Global.System.Data.DataColumn
        
        Private columnPage As Global.System.Data.DataColumn
        
        Private columnSymbol As Global.System.Data.DataColumn
        
        Private columnTolerance1 As Global.System.Data.DataColumn
        
        Private columnTolerance2 As Global.System.Data.DataColumn
        
        Private columnDatum1 As Global.System.Data.DataColumn
        
        Private columnDatum2 As Global.System.Data.DataColumn
        
        Private columnDatum3 As Global.System.Data.DataColumn
        
        Private columnNotes As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "TestStepGeometricTolerance"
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property SymbolColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSymbol
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property Tolerance1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTolerance1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property Tolerance2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTolerance2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property Datum1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDatum1
            End Get
        End Property
        
    End Class
    
End Class
End Namespace
