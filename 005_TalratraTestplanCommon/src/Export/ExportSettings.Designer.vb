Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Export
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("ExportSettings")>  _
Partial Public Class ExportSettings
    Inherits Global.System.Data.DataSet
    
    Private tableColumns As ColumnsDataTable
    
    Private tableMappings As MappingsDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property Columns() As ColumnsDataTable
        Get
            Return Me.tableColumns
        End Get
    End Property
    
    Public ReadOnly Property Mappings() As MappingsDataTable
        Get
            Return Me.tableMappings
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "ExportSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ExportSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableColumns = New ColumnsDataTable()
        MyBase.Tables.Add(Me.tableColumns)
        Me.tableMappings = New MappingsDataTable()
        MyBase.Tables.Add(Me.tableMappings)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ColumnsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ColumnsRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnPosition As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Columns"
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
        
        Public ReadOnly Property PositionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPosition
            End Get
        End Property
        
        Public Overloads Sub AddColumnsRow(ByVal row As ColumnsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ColumnsDataTable = CType(MyBase.Clone,ColumnsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ColumnsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnName = MyBase.Columns("Name")
            Me.columnPosition = MyBase.Columns("Position")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnPosition = New Global.System.Data.DataColumn("Position", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPosition)
        End Sub
        
        Public Function NewColumnsRow() As ColumnsRow
            Return CType(Me.NewRow,ColumnsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ColumnsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ColumnsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class MappingsDataTable
        Inherits Global.System.Data.TypedTableBase(Of MappingsRow)
        
        Private columnValueID As Global.System.Data.DataColumn
        
        Private columnTestStepType As Global.System.Data.DataColumn
        
        Private columnTypeID As Global.System.Data.DataColumn
        
        Private columnColumnID As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Mappings"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property ValueIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueID
            End Get
        End Property
        
        Public ReadOnly Property TestStepTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTestStepType
            End Get
        End Property
        
        Public ReadOnly Property TypeIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTypeID
            End Get
        End Property
        
        Public ReadOnly Property ColumnIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnColumnID
            End Get
        End Property
        
        Public Overloads Sub AddMappingsRow(ByVal row As MappingsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As MappingsDataTable = CType(MyBase.Clone,MappingsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New MappingsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnValueID = MyBase.Columns("ValueID")
            Me.columnTestStepType = MyBase.Columns("TestStepType")
            Me.columnTypeID = MyBase.Columns("TypeID")
            Me.columnColumnID = MyBase.Columns("ColumnID")
        End Sub
        
        Private Sub InitClass()
            Me.columnValueID = New Global.System.Data.DataColumn("ValueID", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueID)
            Me.columnTestStepType = New Global.System.Data.DataColumn("TestStepType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTestStepType)
            Me.columnTypeID = New Global.System.Data.DataColumn("TypeID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTypeID)
            Me.columnColumnID = New Global.System.Data.DataColumn("ColumnID", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnColumnID)
        End Sub
        
        Public Function NewMappingsRow() As MappingsRow
            Return CType(Me.NewRow,MappingsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MappingsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MappingsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ColumnsRow
        Inherits Global.System.Data.DataRow
        
        Private tableColumns As ColumnsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableColumns = CType(Me.Table,ColumnsDataTable)
        End Sub
        
        Public Property ID() As Guid
            Get
                Try 
                    Return CType(Me(Me.tableColumns.IDColumn),Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'Columns' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumns.IDColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableColumns.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'Columns' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumns.NameColumn) = value
            End Set
        End Property
        
        Public Property Position() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableColumns.PositionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Position' in table 'Columns' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumns.PositionColumn) = value
            End Set
        End Property
        
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableColumns.IDColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableColumns.NameColumn)
        End Function
        
        Public Function IsPositionNull() As Boolean
            Return Me.IsNull(Me.tableColumns.PositionColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class MappingsRow
        Inherits Global.System.Data.DataRow
        
        Private tableMappings As MappingsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMappings = CType(Me.Table,MappingsDataTable)
        End Sub
        
        Public Property ValueID() As Guid
            Get
                Try 
                    Return CType(Me(Me.tableMappings.ValueIDColumn),Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueID' in table 'Mappings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMappings.ValueIDColumn) = value
            End Set
        End Property
        
        Public Property TestStepType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMappings.TestStepTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TestStepType' in table 'Mappings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMappings.TestStepTypeColumn) = value
            End Set
        End Property
        
        Public Property TypeID() As String
            Get
                Try 
                    Return CType(Me(Me.tableMappings.TypeIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TypeID' in table 'Mappings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMappings.TypeIDColumn) = value
            End Set
        End Property
        
        Public Property ColumnID() As Guid
            Get
                Try 
                    Return CType(Me(Me.tableMappings.ColumnIDColumn),Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ColumnID' in table 'Mappings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMappings.ColumnIDColumn) = value
            End Set
        End Property
        
        Public Function IsValueIDNull() As Boolean
            Return Me.IsNull(Me.tableMappings.ValueIDColumn)
        End Function
        
        Public Function IsTestStepTypeNull() As Boolean
            Return Me.IsNull(Me.tableMappings.TestStepTypeColumn)
        End Function
        
        Public Function IsTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableMappings.TypeIDColumn)
        End Function
        
        Public Function IsColumnIDNull() As Boolean
            Return Me.IsNull(Me.tableMappings.ColumnIDColumn)
        End Function
    End Class
End Class
End Namespace
