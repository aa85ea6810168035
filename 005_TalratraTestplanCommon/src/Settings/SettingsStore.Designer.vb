Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Settings
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("SettingsStore")>  _
Partial Public Class SettingsStore
    Inherits Global.System.Data.DataSet
    
    Private tableValues As ValuesDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property Values() As ValuesDataTable
        Get
            Return Me.tableValues
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "SettingsStore"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SettingsStore.xsd"
        Me.EnforceConstraints = true
        Me.tableValues = New ValuesDataTable()
        MyBase.Tables.Add(Me.tableValues)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ValuesDataTable
        Inherits Global.System.Data.TypedTableBase(Of ValuesRow)
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnValue As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Values"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValue
            End Get
        End Property
        
        Public Overloads Sub AddValuesRow(ByVal row As ValuesRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ValuesDataTable = CType(MyBase.Clone,ValuesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ValuesDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnName = MyBase.Columns("Name")
            Me.columnValue = MyBase.Columns("Value")
        End Sub
        
        Private Sub InitClass()
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnValue = New Global.System.Data.DataColumn("Value", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValue)
        End Sub
        
        Public Function NewValuesRow() As ValuesRow
            Return CType(Me.NewRow,ValuesRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ValuesRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ValuesRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ValuesRow
        Inherits Global.System.Data.DataRow
        
        Private tableValues As ValuesDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableValues = CType(Me.Table,ValuesDataTable)
        End Sub
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableValues.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'Values' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableValues.NameColumn) = value
            End Set
        End Property
        
        Public Property Value() As String
            Get
                Try 
                    Return CType(Me(Me.tableValues.ValueColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Value' in table 'Values' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableValues.ValueColumn) = value
            End Set
        End Property
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableValues.NameColumn)
        End Function
        
        Public Function IsValueNull() As Boolean
            Return Me.IsNull(Me.tableValues.ValueColumn)
        End Function
    End Class
End Class
End Namespace
