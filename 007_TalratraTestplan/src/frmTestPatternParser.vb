' Lets a user check how the stored text-pattern definitions handle the text of a chamfer note or
' hole thread note. Init must run first: it records the object type and the note's plain text,
' formatted text, dimension style and application. The search button sorts every definition of
' that type into a matching and a non-matching combo box. Picking a matching definition lists the
' values it parses from the text. Picking a non-matching one lists each condition with its result.
' Window placement is restored when the form is built and saved after Load, and a password unlock
' enables the editor's edit buttons.
Imports Inventor
Imports Talratra.Security
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Standards
Imports Talratra.Testplan.Common.Ini

Public Class frmTestPatternParser

    Private mCurrentType As EnumObjectType
    Private mFormattedText As String
    Private mDimensionStyle As DimensionStyle
    Private mApplication As Inventor.Application
    ''' <summary>
    ''' Starts True so that moves and resizes caused by restoring window settings during
    ''' construction are not saved back; Load clears it.
    ''' </summary>
    Private IsLoading As Boolean = True
    Private mFormSettingsHandler As Common.Forms.SettingsHandler


    ''' <summary>
    ''' Key under which this form's window settings are restored and saved.
    ''' </summary>
    Const FORM_NAME = "Inventor.PatternParser"


    Public Sub New()

        InitializeComponent()

        Icon = My.Resources.logo

        ' The handler can be Nothing, so every later use is guarded.
        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        If (mFormSettingsHandler IsNot Nothing) Then

            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)

        End If

    End Sub

    ''' <summary>
    ''' Search and parsing depend on the fields set here. For any ObjectType other than the two
    ''' handled cases, the fields and the text box keep their previous values.
    ''' </summary>
    Public Sub Init(ByVal InventorObject As Object, ByVal ObjectType As EnumObjectType)

        Me.mCurrentType = ObjectType

        txtDimensionType.Text = ObjectType.ToString()
        uctExportPatternEditor.Init(mCurrentType, False)

        Select Case ObjectType

            Case EnumObjectType.ChamferNote

                ' DirectCast throws InvalidCastException if the object is not of the type that
                ' ObjectType claims.
                Dim objCN As ChamferNote = DirectCast(InventorObject, ChamferNote)

                txtDimensionText.Text = objCN.Text
                mFormattedText = objCN.FormattedChamferNote
                mDimensionStyle = objCN.DimensionStyle
                mApplication = objCN.Application

            Case EnumObjectType.HoleThreadNote

                Dim objHTN As HoleThreadNote = DirectCast(InventorObject, HoleThreadNote)

                ' For hole thread notes the string sits one level deeper, in Text.Text.
                txtDimensionText.Text = objHTN.Text.Text
                mFormattedText = objHTN.FormattedHoleThreadNote
                mDimensionStyle = objHTN.Style
                mApplication = objHTN.Application

        End Select

    End Sub

    Private Sub btnSearchPattern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearchPattern.Click

        Dim NotMatchingItems As New List(Of PatternDefinitionInfo)
        Dim MatchingItems As New List(Of PatternDefinitionInfo)
        Dim CurrentItemInfo As PatternDefinitionInfo

        Dim PatternDefinitionList As New List(Of PatternDefinitionInfo)
        PatternDefinitionList = PatternSettingsHandler.GetHandler.PatternDefinitionList


        ' Only definitions of the type passed to Init are tested, and each one lands in exactly
        ' one list. The test uses the text box's current content, so edited text can be re-checked
        ' by searching again.
        For Each CurrentItemInfo In PatternDefinitionList.Where(Function(d) d.ObjectType = Me.mCurrentType)

            If CurrentItemInfo.IsMatching(txtDimensionText.Text) Then

                MatchingItems.Add(CurrentItemInfo)

            Else

                NotMatchingItems.Add(CurrentItemInfo)

            End If

        Next

        cmbMatchingPatterns.Items.Clear()
        cmbMatchingPatterns.Items.AddRange(MatchingItems.ToArray)
        If cmbMatchingPatterns.Items.Count > 0 Then
            ' Selecting the first item raises SelectedIndexChanged, which fills the parsed-values
            ' list without a click.
            cmbMatchingPatterns.SelectedIndex = 0
        End If

        cmbNotMatchingPattern.Items.Clear()
        cmbNotMatchingPattern.Items.AddRange(NotMatchingItems.ToArray)

        If cmbNotMatchingPattern.Items.Count > 0 Then
            cmbNotMatchingPattern.SelectedIndex = 0
        End If

        ' Only the matching count is shown, e.g. three hits give "Matching Patterns (3)".
        lblMatchingPatterns.Text = "Matching Patterns (" & MatchingItems.Count & ")"

    End Sub

    Private Sub cmbNotMatchingPattern_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbNotMatchingPattern.SelectedIndexChanged

        lvConditionResult.Items.Clear()

        If cmbNotMatchingPattern.Items.Count > 0 Then

            Dim currentPatternInfo As PatternDefinitionInfo = DirectCast(cmbNotMatchingPattern.SelectedItem, PatternDefinitionInfo)

            ' Adds one row per condition with its IsValid result for the current text, showing
            ' which conditions kept this pattern from matching.
            lvConditionResult.Items.AddRange((From c In currentPatternInfo.Conditions
                                              Select New ConditionResultItem(c, c.IsValid(txtDimensionText.Text))).ToArray)
        End If

    End Sub

    Private Sub cmbMatchingPatterns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbMatchingPatterns.SelectedIndexChanged

        lvValues.Items.Clear()

        If cmbMatchingPatterns.SelectedItem IsNot Nothing Then

            Dim currentPatternInfo As PatternDefinitionInfo = DirectCast(cmbMatchingPatterns.SelectedItem, PatternDefinitionInfo)

            ' Parse gets the formatted text, style and application captured in Init, as well as
            ' the plain text.
            lvValues.Items.AddRange((From v In currentPatternInfo.Parse(txtDimensionText.Text, mFormattedText, mDimensionStyle, mApplication)
                                     Select New ParseResultValueItem(v)).ToArray)


        End If


    End Sub

    Private Sub frmTestPatternParser_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    Private Sub frmTestPatternParser_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged

        ' Changes made before Load finishes are ignored, so restoring settings does not
        ' immediately overwrite them.
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    Private Sub frmTestPatternParser_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged

        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    Private Sub btnUnlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUnlock.Click

        ' The handler lets the dialog route password-change requests to ChangePassword; the Using
        ' block disposes the dialog afterwards.
        Using PasswordForm As New Common.frmUnlock(mFormSettingsHandler)

            AddHandler PasswordForm.RequestPasswordChange, AddressOf ChangePassword

            If PasswordForm.ShowDialog() = DialogResult.OK Then
                Dim HashPassword As String = SettingsHandler.GetHandler.OptionsPassword
                If Not Talratra.Security.PasswordHash.ValidatePassword(PasswordForm.Password, HashPassword) Then
                    MessageBox.Show(My.Resources.Msg_ErrorUnlock, My.Resources.Msg_TitleError, _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' A wrong password relocks the edit buttons, withdrawing any earlier unlock.
                    ' Cancelling the dialog leaves them as they were.
                    uctExportPatternEditor.UnlockEditButtons(False)
                    Return
                End If

                uctExportPatternEditor.UnlockEditButtons(True)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Reports success through ByRef Valid. The stored hash is replaced only if the old password
    ''' validates against it, and only a hash of the new password is stored.
    ''' </summary>
    Private Sub ChangePassword(ByVal OldPassword As String, ByVal NewPassword As String, ByRef Valid As Boolean)

        Dim IsValid As Boolean = False

        Dim HashPassword As String = SettingsHandler.GetHandler.OptionsPassword
        ' verify if old password is valid
        IsValid = PasswordHash.ValidatePassword(OldPassword, HashPassword)

        If (IsValid) Then
            'set new password (hashed)
            SettingsHandler.GetHandler.OptionsPassword = PasswordHash.CreateHash(NewPassword)
        End If

        Valid = IsValid

    End Sub

End Class
