Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Forms
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("FormSettings")>  _
Partial Public Class FormSettings
    Inherits Global.System.Data.DataSet
    
    Private tableForms As FormsDataTable
    
    Private tableSplitterPosition As SplitterPositionDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property Forms() As FormsDataTable
        Get
            Return Me.tableForms
        End Get
    End Property
    
    Public ReadOnly Property SplitterPosition() As SplitterPositionDataTable
        Get
            Return Me.tableSplitterPosition
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "FormSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/FormSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableForms = New FormsDataTable()
        MyBase.Tables.Add(Me.tableForms)
        Me.tableSplitterPosition = New SplitterPositionDataTable()
        MyBase.Tables.Add(Me.tableSplitterPosition)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class FormsDataTable
        Inherits Global.System.Data.TypedTableBase(Of FormsRow)
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnWindowState As Global.System.Data.DataColumn
        
        Private columnTop As Global.System.Data.DataColumn
        
        Private columnLeft As Global.System.Data.DataColumn
        
        Private columnHeight As Global.System.Data.DataColumn
        
        Private columnWidth As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Forms"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public ReadOnly Property WindowStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWindowState
            End Get
        End Property
        
        Public ReadOnly Property TopColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTop
            End Get
        End Property
        
        Public ReadOnly Property LeftColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLeft
            End Get
        End Property
        
        Public ReadOnly Property HeightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeight
            End Get
        End Property
        
        Public ReadOnly Property WidthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWidth
            End Get
        End Property
        
        Public Overloads Sub AddFormsRow(ByVal row As FormsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As FormsDataTable = CType(MyBase.Clone,FormsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New FormsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnName = MyBase.Columns("Name")
            Me.columnWindowState = MyBase.Columns("WindowState")
            Me.columnTop = MyBase.Columns("Top")
            Me.columnLeft = MyBase.Columns("Left")
            Me.columnHeight = MyBase.Columns("Height")
            Me.columnWidth = MyBase.Columns("Width")
        End Sub
        
        Private Sub InitClass()
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnWindowState = New Global.System.Data.DataColumn("WindowState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWindowState)
            Me.columnTop = New Global.System.Data.DataColumn("Top", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTop)
            Me.columnLeft = New Global.System.Data.DataColumn("Left", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLeft)
            Me.columnHeight = New Global.System.Data.DataColumn("Height", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeight)
            Me.columnWidth = New Global.System.Data.DataColumn("Width", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWidth)
        End Sub
        
        Public Function NewFormsRow() As FormsRow
            Return CType(Me.NewRow,FormsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FormsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FormsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class SplitterPositionDataTable
        Inherits Global.System.Data.TypedTableBase(Of SplitterPositionRow)
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnPosition As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "SplitterPosition"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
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
        
        Public Overloads Sub AddSplitterPositionRow(ByVal row As SplitterPositionRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SplitterPositionDataTable = CType(MyBase.Clone,SplitterPositionDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SplitterPositionDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnName = MyBase.Columns("Name")
            Me.columnPosition = MyBase.Columns("Position")
        End Sub
        
        Private Sub InitClass()
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnPosition = New Global.System.Data.DataColumn("Position", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPosition)
        End Sub
        
        Public Function NewSplitterPositionRow() As SplitterPositionRow
            Return CType(Me.NewRow,SplitterPositionRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SplitterPositionRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SplitterPositionRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class FormsRow
        Inherits Global.System.Data.DataRow
        
        Private tableForms As FormsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableForms = CType(Me.Table,FormsDataTable)
        End Sub
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableForms.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'Forms' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForms.NameColumn) = value
            End Set
        End Property
        
        Public Property WindowState() As String
            Get
                Try 
                    Return CType(Me(Me.tableForms.WindowStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WindowState' in table 'Forms' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForms.WindowStateColumn) = value
            End Set
        End Property
        
        Public Property Top() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableForms.TopColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Top' in table 'Forms' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForms.TopColumn) = value
            End Set
        End Property
        
        Public Property Left() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableForms.LeftColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Left' in table 'Forms' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForms.LeftColumn) = value
            End Set
        End Property
        
        Public Property Height() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableForms.HeightColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Height' in table 'Forms' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForms.HeightColumn) = value
            End Set
        End Property
        
        Public Property Width() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableForms.WidthColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Width' in table 'Forms' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForms.WidthColumn) = value
            End Set
        End Property
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableForms.NameColumn)
        End Function
        
        Public Function IsWindowStateNull() As Boolean
            Return Me.IsNull(Me.tableForms.WindowStateColumn)
        End Function
        
        Public Function IsTopNull() As Boolean
            Return Me.IsNull(Me.tableForms.TopColumn)
        End Function
        
        Public Function IsLeftNull() As Boolean
            Return Me.IsNull(Me.tableForms.LeftColumn)
        End Function
        
        Public Function IsHeightNull() As Boolean
            Return Me.IsNull(Me.tableForms.HeightColumn)
        End Function
        
        Public Function IsWidthNull() As Boolean
            Return Me.IsNull(Me.tableForms.WidthColumn)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SplitterPositionRow
        Inherits Global.System.Data.DataRow
        
        Private tableSplitterPosition As SplitterPositionDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSplitterPosition = CType(Me.Table,SplitterPositionDataTable)
        End Sub
        
        Public Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableSplitterPosition.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'SplitterPosition' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSplitterPosition.NameColumn) = value
            End Set
        End Property
        
        Public Property Position() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSplitterPosition.PositionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Position' in table 'SplitterPosition' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSplitterPosition.PositionColumn) = value
            End Set
        End Property
        
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableSplitterPosition.NameColumn)
        End Function
        
        Public Function IsPositionNull() As Boolean
            Return Me.IsNull(Me.tableSplitterPosition.PositionColumn)
        End Function
    End Class
End Class
End Namespace
