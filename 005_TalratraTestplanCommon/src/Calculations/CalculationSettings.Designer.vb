Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Calculations
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("CalculationSettings")>  _
Partial Public Class CalculationSettings
    Inherits Global.System.Data.DataSet
    
    Private tableCalculations As CalculationsDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property Calculations() As CalculationsDataTable
        Get
            Return Me.tableCalculations
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "CalculationSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CalculationSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableCalculations = New CalculationsDataTable()
        MyBase.Tables.Add(Me.tableCalculations)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class CalculationsDataTable
        Inherits Global.System.Data.TypedTableBase(Of CalculationsRow)
        
        Private columnId As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnFormula As Global.System.Data.DataColumn
        
        Private columnResultType As Global.System.Data.DataColumn
        
        Private columnExportType As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Calculations"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnId
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property FormulaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFormula
            End Get
        End Property
        
        Public ReadOnly Property ResultTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnResultType
            End Get
        End Property
        
        Public ReadOnly Property ExportTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExportType
            End Get
        End Property
        
        Public Overloads Sub AddCalculationsRow(ByVal row As CalculationsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As CalculationsDataTable = CType(MyBase.Clone,CalculationsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New CalculationsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnId = MyBase.Columns("Id")
            Me.columnName = MyBase.Columns("Name")
            Me.columnFormula = MyBase.Columns("Formula")
            Me.columnResultType = MyBase.Columns("ResultType")
            Me.columnExportType = MyBase.Columns("ExportType")
        End Sub
        
        Private Sub InitClass()
            Me.columnId = New Global.System.Data.DataColumn("Id", GetType(Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnId)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnFormula = New Global.System.Data.DataColumn("Formula", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFormula)
            Me.columnResultType = New Global.System.Data.DataColumn("ResultType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnResultType)
            Me.columnExportType = New Global.System.Data.DataColumn("ExportType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExportType)
        End Sub
        
        Public Function NewCalculationsRow() As CalculationsRow
            Return CType(Me.NewRow,CalculationsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CalculationsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CalculationsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class CalculationsRow
        Inherits Global.System.Data.DataRow
        
        Private tableCalculations As CalculationsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCalculations = CType(Me.Table,CalculationsDataTable)
        End Sub
        
        Public Property Id() As Guid
            Get
                Try 
                    Return CType(Me(Me.tableCalculations.IdColumn),Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Id' in table 'Calculations' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCalculations.IdColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableCalculations.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'Calculations' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCalculations.NameColumn) = value
            End Set
        End Property
        
        Public Property Formula() As String
            Get
                Try 
                    Return CType(Me(Me.tableCalculations.FormulaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Formula' in table 'Calculations' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCalculations.FormulaColumn) = value
            End Set
        End Property
        
        Public Property ResultType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCalculations.ResultTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ResultType' in table 'Calculations' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCalculations.ResultTypeColumn) = value
            End Set
        End Property
        
        Public Property ExportType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCalculations.ExportTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportType' in table 'Calculations' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCalculations.ExportTypeColumn) = value
            End Set
        End Property
        
        Public Function IsIdNull() As Boolean
            Return Me.IsNull(Me.tableCalculations.IdColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableCalculations.NameColumn)
        End Function
        
        Public Function IsFormulaNull() As Boolean
            Return Me.IsNull(Me.tableCalculations.FormulaColumn)
        End Function
        
        Public Function IsResultTypeNull() As Boolean
            Return Me.IsNull(Me.tableCalculations.ResultTypeColumn)
        End Function
        
        Public Function IsExportTypeNull() As Boolean
            Return Me.IsNull(Me.tableCalculations.ExportTypeColumn)
        End Function
    End Class
End Class
End Namespace
