Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.TestplanTypes
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("TestplanTypeSettings")>  _
Partial Public Class TestplanTypeSettings
    Inherits Global.System.Data.DataSet
    
    Private tableTestplanTypes As TestplanTypesDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property TestplanTypes() As TestplanTypesDataTable
        Get
            Return Me.tableTestplanTypes
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "TestplanTypeSettings"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/TestplanTypeSettings.xsd"
        Me.EnforceConstraints = true
        Me.tableTestplanTypes = New TestplanTypesDataTable()
        MyBase.Tables.Add(Me.tableTestplanTypes)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class TestplanTypesDataTable
        Inherits Global.System.Data.TypedTableBase(Of TestplanTypesRow)
        
        Private columnKey As Global.System.Data.DataColumn
        
        Private columnDisplayName As Global.System.Data.DataColumn
        
        Private columnLayer As Global.System.Data.DataColumn
        
        Private columnColor As Global.System.Data.DataColumn
        
        Private columnRadius As Global.System.Data.DataColumn
        
        Private columnFontSize As Global.System.Data.DataColumn
        
        Private columnOffsetX As Global.System.Data.DataColumn
        
        Private columnOffsetY As Global.System.Data.DataColumn
        
        Private columnCreateArrow As Global.System.Data.DataColumn
        
        Private columnFillArrow As Global.System.Data.DataColumn
        
        Private columnLineDistance As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "TestplanTypes"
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
        
        Public ReadOnly Property LayerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLayer
            End Get
        End Property
        
        Public ReadOnly Property ColorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnColor
            End Get
        End Property
        
        Public ReadOnly Property RadiusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRadius
            End Get
        End Property
        
        Public ReadOnly Property FontSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFontSize
            End Get
        End Property
        
        Public ReadOnly Property OffsetXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffsetX
            End Get
        End Property
        
        Public ReadOnly Property OffsetYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOffsetY
            End Get
        End Property
        
        Public ReadOnly Property CreateArrowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreateArrow
            End Get
        End Property
        
        Public ReadOnly Property FillArrowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFillArrow
            End Get
        End Property
        
        Public ReadOnly Property LineDistanceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLineDistance
            End Get
        End Property
        
        Public Overloads Sub AddTestplanTypesRow(ByVal row As TestplanTypesRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TestplanTypesDataTable = CType(MyBase.Clone,TestplanTypesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TestplanTypesDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnKey = MyBase.Columns("Key")
            Me.columnDisplayName = MyBase.Columns("DisplayName")
            Me.columnLayer = MyBase.Columns("Layer")
            Me.columnColor = MyBase.Columns("Color")
            Me.columnRadius = MyBase.Columns("Radius")
            Me.columnFontSize = MyBase.Columns("FontSize")
            Me.columnOffsetX = MyBase.Columns("OffsetX")
            Me.columnOffsetY = MyBase.Columns("OffsetY")
            Me.columnCreateArrow = MyBase.Columns("CreateArrow")
            Me.columnFillArrow = MyBase.Columns("FillArrow")
            Me.columnLineDistance = MyBase.Columns("LineDistance")
        End Sub
        
        Private Sub InitClass()
            Me.columnKey = New Global.System.Data.DataColumn("Key", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKey)
            Me.columnDisplayName = New Global.System.Data.DataColumn("DisplayName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisplayName)
            Me.columnLayer = New Global.System.Data.DataColumn("Layer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLayer)
            Me.columnColor = New Global.System.Data.DataColumn("Color", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnColor)
            Me.columnRadius = New Global.System.Data.DataColumn("Radius", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRadius)
            Me.columnFontSize = New Global.System.Data.DataColumn("FontSize", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFontSize)
            Me.columnOffsetX = New Global.System.Data.DataColumn("OffsetX", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffsetX)
            Me.columnOffsetY = New Global.System.Data.DataColumn("OffsetY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOffsetY)
            Me.columnCreateArrow = New Global.System.Data.DataColumn("CreateArrow", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreateArrow)
            Me.columnFillArrow = New Global.System.Data.DataColumn("FillArrow", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFillArrow)
            Me.columnLineDistance = New Global.System.Data.DataColumn("LineDistance", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLineDistance)
        End Sub
        
        Public Function NewTestplanTypesRow() As TestplanTypesRow
            Return CType(Me.NewRow,TestplanTypesRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TestplanTypesRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TestplanTypesRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TestplanTypesRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestplanTypes As TestplanTypesDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTestplanTypes = CType(Me.Table,TestplanTypesDataTable)
        End Sub
        
        Public Property Key() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.KeyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Key' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.KeyColumn) = value
            End Set
        End Property
        
        Public Property DisplayName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.DisplayNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DisplayName' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.DisplayNameColumn) = value
            End Set
        End Property
        
        Public Property Layer() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.LayerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Layer' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.LayerColumn) = value
            End Set
        End Property
        
        Public Property Color() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.ColorColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Color' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.ColorColumn) = value
            End Set
        End Property
        
        Public Property Radius() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.RadiusColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Radius' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.RadiusColumn) = value
            End Set
        End Property
        
        Public Property FontSize() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.FontSizeColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FontSize' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.FontSizeColumn) = value
            End Set
        End Property
        
        Public Property OffsetX() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.OffsetXColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffsetX' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.OffsetXColumn) = value
            End Set
        End Property
        
        Public Property OffsetY() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.OffsetYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OffsetY' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.OffsetYColumn) = value
            End Set
        End Property
        
        Public Property CreateArrow() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.CreateArrowColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CreateArrow' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.CreateArrowColumn) = value
            End Set
        End Property
        
        Public Property FillArrow() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.FillArrowColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FillArrow' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.FillArrowColumn) = value
            End Set
        End Property
        
        Public Property LineDistance() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestplanTypes.LineDistanceColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LineDistance' in table 'TestplanTypes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestplanTypes.LineDistanceColumn) = value
            End Set
        End Property
        
        Public Function IsKeyNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.KeyColumn)
        End Function
        
        Public Function IsDisplayNameNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.DisplayNameColumn)
        End Function
        
        Public Function IsLayerNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.LayerColumn)
        End Function
        
        Public Function IsColorNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.ColorColumn)
        End Function
        
        Public Function IsRadiusNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.RadiusColumn)
        End Function
        
        Public Function IsFontSizeNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.FontSizeColumn)
        End Function
        
        Public Function IsOffsetXNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.OffsetXColumn)
        End Function
        
        Public Function IsOffsetYNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.OffsetYColumn)
        End Function
        
        Public Function IsCreateArrowNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.CreateArrowColumn)
        End Function
        
        Public Function IsFillArrowNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.FillArrowColumn)
        End Function
        
        Public Function IsLineDistanceNull() As Boolean
            Return Me.IsNull(Me.tableTestplanTypes.LineDistanceColumn)
        End Function
    End Class
End Class
End Namespace
