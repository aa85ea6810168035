' Dialog that creates or edits one export property entry: name, property set, source, key and row
' index. The caller runs one Init overload before showing it, then reads ExportProperty after an
' OK result. The property source picker can prefill most fields from a PropertySourceInfo. When an
' existing entry was passed in, reading ExportProperty writes the control values back into that
' same instance; otherwise it returns a new object. Window placement is restored and saved through
' the shared settings handler, just as in the other editor forms.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms

Public Class frmProperty

    ''' <summary>
    ''' Entries offered by the property source picker.
    ''' </summary>
    Private mPropertySourceList As List(Of PropertySourceInfo)
    ''' <summary>
    ''' Entries already defined; only used to find a free row index.
    ''' </summary>
    Private mExportPropertyList As List(Of ExportPropertyInfo)
    ''' <summary>
    ''' Entry being edited; stays Nothing when a new one is being created.
    ''' </summary>
    Private mExportProperty As ExportPropertyInfo

#Region "CustomSettings"

    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Private Const FORM_NAME As String = "Inventor.Property"

#End Region


    ''' <summary>
    ''' CTOR
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = My.Resources.logo

        ' Add any initialization after the InitializeComponent() call.

#Region "CustomSettings"
        mFormSettingsHandler = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler")
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

#End Region

    End Sub

    ''' <summary>
    ''' Fills both drop downs, so it has to run before any value is selected in them.
    ''' </summary>
    Public Sub Init(PropertySourceList As List(Of PropertySourceInfo), ExportPropertyList As List(Of ExportPropertyInfo))
        mPropertySourceList = PropertySourceList
        mExportPropertyList = ExportPropertyList
        ' Fill drop downs with all possible values
        cmbPropertySet.Items.AddRange(PropertySetDefinition.GetList.ToArray)
        cmbPropertySource.Items.AddRange(PropertySource.GetList.ToArray)
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Calls the basic Init first so the drop downs hold their items before SelectedItem is set
    ''' from the existing entry.
    ''' </summary>
    Public Sub Init(PropertySourceList As List(Of PropertySourceInfo), ExportPropertyList As List(Of ExportPropertyInfo), ExportProperty As ExportPropertyInfo)
        Init(PropertySourceList, ExportPropertyList)

        mExportProperty = ExportProperty

        txtPropertyName.Text = mExportProperty.Name
        cmbPropertySet.SelectedItem = mExportProperty.PropertySet
        cmbPropertySource.SelectedItem = mExportProperty.Source
        txtExcelKey.Text = mExportProperty.Key
        numRowIndex.Value = mExportProperty.Index

        EnableButtons()
    End Sub

    Private Sub EnableButtons()
        ' OK is available only when the name is not empty.
        btnOK.Enabled = txtPropertyName.Text <> ""
        btnCancel.Enabled = True
    End Sub

    Private Sub btnSelectPropertySource_Click(sender As Object, e As EventArgs) Handles btnSelectPropertySource.Click
        Dim dlg As frmSelectPropertySource = New frmSelectPropertySource
        dlg.Init(mPropertySourceList)
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim lPropSource As PropertySourceInfo = dlg.SelectedPropertySource
            txtPropertyName.Text = lPropSource.Name
            cmbPropertySet.SelectedItem = lPropSource.PropertySet
            cmbPropertySource.SelectedItem = lPropSource.Source
            txtExcelKey.Text = lPropSource.Key

            ' An edited entry keeps its own row index, and a new entry gets the lowest free one.
            If mExportProperty IsNot Nothing Then
                numRowIndex.Value = mExportProperty.Index
            Else
                numRowIndex.Value = GetNextIndex()
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        dlg.Dispose()
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Returns the lowest index of zero or more that no existing entry uses, for example 2 when 0,
    ''' 1 and 3 are taken, or 0 for an empty list.
    ''' </summary>
    Private Function GetNextIndex() As Integer
        Dim lIndex As Integer = -1
        Do
            lIndex += 1
        Loop While (From p In mExportPropertyList Where p.Index = lIndex).Count <> 0
        Return lIndex
    End Function

    Public ReadOnly Property ExportProperty As ExportPropertyInfo
        Get
            ' Each read of this property writes the current control values into the edited
            ' instance, so the caller's object changes in place.
            Dim lExportProperty As ExportPropertyInfo = mExportProperty
            If lExportProperty Is Nothing Then
                lExportProperty = New ExportPropertyInfo
            End If
            lExportProperty.Name = txtPropertyName.Text
            lExportProperty.PropertySet = cmbPropertySet.SelectedItem
            lExportProperty.Source = cmbPropertySource.SelectedItem
            lExportProperty.Key = txtExcelKey.Text
            lExportProperty.Index = CInt(numRowIndex.Value)
            Return lExportProperty
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult lets the caller of ShowDialog tell OK apart from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#Region "CustomSettings"

    ''' <summary>
    ''' From this point on, moves and resizes are saved.
    ''' </summary>
    Private Sub frmProperty_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmProperty_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmProperty_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

#End Region

End Class
