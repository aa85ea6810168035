''' <summary>
''' Steps the user through the dimensions of one dimension set, one at a time, showing each
''' dimension's name and an optional value box. Init must run first: it sorts the set's dimension
''' list in place and puts the cursor before the first entry, so nothing is shown until the host
''' calls DoStep(1). After each step the host reads CurrentDimensionInfo, DimensionName and Value,
''' and checks CanFinish to see whether the last dimension has been reached. Enter in either text
''' box raises EnterPressed.
''' </summary>
Public Class uctWizardDimension
  ''' <summary>
  ''' -1 means "before the first dimension"; only DoStep moves it onto a real entry.
  ''' </summary>
  Private mCurrentIndex As Long = -1
  Private mMaxIndex As Long
  Private mDimensionSet As DimensionSetInfo
  Private mLanguage As WizardLanguageInfo
  Private mCurrentDimensionInfo As DimensionInfo
  Public Event EnterPressed()

  Public Sub Init(ByVal DimensionSet As DimensionSetInfo, ByVal Language As WizardLanguageInfo)
    mDimensionSet = DimensionSet
    mLanguage = Language

    mDimensionSet.Dimensions.Sort(New DimensionInfoSorter())
    mCurrentIndex = -1
    mMaxIndex = mDimensionSet.Dimensions.Count - 1
  End Sub

  Private Sub DisplayDimension()
    ' Stepping past the last dimension returns early and leaves the previous dimension and box
    ' contents on screen.
    If mCurrentIndex >= mDimensionSet.Dimensions.Count Then
      Exit Sub
    End If
    mCurrentDimensionInfo = mDimensionSet.Dimensions(CInt(mCurrentIndex))
    txtDimension.Text = mCurrentDimensionInfo.GetName(mLanguage.LanguageCode)
    txtDimension.BackColor = Color.White
    txtValue.Text = ""

    ' Only an editable name can be changed, and DimensionName returns whatever the box holds,
    ' edits included.
    If mCurrentDimensionInfo.ChangeText Then
      txtDimension.ReadOnly = False
      txtDimension.BorderStyle = BorderStyle.Fixed3D
    Else
      txtDimension.ReadOnly = True
      txtDimension.BorderStyle = BorderStyle.None
    End If

    ' Free dimensions get the value box; focus goes to the name when it is editable, otherwise to
    ' the value.
    If mCurrentDimensionInfo.Free Then
      lblName.Visible = True
      lblValue.Visible = True
      txtValue.Visible = True

      If mCurrentDimensionInfo.ChangeText Then
        txtDimension.Focus()
      Else
        txtValue.Focus()
      End If
    Else
      ' A dimension that is not free hides and clears the value box, so Value returns an empty
      ' string.
      lblName.Visible = False
      lblValue.Visible = False
      txtValue.Visible = False
      txtValue.Text = ""
    End If
  End Sub

  Public Sub DoStep(ByVal Direction As Integer)
    mCurrentIndex += Direction
    DisplayDimension()
  End Sub

  Public ReadOnly Property CanFinish() As Boolean
    Get
      ' With 3 dimensions, index 2 gives 2 + 1 = 3, so finishing is allowed only on the last
      ' entry.
      Return (mCurrentIndex + 1 = mDimensionSet.Dimensions.Count)
    End Get
  End Property

  Public ReadOnly Property CurrentDimensionInfo() As DimensionInfo
    Get
      Return mCurrentDimensionInfo
    End Get
  End Property

  Public ReadOnly Property DimensionName() As String
    Get
      Return txtDimension.Text
    End Get
  End Property

  Public ReadOnly Property Value() As String
    Get
      Return txtValue.Text
    End Get
  End Property

  Private Sub txtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValue.KeyDown
    ' Tab moves focus to the name box.
    If e.KeyCode = Keys.Tab Then
      txtDimension.Focus()
    Else
      If e.KeyCode = Keys.Enter Then
        RaiseEvent EnterPressed()
      End If
    End If
  End Sub

  Private Sub txtDimension_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDimension.KeyDown
    If e.KeyCode = Keys.Tab Then
      txtValue.Focus()
    Else
      If e.KeyCode = Keys.Enter Then
        RaiseEvent EnterPressed()
      End If
    End If
  End Sub

End Class
