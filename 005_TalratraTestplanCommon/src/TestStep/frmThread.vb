' Lets the user pick one thread from the catalogue returned by Standards.Calculator.GetThreads,
' using four cascading combo boxes: thread type (class id), size, name (keyed by pitch) and class.
' Init fills the first box for one Type value. Each SelectedIndexChanged handler then rebuilds the
' next box from the threads that match every choice above it and selects its first entry, so a
' single selection ripples down the whole chain at once. The overload that takes a current thread
' relies on that ripple having filled mSizeList, mNameList and mClassList before it searches them.
' SelectedThread reads the result back from the deepest filled box, and window position and size
' are restored and saved through the optional settings handler.
Imports Talratra.Standards

Namespace Talratra.Testplan.Common.TestStep
Public Class frmThread
    ''' <summary>
    ''' The full thread catalogue, loaded once in the constructor; every list below is a filtered,
    ''' de-duplicated view of it.
    ''' </summary>
    Private mThreadList As List(Of Talratra.Standards.Thread)
    ''' <summary>
    ''' Backing lists for the four combo boxes, each rebuilt whenever the box above changes; every
    ''' entry carries as DataObject the first thread that produced it.
    ''' </summary>
    Private mThreadTypeList As List(Of ComboValue)
    Private mSizeList As List(Of ComboValue)
    Private mNameList As List(Of ComboValue)
    Private mClassList As List(Of ComboValue)
    ''' <summary>
    ''' Two-letter UI language code, used to choose the localized class name text.
    ''' </summary>
    Private mLanguageId As String
    ''' <summary>
    ''' The Type value passed to Init; every filter keeps only threads of this type.
    ''' </summary>
    Private mCurrentType As Integer

    ''' <summary>
    ''' Stays True until Load, so the location and size changes caused by restoring window settings
    ''' in the constructor are not saved straight back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Forms.SettingsHandler
    Const FORM_NAME As String = "Testplan.Thread"

    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für Designer erforderlich.
        InitializeComponent()

        Icon = My.Resources.logo

        ' Settings
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

        mLanguageId = System.Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName

        ' The handlers are wired before Init can run, so the first selection Init makes already
        ' drives the cascade.
        AddHandler cmbThreadType.SelectedIndexChanged, AddressOf ThreadType_Changed
        AddHandler cmbSize.SelectedIndexChanged, AddressOf Size_Changed
        AddHandler cmbClass.SelectedIndexChanged, AddressOf Class_Changed
        AddHandler cmbName.SelectedIndexChanged, AddressOf Name_Changed

        mThreadList = Standards.Calculator.GetThreads()


    End Sub

    ''' <summary>
    ''' Returns the thread stored with the class entry when the class box has any items, otherwise
    ''' the one stored with the name entry, and Nothing when no entry is selected. Because each
    ''' entry keeps the first thread that created it, the result is the first catalogue thread
    ''' matching the chosen combination.
    ''' </summary>
    Public ReadOnly Property SelectedThread As Talratra.Standards.Thread
        Get
            Dim mThread As Talratra.Standards.Thread = Nothing

            Dim mValueObject As ComboValue
            If cmbClass.Items.Count > 0 Then
                mValueObject = CType(cmbClass.SelectedItem, ComboValue)
            Else
                mValueObject = CType(cmbName.SelectedItem, ComboValue)
            End If

            If mValueObject IsNot Nothing Then
                mThread = CType(mValueObject.DataObject, Talratra.Standards.Thread)
            End If

            Return mThread
        End Get
    End Property

    ''' <summary>
    ''' Builds one entry per distinct ClassId (case-insensitive) among threads of the given type,
    ''' displaying the localized class name. Selecting index 0 fires ThreadType_Changed, which fills
    ''' the lower boxes in turn.
    ''' </summary>
    Public Sub Init(ByVal Type As Integer)

        mCurrentType = Type

        mThreadTypeList = New List(Of ComboValue)
        Dim mValueObject As ComboValue
        For Each mThread As Talratra.Standards.Thread In mThreadList.Where(Function(t) t.Type = mCurrentType)
            mValueObject = mThreadTypeList.FirstOrDefault(Function(v) v.Id.Equals(mThread.ClassId, StringComparison.OrdinalIgnoreCase))
            If mValueObject Is Nothing Then
                mValueObject = New ComboValue(mThread.ClassId, mThread.ClassName.ToString(mLanguageId), mThread)
                mThreadTypeList.Add(mValueObject)
            End If
        Next

        cmbThreadType.Items.Clear()
        cmbThreadType.Items.AddRange(mThreadTypeList.ToArray)

        If cmbThreadType.Items.Count > 0 Then
            cmbThreadType.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' Runs the plain Init, then walks down the cascade choosing the entries that match
    ''' CurrentThread. Each SelectedItem assignment rebuilds the next list before the next lookup.
    ''' Matching stops at the first level without a match, leaving the default first entries below
    ''' it.
    ''' </summary>
    Public Sub Init(ByVal Type As Integer, ByVal CurrentThread As Talratra.Standards.Thread)
        Init(Type)

        If CurrentThread IsNot Nothing Then

            Dim mValueObject As ComboValue = mThreadTypeList.FirstOrDefault(Function(v) v.Id.Equals(CurrentThread.ClassId, StringComparison.OrdinalIgnoreCase))
            If mValueObject IsNot Nothing Then
                cmbThreadType.SelectedItem = mValueObject

                mValueObject = mSizeList.FirstOrDefault(Function(v) v.Id.Equals(CurrentThread.Size, StringComparison.OrdinalIgnoreCase))
                If mValueObject IsNot Nothing Then
                    cmbSize.SelectedItem = mValueObject

                    ' Name entries use the formatted pitch as their Id, so the thread name is
                    ' tried against Id, then against the displayed name, and finally the thread's
                    ' own pitch, formatted the same way, is tried against Id.
                    mValueObject = mNameList.FirstOrDefault(Function(v) v.Id.Equals(CurrentThread.Name, StringComparison.OrdinalIgnoreCase))
                    If mValueObject Is Nothing Then
                        mValueObject = mNameList.FirstOrDefault(Function(v) v.DisplayName.Equals(CurrentThread.Name, StringComparison.OrdinalIgnoreCase))
                    End If
                    If mValueObject Is Nothing Then
                        mValueObject = mNameList.FirstOrDefault(Function(v) v.Id.Equals(CurrentThread.TPIPitch.ToString("N5"), StringComparison.OrdinalIgnoreCase))
                    End If

                    If mValueObject IsNot Nothing Then
                        cmbName.SelectedItem = mValueObject

                        ' A class is matched only when the chosen name offers any classes.
                        If mClassList.Count > 0 Then
                            mValueObject = mClassList.FirstOrDefault(Function(v) v.Id.Equals(CurrentThread.ThreadClass, StringComparison.OrdinalIgnoreCase))
                            If mValueObject IsNot Nothing Then
                                cmbClass.SelectedItem = mValueObject
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the size list for the selected class id and the current type, with one entry per
    ''' size string in catalogue order.
    ''' </summary>
    Private Sub ThreadType_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Dim mValueThreadType As Talratra.Testplan.Common.ComboValue = CType(cmbThreadType.SelectedItem, Talratra.Testplan.Common.ComboValue)

        mSizeList = New List(Of ComboValue)
        Dim mValueObject As ComboValue
        For Each mThread As Talratra.Standards.Thread In mThreadList.Where(Function(t) t.ClassId.Equals(mValueThreadType.Id, StringComparison.OrdinalIgnoreCase) AndAlso t.Type = mCurrentType)
            mValueObject = mSizeList.FirstOrDefault(Function(v) v.Id.Equals(mThread.Size))
            If mValueObject Is Nothing Then
                mValueObject = New ComboValue(mThread.Size, mThread.Size, mThread)
                mSizeList.Add(mValueObject)
            End If
        Next

        cmbSize.Items.Clear()
        cmbSize.Items.AddRange(mSizeList.ToArray)

        If cmbSize.Items.Count > 0 Then
            cmbSize.SelectedIndex = 0
        End If

        ' A box with a single choice is disabled because there is nothing to pick; an empty box is
        ' disabled as well.
        cmbSize.Enabled = (cmbSize.Items.Count > 1)
        UpdateButtonStatus()
    End Sub

    ''' <summary>
    ''' Rebuilds the name list from threads matching the chosen class id, size and current type.
    ''' </summary>
    Private Sub Size_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Dim mValueThreadType As Talratra.Testplan.Common.ComboValue = CType(cmbThreadType.SelectedItem, Talratra.Testplan.Common.ComboValue)
        Dim mValueSize As Talratra.Testplan.Common.ComboValue = CType(cmbSize.SelectedItem, Talratra.Testplan.Common.ComboValue)

        mNameList = New List(Of ComboValue)
        Dim mValueObject As ComboValue
        For Each mThread As Talratra.Standards.Thread In mThreadList.Where(Function(t) t.ClassId.Equals(mValueThreadType.Id, StringComparison.OrdinalIgnoreCase) AndAlso t.Size.Equals(mValueSize.Id, StringComparison.OrdinalIgnoreCase) AndAlso t.Type = mCurrentType)
            ' N5 formats the pitch with five decimals in the current culture, e.g. 1.5 becomes
            ' "1.50000" where the decimal separator is a period. Threads with equal pitch
            ' therefore collapse into one entry that shows the first thread's Name.
            mValueObject = mNameList.FirstOrDefault(Function(v) v.Id.Equals(mThread.TPIPitch.ToString("N5")))
            If mValueObject Is Nothing Then
                mValueObject = New ComboValue(mThread.TPIPitch.ToString("N5"), mThread.Name, mThread)
                mNameList.Add(mValueObject)
            End If
        Next

        cmbName.Items.Clear()
        cmbName.Items.AddRange(mNameList.ToArray)

        If cmbName.Items.Count > 0 Then
            cmbName.SelectedIndex = 0
        End If

        cmbName.Enabled = (cmbName.Items.Count > 1)
        UpdateButtonStatus()
    End Sub

    ''' <summary>
    ''' Lists the distinct ThreadClass values of threads matching all three choices above. The pitch
    ''' is compared in the same N5 form used for the name Ids.
    ''' </summary>
    Private Sub Name_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Dim mValueThreadType As Talratra.Testplan.Common.ComboValue = CType(cmbThreadType.SelectedItem, Talratra.Testplan.Common.ComboValue)
        Dim mValueSize As Talratra.Testplan.Common.ComboValue = CType(cmbSize.SelectedItem, Talratra.Testplan.Common.ComboValue)
        Dim mValueName As Talratra.Testplan.Common.ComboValue = CType(cmbName.SelectedItem, Talratra.Testplan.Common.ComboValue)

        mClassList = New List(Of ComboValue)
        Dim mValueObject As ComboValue
        For Each mThread As Talratra.Standards.Thread In mThreadList.Where(Function(t) t.ClassId.Equals(mValueThreadType.Id, StringComparison.OrdinalIgnoreCase) AndAlso t.Size.Equals(mValueSize.Id, StringComparison.OrdinalIgnoreCase) AndAlso t.TPIPitch.ToString("N5").Equals(mValueName.Id, StringComparison.OrdinalIgnoreCase) AndAlso t.Type = mCurrentType)

            mValueObject = mClassList.FirstOrDefault(Function(v) v.Id.Equals(mThread.ThreadClass))
            If mValueObject Is Nothing Then
                mValueObject = New ComboValue(mThread.ThreadClass, mThread.ThreadClass, mThread)
                mClassList.Add(mValueObject)
            End If
        Next

        cmbClass.Items.Clear()
        cmbClass.Items.AddRange(mClassList.ToArray)

        If cmbClass.Items.Count > 0 Then
            cmbClass.SelectedIndex = 0
        End If

        cmbClass.Enabled = (cmbClass.Items.Count > 1)
        UpdateButtonStatus()
    End Sub

    ''' <summary>
    ''' The class choice feeds no further list; it only affects the OK button.
    ''' </summary>
    Private Sub Class_Changed(ByVal sender As Object, ByVal e As EventArgs)
        UpdateButtonStatus()
    End Sub

    ''' <summary>
    ''' OK needs a type, a size and a name, plus a class unless the chosen name has none. For
    ''' example, three selections and an empty class box enable OK.
    ''' </summary>
    Private Sub UpdateButtonStatus()
        btnOK.Enabled = (cmbThreadType.SelectedItem IsNot Nothing AndAlso cmbSize.SelectedItem IsNot Nothing AndAlso cmbName.SelectedItem IsNot Nothing AndAlso (cmbClass.Items.Count = 0 OrElse cmbClass.SelectedItem IsNot Nothing))
    End Sub

    ''' <summary>
    ''' Closing with DialogResult OK signals the caller to read SelectedThread.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' From here on, moves and resizes are persisted.
    ''' </summary>
    Private Sub frmThread_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    ''' <summary>
    ''' Once loading has finished, the window settings are saved on every move.
    ''' </summary>
    Private Sub frmThread_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    ''' <summary>
    ''' Once loading has finished, the window settings are saved on every resize.
    ''' </summary>
    Private Sub frmThread_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
End Namespace
