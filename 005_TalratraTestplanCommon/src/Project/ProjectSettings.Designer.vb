Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Project
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("ProjectSettings")>  _
Partial Public Class ProjectSettings
    Inherits Global.System.Data.DataSet
    
    Private tableProjectParameterDefinitions As ProjectParameterDefinitionsDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property ProjectParameterDefinitions() As ProjectParameterDefinitionsDataTable
        Get
            Return Me.tableProjectParameterDefinitions
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "ProjectSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProjectSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableProjectParameterDefinitions = New ProjectParameterDefinitionsDataTable()
        MyBase.Tables.Add(Me.tableProjectParameterDefinitions)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ProjectParameterDefinitionsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProjectParameterDefinitionsRow)
        
        Private columnKey As Global.System.Data.DataColumn
        
        Private columnDisplayName As Global.System.Data.DataColumn
        
        Private columnType As Global.System.Data.DataColumn
        
        Private columnDefaultValue As Global.System.Data.DataColumn
        
        Private columnRank As Global.System.Data.DataColumn
        
        Private columnSourceKey As Global.System.Data.DataColumn
        
        Private columnSourceType As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ProjectParameterDefinitions"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property KeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKey
            End Get
        End Property
        
        Public ReadOnly Property DisplayNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisplayName
            End Get
        End Property
        
        Public ReadOnly Property TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnType
            End Get
        End Property
        
        Public ReadOnly Property DefaultValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDefaultValue
            End Get
        End Property
        
        Public ReadOnly Property RankColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRank
            End Get
        End Property
        
        Public ReadOnly Property SourceKeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSourceKey
            End Get
        End Property
        
        Public ReadOnly Property SourceTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSourceType
            End Get
        End Property
        
        Public Overloads Sub AddProjectParameterDefinitionsRow(ByVal row As ProjectParameterDefinitionsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProjectParameterDefinitionsDataTable = CType(MyBase.Clone,ProjectParameterDefinitionsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ProjectParameterDefinitionsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnKey = MyBase.Columns("Key")
            Me.columnDisplayName = MyBase.Columns("DisplayName")
            Me.columnType = MyBase.Columns("Type")
            Me.columnDefaultValue = MyBase.Columns("DefaultValue")
            Me.columnRank = MyBase.Columns("Rank")
            Me.columnSourceKey = MyBase.Columns("SourceKey")
            Me.columnSourceType = MyBase.Columns("SourceType")
        End Sub
        
        Private Sub InitClass()
            Me.columnKey = New Global.System.Data.DataColumn("Key", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKey)
            Me.columnDisplayName = New Global.System.Data.DataColumn("DisplayName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisplayName)
            Me.columnType = New Global.System.Data.DataColumn("Type", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnType)
            Me.columnDefaultValue = New Global.System.Data.DataColumn("DefaultValue", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDefaultValue)
            Me.columnRank = New Global.System.Data.DataColumn("Rank", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRank)
            Me.columnSourceKey = New Global.System.Data.DataColumn("SourceKey", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSourceKey)
            Me.columnSourceType = New Global.System.Data.DataColumn("SourceType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSourceType)
        End Sub
        
        Public Function NewProjectParameterDefinitionsRow() As ProjectParameterDefinitionsRow
            Return CType(Me.NewRow,ProjectParameterDefinitionsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProjectParameterDefinitionsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProjectParameterDefinitionsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ProjectParameterDefinitionsRow
        Inherits Global.System.Data.DataRow
        
        Private tableProjectParameterDefinitions As ProjectParameterDefinitionsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProjectParameterDefinitions = CType(Me.Table,ProjectParameterDefinitionsDataTable)
        End Sub
        
        Public Property Key() As String
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameterDefinitions.KeyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Key' in table 'ProjectParameterDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameterDefinitions.KeyColumn) = value
            End Set
        End Property
        
        Public Property DisplayName() As String
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameterDefinitions.DisplayNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DisplayName' in table 'ProjectParameterDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameterDefinitions.DisplayNameColumn) = value
            End Set
        End Property
        
        Public Property Type() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameterDefinitions.TypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Type' in table 'ProjectParameterDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameterDefinitions.TypeColumn) = value
            End Set
        End Property
        
        Public Property DefaultValue() As String
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameterDefinitions.DefaultValueColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DefaultValue' in table 'ProjectParameterDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameterDefinitions.DefaultValueColumn) = value
            End Set
        End Property
        
        Public Property Rank() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameterDefinitions.RankColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rank' in table 'ProjectParameterDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameterDefinitions.RankColumn) = value
            End Set
        End Property
        
        Public Property SourceKey() As String
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameterDefinitions.SourceKeyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SourceKey' in table 'ProjectParameterDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameterDefinitions.SourceKeyColumn) = value
            End Set
        End Property
        
        Public Property SourceType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProjectParameterDefinitions.SourceTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SourceType' in table 'ProjectParameterDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProjectParameterDefinitions.SourceTypeColumn) = value
            End Set
        End Property
        
        Public Function IsKeyNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameterDefinitions.KeyColumn)
        End Function
        
        Public Function IsDisplayNameNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameterDefinitions.DisplayNameColumn)
        End Function
        
        Public Function IsTypeNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameterDefinitions.TypeColumn)
        End Function
        
        Public Function IsDefaultValueNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameterDefinitions.DefaultValueColumn)
        End Function
        
        Public Function IsRankNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameterDefinitions.RankColumn)
        End Function
        
        Public Function IsSourceKeyNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameterDefinitions.SourceKeyColumn)
        End Function
        
        Public Function IsSourceTypeNull() As Boolean
            Return Me.IsNull(Me.tableProjectParameterDefinitions.SourceTypeColumn)
        End Function
    End Class
End Class
End Namespace
