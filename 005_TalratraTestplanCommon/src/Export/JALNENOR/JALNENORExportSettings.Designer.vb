Namespace Talratra.Testplan.Common.Export.JALNENOR
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("JALNENORExportSettings"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class JALNENORExportSettings
    Inherits Global.System.Data.DataSet
    
    Private tableMappings As MappingsDataTable
    
    Private tableJALNENORKeys As JALNENORKeysDataTable
    
    Private tableValueMapping As ValueMappingDataTable
    
    Private tableParameterMapping As ParameterMappingDataTable
    
    Private relationMappings_JALNENORKeys As Global.System.Data.DataRelation
    
    Private relationJALNENORKeys_ValueMapping As Global.System.Data.DataRelation
    
    Private relationParameterMapping_JALNENORKeys As Global.System.Data.DataRelation
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property Mappings() As MappingsDataTable
        Get
            Return Me.tableMappings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property JALNENORKeys() As JALNENORKeysDataTable
        Get
            Return Me.tableJALNENORKeys
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property ValueMapping() As ValueMappingDataTable
        Get
            Return Me.tableValueMapping
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property ParameterMapping() As ParameterMappingDataTable
        Get
            Return Me.tableParameterMapping
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As JALNENORExportSettings = CType(MyBase.Clone,JALNENORExportSettings)
        cln.InitVars
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        Me.Reset
        Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
        ds.ReadXml(reader)
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
        Me.InitVars
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableMappings = CType(MyBase.Tables("Mappings"),MappingsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMappings) Is Nothing) Then
                Me.tableMappings.InitVars
            End If
        End If
        Me.tableJALNENORKeys = CType(MyBase.Tables("JALNENORKeys"),JALNENORKeysDataTable)
        If (initTable = true) Then
            If (Not (Me.tableJALNENORKeys) Is Nothing) Then
                Me.tableJALNENORKeys.InitVars
            End If
        End If
        Me.tableValueMapping = CType(MyBase.Tables("ValueMapping"),ValueMappingDataTable)
        If (initTable = true) Then
            If (Not (Me.tableValueMapping) Is Nothing) Then
                Me.tableValueMapping.InitVars
            End If
        End If
        Me.tableParameterMapping = CType(MyBase.Tables("ParameterMapping"),ParameterMappingDataTable)
        If (initTable = true) Then
            If (Not (Me.tableParameterMapping) Is Nothing) Then
                Me.tableParameterMapping.InitVars
            End If
        End If
        Me.relationMappings_JALNENORKeys = Me.Relations("Mappings_JALNENORKeys")
        Me.relationJALNENORKeys_ValueMapping = Me.Relations("JALNENORKeys_ValueMapping")
        Me.relationParameterMapping_JALNENORKeys = Me.Relations("ParameterMapping_JALNENORKeys")
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "JALNENORExportSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/JALNENORExportSettings.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableMappings = New MappingsDataTable()
        MyBase.Tables.Add(Me.tableMappings)
        Me.tableJALNENORKeys = New JALNENORKeysDataTable()
        MyBase.Tables.Add(Me.tableJALNENORKeys)
        Me.tableValueMapping = New ValueMappingDataTable()
        MyBase.Tables.Add(Me.tableValueMapping)
        Me.tableParameterMapping = New ParameterMappingDataTable()
        MyBase.Tables.Add(Me.tableParameterMapping)
        Me.relationMappings_JALNENORKeys = New Global.System.Data.DataRelation("Mappings_JALNENORKeys", New Global.System.Data.DataColumn() {Me.tableMappings.MappingIdColumn}, New Global.System.Data.DataColumn() {Me.tableJALNENORKeys.MappingIdColumn}, false)
        Me.Relations.Add(Me.relationMappings_JALNENORKeys)
        Me.relationJALNENORKeys_ValueMapping = New Global.System.Data.DataRelation("JALNENORKeys_ValueMapping", New Global.System.Data.DataColumn() {Me.tableJALNENORKeys.KeyIdColumn}, New Global.System.Data.DataColumn() {Me.tableValueMapping.KeyIdColumn}, false)
        Me.Relations.Add(Me.relationJALNENORKeys_ValueMapping)
        Me.relationParameterMapping_JALNENORKeys = New Global.System.Data.DataRelation("ParameterMapping_JALNENORKeys", New Global.System.Data.DataColumn() {Me.tableParameterMapping.MappingIdColumn}, New Global.System.Data.DataColumn() {Me.tableJALNENORKeys.MappingIdColumn}, false)
        Me.Relations.Add(Me.relationParameterMapping_JALNENORKeys)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeMappings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeJALNENORKeys() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeValueMapping() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeParameterMapping() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    Public Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Get
            Return Me._schemaSerializationMode
        End Get
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public Delegate Sub MappingsRowChangeEventHandler(ByVal sender As Object, ByVal e As MappingsRowChangeEvent)
    
    Public Delegate Sub JALNENORKeysRowChangeEventHandler(ByVal sender As Object, ByVal e As JALNENORKeysRowChangeEvent)
    
    Public Delegate Sub ValueMappingRowChangeEventHandler(ByVal sender As Object, ByVal e As ValueMappingRowChangeEvent)
    
    Public Delegate Sub ParameterMappingRowChangeEventHandler(ByVal sender As Object, ByVal e As ParameterMappingRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class MappingsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnMappingId As Global.System.Data.DataColumn
        
        Private columnValueID As Global.System.Data.DataColumn
        
        Private columnTypeID As Global.System.Data.DataColumn
        
        Private columnTestStepType As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Mappings"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MappingIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMappingId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ValueIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TypeIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTypeID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TestStepTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTestStepType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As MappingsRow
            Get
                Return CType(Me.Rows(index),MappingsRow)
            End Get
        End Property
        
        Public Event MappingsRowChanging As MappingsRowChangeEventHandler
        
        Public Event MappingsRowChanged As MappingsRowChangeEventHandler
        
        Public Event MappingsRowDeleting As MappingsRowChangeEventHandler
        
        Public Event MappingsRowDeleted As MappingsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddMappingsRow(ByVal row As MappingsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddMappingsRow(ByVal MappingId As Integer, ByVal ValueID As Guid, ByVal TypeID As String, ByVal TestStepType As Integer) As MappingsRow
            Dim rowMappingsRow As MappingsRow = CType(Me.NewRow,MappingsRow)
            Dim columnValuesArray() As Object = New Object() {MappingId, ValueID, TypeID, TestStepType}
            rowMappingsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowMappingsRow)
            Return rowMappingsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As MappingsDataTable = CType(MyBase.Clone,MappingsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New MappingsDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnMappingId = MyBase.Columns("MappingId")
            Me.columnValueID = MyBase.Columns("ValueID")
            Me.columnTypeID = MyBase.Columns("TypeID")
            Me.columnTestStepType = MyBase.Columns("TestStepType")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnMappingId = New Global.System.Data.DataColumn("MappingId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMappingId)
            Me.columnValueID = New Global.System.Data.DataColumn("ValueID", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueID)
            Me.columnTypeID = New Global.System.Data.DataColumn("TypeID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTypeID)
            Me.columnTestStepType = New Global.System.Data.DataColumn("TestStepType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTestStepType)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnMappingId}, true))
            Me.columnMappingId.AutoIncrement = true
            Me.columnMappingId.AutoIncrementSeed = -1
            Me.columnMappingId.AutoIncrementStep = -1
            Me.columnMappingId.AllowDBNull = false
            Me.columnValueID.AllowDBNull = false
            Me.columnTypeID.AllowDBNull = false
            Me.columnTestStepType.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewMappingsRow() As MappingsRow
            Return CType(Me.NewRow,MappingsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MappingsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MappingsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.MappingsRowChangedEvent) Is Nothing) Then
                RaiseEvent MappingsRowChanged(Me, New MappingsRowChangeEvent(CType(e.Row,MappingsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.MappingsRowChangingEvent) Is Nothing) Then
                RaiseEvent MappingsRowChanging(Me, New MappingsRowChangeEvent(CType(e.Row,MappingsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.MappingsRowDeletedEvent) Is Nothing) Then
                RaiseEvent MappingsRowDeleted(Me, New MappingsRowChangeEvent(CType(e.Row,MappingsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.MappingsRowDeletingEvent) Is Nothing) Then
                RaiseEvent MappingsRowDeleting(Me, New MappingsRowChangeEvent(CType(e.Row,MappingsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveMappingsRow(ByVal row As MappingsRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "MappingsDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class JALNENORKeysDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnKeyId As Global.System.Data.DataColumn
        
        Private columnMappingId As Global.System.Data.DataColumn
        
        Private columnJALNENORKey As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "JALNENORKeys"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KeyIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKeyId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MappingIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMappingId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property JALNENORKeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnJALNENORKey
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As JALNENORKeysRow
            Get
                Return CType(Me.Rows(index),JALNENORKeysRow)
            End Get
        End Property
        
        Public Event JALNENORKeysRowChanging As JALNENORKeysRowChangeEventHandler
        
        Public Event JALNENORKeysRowChanged As JALNENORKeysRowChangeEventHandler
        
        Public Event JALNENORKeysRowDeleting As JALNENORKeysRowChangeEventHandler
        
        Public Event JALNENORKeysRowDeleted As JALNENORKeysRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddJALNENORKeysRow(ByVal row As JALNENORKeysRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddJALNENORKeysRow(ByVal KeyId As Integer, ByVal MappingId As Integer, ByVal JALNENORKey As String) As JALNENORKeysRow
            Dim rowJALNENORKeysRow As JALNENORKeysRow = CType(Me.NewRow,JALNENORKeysRow)
            Dim columnValuesArray() As Object = New Object() {KeyId, MappingId, JALNENORKey}
            rowJALNENORKeysRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowJALNENORKeysRow)
            Return rowJALNENORKeysRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As JALNENORKeysDataTable = CType(MyBase.Clone,JALNENORKeysDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New JALNENORKeysDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnKeyId = MyBase.Columns("KeyId")
            Me.columnMappingId = MyBase.Columns("MappingId")
            Me.columnJALNENORKey = MyBase.Columns("JALNENORKey")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnKeyId = New Global.System.Data.DataColumn("KeyId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKeyId)
            Me.columnMappingId = New Global.System.Data.DataColumn("MappingId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMappingId)
            Me.columnJALNENORKey = New Global.System.Data.DataColumn("JALNENORKey", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnJALNENORKey)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnKeyId}, true))
            Me.columnKeyId.AutoIncrement = true
            Me.columnKeyId.AutoIncrementSeed = -1
            Me.columnKeyId.AutoIncrementStep = -1
            Me.columnKeyId.AllowDBNull = false
            Me.columnMappingId.AllowDBNull = false
            Me.columnJALNENORKey.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewJALNENORKeysRow() As JALNENORKeysRow
            Return CType(Me.NewRow,JALNENORKeysRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New JALNENORKeysRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(JALNENORKeysRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.JALNENORKeysRowChangedEvent) Is Nothing) Then
                RaiseEvent JALNENORKeysRowChanged(Me, New JALNENORKeysRowChangeEvent(CType(e.Row,JALNENORKeysRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.JALNENORKeysRowChangingEvent) Is Nothing) Then
                RaiseEvent JALNENORKeysRowChanging(Me, New JALNENORKeysRowChangeEvent(CType(e.Row,JALNENORKeysRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.JALNENORKeysRowDeletedEvent) Is Nothing) Then
                RaiseEvent JALNENORKeysRowDeleted(Me, New JALNENORKeysRowChangeEvent(CType(e.Row,JALNENORKeysRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.JALNENORKeysRowDeletingEvent) Is Nothing) Then
                RaiseEvent JALNENORKeysRowDeleting(Me, New JALNENORKeysRowChangeEvent(CType(e.Row,JALNENORKeysRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveJALNENORKeysRow(ByVal row As JALNENORKeysRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "JALNENORKeysDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class ValueMappingDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnKeyId As Global.System.Data.DataColumn
        
        Private columnSourceValueList As Global.System.Data.DataColumn
        
        Private columnSourceValueText As Global.System.Data.DataColumn
        
        Private columnTargetValue As Global.System.Data.DataColumn
        
        Private columnIsTextMapping As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ValueMapping"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KeyIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKeyId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SourceValueListColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSourceValueList
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SourceValueTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSourceValueText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TargetValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTargetValue
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IsTextMappingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsTextMapping
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ValueMappingRow
            Get
                Return CType(Me.Rows(index),ValueMappingRow)
            End Get
        End Property
        
        Public Event ValueMappingRowChanging As ValueMappingRowChangeEventHandler
        
        Public Event ValueMappingRowChanged As ValueMappingRowChangeEventHandler
        
        Public Event ValueMappingRowDeleting As ValueMappingRowChangeEventHandler
        
        Public Event ValueMappingRowDeleted As ValueMappingRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddValueMappingRow(ByVal row As ValueMappingRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddValueMappingRow(ByVal KeyId As Integer, ByVal SourceValueList As Integer, ByVal SourceValueText As String, ByVal TargetValue As Integer, ByVal IsTextMapping As Boolean) As ValueMappingRow
            Dim rowValueMappingRow As ValueMappingRow = CType(Me.NewRow,ValueMappingRow)
            Dim columnValuesArray() As Object = New Object() {KeyId, SourceValueList, SourceValueText, TargetValue, IsTextMapping}
            rowValueMappingRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowValueMappingRow)
            Return rowValueMappingRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ValueMappingDataTable = CType(MyBase.Clone,ValueMappingDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ValueMappingDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnKeyId = MyBase.Columns("KeyId")
            Me.columnSourceValueList = MyBase.Columns("SourceValueList")
            Me.columnSourceValueText = MyBase.Columns("SourceValueText")
            Me.columnTargetValue = MyBase.Columns("TargetValue")
            Me.columnIsTextMapping = MyBase.Columns("IsTextMapping")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnKeyId = New Global.System.Data.DataColumn("KeyId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKeyId)
            Me.columnSourceValueList = New Global.System.Data.DataColumn("SourceValueList", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSourceValueList)
            Me.columnSourceValueText = New Global.System.Data.DataColumn("SourceValueText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSourceValueText)
            Me.columnTargetValue = New Global.System.Data.DataColumn("TargetValue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTargetValue)
            Me.columnIsTextMapping = New Global.System.Data.DataColumn("IsTextMapping", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsTextMapping)
            Me.columnKeyId.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewValueMappingRow() As ValueMappingRow
            Return CType(Me.NewRow,ValueMappingRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ValueMappingRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ValueMappingRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ValueMappingRowChangedEvent) Is Nothing) Then
                RaiseEvent ValueMappingRowChanged(Me, New ValueMappingRowChangeEvent(CType(e.Row,ValueMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ValueMappingRowChangingEvent) Is Nothing) Then
                RaiseEvent ValueMappingRowChanging(Me, New ValueMappingRowChangeEvent(CType(e.Row,ValueMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ValueMappingRowDeletedEvent) Is Nothing) Then
                RaiseEvent ValueMappingRowDeleted(Me, New ValueMappingRowChangeEvent(CType(e.Row,ValueMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ValueMappingRowDeletingEvent) Is Nothing) Then
                RaiseEvent ValueMappingRowDeleting(Me, New ValueMappingRowChangeEvent(CType(e.Row,ValueMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveValueMappingRow(ByVal row As ValueMappingRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ValueMappingDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class ParameterMappingDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnMappingId As Global.System.Data.DataColumn
        
        Private columnParameterId As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ParameterMapping"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MappingIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMappingId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ParameterIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnParameterId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ParameterMappingRow
            Get
                Return CType(Me.Rows(index),ParameterMappingRow)
            End Get
        End Property
        
        Public Event ParameterMappingRowChanging As ParameterMappingRowChangeEventHandler
        
        Public Event ParameterMappingRowChanged As ParameterMappingRowChangeEventHandler
        
        Public Event ParameterMappingRowDeleting As ParameterMappingRowChangeEventHandler
        
        Public Event ParameterMappingRowDeleted As ParameterMappingRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddParameterMappingRow(ByVal row As ParameterMappingRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddParameterMappingRow(ByVal MappingId As Integer, ByVal ParameterId As String) As ParameterMappingRow
            Dim rowParameterMappingRow As ParameterMappingRow = CType(Me.NewRow,ParameterMappingRow)
            Dim columnValuesArray() As Object = New Object() {MappingId, ParameterId}
            rowParameterMappingRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowParameterMappingRow)
            Return rowParameterMappingRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ParameterMappingDataTable = CType(MyBase.Clone,ParameterMappingDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ParameterMappingDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnMappingId = MyBase.Columns("MappingId")
            Me.columnParameterId = MyBase.Columns("ParameterId")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnMappingId = New Global.System.Data.DataColumn("MappingId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMappingId)
            Me.columnParameterId = New Global.System.Data.DataColumn("ParameterId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParameterId)
            Me.columnMappingId.AllowDBNull = false
            Me.columnParameterId.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewParameterMappingRow() As ParameterMappingRow
            Return CType(Me.NewRow,ParameterMappingRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ParameterMappingRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ParameterMappingRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ParameterMappingRowChangedEvent) Is Nothing) Then
                RaiseEvent ParameterMappingRowChanged(Me, New ParameterMappingRowChangeEvent(CType(e.Row,ParameterMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ParameterMappingRowChangingEvent) Is Nothing) Then
                RaiseEvent ParameterMappingRowChanging(Me, New ParameterMappingRowChangeEvent(CType(e.Row,ParameterMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ParameterMappingRowDeletedEvent) Is Nothing) Then
                RaiseEvent ParameterMappingRowDeleted(Me, New ParameterMappingRowChangeEvent(CType(e.Row,ParameterMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ParameterMappingRowDeletingEvent) Is Nothing) Then
                RaiseEvent ParameterMappingRowDeleting(Me, New ParameterMappingRowChangeEvent(CType(e.Row,ParameterMappingRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveParameterMappingRow(ByVal row As ParameterMappingRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = "urn:schemas-talratra-de:JALNENOR.Export.Settings"
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ParameterMappingDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class MappingsRow
        Inherits Global.System.Data.DataRow
        
        Private tableMappings As MappingsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMappings = CType(Me.Table,MappingsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MappingId() As Integer
            Get
                Return CType(Me(Me.tableMappings.MappingIdColumn),Integer)
            End Get
            Set
                Me(Me.tableMappings.MappingIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ValueID() As Guid
            Get
                Return CType(Me(Me.tableMappings.ValueIDColumn),Guid)
            End Get
            Set
                Me(Me.tableMappings.ValueIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TypeID() As String
            Get
                Return CType(Me(Me.tableMappings.TypeIDColumn),String)
            End Get
            Set
                Me(Me.tableMappings.TypeIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TestStepType() As Integer
            Get
                Return CType(Me(Me.tableMappings.TestStepTypeColumn),Integer)
            End Get
            Set
                Me(Me.tableMappings.TestStepTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsValueIDNull() As Boolean
            Return Me.IsNull(Me.tableMappings.ValueIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableMappings.TypeIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTestStepTypeNull() As Boolean
            Return Me.IsNull(Me.tableMappings.TestStepTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function GetJALNENORKeysRows() As JALNENORKeysRow()
            If (Me.Table.ChildRelations("Mappings_JALNENORKeys") Is Nothing) Then
                Return New JALNENORKeysRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("Mappings_JALNENORKeys")),JALNENORKeysRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class JALNENORKeysRow
        Inherits Global.System.Data.DataRow
        
        Private tableJALNENORKeys As JALNENORKeysDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableJALNENORKeys = CType(Me.Table,JALNENORKeysDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KeyId() As Integer
            Get
                Return CType(Me(Me.tableJALNENORKeys.KeyIdColumn),Integer)
            End Get
            Set
                Me(Me.tableJALNENORKeys.KeyIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MappingId() As Integer
            Get
                Return CType(Me(Me.tableJALNENORKeys.MappingIdColumn),Integer)
            End Get
            Set
                Me(Me.tableJALNENORKeys.MappingIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property JALNENORKey() As String
            Get
                Return CType(Me(Me.tableJALNENORKeys.JALNENORKeyColumn),String)
            End Get
            Set
                Me(Me.tableJALNENORKeys.JALNENORKeyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsJALNENORKeyNull() As Boolean
            Return Me.IsNull(Me.tableJALNENORKeys.JALNENORKeyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function GetValueMappingRows() As ValueMappingRow()
            If (Me.Table.ChildRelations("JALNENORKeys_ValueMapping") Is Nothing) Then
                Return New ValueMappingRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("JALNENORKeys_ValueMapping")),ValueMappingRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ValueMappingRow
        Inherits Global.System.Data.DataRow
        
        Private tableValueMapping As ValueMappingDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableValueMapping = CType(Me.Table,ValueMappingDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KeyId() As Integer
            Get
                Return CType(Me(Me.tableValueMapping.KeyIdColumn),Integer)
            End Get
            Set
                Me(Me.tableValueMapping.KeyIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SourceValueList() As Integer
            Get
                Return CType(Me(Me.tableValueMapping.SourceValueListColumn),Integer)
            End Get
            Set
                Me(Me.tableValueMapping.SourceValueListColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SourceValueText() As String
            Get
                Return CType(Me(Me.tableValueMapping.SourceValueTextColumn),String)
            End Get
            Set
                Me(Me.tableValueMapping.SourceValueTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TargetValue() As Integer
            Get
                Return CType(Me(Me.tableValueMapping.TargetValueColumn),Integer)
            End Get
            Set
                Me(Me.tableValueMapping.TargetValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property IsTextMapping() As Boolean
            Get
                Return CType(Me(Me.tableValueMapping.IsTextMappingColumn),Boolean)
            End Get
            Set
                Me(Me.tableValueMapping.IsTextMappingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSourceValueListNull() As Boolean
            Return Me.IsNull(Me.tableValueMapping.SourceValueListColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSourceValueTextNull() As Boolean
            Return Me.IsNull(Me.tableValueMapping.SourceValueTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTargetValueNull() As Boolean
            Return Me.IsNull(Me.tableValueMapping.TargetValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsIsTextMappingNull() As Boolean
            Return Me.IsNull(Me.tableValueMapping.IsTextMappingColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ParameterMappingRow
        Inherits Global.System.Data.DataRow
        
        Private tableParameterMapping As ParameterMappingDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableParameterMapping = CType(Me.Table,ParameterMappingDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MappingId() As Integer
            Get
                Return CType(Me(Me.tableParameterMapping.MappingIdColumn),Integer)
            End Get
            Set
                Me(Me.tableParameterMapping.MappingIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ParameterId() As String
            Get
                Return CType(Me(Me.tableParameterMapping.ParameterIdColumn),String)
            End Get
            Set
                Me(Me.tableParameterMapping.ParameterIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMappingIdNull() As Boolean
            Return Me.IsNull(Me.tableParameterMapping.MappingIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsParameterIdNull() As Boolean
            Return Me.IsNull(Me.tableParameterMapping.ParameterIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function GetJALNENORKeysRows() As JALNENORKeysRow()
            If (Me.Table.ChildRelations("ParameterMapping_JALNENORKeys") Is Nothing) Then
                Return New JALNENORKeysRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("ParameterMapping_JALNENORKeys")),JALNENORKeysRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class MappingsRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As MappingsRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As MappingsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As MappingsRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class JALNENORKeysRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As JALNENORKeysRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As JALNENORKeysRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As JALNENORKeysRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class ValueMappingRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ValueMappingRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ValueMappingRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ValueMappingRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class ParameterMappingRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ParameterMappingRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ParameterMappingRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ParameterMappingRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
End Namespace
