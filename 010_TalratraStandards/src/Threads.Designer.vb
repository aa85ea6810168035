'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("Threads")>  _
Partial Public Class Threads
    Inherits Global.System.Data.DataSet

    Private table_Threads As _ThreadsDataTable

    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    Public ReadOnly Property _Threads() As _ThreadsDataTable
        Get
            Return Me.table_Threads
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "Threads"
        Me.Prefix = ""
        Me.EnforceConstraints = true
        Me.table_Threads = New _ThreadsDataTable()
        MyBase.Tables.Add(Me.table_Threads)
    End Sub

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class _ThreadsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private column_Class As Global.System.Data.DataColumn

        Private columnClassLocId As Global.System.Data.DataColumn

        Private columnType As Global.System.Data.DataColumn

        Private columnSize As Global.System.Data.DataColumn

        Private columnTPIPitch As Global.System.Data.DataColumn

        Private columnName As Global.System.Data.DataColumn

        Private columnThreadClass As Global.System.Data.DataColumn

        Private columnDepth As Global.System.Data.DataColumn

        Private columnRunout As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New
            Me.TableName = "Threads"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property _ClassColumn() As Global.System.Data.DataColumn
            Get
                Return Me.column_Class
            End Get
        End Property

        Public ReadOnly Property ClassLocIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnClassLocId
            End Get
        End Property

        Public ReadOnly Property TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnType
            End Get
        End Property

        Public ReadOnly Property SizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSize
            End Get
        End Property

        Public ReadOnly Property TPIPitchColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTPIPitch
            End Get
        End Property

        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property

        Public ReadOnly Property ThreadClassColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThreadClass
            End Get
        End Property

        Public ReadOnly Property DepthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDepth
            End Get
        End Property

        Public ReadOnly Property RunoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRunout
            End Get
        End Property

        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            Me.column_Class = New Global.System.Data.DataColumn("Class", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.column_Class)
            Me.columnClassLocId = New Global.System.Data.DataColumn("ClassLocId", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnClassLocId)
            Me.columnType = New Global.System.Data.DataColumn("Type", GetType(Integer), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnType)
            Me.columnSize = New Global.System.Data.DataColumn("Size", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnSize)
            Me.columnTPIPitch = New Global.System.Data.DataColumn("TPIPitch", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnTPIPitch)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnName)
            Me.columnThreadClass = New Global.System.Data.DataColumn("ThreadClass", GetType(String), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnThreadClass)
            Me.columnDepth = New Global.System.Data.DataColumn("Depth", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnDepth)
            Me.columnRunout = New Global.System.Data.DataColumn("Runout", GetType(Double), Nothing, Global.System.Data.MappingType.Attribute)
            MyBase.Columns.Add(Me.columnRunout)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New _ThreadsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(_ThreadsRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class _ThreadsRow
        Inherits Global.System.Data.DataRow

        Private table_Threads As _ThreadsDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.table_Threads = CType(Me.Table,_ThreadsDataTable)
        End Sub

        Public ReadOnly Property _Class() As String
            Get
                Try 
                    Return CType(Me(Me.table_Threads._ClassColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Class' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property ClassLocId() As String
            Get
                Try 
                    Return CType(Me(Me.table_Threads.ClassLocIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClassLocId' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property Type() As Integer
            Get
                Try 
                    Return CType(Me(Me.table_Threads.TypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Type' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property Size() As String
            Get
                Try 
                    Return CType(Me(Me.table_Threads.SizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Size' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property TPIPitch() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Threads.TPIPitchColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TPIPitch' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Try 
                    Return CType(Me(Me.table_Threads.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property ThreadClass() As String
            Get
                Try 
                    Return CType(Me(Me.table_Threads.ThreadClassColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ThreadClass' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property Depth() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Threads.DepthColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Depth' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public ReadOnly Property Runout() As Double
            Get
                Try 
                    Return CType(Me(Me.table_Threads.RunoutColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Runout' in table 'Threads' is DBNull.", e)
                End Try
            End Get
        End Property

        Public Function Is_ClassNull() As Boolean
            Return Me.IsNull(Me.table_Threads._ClassColumn)
        End Function

        Public Function IsClassLocIdNull() As Boolean
            Return Me.IsNull(Me.table_Threads.ClassLocIdColumn)
        End Function

        Public Function IsTypeNull() As Boolean
            Return Me.IsNull(Me.table_Threads.TypeColumn)
        End Function

        Public Function IsSizeNull() As Boolean
            Return Me.IsNull(Me.table_Threads.SizeColumn)
        End Function

        Public Function IsTPIPitchNull() As Boolean
            Return Me.IsNull(Me.table_Threads.TPIPitchColumn)
        End Function

        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.table_Threads.NameColumn)
        End Function

        Public Function IsThreadClassNull() As Boolean
            Return Me.IsNull(Me.table_Threads.ThreadClassColumn)
        End Function

        Public Function IsDepthNull() As Boolean
            Return Me.IsNull(Me.table_Threads.DepthColumn)
        End Function

        Public Function IsRunoutNull() As Boolean
            Return Me.IsNull(Me.table_Threads.RunoutColumn)
        End Function
    End Class
End Class
