' Shows a dialog for picking a fastener through cascading combo boxes (standard, then type, then
' size) plus a fit type. The constructor builds one entry per distinct standard, and selecting the
' first one starts a chain of SelectedIndexChanged handlers that fill the type list and then the
' size list. Init reselects an existing choice by walking the same chain, and the OK button is
' enabled only once every combo has a selection. The window position and size are restored from
' the settings handler at construction and saved on each later move or resize.
Imports Talratra.Standards
Imports Talratra.Testplan.Common.Forms

Namespace Talratra.Testplan.Common.TestStep
Public Class frmFastener
    ''' <summary>
    ''' Full fastener list that Standard_Changed and Type_Changed filter to build the type and size
    ''' entries.
    ''' </summary>
    Private mFastenerList As List(Of Fastener)
    Private mStandardList As List(Of ComboValue)
    ''' <summary>
    ''' Stays Nothing until Standard_Changed runs; rebuilt on every standard change.
    ''' </summary>
    Private mTypeList As List(Of ComboValue)
    ''' <summary>
    ''' Stays Nothing until Type_Changed runs; rebuilt on every type change.
    ''' </summary>
    Private mSizeList As List(Of ComboValue)

    ''' <summary>
    ''' Two-letter UI language code passed to the ToString of ClassName and TypeName to get the
    ''' display text.
    ''' </summary>
    Private mLanguageId As String

    ' Settings handling
    Private IsLoading As Boolean ' used to prevent that form location and size is saved when form is loaded
    Private mFormSettingsHandler As SettingsHandler
    Private Const FORM_NAME As String = "Testplan.Fastener"

    Public Sub New(ByVal FormSettingsHandler As SettingsHandler)
        MyBase.New()

        ' RestoreWindowSettings below moves and resizes the form, and the LocationChanged and
        ' SizeChanged handlers would otherwise write those values straight back.
        IsLoading = True 'set loading to true prevent saving of the default location of -32000 before loading the saved location
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Icon = My.Resources.logo

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        mLanguageId = Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName

        ' The handlers are attached before the combos are filled, so the selections made below
        ' already cascade.
        AddHandler cmbStandard.SelectedIndexChanged, AddressOf Standard_Changed
        AddHandler cmbType.SelectedIndexChanged, AddressOf Type_Changed
        AddHandler cmbSize.SelectedIndexChanged, AddressOf Size_Changed
        AddHandler cmbFitType.SelectedIndexChanged, AddressOf FitType_Changed

        mFastenerList = Calculator.GetFasteners
        mStandardList = New List(Of ComboValue)
        For Each f In Calculator.GetFasteners
            ' Standards are matched by ClassId without regard to case, so "iso" and "ISO" give one
            ' entry, named and backed by the first fastener found.
            Dim cvx = mStandardList.FirstOrDefault(Function(c) String.Equals(c.Id, f.ClassId, StringComparison.OrdinalIgnoreCase))
            If cvx Is Nothing Then
                cvx = New ComboValue(f.ClassId, f.ClassName.ToString(mLanguageId), f)
                mStandardList.Add(cvx)
            End If
        Next

        cmbStandard.Items.AddRange(mStandardList.ToArray)
        ' This raises Standard_Changed, which selects the first type, which in turn raises
        ' Type_Changed and fills the sizes. Index 0 needs at least one fastener.
        cmbStandard.SelectedIndex = 0

        cmbFitType.Items.AddRange(FitTypeInfo.GetList.ToArray)
        ' The default fit type is the second list entry, so the list must hold at least two.
        cmbFitType.SelectedIndex = 1

        UpdateButtonStatus()

    End Sub

    ''' <summary>
    ''' Each SelectedItem assignment fires its handler, which rebuilds the next list before it is
    ''' searched. If a level has no match, the remaining levels keep the defaults the cascade chose.
    ''' Nothing keeps all defaults.
    ''' </summary>
    Public Sub Init(CurrentFastenerData As FastenerData)
        If CurrentFastenerData IsNot Nothing Then
            Dim cv1 = mStandardList.FirstOrDefault(Function(v) String.Equals(v.Id, CurrentFastenerData.Fastener.ClassId, StringComparison.OrdinalIgnoreCase))
            If cv1 IsNot Nothing Then
                cmbStandard.SelectedItem = cv1
                Dim cv2 = mTypeList.FirstOrDefault(Function(v) String.Equals(v.Id, CurrentFastenerData.Fastener.TypeId, StringComparison.OrdinalIgnoreCase))
                If cv2 IsNot Nothing Then
                    cmbType.SelectedItem = cv2
                    Dim cv3 = mSizeList.FirstOrDefault(Function(v) String.Equals(v.Id, CurrentFastenerData.Fastener.Size, StringComparison.OrdinalIgnoreCase))
                    If cv3 IsNot Nothing Then
                        cmbSize.SelectedItem = cv3
                        ' The fit type is applied only when standard, type and size all matched.
                        Dim cv4 = FitTypeInfo.GetByType(CurrentFastenerData.FitType)
                        cmbFitType.SelectedItem = cv4
                        UpdateButtonStatus()
                    End If
                End If
            End If
        End If
    End Sub

    Public ReadOnly Property SelectedFastener
        Get
            ' Each size entry wraps exactly one Fastener. This throws if no size is selected, so
            ' read it only after OK, which needs a size.
            Return DirectCast(DirectCast(cmbSize.SelectedItem, ComboValue).DataObject, Fastener)
        End Get
    End Property

    Public ReadOnly Property SelectedFitType As EnumFitType
        Get
            Return DirectCast(cmbFitType.SelectedItem, FitTypeInfo).FitType
        End Get
    End Property

    Private Sub Standard_Changed(sender As Object, e As System.EventArgs)
        Dim cvx = DirectCast(cmbStandard.SelectedItem, ComboValue)
        Dim standardid = cvx.Id

        mTypeList = New List(Of ComboValue)
        ' Types are deduplicated by TypeId without regard to case, keeping the first fastener's
        ' name.
        For Each f In mFastenerList.Where(Function(x) String.Equals(x.ClassId, standardid, StringComparison.OrdinalIgnoreCase))
            Dim cvt = mTypeList.FirstOrDefault(Function(t) String.Equals(t.Id, f.TypeId, StringComparison.OrdinalIgnoreCase))
            If cvt Is Nothing Then
                cvt = New ComboValue(f.TypeId, f.TypeName.ToString(mLanguageId), f)
                mTypeList.Add(cvt)
            End If
        Next

        cmbType.Items.Clear()
        cmbType.Items.AddRange(mTypeList.ToArray)
        ' With no types, cmbType stays without a selection, and UpdateButtonStatus then disables
        ' OK.
        If cmbType.Items.Count > 0 Then
            cmbType.SelectedIndex = 0
        End If

        UpdateButtonStatus()
    End Sub

    Private Sub Type_Changed(sender As Object, e As System.EventArgs)
        Dim cvClass = DirectCast(cmbStandard.SelectedItem, ComboValue)
        Dim cvType = DirectCast(cmbType.SelectedItem, ComboValue)
        mSizeList = New List(Of ComboValue)
        ' Sizes are not deduplicated: every fastener matching both class and type gets its own
        ' entry, using the Size as both id and text.
        For Each f In mFastenerList.Where(Function(x) String.Equals(x.ClassId, cvClass.Id, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(x.TypeId, cvType.Id, StringComparison.OrdinalIgnoreCase))
            Dim cvx = New ComboValue(f.Size, f.Size, f)
            mSizeList.Add(cvx)
        Next

        cmbSize.Items.Clear()
        cmbSize.Items.AddRange(mSizeList.ToArray)
        If cmbSize.Items.Count > 0 Then
            cmbSize.SelectedIndex = 0
        End If

        UpdateButtonStatus()
    End Sub

    Private Sub FitType_Changed(sender As Object, e As System.EventArgs)
        UpdateButtonStatus()
    End Sub

    Private Sub Size_Changed(sender As Object, e As System.EventArgs)
        UpdateButtonStatus()
    End Sub

    Private Sub UpdateButtonStatus()
        ' OK is enabled only when all four combos have a selection.
        btnOK.Enabled = cmbStandard.SelectedItem IsNot Nothing AndAlso
            cmbType.SelectedItem IsNot Nothing AndAlso
            cmbFitType.SelectedItem IsNot Nothing AndAlso
            cmbSize.SelectedItem IsNot Nothing
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The caller checks for OK before reading SelectedFastener and SelectedFitType.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmFastener_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' From here on, every move or resize is saved.
        IsLoading = False
    End Sub

#Region "Formsettings"
    Private Sub frmFastener_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading Then 'Only save form location when form is loaded
            If mFormSettingsHandler IsNot Nothing Then
                ' Saved under FORM_NAME, the same key RestoreWindowSettings reads in the
                ' constructor.
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmFastener_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading Then 'Only save form size when form is loaded
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
