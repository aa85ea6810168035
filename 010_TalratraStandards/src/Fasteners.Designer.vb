'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("Fasteners")>  _
Partial Public Class Fasteners
    Inherits Global.System.Data.DataSet

    Private table_Fasteners As _FastenersDataTable

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Public ReadOnly Property _Fasteners() As _FastenersDataTable
        Get
            Return Me.table_Fasteners
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "Fasteners"
        Me.Prefix = ""
        Me.EnforceConstraints = true
        Me.table_Fasteners = New _FastenersDataTable()
        MyBase.Tables.Add(Me.table_Fasteners)
    End Sub

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class _FastenersDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private column_Class As Global.System.Data.DataColumn

        Private columnType As Global.System.Data.DataColumn

        Private columnClassLocId As Global.System.Data.DataColumn

        Private columnTypeLocId As Global.System.Data.DataColumn

        Private columnSize As Global.System.Data.DataColumn

        Private columnShaftClose As Global.System.Data.DataColumn

        Private columnShaftNormal As Global.System.Data.DataColumn

        Private columnShaftLoose As Global.System.Data.DataColumn

        Private columnHeadDiameter As Global.System.Data.DataColumn

        Private columnHeadDepthAngle As Global.System.Data.DataColumn

        Private columnHeadType As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "Fasteners"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property _ClassColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column_Class
            End Get
        End Property

        Public ReadOnly Property TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnType
            End Get
        End Property

        Public ReadOnly Property ClassLocIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnClassLocId
            End Get
        End Property

        Public ReadOnly Property TypeLocIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTypeLocId
            End Get
        End Property

        Public ReadOnly Property SizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSize
            End Get
        End Property

        Public ReadOnly Property ShaftCloseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShaftClose
            End Get
        End Property

        Public ReadOnly Property ShaftNormalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShaftNormal
            End Get
        End Property

        Public ReadOnly Property ShaftLooseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShaftLoose
            End Get
        End Property

        Public ReadOnly Property HeadDiameterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeadDiameter
            End Get
        End Property

        Public ReadOnly Property HeadDepthAngleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeadDepthAngle
            End Get
        End Property

        Public ReadOnly Property HeadTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeadType
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.column_Class = New Global.System.Data.DataColumn("Class", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.column_Class)
            Me.columnType = New Global.System.Data.DataColumn("Type", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnType)
            Me.columnClassLocId = New Global.System.Data.DataColumn("ClassLocId", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnClassLocId)
            Me.columnTypeLocId = New Global.System.Data.DataColumn("TypeLocId", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnTypeLocId)
            Me.columnSize = New Global.System.Data.DataColumn("Size", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnSize)
            Me.columnShaftClose = New Global.System.Data.DataColumn("ShaftClose", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnShaftClose)
            Me.columnShaftNormal = New Global.System.Data.DataColumn("ShaftNormal", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnShaftNormal)
            Me.columnShaftLoose = New Global.System.Data.DataColumn("ShaftLoose", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnShaftLoose)
            Me.columnHeadDiameter = New Global.System.Data.DataColumn("HeadDiameter", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnHeadDiameter)
            Me.columnHeadDepthAngle = New Global.System.Data.DataColumn("HeadDepthAngle", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnHeadDepthAngle)
            Me.columnHeadType = New Global.System.Data.DataColumn("HeadType", GetType(Integer), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnHeadType)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New _FastenersRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(_FastenersRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class _FastenersRow
        Inherits Global.System.Data.DataRow

        Private table_Fasteners As _FastenersDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.table_Fasteners = CType(Me.Table,_FastenersDataTable)
        End Sub

        Public ReadOnly Property _Class() As String
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners._ClassColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Class' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property Type() As String
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.TypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Type' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property ClassLocId() As String
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.ClassLocIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClassLocId' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property TypeLocId() As String
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.TypeLocIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TypeLocId' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property Size() As String
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.SizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Size' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property ShaftClose() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.ShaftCloseColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShaftClose' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property ShaftNormal() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.ShaftNormalColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShaftNormal' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property ShaftLoose() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.ShaftLooseColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ShaftLoose' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property HeadDiameter() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.HeadDiameterColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeadDiameter' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property HeadDepthAngle() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.HeadDepthAngleColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeadDepthAngle' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property HeadType() As Integer
            Get
                Try 
                    Return CType(Me(Me.table_Fasteners.HeadTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HeadType' in table 'Fasteners' is DBNull.", e)
                End Try
            End Get
        End Property

        Public Function Is_ClassNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners._ClassColumn)
        End Function

        Public Function IsTypeNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.TypeColumn)
        End Function

        Public Function IsClassLocIdNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.ClassLocIdColumn)
        End Function

        Public Function IsTypeLocIdNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.TypeLocIdColumn)
        End Function

        Public Function IsSizeNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.SizeColumn)
        End Function

        Public Function IsShaftCloseNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.ShaftCloseColumn)
        End Function

        Public Function IsShaftNormalNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.ShaftNormalColumn)
        End Function

        Public Function IsShaftLooseNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.ShaftLooseColumn)
        End Function

        Public Function IsHeadDiameterNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.HeadDiameterColumn)
        End Function

        Public Function IsHeadDepthAngleNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.HeadDepthAngleColumn)
        End Function

        Public Function IsHeadTypeNull() As Boolean
            Return Me.IsNull(Me.table_Fasteners.HeadTypeColumn)
        End Function
    End Class
End Class
