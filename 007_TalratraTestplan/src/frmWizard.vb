' Runs a step-by-step wizard around a cmdWizardCreateStamp command. Step 1 shows uctDimensionSet
' to pick a dimension set and language. Step 2 shows uctDimension. Each later step executes the
' command for one position. Every navigation, whether from the Next or Back button or from Enter
' in either user control, goes through DoStep with +1 or -1. DoStep moves mCurrentStep, swaps the
' control in panControl and calls the command's Execute, Undo, EnableInteraction or
' DisableInteraction. Init must follow construction, because DoStep relies on mWizardCommand.
Imports Talratra.Testplan.Common.Forms

Public Class frmWizard

    Private OnInit As Boolean = True

    Private mCurrentStep As Integer = 0
    ''' <summary>
    ''' Holds the entity passed to EntitySelected. DoStep clears it on every step change, so a
    ''' position step can only use an entity picked while that step was shown.
    ''' </summary>
    Private mCurrentEntity As Object = Nothing

    ''' <summary>
    ''' Set when uctDimension.CanFinish is true after a step change. The next forward step then
    ''' executes and closes the dialog with OK.
    ''' </summary>
    Private mFinishActive As Boolean = False

    Private WithEvents uctDimensionSet As New uctWizardDimensionSet
    Private WithEvents uctDimension As New uctWizardDimension

    Private mWizardCommand As cmdWizardCreateStamp
    ''' <summary>
    ''' Holds step numbers the user chose to skip without executing. Going back over such a step
    ''' removes its number instead of calling UndoCommand.
    ''' </summary>
    Private mSkippedSteps As New ArrayList

    ''' <summary>
    ''' Stays True until Load, so the window placement restored in the constructor is not saved
    ''' straight back.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler

    Private Const FORM_NAME As String = "Inventor.Wizard"

    ''' <summary>
    ''' Initialize the dialog
    ''' </summary>
    ''' <param name="Command">The running command using the dialog</param>
    ''' <remarks></remarks>
    Friend Sub Init(ByVal Command As cmdWizardCreateStamp)

        mWizardCommand = Command
        uctDimension.Dock = DockStyle.Fill
        uctDimensionSet.Dock = DockStyle.Fill

        ' Moves the counter from 0 to 1 to show the dimension set page. Step 1 calls
        ' DisableInteraction, which is why mWizardCommand is assigned first.
        DoStep(1)

    End Sub

    Public Sub New()

        InitializeComponent()

        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    ''' <summary>
    ''' Does the different step when using back or next buttons
    ''' </summary>
    ''' <param name="Direction">value 1 = next / value -1 = back</param>
    ''' <remarks></remarks>
    Private Sub DoStep(ByVal Direction As Integer)

        ' Example: Init gives 1, Next gives 2 (dimension page), further Next gives 3, 4 and so on,
        ' and each of these executes a position.
        mCurrentStep += Direction

        Select Case mCurrentStep
            Case 1
                ' dimension set
                If Direction < 0 Then
                    mWizardCommand.UndoCommand()
                End If
                panControl.Controls.Clear()
                panControl.Controls.Add(uctDimensionSet)
                uctDimensionSet.Init()
                lblHeading.Text = My.Resources.WizardHeading1
                btnBack.Enabled = False
                btnNext.Enabled = uctDimensionSet.NextEnabled
                ' Interaction stays off while a set is chosen and is enabled again on entering
                ' step 2.
                mWizardCommand.DisableInteraction()
                mCurrentEntity = Nothing
            Case Else
                ' Step 2 shows the dimension page only when moving forward. Returning to step 2
                ' from step 3 takes the undo branch instead.
                If mCurrentStep = 2 And Direction > 0 Then
                    ' dimension
                    mWizardCommand.EnableInteraction()
                    mCurrentEntity = Nothing
                    panControl.Controls.Clear()
                    panControl.Controls.Add(uctDimension)
                    uctDimension.Init(uctDimensionSet.SelectedDimensionSet, uctDimensionSet.SelectedLanguage)
                    lblHeading.Text = My.Resources.WizardHeading2
                ElseIf mCurrentStep > 2 And Direction > 0 Then
                    ' position
                    Dim mDimensionInfo As DimensionInfo = uctDimension.CurrentDimensionInfo
                    ' A step executes if an entity was picked, or if the dimension is free and has
                    ' a non-empty value. Otherwise the user is asked whether to skip it.
                    If mCurrentEntity IsNot Nothing Or (mDimensionInfo.Free And uctDimension.Value <> "") Then
                        mWizardCommand.ExecuteCommand()
                    Else

                        Dim mMsg As String = My.Resources.Msg_WizardNoDimension

                        If mDimensionInfo.Free Then
                            mMsg = My.Resources.Msg_WizardNoValue
                        End If

                        If MessageBox.Show(mMsg, My.Resources.Msg_TitleWarning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                            ' Records the step being left. Example: leaving 2 for 3 stores 2. Back
                            ' from 3 sets the counter to 2, finds 2, removes it and skips
                            ' UndoCommand.
                            mSkippedSteps.Add(mCurrentStep - 1)
                        Else
                            ' Answering No restores the counter, and Exit Select leaves the
                            ' controls and buttons unchanged, so the user stays on the same step.
                            mCurrentStep -= Direction
                            Exit Select
                        End If

                    End If

                    If mFinishActive And Direction > 0 Then
                        ' finished
                        Me.DialogResult = DialogResult.OK
                        Me.Close()
                    End If

                ElseIf Direction < 0 Then
                    ' undo
                    If Not mSkippedSteps.Contains(mCurrentStep) Then
                        mWizardCommand.UndoCommand()
                    Else
                        mSkippedSteps.Remove(mCurrentStep)
                    End If
                End If

                mCurrentEntity = Nothing
                ' uctDimension moves its own position by the same direction. Its CanFinish
                ' afterwards decides whether Next reads Finish.
                uctDimension.DoStep(Direction)

                btnNext.Enabled = True
                btnBack.Enabled = True

                If uctDimension.CanFinish Then
                    btnNext.Text = My.Resources.btnFinish
                    mFinishActive = True
                Else
                    btnNext.Text = My.Resources.btnNext
                    mFinishActive = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Gets the chosen dimension 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentDimensionInfo() As DimensionInfo
        Get
            Return uctDimension.CurrentDimensionInfo
        End Get
    End Property

    Public ReadOnly Property CustomDimensionName() As String
        Get
            Return uctDimension.DimensionName
        End Get
    End Property

    Public ReadOnly Property CustomDimensionValue() As String
        Get
            Return uctDimension.Value
        End Get
    End Property



    ''' <summary>
    ''' Sets a selected entity
    ''' </summary>
    ''' <param name="Entity"></param>
    ''' <remarks></remarks>
    Public Sub EntitySelected(ByVal Entity As Object)

        mCurrentEntity = Entity
        ' Picking an entity is enough to allow Next, even without a typed value.
        btnNext.Enabled = True

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        DoStep(-1)
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        DoStep(1)
    End Sub

    Private Sub frmWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' From here on, moves and resizes persist the window settings under FORM_NAME.
        IsLoading = False
    End Sub

    Private Sub frmWizard_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If

    End Sub

    Private Sub frmWizard_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        If Not IsLoading Then
            If mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End If

    End Sub

    Private Sub uctDimensionSet_EnterPressed() Handles uctDimensionSet.EnterPressed
        If btnNext.Enabled Then
            ' Enter acts as Next only when Next is enabled, so the same checks apply as for a
            ' click.
            btnNext_Click(btnNext, Nothing)
        End If
    End Sub

    Private Sub uctDimensionSet_SelectionChanged() Handles uctDimensionSet.SelectionChanged
        btnNext.Enabled = uctDimensionSet.NextEnabled
    End Sub

    Private Sub uctDimension_EnterPressed() Handles uctDimension.EnterPressed
        If btnNext.Enabled Then
            btnNext_Click(btnNext, Nothing)
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' Opens the help page through the shell. Any exception from starting it is caught and
        ' ignored.
        Dim sInfo As ProcessStartInfo = New ProcessStartInfo("http://wiki.example/doku.php?id=testplaninv:start")
        sInfo.UseShellExecute = True
        Try
            Process.Start(sInfo)
        Catch ex As Exception

        End Try

    End Sub
End Class
