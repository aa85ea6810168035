Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Properties
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("PropertySettings")>  _
Partial Public Class PropertySettings
    Inherits Global.System.Data.DataSet
    
    Private tablePropertyDefinitions As PropertyDefinitionsDataTable
    
    Private tableListValueDefinitions As ListValueDefinitionsDataTable
    
    Private relationPropertyDefinitions_ListValueDefinitions As Global.System.Data.DataRelation
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property PropertyDefinitions() As PropertyDefinitionsDataTable
        Get
            Return Me.tablePropertyDefinitions
        End Get
    End Property
    
    Public ReadOnly Property ListValueDefinitions() As ListValueDefinitionsDataTable
        Get
            Return Me.tableListValueDefinitions
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "PropertySettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PropertySettings.xsd"
        Me.EnforceConstraints = true
        Me.tablePropertyDefinitions = New PropertyDefinitionsDataTable()
        MyBase.Tables.Add(Me.tablePropertyDefinitions)
        Me.tableListValueDefinitions = New ListValueDefinitionsDataTable()
        MyBase.Tables.Add(Me.tableListValueDefinitions)
        Me.relationPropertyDefinitions_ListValueDefinitions = New Global.System.Data.DataRelation("PropertyDefinitions_ListValueDefinitions", New Global.System.Data.DataColumn() {Me.tablePropertyDefinitions.IDColumn}, New Global.System.Data.DataColumn() {Me.tableListValueDefinitions.PropertyIDColumn}, false)
        Me.Relations.Add(Me.relationPropertyDefinitions_ListValueDefinitions)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class PropertyDefinitionsDataTable
        Inherits Global.System.Data.TypedTableBase(Of PropertyDefinitionsRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnDisplayName As Global.System.Data.DataColumn
        
        Private columnPropertyType As Global.System.Data.DataColumn
        
        Private columnTestStepType As Global.System.Data.DataColumn
        
        Private columnRank As Global.System.Data.DataColumn
        
        Private columnCalculationName As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "PropertyDefinitions"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        Public ReadOnly Property DisplayNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisplayName
            End Get
        End Property
        
        Public ReadOnly Property PropertyTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyType
            End Get
        End Property
        
        Public ReadOnly Property TestStepTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTestStepType
            End Get
        End Property
        
        Public ReadOnly Property RankColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRank
            End Get
        End Property
        
        Public ReadOnly Property CalculationNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCalculationName
            End Get
        End Property
        
        Public Overloads Sub AddPropertyDefinitionsRow(ByVal row As PropertyDefinitionsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PropertyDefinitionsDataTable = CType(MyBase.Clone,PropertyDefinitionsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PropertyDefinitionsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnDisplayName = MyBase.Columns("DisplayName")
            Me.columnPropertyType = MyBase.Columns("PropertyType")
            Me.columnTestStepType = MyBase.Columns("TestStepType")
            Me.columnRank = MyBase.Columns("Rank")
            Me.columnCalculationName = MyBase.Columns("CalculationName")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnDisplayName = New Global.System.Data.DataColumn("DisplayName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisplayName)
            Me.columnPropertyType = New Global.System.Data.DataColumn("PropertyType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyType)
            Me.columnTestStepType = New Global.System.Data.DataColumn("TestStepType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTestStepType)
            Me.columnRank = New Global.System.Data.DataColumn("Rank", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRank)
            Me.columnCalculationName = New Global.System.Data.DataColumn("CalculationName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCalculationName)
        End Sub
        
        Public Function NewPropertyDefinitionsRow() As PropertyDefinitionsRow
            Return CType(Me.NewRow,PropertyDefinitionsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PropertyDefinitionsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PropertyDefinitionsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ListValueDefinitionsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ListValueDefinitionsRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnPropertyID As Global.System.Data.DataColumn
        
        Private columnDisplayText As Global.System.Data.DataColumn
        
        Private columnIsUndefinedValue As Global.System.Data.DataColumn
        
        Private columnRank As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ListValueDefinitions"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        Public ReadOnly Property PropertyIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyID
            End Get
        End Property
        
        Public ReadOnly Property DisplayTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisplayText
            End Get
        End Property
        
        Public ReadOnly Property IsUndefinedValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsUndefinedValue
            End Get
        End Property
        
        Public ReadOnly Property RankColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRank
            End Get
        End Property
        
        Public Overloads Sub AddListValueDefinitionsRow(ByVal row As ListValueDefinitionsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ListValueDefinitionsDataTable = CType(MyBase.Clone,ListValueDefinitionsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ListValueDefinitionsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnPropertyID = MyBase.Columns("PropertyID")
            Me.columnDisplayText = MyBase.Columns("DisplayText")
            Me.columnIsUndefinedValue = MyBase.Columns("IsUndefinedValue")
            Me.columnRank = MyBase.Columns("Rank")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnPropertyID = New Global.System.Data.DataColumn("PropertyID", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyID)
            Me.columnDisplayText = New Global.System.Data.DataColumn("DisplayText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisplayText)
            Me.columnIsUndefinedValue = New Global.System.Data.DataColumn("IsUndefinedValue", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsUndefinedValue)
            Me.columnRank = New Global.System.Data.DataColumn("Rank", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRank)
        End Sub
        
        Public Function NewListValueDefinitionsRow() As ListValueDefinitionsRow
            Return CType(Me.NewRow,ListValueDefinitionsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ListValueDefinitionsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ListValueDefinitionsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PropertyDefinitionsRow
        Inherits Global.System.Data.DataRow
        
        Private tablePropertyDefinitions As PropertyDefinitionsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePropertyDefinitions = CType(Me.Table,PropertyDefinitionsDataTable)
        End Sub
        
        Public Property ID() As Guid
            Get
                Try 
                    Return CType(Me(Me.tablePropertyDefinitions.IDColumn),Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'PropertyDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyDefinitions.IDColumn) = value
            End Set
        End Property
        
        Public Property DisplayName() As String
            Get
                Try 
                    Return CType(Me(Me.tablePropertyDefinitions.DisplayNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DisplayName' in table 'PropertyDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyDefinitions.DisplayNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePropertyDefinitions.PropertyTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PropertyType' in table 'PropertyDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyDefinitions.PropertyTypeColumn) = value
            End Set
        End Property
        
        Public Property TestStepType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePropertyDefinitions.TestStepTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TestStepType' in table 'PropertyDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyDefinitions.TestStepTypeColumn) = value
            End Set
        End Property
        
        Public Property Rank() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePropertyDefinitions.RankColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rank' in table 'PropertyDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyDefinitions.RankColumn) = value
            End Set
        End Property
        
        Public Property CalculationName() As String
            Get
                Try 
                    Return CType(Me(Me.tablePropertyDefinitions.CalculationNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CalculationName' in table 'PropertyDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePropertyDefinitions.CalculationNameColumn) = value
            End Set
        End Property
        
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tablePropertyDefinitions.IDColumn)
        End Function
        
        Public Function IsDisplayNameNull() As Boolean
            Return Me.IsNull(Me.tablePropertyDefinitions.DisplayNameColumn)
        End Function
        
        Public Function IsPropertyTypeNull() As Boolean
            Return Me.IsNull(Me.tablePropertyDefinitions.PropertyTypeColumn)
        End Function
        
        Public Function IsTestStepTypeNull() As Boolean
            Return Me.IsNull(Me.tablePropertyDefinitions.TestStepTypeColumn)
        End Function
        
        Public Function IsRankNull() As Boolean
            Return Me.IsNull(Me.tablePropertyDefinitions.RankColumn)
        End Function
        
        Public Function IsCalculationNameNull() As Boolean
            Return Me.IsNull(Me.tablePropertyDefinitions.CalculationNameColumn)
        End Function
        
        Public Function GetListValueDefinitionsRows() As ListValueDefinitionsRow()
            If (Me.Table.ChildRelations("PropertyDefinitions_ListValueDefinitions") Is Nothing) Then
                Return New ListValueDefinitionsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("PropertyDefinitions_ListValueDefinitions")),ListValueDefinitionsRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ListValueDefinitionsRow
        Inherits Global.System.Data.DataRow
        
        Private tableListValueDefinitions As ListValueDefinitionsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableListValueDefinitions = CType(Me.Table,ListValueDefinitionsDataTable)
        End Sub
        
        Public Property ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableListValueDefinitions.IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'ListValueDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableListValueDefinitions.IDColumn) = value
            End Set
        End Property
        
        Public Property PropertyID() As Guid
            Get
                Try 
                    Return CType(Me(Me.tableListValueDefinitions.PropertyIDColumn),Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PropertyID' in table 'ListValueDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableListValueDefinitions.PropertyIDColumn) = value
            End Set
        End Property
        
        Public Property DisplayText() As String
            Get
                Try 
                    Return CType(Me(Me.tableListValueDefinitions.DisplayTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DisplayText' in table 'ListValueDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableListValueDefinitions.DisplayTextColumn) = value
            End Set
        End Property
        
        Public Property IsUndefinedValue() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableListValueDefinitions.IsUndefinedValueColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsUndefinedValue' in table 'ListValueDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableListValueDefinitions.IsUndefinedValueColumn) = value
            End Set
        End Property
        
        Public Property Rank() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableListValueDefinitions.RankColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rank' in table 'ListValueDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableListValueDefinitions.RankColumn) = value
            End Set
        End Property
        
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableListValueDefinitions.IDColumn)
        End Function
        
        Public Function IsPropertyIDNull() As Boolean
            Return Me.IsNull(Me.tableListValueDefinitions.PropertyIDColumn)
        End Function
        
        Public Function IsDisplayTextNull() As Boolean
            Return Me.IsNull(Me.tableListValueDefinitions.DisplayTextColumn)
        End Function
        
        Public Function IsIsUndefinedValueNull() As Boolean
            Return Me.IsNull(Me.tableListValueDefinitions.IsUndefinedValueColumn)
        End Function
        
        Public Function IsRankNull() As Boolean
            Return Me.IsNull(Me.tableListValueDefinitions.RankColumn)
        End Function
    End Class
End Class
End Namespace
