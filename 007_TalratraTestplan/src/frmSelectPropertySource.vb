' A dialog lets the user pick one not-yet-used property source from a list, filtered by a
' case-insensitive name fragment and by source type; the helper classes below supply the list
' entries and the fixed source and property-set choices. The caller constructs the form, then
' calls Init with the candidate list, and reads SelectedPropertySource once the dialog closes with
' OK. Every change to either filter rebuilds the list view through RefreshList. Window position
' and size are restored in the constructor and saved on every move or resize after Load.
' PropertySource, PropertySetDefinition and PropertySourceFilterItem each build a shared list on
' first request and return those same instances afterwards.
Imports Talratra.Testplan.Common.Forms

Public Class frmSelectPropertySource


#Region "Variables"

    Private mPropertySourceList As List(Of PropertySourceInfo)
    ''' <summary>
    ''' Stays True until Load runs, so moves or resizes raised before the form is loaded, such as
    ''' while the constructor restores the window settings, are not saved back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
#End Region

#Region "Constants"

    ''' <summary>
    ''' Key under which this dialog's window settings are restored and saved.
    ''' </summary>
    Private Const FORM_NAME = "Inventor.SelectPropertySource"

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.logo

        ' Get the handler to store and read up the current window settings
        Me.mFormSettingsHandler = CType(SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler"), Talratra.Testplan.Common.Forms.SettingsHandler)

        ' Read out the window settings
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' The list is stored before the filter controls are reset, because changing them raises events
    ''' that call RefreshList, which reads it. Each call appends the filter entries to the combo
    ''' again.
    ''' </summary>
    Public Sub Init(PropertySourceList As List(Of PropertySourceInfo))
        mPropertySourceList = PropertySourceList
        txtNameFilter.Text = ""
        cmbSourceFilter.Items.AddRange(PropertySourceFilterItem.GetList().ToArray)
        ' Entry 0 is the "all" filter with no source, so the first list shows every unused source.
        cmbSourceFilter.SelectedIndex = 0
        RefreshList()
    End Sub

    Private Sub RefreshList()

        Dim name As String = txtNameFilter.Text
        ' A filter entry whose PropertySource is Nothing means "any source".
        Dim source As Talratra.Testplan.PropertySource = DirectCast(cmbSourceFilter.SelectedItem, PropertySourceFilterItem).PropertySource

        Dim sel As List(Of PropertySourceInfo)
        ' Four cases, chosen by whether a name fragment and a source are set. Names match when the
        ' upper-cased fragment occurs anywhere in the upper-cased name, so "mat" matches
        ' "Material". Sources match by reference, which works because all PropertySource instances
        ' come from the one shared list.
        If name <> "" And source IsNot Nothing Then
            sel = (From s As PropertySourceInfo In mPropertySourceList _
                  Where s.Name.ToUpperInvariant().Contains(txtNameFilter.Text.ToUpperInvariant()) And s.Source Is source Select s).ToList()
        ElseIf name <> "" And source Is Nothing Then
            sel = (From s As PropertySourceInfo In mPropertySourceList _
                 Where s.Name.ToUpperInvariant().Contains(txtNameFilter.Text.ToUpperInvariant()) Select s).ToList()
        ElseIf name = "" And source IsNot Nothing Then
            sel = (From s As PropertySourceInfo In mPropertySourceList _
                  Where s.Source Is source Select s).ToList()
        Else
            ' With no filter at all, the caller's list is used directly rather than a filtered
            ' copy.
            sel = mPropertySourceList
        End If

        lvPropertySources.Items.Clear()
        For Each PSI As PropertySourceInfo In sel
            ' Entries marked Used are hidden under every filter combination.
            If Not PSI.Used Then
                ' The item keeps its PropertySourceInfo so a selected row can be mapped back to
                ' it.
                lvPropertySources.Items.Add(New PropertySourceItem(PSI))
            End If

        Next
    End Sub

#End Region


#Region "Control Events"

    Private Sub txtNameFilter_TextChanged(sender As Object, e As EventArgs) Handles txtNameFilter.TextChanged
        RefreshList()
    End Sub

    Private Sub cmbSourceFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceFilter.SelectedIndexChanged
        RefreshList()

    End Sub

    Private Sub lvPropertySources_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvPropertySources.SelectedIndexChanged
        ' Select is enabled only while a row is selected, which is what SelectedPropertySource
        ' needs when it reads the first selected item.
        btnSelect.Enabled = lvPropertySources.SelectedItems.Count > 0
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        ' DialogResult is set before Close so the code that opened the dialog can tell OK from
        ' Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSelectPropertySource_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set something else up once after everything is loaded
        Me.IsLoading = False

    End Sub

    Private Sub frmSelectPropertySource_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged

        ' Check whether saving might be possible and if so do it
        If Me.IsLoading = False Then
            If Me.mFormSettingsHandler IsNot Nothing Then
                Me.mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If

    End Sub

    Private Sub frmSelectPropertySource_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        ' Check whether saving might be possible and if so do it
        If Me.IsLoading = False Then
            If Me.mFormSettingsHandler IsNot Nothing Then
                Me.mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If

    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property SelectedPropertySource As PropertySourceInfo
        Get
            ' Needs at least one selected row. With several selected, only the first is returned.
            Return DirectCast(lvPropertySources.SelectedItems.Item(0), PropertySourceItem).PropertySource
        End Get
    End Property

#End Region


End Class

#Region "Helper Classes"

#Region "PropertySourceInfo"

''' <summary>
''' Class describing a property source.
''' </summary>
Public Class PropertySourceInfo

#Region "Variables"

    Private mName As String
    Private mSource As PropertySource
    Private mPropertySet As PropertySetDefinition
    Private mKey As String
    ''' <summary>
    ''' Set outside this class; RefreshList leaves used entries out of the list.
    ''' </summary>
    Property Used As Boolean

#End Region

#Region "Constructor"

    Public Sub New(Name As String, PropertySet As PropertySetDefinition, Source As PropertySource)
        Me.mName = Name
        Me.mSource = Source
        Me.mPropertySet = PropertySet
        ' Builds the key from the source shortcut, the set shortcut and the upper-cased name, so
        ' Source and PropertySet must not be Nothing. For example, source "P", set "UD" and name
        ' "Material" give "P_UD_MATERIAL", so names that differ only in case share a key.
        Me.mKey = Me.Source.ShortCut & "_" & Me.PropertySet.ShortCut & "_" & Me.Name.ToUpperInvariant
    End Sub

#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        ' Yields "source - property set - name" from the two display names and the property name.
        Return mSource.DisplayName & " - " & mPropertySet.DisplayName & " - " & mName
    End Function

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Name of the property
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return mName
        End Get
    End Property

    ''' <summary>
    ''' Property source where to find the property.
    ''' </summary>
    Public ReadOnly Property Source As PropertySource
        Get
            Return mSource
        End Get
    End Property

    ''' <summary>
    ''' Property set where the property is stored.
    ''' </summary>
    Public ReadOnly Property PropertySet As PropertySetDefinition
        Get
            Return mPropertySet
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            Return mKey
        End Get
    End Property
#End Region

End Class

#End Region


#Region "PropertySourceItem"
''' <summary>
''' Fills two columns: the property name as the item text and the source's display name as a
''' sub-item.
''' </summary>
Public Class PropertySourceItem
    Inherits ListViewItem

#Region "Variables"

    Private mSource As PropertySourceInfo

#End Region

#Region "Constructor"

    Public Sub New(Source As PropertySourceInfo)
        mSource = Source
        Me.Text = mSource.Name
        Me.SubItems.Add(mSource.Source.DisplayName)
    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property PropertySource As PropertySourceInfo
        Get
            Return mSource
        End Get
    End Property

#End Region

End Class
#End Region

#Region "PropertySetDefinition"

''' <summary>
''' The private constructor means instances exist only in the fixed list built by GetList.
''' </summary>
Public Class PropertySetDefinition

#Region "Variables"

    Private mDisplayName As String
    Private mInternalName As String
    Private mShortCut As String

#End Region

#Region "Constructor"

    Private Sub New(DisplayName As String, InternalName As String, ShortCut As String)
        mDisplayName = DisplayName
        mInternalName = InternalName
        mShortCut = ShortCut
    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property DisplayName As String
        Get
            Return mDisplayName
        End Get
    End Property

    Public ReadOnly Property InternalName As String
        Get
            Return mInternalName
        End Get
    End Property

    Public ReadOnly Property ShortCut As String
        Get
            Return mShortCut
        End Get
    End Property

#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

#End Region

#Region "Public Functions"

    Public Shared Function GetByName(InternalName As String) As PropertySetDefinition
        ' Compares internal names ordinally, ignoring case, and returns Nothing when none matches.
        Return (From d As PropertySetDefinition In GetList() _
                Where String.Equals(d.InternalName, InternalName, StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
    End Function

    Public Shared Function GetList() As List(Of PropertySetDefinition)

        ' Built on the first call only; later calls return the same list and instances.
        If sList Is Nothing Then
            sList = New List(Of PropertySetDefinition)
            sList.Add(New PropertySetDefinition(My.Resources.PropertySet_SummaryInformation, "{F29F85E0-4FF9-1068-AB91-08002B27B3D9}", "SI"))
            sList.Add(New PropertySetDefinition(My.Resources.PropertySet_DocumentInformation, "{D5CDD502-2E9C-101B-9397-08002B2CF9AE}", "DI"))
            sList.Add(New PropertySetDefinition(My.Resources.PropertySet_DesignInformation, "{32853F0F-3444-11D1-9E93-0060B03C1CA6}", "DT"))
            sList.Add(New PropertySetDefinition(My.Resources.PropertySet_UserDefined, "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}", "UD"))
        End If

        Return sList

    End Function

    Private Shared sList As List(Of PropertySetDefinition)

#End Region

End Class

#End Region

#Region "PropertySource"

''' <summary>
''' Like PropertySetDefinition, instances are created only by GetList, so each source type has
''' exactly one object and reference comparison identifies it.
''' </summary>
Public Class PropertySource
#Region "Variables"

    Private mDisplayName As String
    Private mSourceType As EnumPropertySourceType
    Private mShortCut As String

#End Region

#Region "Constructor"

    Private Sub New(DisplayName As String, SourceType As EnumPropertySourceType, ShortCut As String)
        mDisplayName = DisplayName
        mSourceType = SourceType
        mShortCut = ShortCut
    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property DisplayName As String
        Get
            Return mDisplayName
        End Get
    End Property

    Public ReadOnly Property SourceType As EnumPropertySourceType
        Get
            Return mSourceType
        End Get
    End Property

    Public ReadOnly Property ShortCut As String
        Get
            Return mShortCut
        End Get
    End Property
#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

#End Region

#Region "Public Functions"

    Public Shared Function GetByType(SourceType As EnumPropertySourceType) As PropertySource
        ' Returns the first source with that type, or Nothing if there is none.
        Return (From ps As PropertySource In GetList() _
                Where ps.SourceType = SourceType).FirstOrDefault()

    End Function

    Public Shared Function GetList() As List(Of PropertySource)

        ' Built on the first call only, giving one Drawing and one PartAssembly instance for the
        ' lifetime of the program.
        If sList Is Nothing Then
            sList = New List(Of PropertySource)
            sList.Add(New PropertySource(My.Resources.PropertySource_Drawing, EnumPropertySourceType.Drawing, "D"))
            sList.Add(New PropertySource(My.Resources.PropertySource_Part, EnumPropertySourceType.PartAssembly, "P"))
        End If

        Return sList

    End Function

    Private Shared sList As List(Of PropertySource)

#End Region

End Class

#End Region

#Region "PropertySourceFilterItem"

''' <summary>
''' Combo box entry pairing a label with a source, where a Nothing source stands for no source
''' filter.
''' </summary>
Public Class PropertySourceFilterItem


#Region "Variables"

    Private mDisplayName As String
    Private mPropertySource As PropertySource

#End Region

#Region "Constructor"

    Public Sub New(DisplayName As String, PropertySource As PropertySource)
        mDisplayName = DisplayName
        mPropertySource = PropertySource
    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property DisplayName As String
        Get
            Return mDisplayName
        End Get
    End Property

    Public ReadOnly Property PropertySource As PropertySource
        Get
            Return mPropertySource
        End Get
    End Property
#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    Public Shared Function GetList() As List(Of PropertySourceFilterItem)
        If sList Is Nothing Then
            sList = New List(Of PropertySourceFilterItem)
            ' Must stay first: Init selects index 0 so the dialog opens unfiltered.
            sList.Add(New PropertySourceFilterItem(My.Resources.PropertySourceFilter_All, Nothing))
            ' Reuses the shared PropertySource instances, so the reference comparison in
            ' RefreshList matches entries from the caller's list.
            For Each ps As PropertySource In Talratra.Testplan.PropertySource.GetList
                sList.Add(New PropertySourceFilterItem(ps.DisplayName, ps))
            Next
        End If
        Return sList

    End Function

    Private Shared sList As List(Of PropertySourceFilterItem)

#End Region

End Class

#End Region


#End Region
