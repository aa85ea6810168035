' Describes the file formats an export can be written to. Each format pairs a display name, a file
' extension, a dialog filter string and an EnumExportFileType category. The constructor is
' private, so the only instances are the four that the shared FileTypes property builds on first
' access. Every later call returns that same list.
Namespace Talratra.Testplan.Common.Export
    Public Class ExportFileType
        Private Sub New(DisplayName As String, Extension As String, FileFilter As String, ExportFileType As EnumExportFileType)
            mDisplayName = DisplayName
            mExtension = Extension
            mFileFilter = FileFilter
            mExportFileType = ExportFileType

        End Sub

        Private mDisplayName As String
        Private mExtension As String
        Private mFileFilter As String
        Private mExportFileType As EnumExportFileType

        Public ReadOnly Property DisplayName As String
            Get
                Return mDisplayName
            End Get
        End Property

        Public ReadOnly Property ExportFileType As EnumExportFileType
            Get
                Return mExportFileType
            End Get
        End Property

        Public ReadOnly Property Extension As String
            Get
                Return mExtension
            End Get
        End Property

        Public ReadOnly Property FileFilter As String
            Get
                Return mFileFilter
            End Get
        End Property

        ''' <summary>
        ''' Returning DisplayName lets list and combo boxes show the entry without setting
        ''' DisplayMember.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return DisplayName
        End Function


        Private Shared mFileTypes As List(Of ExportFileType)
        Public Shared ReadOnly Property FileTypes As List(Of ExportFileType)
            Get
                ' The list is built once, on first access, and kept in the shared field for all
                ' later calls.
                If mFileTypes Is Nothing Then
                    mFileTypes = New List(Of ExportFileType)
                    ' The filter joins the localized description, a visible pattern and the real
                    ' pattern in the "text|pattern" form that FileDialog.Filter expects, for
                    ' example description + " (*.xlsx)|*.xlsx".
                    mFileTypes.Add(New ExportFileType(My.Resources.Export_DisplayNameExcel, ".xlsx", My.Resources.Export_FileFilterXLSX & " (*.xlsx)|*.xlsx", EnumExportFileType.Excel))
                    ' The .xlsx and .xlsm entries both carry EnumExportFileType.Excel, so only
                    ' Extension tells them apart.
                    mFileTypes.Add(New ExportFileType(My.Resources.Export_DisplayNameExcelWithMacros, ".xlsm", My.Resources.Export_FileFilterXLSXWithMacros & " (*.xlsm)|*.xlsm", EnumExportFileType.Excel))
                    mFileTypes.Add(New ExportFileType(My.Resources.Export_DisplayNameCSV, ".csv", My.Resources.Export_FileFilterCSV & " (*.csv)|*.csv", EnumExportFileType.CSV))
                    mFileTypes.Add(New ExportFileType(My.Resources.Export_DisplayNameJALNENOR, ".jalnenor", My.Resources.Export_FileFilterJALNENOR & " (*.jalnenor)|*.jalnenor", EnumExportFileType.JALNENOR))
                End If
                Return mFileTypes
            End Get
        End Property

    End Class
End Namespace
