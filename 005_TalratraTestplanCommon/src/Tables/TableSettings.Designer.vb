Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Tables
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("TableSettings")>  _
Partial Public Class TableSettings
    Inherits Global.System.Data.DataSet
    
    Private tableTableDefinitions As TableDefinitionsDataTable
    
    Private tableColumnDefinitions As ColumnDefinitionsDataTable
    
    Private tableAdditionalRowsDefinitions As AdditionalRowsDefinitionsDataTable
    
    Private relationTableDefinitions_ColumnDefinitions As Global.System.Data.DataRelation
    
    Private relationTableDefinitions_AdditionalRowsDefinitions As Global.System.Data.DataRelation
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property TableDefinitions() As TableDefinitionsDataTable
        Get
            Return Me.tableTableDefinitions
        End Get
    End Property
    
    Public ReadOnly Property ColumnDefinitions() As ColumnDefinitionsDataTable
        Get
            Return Me.tableColumnDefinitions
        End Get
    End Property
    
    Public ReadOnly Property AdditionalRowsDefinitions() As AdditionalRowsDefinitionsDataTable
        Get
            Return Me.tableAdditionalRowsDefinitions
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "TableSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/TableSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableTableDefinitions = New TableDefinitionsDataTable()
        MyBase.Tables.Add(Me.tableTableDefinitions)
        Me.tableColumnDefinitions = New ColumnDefinitionsDataTable()
        MyBase.Tables.Add(Me.tableColumnDefinitions)
        Me.tableAdditionalRowsDefinitions = New AdditionalRowsDefinitionsDataTable()
        MyBase.Tables.Add(Me.tableAdditionalRowsDefinitions)
        Me.relationTableDefinitions_ColumnDefinitions = New Global.System.Data.DataRelation("TableDefinitions_ColumnDefinitions", New Global.System.Data.DataColumn() {Me.tableTableDefinitions.IDColumn}, New Global.System.Data.DataColumn() {Me.tableColumnDefinitions.TableIDColumn}, false)
        Me.Relations.Add(Me.relationTableDefinitions_ColumnDefinitions)
        Me.relationTableDefinitions_AdditionalRowsDefinitions = New Global.System.Data.DataRelation("TableDefinitions_AdditionalRowsDefinitions", New Global.System.Data.DataColumn() {Me.tableTableDefinitions.IDColumn}, New Global.System.Data.DataColumn() {Me.tableAdditionalRowsDefinitions.TableIDColumn}, false)
        Me.Relations.Add(Me.relationTableDefinitions_AdditionalRowsDefinitions)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TableDefinitionsDataTable
        Inherits Global.System.Data.TypedTableBase(Of TableDefinitionsRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnTitle As Global.System.Data.DataColumn
        
        Private columnSwitchColumnsRows As Global.System.Data.DataColumn
        
        Private columnSwitchFirstColumnAlignment As Global.System.Data.DataColumn
        
        Private columnSwitchFirstColumnWidth As Global.System.Data.DataColumn
        
        Private columnSwitchOtherColumnsAlignment As Global.System.Data.DataColumn
        
        Private columnSwitchOtherColumnsWidth As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TableDefinitions"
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
        
        Public ReadOnly Property TitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitle
            End Get
        End Property
        
        Public ReadOnly Property SwitchColumnsRowsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSwitchColumnsRows
            End Get
        End Property
        
        Public ReadOnly Property SwitchFirstColumnAlignmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSwitchFirstColumnAlignment
            End Get
        End Property
        
        Public ReadOnly Property SwitchFirstColumnWidthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSwitchFirstColumnWidth
            End Get
        End Property
        
        Public ReadOnly Property SwitchOtherColumnsAlignmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSwitchOtherColumnsAlignment
            End Get
        End Property
        
        Public ReadOnly Property SwitchOtherColumnsWidthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSwitchOtherColumnsWidth
            End Get
        End Property
        
        Public Overloads Sub AddTableDefinitionsRow(ByVal row As TableDefinitionsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TableDefinitionsDataTable = CType(MyBase.Clone,TableDefinitionsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TableDefinitionsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnName = MyBase.Columns("Name")
            Me.columnTitle = MyBase.Columns("Title")
            Me.columnSwitchColumnsRows = MyBase.Columns("SwitchColumnsRows")
            Me.columnSwitchFirstColumnAlignment = MyBase.Columns("SwitchFirstColumnAlignment")
            Me.columnSwitchFirstColumnWidth = MyBase.Columns("SwitchFirstColumnWidth")
            Me.columnSwitchOtherColumnsAlignment = MyBase.Columns("SwitchOtherColumnsAlignment")
            Me.columnSwitchOtherColumnsWidth = MyBase.Columns("SwitchOtherColumnsWidth")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnTitle = New Global.System.Data.DataColumn("Title", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitle)
            Me.columnSwitchColumnsRows = New Global.System.Data.DataColumn("SwitchColumnsRows", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSwitchColumnsRows)
            Me.columnSwitchFirstColumnAlignment = New Global.System.Data.DataColumn("SwitchFirstColumnAlignment", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSwitchFirstColumnAlignment)
            Me.columnSwitchFirstColumnWidth = New Global.System.Data.DataColumn("SwitchFirstColumnWidth", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSwitchFirstColumnWidth)
            Me.columnSwitchOtherColumnsAlignment = New Global.System.Data.DataColumn("SwitchOtherColumnsAlignment", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSwitchOtherColumnsAlignment)
            Me.columnSwitchOtherColumnsWidth = New Global.System.Data.DataColumn("SwitchOtherColumnsWidth", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSwitchOtherColumnsWidth)
        End Sub
        
        Public Function NewTableDefinitionsRow() As TableDefinitionsRow
            Return CType(Me.NewRow,TableDefinitionsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TableDefinitionsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TableDefinitionsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ColumnDefinitionsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ColumnDefinitionsRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnTableID As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnWidth As Global.System.Data.DataColumn
        
        Private columnRank As Global.System.Data.DataColumn
        
        Private columnFormatString As Global.System.Data.DataColumn
        
        Private columnAlignment As Global.System.Data.DataColumn
        
        Private columnValueLine1 As Global.System.Data.DataColumn
        
        Private columnValueLine2 As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ColumnDefinitions"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        Public ReadOnly Property TableIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTableID
            End Get
        End Property
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property WidthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWidth
            End Get
        End Property
        
        Public ReadOnly Property RankColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRank
            End Get
        End Property
        
        Public ReadOnly Property FormatStringColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFormatString
            End Get
        End Property
        
        Public ReadOnly Property AlignmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAlignment
            End Get
        End Property
        
        Public ReadOnly Property ValueLine1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueLine1
            End Get
        End Property
        
        Public ReadOnly Property ValueLine2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnValueLine2
            End Get
        End Property
        
        Public Overloads Sub AddColumnDefinitionsRow(ByVal row As ColumnDefinitionsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ColumnDefinitionsDataTable = CType(MyBase.Clone,ColumnDefinitionsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ColumnDefinitionsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnTableID = MyBase.Columns("TableID")
            Me.columnName = MyBase.Columns("Name")
            Me.columnWidth = MyBase.Columns("Width")
            Me.columnRank = MyBase.Columns("Rank")
            Me.columnFormatString = MyBase.Columns("FormatString")
            Me.columnAlignment = MyBase.Columns("Alignment")
            Me.columnValueLine1 = MyBase.Columns("ValueLine1")
            Me.columnValueLine2 = MyBase.Columns("ValueLine2")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnTableID = New Global.System.Data.DataColumn("TableID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTableID)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnWidth = New Global.System.Data.DataColumn("Width", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWidth)
            Me.columnRank = New Global.System.Data.DataColumn("Rank", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRank)
            Me.columnFormatString = New Global.System.Data.DataColumn("FormatString", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFormatString)
            Me.columnAlignment = New Global.System.Data.DataColumn("Alignment", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAlignment)
            Me.columnValueLine1 = New Global.System.Data.DataColumn("ValueLine1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueLine1)
            Me.columnValueLine2 = New Global.System.Data.DataColumn("ValueLine2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValueLine2)
        End Sub
        
        Public Function NewColumnDefinitionsRow() As ColumnDefinitionsRow
            Return CType(Me.NewRow,ColumnDefinitionsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ColumnDefinitionsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ColumnDefinitionsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class AdditionalRowsDefinitionsDataTable
        Inherits Global.System.Data.TypedTableBase(Of AdditionalRowsDefinitionsRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnTableID As Global.System.Data.DataColumn
        
        Private columnHeader As Global.System.Data.DataColumn
        
        Private columnValues As Global.System.Data.DataColumn
        
        Private columnAlignment As Global.System.Data.DataColumn
        
        Private columnRank As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "AdditionalRowsDefinitions"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        Public ReadOnly Property TableIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTableID
            End Get
        End Property
        
        Public ReadOnly Property HeaderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeader
            End Get
        End Property
        
        Public ReadOnly Property ValuesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValues
            End Get
        End Property
        
        Public ReadOnly Property AlignmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAlignment
            End Get
        End Property
        
        Public ReadOnly Property RankColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRank
            End Get
        End Property
        
        Public Overloads Sub AddAdditionalRowsDefinitionsRow(ByVal row As AdditionalRowsDefinitionsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AdditionalRowsDefinitionsDataTable = CType(MyBase.Clone,AdditionalRowsDefinitionsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AdditionalRowsDefinitionsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnTableID = MyBase.Columns("TableID")
            Me.columnHeader = MyBase.Columns("Header")
            Me.columnValues = MyBase.Columns("Values")
            Me.columnAlignment = MyBase.Columns("Alignment")
            Me.columnRank = MyBase.Columns("Rank")
        End Sub
        
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnTableID = New Global.System.Data.DataColumn("TableID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTableID)
            Me.columnHeader = New Global.System.Data.DataColumn("Header", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeader)
            Me.columnValues = New Global.System.Data.DataColumn("Values", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValues)
            Me.columnAlignment = New Global.System.Data.DataColumn("Alignment", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAlignment)
            Me.columnRank = New Global.System.Data.DataColumn("Rank", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRank)
        End Sub
        
        Public Function NewAdditionalRowsDefinitionsRow() As AdditionalRowsDefinitionsRow
            Return CType(Me.NewRow,AdditionalRowsDefinitionsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AdditionalRowsDefinitionsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AdditionalRowsDefinitionsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TableDefinitionsRow
        Inherits Global.System.Data.DataRow
        
        Private tableTableDefinitions As TableDefinitionsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTableDefinitions = CType(Me.Table,TableDefinitionsDataTable)
        End Sub
        
        Public Property ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.IDColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.NameColumn) = value
            End Set
        End Property
        
        Public Property Title() As String
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.TitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Title' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.TitleColumn) = value
            End Set
        End Property
        
        Public Property SwitchColumnsRows() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.SwitchColumnsRowsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SwitchColumnsRows' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.SwitchColumnsRowsColumn) = value
            End Set
        End Property
        
        Public Property SwitchFirstColumnAlignment() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.SwitchFirstColumnAlignmentColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SwitchFirstColumnAlignment' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.SwitchFirstColumnAlignmentColumn) = value
            End Set
        End Property
        
        Public Property SwitchFirstColumnWidth() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.SwitchFirstColumnWidthColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SwitchFirstColumnWidth' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.SwitchFirstColumnWidthColumn) = value
            End Set
        End Property
        
        Public Property SwitchOtherColumnsAlignment() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.SwitchOtherColumnsAlignmentColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SwitchOtherColumnsAlignment' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.SwitchOtherColumnsAlignmentColumn) = value
            End Set
        End Property
        
        Public Property SwitchOtherColumnsWidth() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTableDefinitions.SwitchOtherColumnsWidthColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SwitchOtherColumnsWidth' in table 'TableDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTableDefinitions.SwitchOtherColumnsWidthColumn) = value
            End Set
        End Property
        
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.IDColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.NameColumn)
        End Function
        
        Public Function IsTitleNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.TitleColumn)
        End Function
        
        Public Function IsSwitchColumnsRowsNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.SwitchColumnsRowsColumn)
        End Function
        
        Public Function IsSwitchFirstColumnAlignmentNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.SwitchFirstColumnAlignmentColumn)
        End Function
        
        Public Function IsSwitchFirstColumnWidthNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.SwitchFirstColumnWidthColumn)
        End Function
        
        Public Function IsSwitchOtherColumnsAlignmentNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.SwitchOtherColumnsAlignmentColumn)
        End Function
        
        Public Function IsSwitchOtherColumnsWidthNull() As Boolean
            Return Me.IsNull(Me.tableTableDefinitions.SwitchOtherColumnsWidthColumn)
        End Function
        
        Public Function GetColumnDefinitionsRows() As ColumnDefinitionsRow()
            If (Me.Table.ChildRelations("TableDefinitions_ColumnDefinitions") Is Nothing) Then
                Return New ColumnDefinitionsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("TableDefinitions_ColumnDefinitions")),ColumnDefinitionsRow())
            End If
        End Function
        
        Public Function GetAdditionalRowsDefinitionsRows() As AdditionalRowsDefinitionsRow()
            If (Me.Table.ChildRelations("TableDefinitions_AdditionalRowsDefinitions") Is Nothing) Then
                Return New AdditionalRowsDefinitionsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("TableDefinitions_AdditionalRowsDefinitions")),AdditionalRowsDefinitionsRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ColumnDefinitionsRow
        Inherits Global.System.Data.DataRow
        
        Private tableColumnDefinitions As ColumnDefinitionsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableColumnDefinitions = CType(Me.Table,ColumnDefinitionsDataTable)
        End Sub
        
        Public Property ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.IDColumn) = value
            End Set
        End Property
        
        Public Property TableID() As String
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.TableIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TableID' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.TableIDColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.NameColumn) = value
            End Set
        End Property
        
        Public Property Width() As Double
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.WidthColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Width' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.WidthColumn) = value
            End Set
        End Property
        
        Public Property Rank() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.RankColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rank' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.RankColumn) = value
            End Set
        End Property
        
        Public Property FormatString() As String
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.FormatStringColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FormatString' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.FormatStringColumn) = value
            End Set
        End Property
        
        Public Property Alignment() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.AlignmentColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Alignment' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.AlignmentColumn) = value
            End Set
        End Property
        
        Public Property ValueLine1() As String
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.ValueLine1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueLine1' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.ValueLine1Column) = value
            End Set
        End Property
        
        Public Property ValueLine2() As String
            Get
                Try 
                    Return CType(Me(Me.tableColumnDefinitions.ValueLine2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValueLine2' in table 'ColumnDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableColumnDefinitions.ValueLine2Column) = value
            End Set
        End Property
        
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.IDColumn)
        End Function
        
        Public Function IsTableIDNull() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.TableIDColumn)
        End Function
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.NameColumn)
        End Function
        
        Public Function IsWidthNull() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.WidthColumn)
        End Function
        
        Public Function IsRankNull() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.RankColumn)
        End Function
        
        Public Function IsFormatStringNull() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.FormatStringColumn)
        End Function
        
        Public Function IsAlignmentNull() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.AlignmentColumn)
        End Function
        
        Public Function IsValueLine1Null() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.ValueLine1Column)
        End Function
        
        Public Function IsValueLine2Null() As Boolean
            Return Me.IsNull(Me.tableColumnDefinitions.ValueLine2Column)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class AdditionalRowsDefinitionsRow
        Inherits Global.System.Data.DataRow
        
        Private tableAdditionalRowsDefinitions As AdditionalRowsDefinitionsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAdditionalRowsDefinitions = CType(Me.Table,AdditionalRowsDefinitionsDataTable)
        End Sub
        
        Public Property ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableAdditionalRowsDefinitions.IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'AdditionalRowsDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdditionalRowsDefinitions.IDColumn) = value
            End Set
        End Property
        
        Public Property TableID() As String
            Get
                Try 
                    Return CType(Me(Me.tableAdditionalRowsDefinitions.TableIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TableID' in table 'AdditionalRowsDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdditionalRowsDefinitions.TableIDColumn) = value
            End Set
        End Property
        
        Public Property Header() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableAdditionalRowsDefinitions.HeaderColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Header' in table 'AdditionalRowsDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdditionalRowsDefinitions.HeaderColumn) = value
            End Set
        End Property
        
        Public Property Values() As String
            Get
                Try 
                    Return CType(Me(Me.tableAdditionalRowsDefinitions.ValuesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Values' in table 'AdditionalRowsDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdditionalRowsDefinitions.ValuesColumn) = value
            End Set
        End Property
        
        Public Property Alignment() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAdditionalRowsDefinitions.AlignmentColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Alignment' in table 'AdditionalRowsDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdditionalRowsDefinitions.AlignmentColumn) = value
            End Set
        End Property
        
        Public Property Rank() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAdditionalRowsDefinitions.RankColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rank' in table 'AdditionalRowsDefinitions' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAdditionalRowsDefinitions.RankColumn) = value
            End Set
        End Property
        
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableAdditionalRowsDefinitions.IDColumn)
        End Function
        
        Public Function IsTableIDNull() As Boolean
            Return Me.IsNull(Me.tableAdditionalRowsDefinitions.TableIDColumn)
        End Function
        
        Public Function IsHeaderNull() As Boolean
            Return Me.IsNull(Me.tableAdditionalRowsDefinitions.HeaderColumn)
        End Function
        
        Public Function IsValuesNull() As Boolean
            Return Me.IsNull(Me.tableAdditionalRowsDefinitions.ValuesColumn)
        End Function
        
        Public Function IsAlignmentNull() As Boolean
            Return Me.IsNull(Me.tableAdditionalRowsDefinitions.AlignmentColumn)
        End Function
        
        Public Function IsRankNull() As Boolean
            Return Me.IsNull(Me.tableAdditionalRowsDefinitions.RankColumn)
        End Function
    End Class
End Class
End Namespace
