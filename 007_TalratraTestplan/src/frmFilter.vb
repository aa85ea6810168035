''' <summary>
''' A dialog for choosing which drawing element categories to filter, backed by the shared
''' SettingsHandler. On Load, the checkboxes are filled from the handler's filter flags. Each button
''' stores its choice in mResult and then closes the form. FormClosing writes the checkbox states
''' back unless the choice was Cancel. The caller reads Result after the dialog closes. Window
''' position and size are restored in the constructor and saved on each move or resize once loading
''' has finished.
''' </summary>
Public Class frmFilter

    ''' <summary>
    ''' Starts as Cancel, so closing the window without pressing a button leaves every setting
    ''' unchanged.
    ''' </summary>
    Private mResult As EnumFilterDialogResult = EnumFilterDialogResult.Cancel

    ''' <summary>
    ''' Stays True through the constructor and Load. This keeps the move and resize events raised
    ''' while restoring the window from saving partial window settings.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Global.Talratra.Testplan.Common.Forms.SettingsHandler

    Private mSettingsHandler As SettingsHandler
    Const FORM_NAME As String = "Inventor.Filter"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mSettingsHandler = SettingsHandler.GetHandler
        ' This lookup can return Nothing. In that case the window settings are neither restored
        ' here nor saved by the move and resize handlers.
        mFormSettingsHandler = mSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    Private Sub frmFilter_Load(sender As Object, e As EventArgs) Handles Me.Load
        chkDimensions.Checked = mSettingsHandler.FilterDimensions
        chkNotes.Checked = mSettingsHandler.FilterNotes
        chkSymbols.Checked = mSettingsHandler.FilterSymbols
        chkOthers.Checked = mSettingsHandler.FilterOthers
        chkReferenceDimensions.Checked = mSettingsHandler.FilterReferenceDimensions
        chkSurfaceTextures.Checked = mSettingsHandler.FilterSurfaceTextures
        chkDimensionWithTolerancesOnly.Checked = mSettingsHandler.FilterDimensionsWithToleranceOnly
        chkOrdinateSetOrigins.Checked = mSettingsHandler.FilterOrdinateSetOrigins
        chkHolesThreads.Checked = mSettingsHandler.FilterHolesAndThreads
        chkHolesThreadsWithTolerances.Checked = mSettingsHandler.FilterHolesAndThreadsWithTolerances

        ' From here on, every move or resize of the form is persisted.
        IsLoading = False
    End Sub

    Private Sub frmFilter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' A Cancel result skips every write, including FilterDisplay.
        If mResult <> EnumFilterDialogResult.Cancel Then
            mSettingsHandler.FilterDimensions = chkDimensions.Checked
            mSettingsHandler.FilterNotes = chkNotes.Checked
            mSettingsHandler.FilterSymbols = chkSymbols.Checked
            mSettingsHandler.FilterOthers = chkOthers.Checked
            mSettingsHandler.FilterReferenceDimensions = chkReferenceDimensions.Checked
            mSettingsHandler.FilterSurfaceTextures = chkSurfaceTextures.Checked
            mSettingsHandler.FilterDimensionsWithToleranceOnly = chkDimensionWithTolerancesOnly.Checked
            mSettingsHandler.FilterOrdinateSetOrigins = chkOrdinateSetOrigins.Checked
            mSettingsHandler.FilterHolesAndThreads = chkHolesThreads.Checked
            mSettingsHandler.FilterHolesAndThreadsWithTolerances = chkHolesThreadsWithTolerances.Checked
            ' The checkbox values were written just above and are overwritten here. The "no
            ' filter" choice turns every category on and both tolerance-only restrictions off. For
            ' example, a checked chkDimensionWithTolerancesOnly still ends up stored as False.
            If mResult = EnumFilterDialogResult.ContinueNoFilter Then
                mSettingsHandler.FilterDimensions = True
                mSettingsHandler.FilterNotes = True
                mSettingsHandler.FilterSymbols = True
                mSettingsHandler.FilterOthers = True
                mSettingsHandler.FilterReferenceDimensions = True
                mSettingsHandler.FilterOrdinateSetOrigins = True
                mSettingsHandler.FilterSurfaceTextures = True
                mSettingsHandler.FilterDimensionsWithToleranceOnly = False
                mSettingsHandler.FilterHolesAndThreads = True
                mSettingsHandler.FilterHolesAndThreadsWithTolerances = False
            End If
            ' The value is stored inverted: a checked chkDisplayAgain saves False. This applies to
            ' both continue choices.
            mSettingsHandler.FilterDisplay = Not chkDisplayAgain.Checked
        End If

    End Sub

    ''' <summary>
    ''' Meaningful once the form has closed. It is Cancel if no button set it.
    ''' </summary>
    Public ReadOnly Property Result As EnumFilterDialogResult
        Get
            Return mResult
        End Get
    End Property

    Private Sub btnContinueFilter_Click(sender As Object, e As EventArgs) Handles btnContinueFilter.Click
        ' Set before Close so that FormClosing sees this choice when deciding what to save.
        mResult = EnumFilterDialogResult.ContinueFilter
        Me.Close()
    End Sub

    Private Sub btnContinueNoFilter_Click(sender As Object, e As EventArgs) Handles btnContinueNoFilter.Click
        mResult = EnumFilterDialogResult.ContinueNoFilter
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        mResult = EnumFilterDialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmFilter_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        ' Same guard as SizeChanged: window settings are written only after Load completes and
        ' only if a form settings handler was found.
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

    Private Sub frmFilter_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If
    End Sub

End Class
