Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common.Export
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("ExportOptionsStore")>  _
Partial Public Class ExportOptionsStore
    Inherits Global.System.Data.DataSet
    
    Private tableSettings As SettingsDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property Settings() As SettingsDataTable
        Get
            Return Me.tableSettings
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "ExportOptionsStore"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ExportOptionsStore.xsd"
        Me.EnforceConstraints = true
        Me.tableSettings = New SettingsDataTable()
        MyBase.Tables.Add(Me.tableSettings)
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class SettingsDataTable
        Inherits Global.System.Data.TypedTableBase(Of SettingsRow)
        
        Private columnAddCommonTolerances As Global.System.Data.DataColumn
        
        Private columnExcelTemplateName As Global.System.Data.DataColumn
        
        Private columnExportPath As Global.System.Data.DataColumn
        
        Private columnExportPDF As Global.System.Data.DataColumn
        
        Private columnExportPDFSource As Global.System.Data.DataColumn
        
        Private columnExportAuthorData As Global.System.Data.DataColumn
        
        Private columnFileType As Global.System.Data.DataColumn
        
        Private columnExcelHideWorksheet As Global.System.Data.DataColumn
        
        Private columnPrefix As Global.System.Data.DataColumn
        
        Private columnSelectedTolerance As Global.System.Data.DataColumn
        
        Private columnUseCustomTolerance As Global.System.Data.DataColumn
        
        Private columnCustomAngle_MinValue As Global.System.Data.DataColumn
        
        Private columnCustomAngle_MaxValue As Global.System.Data.DataColumn
        
        Private columnCustomAngle_Unit As Global.System.Data.DataColumn
        
        Private columnCustomChamfer_MinValue As Global.System.Data.DataColumn
        
        Private columnCustomChamfer_MaxValue As Global.System.Data.DataColumn
        
        Private columnCustomChamfer_Unit As Global.System.Data.DataColumn
        
        Private columnCustomLength_MinValue As Global.System.Data.DataColumn
        
        Private columnCustomLength_MaxValue As Global.System.Data.DataColumn
        
        Private columnCustomLength_Unit As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Settings"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property AddCommonTolerancesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddCommonTolerances
            End Get
        End Property
        
        Public ReadOnly Property ExcelTemplateNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExcelTemplateName
            End Get
        End Property
        
        Public ReadOnly Property ExportPathColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExportPath
            End Get
        End Property
        
        Public ReadOnly Property ExportPDFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExportPDF
            End Get
        End Property
        
        Public ReadOnly Property ExportPDFSourceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExportPDFSource
            End Get
        End Property
        
        Public ReadOnly Property ExportAuthorDataColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExportAuthorData
            End Get
        End Property
        
        Public ReadOnly Property FileTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFileType
            End Get
        End Property
        
        Public ReadOnly Property ExcelHideWorksheetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExcelHideWorksheet
            End Get
        End Property
        
        Public ReadOnly Property PrefixColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrefix
            End Get
        End Property
        
        Public ReadOnly Property SelectedToleranceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSelectedTolerance
            End Get
        End Property
        
        Public ReadOnly Property UseCustomToleranceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUseCustomTolerance
            End Get
        End Property
        
        Public ReadOnly Property CustomAngle_MinValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomAngle_MinValue
            End Get
        End Property
        
        Public ReadOnly Property CustomAngle_MaxValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomAngle_MaxValue
            End Get
        End Property
        
        Public ReadOnly Property CustomAngle_UnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomAngle_Unit
            End Get
        End Property
        
        Public ReadOnly Property CustomChamfer_MinValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomChamfer_MinValue
            End Get
        End Property
        
        Public ReadOnly Property CustomChamfer_MaxValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomChamfer_MaxValue
            End Get
        End Property
        
        Public ReadOnly Property CustomChamfer_UnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomChamfer_Unit
            End Get
        End Property
        
        Public ReadOnly Property CustomLength_MinValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomLength_MinValue
            End Get
        End Property
        
        Public ReadOnly Property CustomLength_MaxValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomLength_MaxValue
            End Get
        End Property
        
        Public ReadOnly Property CustomLength_UnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCustomLength_Unit
            End Get
        End Property
        
        Public Overloads Sub AddSettingsRow(ByVal row As SettingsRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SettingsDataTable = CType(MyBase.Clone,SettingsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SettingsDataTable()
        End Function
        
        Friend Sub InitVars()
            Me.columnAddCommonTolerances = MyBase.Columns("AddCommonTolerances")
            Me.columnExcelTemplateName = MyBase.Columns("ExcelTemplateName")
            Me.columnExportPath = MyBase.Columns("ExportPath")
            Me.columnExportPDF = MyBase.Columns("ExportPDF")
            Me.columnExportPDFSource = MyBase.Columns("ExportPDFSource")
            Me.columnExportAuthorData = MyBase.Columns("ExportAuthorData")
            Me.columnFileType = MyBase.Columns("FileType")
            Me.columnExcelHideWorksheet = MyBase.Columns("ExcelHideWorksheet")
            Me.columnPrefix = MyBase.Columns("Prefix")
            Me.columnSelectedTolerance = MyBase.Columns("SelectedTolerance")
            Me.columnUseCustomTolerance = MyBase.Columns("UseCustomTolerance")
            Me.columnCustomAngle_MinValue = MyBase.Columns("CustomAngle_MinValue")
            Me.columnCustomAngle_MaxValue = MyBase.Columns("CustomAngle_MaxValue")
            Me.columnCustomAngle_Unit = MyBase.Columns("CustomAngle_Unit")
            Me.columnCustomChamfer_MinValue = MyBase.Columns("CustomChamfer_MinValue")
            Me.columnCustomChamfer_MaxValue = MyBase.Columns("CustomChamfer_MaxValue")
            Me.columnCustomChamfer_Unit = MyBase.Columns("CustomChamfer_Unit")
            Me.columnCustomLength_MinValue = MyBase.Columns("CustomLength_MinValue")
            Me.columnCustomLength_MaxValue = MyBase.Columns("CustomLength_MaxValue")
            Me.columnCustomLength_Unit = MyBase.Columns("CustomLength_Unit")
        End Sub
        
        Private Sub InitClass()
            Me.columnAddCommonTolerances = New Global.System.Data.DataColumn("AddCommonTolerances", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddCommonTolerances)
            Me.columnExcelTemplateName = New Global.System.Data.DataColumn("ExcelTemplateName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExcelTemplateName)
            Me.columnExportPath = New Global.System.Data.DataColumn("ExportPath", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExportPath)
            Me.columnExportPDF = New Global.System.Data.DataColumn("ExportPDF", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExportPDF)
            Me.columnExportPDFSource = New Global.System.Data.DataColumn("ExportPDFSource", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExportPDFSource)
            Me.columnExportAuthorData = New Global.System.Data.DataColumn("ExportAuthorData", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExportAuthorData)
            Me.columnFileType = New Global.System.Data.DataColumn("FileType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFileType)
            Me.columnExcelHideWorksheet = New Global.System.Data.DataColumn("ExcelHideWorksheet", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExcelHideWorksheet)
            Me.columnPrefix = New Global.System.Data.DataColumn("Prefix", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrefix)
            Me.columnSelectedTolerance = New Global.System.Data.DataColumn("SelectedTolerance", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelectedTolerance)
            Me.columnUseCustomTolerance = New Global.System.Data.DataColumn("UseCustomTolerance", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUseCustomTolerance)
            Me.columnCustomAngle_MinValue = New Global.System.Data.DataColumn("CustomAngle_MinValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomAngle_MinValue)
            Me.columnCustomAngle_MaxValue = New Global.System.Data.DataColumn("CustomAngle_MaxValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomAngle_MaxValue)
            Me.columnCustomAngle_Unit = New Global.System.Data.DataColumn("CustomAngle_Unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomAngle_Unit)
            Me.columnCustomChamfer_MinValue = New Global.System.Data.DataColumn("CustomChamfer_MinValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomChamfer_MinValue)
            Me.columnCustomChamfer_MaxValue = New Global.System.Data.DataColumn("CustomChamfer_MaxValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomChamfer_MaxValue)
            Me.columnCustomChamfer_Unit = New Global.System.Data.DataColumn("CustomChamfer_Unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomChamfer_Unit)
            Me.columnCustomLength_MinValue = New Global.System.Data.DataColumn("CustomLength_MinValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomLength_MinValue)
            Me.columnCustomLength_MaxValue = New Global.System.Data.DataColumn("CustomLength_MaxValue", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomLength_MaxValue)
            Me.columnCustomLength_Unit = New Global.System.Data.DataColumn("CustomLength_Unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustomLength_Unit)
        End Sub
        
        Public Function NewSettingsRow() As SettingsRow
            Return CType(Me.NewRow,SettingsRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SettingsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SettingsRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SettingsRow
        Inherits Global.System.Data.DataRow
        
        Private tableSettings As SettingsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSettings = CType(Me.Table,SettingsDataTable)
        End Sub
        
        Public Property AddCommonTolerances() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSettings.AddCommonTolerancesColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AddCommonTolerances' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.AddCommonTolerancesColumn) = value
            End Set
        End Property
        
        Public Property ExcelTemplateName() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.ExcelTemplateNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExcelTemplateName' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.ExcelTemplateNameColumn) = value
            End Set
        End Property
        
        Public Property ExportPath() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.ExportPathColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportPath' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.ExportPathColumn) = value
            End Set
        End Property
        
        Public Property ExportPDF() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSettings.ExportPDFColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportPDF' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.ExportPDFColumn) = value
            End Set
        End Property
        
        Public Property ExportPDFSource() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSettings.ExportPDFSourceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportPDFSource' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.ExportPDFSourceColumn) = value
            End Set
        End Property
        
        Public Property ExportAuthorData() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSettings.ExportAuthorDataColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExportAuthorData' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.ExportAuthorDataColumn) = value
            End Set
        End Property
        
        Public Property FileType() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.FileTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FileType' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.FileTypeColumn) = value
            End Set
        End Property
        
        Public Property ExcelHideWorksheet() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSettings.ExcelHideWorksheetColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ExcelHideWorksheet' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.ExcelHideWorksheetColumn) = value
            End Set
        End Property
        
        Public Property Prefix() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.PrefixColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Prefix' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.PrefixColumn) = value
            End Set
        End Property
        
        Public Property SelectedTolerance() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.SelectedToleranceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SelectedTolerance' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.SelectedToleranceColumn) = value
            End Set
        End Property
        
        Public Property UseCustomTolerance() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSettings.UseCustomToleranceColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UseCustomTolerance' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.UseCustomToleranceColumn) = value
            End Set
        End Property
        
        Public Property CustomAngle_MinValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomAngle_MinValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomAngle_MinValue' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomAngle_MinValueColumn) = value
            End Set
        End Property
        
        Public Property CustomAngle_MaxValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomAngle_MaxValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomAngle_MaxValue' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomAngle_MaxValueColumn) = value
            End Set
        End Property
        
        Public Property CustomAngle_Unit() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomAngle_UnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomAngle_Unit' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomAngle_UnitColumn) = value
            End Set
        End Property
        
        Public Property CustomChamfer_MinValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomChamfer_MinValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomChamfer_MinValue' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomChamfer_MinValueColumn) = value
            End Set
        End Property
        
        Public Property CustomChamfer_MaxValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomChamfer_MaxValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomChamfer_MaxValue' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomChamfer_MaxValueColumn) = value
            End Set
        End Property
        
        Public Property CustomChamfer_Unit() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomChamfer_UnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomChamfer_Unit' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomChamfer_UnitColumn) = value
            End Set
        End Property
        
        Public Property CustomLength_MinValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomLength_MinValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomLength_MinValue' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomLength_MinValueColumn) = value
            End Set
        End Property
        
        Public Property CustomLength_MaxValue() As Double
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomLength_MaxValueColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomLength_MaxValue' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomLength_MaxValueColumn) = value
            End Set
        End Property
        
        Public Property CustomLength_Unit() As String
            Get
                Try 
                    Return CType(Me(Me.tableSettings.CustomLength_UnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustomLength_Unit' in table 'Settings' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSettings.CustomLength_UnitColumn) = value
            End Set
        End Property
        
        Public Function IsAddCommonTolerancesNull() As Boolean
            Return Me.IsNull(Me.tableSettings.AddCommonTolerancesColumn)
        End Function
        
        Public Function IsExcelTemplateNameNull() As Boolean
            Return Me.IsNull(Me.tableSettings.ExcelTemplateNameColumn)
        End Function
        
        Public Function IsExportPathNull() As Boolean
            Return Me.IsNull(Me.tableSettings.ExportPathColumn)
        End Function
        
        Public Function IsExportPDFNull() As Boolean
            Return Me.IsNull(Me.tableSettings.ExportPDFColumn)
        End Function
        
        Public Function IsExportPDFSourceNull() As Boolean
            Return Me.IsNull(Me.tableSettings.ExportPDFSourceColumn)
        End Function
        
        Public Function IsExportAuthorDataNull() As Boolean
            Return Me.IsNull(Me.tableSettings.ExportAuthorDataColumn)
        End Function
        
        Public Function IsFileTypeNull() As Boolean
            Return Me.IsNull(Me.tableSettings.FileTypeColumn)
        End Function
        
        Public Function IsExcelHideWorksheetNull() As Boolean
            Return Me.IsNull(Me.tableSettings.ExcelHideWorksheetColumn)
        End Function
        
        Public Function IsPrefixNull() As Boolean
            Return Me.IsNull(Me.tableSettings.PrefixColumn)
        End Function
        
        Public Function IsSelectedToleranceNull() As Boolean
            Return Me.IsNull(Me.tableSettings.SelectedToleranceColumn)
        End Function
        
        Public Function IsUseCustomToleranceNull() As Boolean
            Return Me.IsNull(Me.tableSettings.UseCustomToleranceColumn)
        End Function
        
        Public Function IsCustomAngle_MinValueNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomAngle_MinValueColumn)
        End Function
        
        Public Function IsCustomAngle_MaxValueNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomAngle_MaxValueColumn)
        End Function
        
        Public Function IsCustomAngle_UnitNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomAngle_UnitColumn)
        End Function
        
        Public Function IsCustomChamfer_MinValueNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomChamfer_MinValueColumn)
        End Function
        
        Public Function IsCustomChamfer_MaxValueNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomChamfer_MaxValueColumn)
        End Function
        
        Public Function IsCustomChamfer_UnitNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomChamfer_UnitColumn)
        End Function
        
        Public Function IsCustomLength_MinValueNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomLength_MinValueColumn)
        End Function
        
        Public Function IsCustomLength_MaxValueNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomLength_MaxValueColumn)
        End Function
        
        Public Function IsCustomLength_UnitNull() As Boolean
            Return Me.IsNull(Me.tableSettings.CustomLength_UnitColumn)
        End Function
    End Class
End Class
End Namespace
