Imports Talratra.Testplan.Common.TestplanTypes

Namespace Talratra.Testplan.Common
    ''' <summary>
    ''' Options page of the test plan types: key, name, layer and stamp look of each type. Edits go
    ''' straight into the types and are written when the page is left or the dialog closed.
    ''' Changes need the unlocked (admin) mode.
    ''' </summary>
    Public Class uctOptionsTestplanTypes
        Inherits UserControl
        Implements IOptionsControl

        Public Event SettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.SettingsChanged

        ''' <summary>
        ''' Found by name in Init; its TestplanTypes list is the one the page edits.
        ''' </summary>
        Private mTestplanTypeSettings As TestplanTypes.SettingsHandler
        ''' <summary>
        ''' True while ShowType fills the controls, so Field_Changed does not copy half-loaded
        ''' values: setting txtKey alone would otherwise write the previous type's name, layer and
        ''' stamp values into the newly selected type.
        ''' </summary>
        Private mLoading As Boolean
        Private ReadOnly lstTypes As New ListBox With {.Dock = DockStyle.Left, .Width = 160, .IntegralHeight = False}
        Private ReadOnly tlp As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
        ''' <summary>
        ''' Keys are limited to three characters.
        ''' </summary>
        Private ReadOnly txtKey As New TextBox With {.MaxLength = 3}
        Private ReadOnly txtName As New TextBox
        ''' <summary>
        ''' An editable combo box, so a layer name not in the offered list can be typed.
        ''' </summary>
        Private ReadOnly cmbLayer As New ComboBox
        Private ReadOnly btnColor As New Button With {.Text = "...", .AutoSize = True}
        ''' <summary>
        ''' NumericUpDown keeps its default range of 0 to 100 here, so ShowType expects radius, font
        ''' size and line distance within it; the offsets below reach down to -100.
        ''' </summary>
        Private ReadOnly numRadius As New NumericUpDown With {.DecimalPlaces = 3, .Increment = 0.01D}
        Private ReadOnly numFontSize As New NumericUpDown With {.DecimalPlaces = 3, .Increment = 0.01D}
        Private ReadOnly numOffsetX As New NumericUpDown With {.DecimalPlaces = 3, .Increment = 0.01D, .Minimum = -100}
        Private ReadOnly numOffsetY As New NumericUpDown With {.DecimalPlaces = 3, .Increment = 0.01D, .Minimum = -100}
        Private ReadOnly numLineDistance As New NumericUpDown With {.DecimalPlaces = 3, .Increment = 0.01D}
        Private ReadOnly chkCreateArrow As New CheckBox With {.AutoSize = True}
        Private ReadOnly chkFillArrow As New CheckBox With {.AutoSize = True}
        Private ReadOnly btnNew As New Button With {.Text = "New", .AutoSize = True}
        Private ReadOnly btnDelete As New Button With {.Text = "Delete", .AutoSize = True}

        Public Sub New()
            tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 130))
            tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            ' Each entry becomes a label in column 0 and its editor in column 1; TextChanged is
            ' hooked for every editor, which covers typed text and numeric changes.
            For Each entry In {Tuple.Create("Key", CType(txtKey, Control)), Tuple.Create("Name", CType(txtName, Control)), Tuple.Create("Layer", CType(cmbLayer, Control)),
                               Tuple.Create("Color", CType(btnColor, Control)), Tuple.Create("Radius", CType(numRadius, Control)), Tuple.Create("Font size", CType(numFontSize, Control)),
                               Tuple.Create("Offset X", CType(numOffsetX, Control)), Tuple.Create("Offset Y", CType(numOffsetY, Control)),
                               Tuple.Create("Arrow", CType(chkCreateArrow, Control)), Tuple.Create("Filled arrow", CType(chkFillArrow, Control)),
                               Tuple.Create("Line distance", CType(numLineDistance, Control))}
                Dim row = tlp.RowCount
                tlp.RowCount += 1
                tlp.RowStyles.Add(New RowStyle(SizeType.AutoSize))
                tlp.Controls.Add(New Label With {.Text = entry.Item1, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, row)
                tlp.Controls.Add(entry.Item2, 1, row)
                AddHandler entry.Item2.TextChanged, AddressOf Field_Changed
            Next
            ' The last row takes the spare height, so the rows above keep their labels beside their fields.
            tlp.RowCount += 1
            tlp.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            ' Ticking a check box does not change its text, so check boxes also need
            ' CheckedChanged.
            For Each c In {chkCreateArrow, chkFillArrow}
                AddHandler c.CheckedChanged, AddressOf Field_Changed
            Next
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
            buttons.Controls.AddRange({btnNew, btnDelete})
            ' tlp is added first, so the list on the left and the button bar at the bottom are
            ' docked before it fills what remains.
            Controls.Add(tlp)
            Controls.Add(lstTypes)
            Controls.Add(buttons)
            AddHandler lstTypes.SelectedIndexChanged, Sub() ShowType()
            AddHandler btnColor.Click, AddressOf Color_Click
            AddHandler btnNew.Click, AddressOf New_Click
            AddHandler btnDelete.Click, AddressOf Delete_Click
            ' The page starts locked until the host switches admin mode on.
            ChangeAdminMode(False)
        End Sub

        Public ReadOnly Property DisplayName As String Implements IOptionsControl.DisplayName
            Get
                Return My.Resources.Options_Section_TestplanTypes
            End Get
        End Property

        Public ReadOnly Property RestartRequired As Boolean Implements IOptionsControl.RestartRequired
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property SaveOnChange As Boolean Implements IOptionsControl.SaveOnChange
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The layer names offered; the first one stands for "no layer".
        ''' </summary>
        Public Sub InitLayers(LayerNames As List(Of String))
            cmbLayer.Items.Clear()
            cmbLayer.Items.AddRange(LayerNames.ToArray())
        End Sub

        Public Sub Init(SettingsHandler As ISettingsHandler) Implements IOptionsControl.Init
            ' The cast assumes the handler registered under that name is a
            ' TestplanTypes.SettingsHandler.
            mTestplanTypeSettings = DirectCast(SettingsHandler.GetCustomSettingsHandlerByName(TestplanTypes.SettingsHandler.SETTINGSHANDLER_NAME), TestplanTypes.SettingsHandler)
            ShowTypes()
        End Sub

        Private Sub ShowTypes()
            lstTypes.Items.Clear()
            ' The list box holds the handler's own TestplanType objects, so edits made through the
            ' page change the stored types directly.
            lstTypes.Items.AddRange(mTestplanTypeSettings.TestplanTypes.ToArray())
            ' Selecting the first entry raises SelectedIndexChanged, which shows that type.
            If lstTypes.Items.Count > 0 Then lstTypes.SelectedIndex = 0
        End Sub

        Private ReadOnly Property SelectedType As TestplanType
            Get
                Return TryCast(lstTypes.SelectedItem, TestplanType)
            End Get
        End Property

        Private Sub ShowType()
            Dim type = SelectedType
            If type Is Nothing Then Return
            mLoading = True
            txtKey.Text = type.Key
            txtName.Text = type.DisplayName
            ' Setting Text shows the layer even when it is not one of the offered names.
            cmbLayer.Text = type.Layer
            btnColor.BackColor = type.StampDefinition.Color
            ' Stamp values are converted to Decimal and must lie within the box's range.
            numRadius.Value = CDec(type.StampDefinition.Radius)
            numFontSize.Value = CDec(type.StampDefinition.FontSize)
            numOffsetX.Value = CDec(type.StampDefinition.OffsetX)
            numOffsetY.Value = CDec(type.StampDefinition.OffsetY)
            numLineDistance.Value = CDec(type.StampDefinition.LineDistance)
            chkCreateArrow.Checked = type.StampDefinition.CreateArrow
            chkFillArrow.Checked = type.StampDefinition.FillArrow
            mLoading = False
        End Sub

        Private Sub Field_Changed(sender As Object, e As EventArgs)
            Dim type = SelectedType
            If mLoading OrElse type Is Nothing Then Return
            ' Every change copies all fields back, so one edit rewrites the whole type from the
            ' controls; the color is left out because Color_Click writes it.
            type.Key = txtKey.Text
            type.DisplayName = txtName.Text
            type.Layer = cmbLayer.Text
            type.StampDefinition.Radius = numRadius.Value
            type.StampDefinition.FontSize = numFontSize.Value
            type.StampDefinition.OffsetX = numOffsetX.Value
            type.StampDefinition.OffsetY = numOffsetY.Value
            type.StampDefinition.LineDistance = numLineDistance.Value
            type.StampDefinition.CreateArrow = chkCreateArrow.Checked
            type.StampDefinition.FillArrow = chkFillArrow.Checked
        End Sub

        Private Sub Color_Click(sender As Object, e As EventArgs)
            Using dialog As New ColorDialog With {.Color = btnColor.BackColor}
                ' Cancelling, or having no type selected, leaves both the type and the button
                ' unchanged.
                If dialog.ShowDialog(Me) = DialogResult.OK AndAlso SelectedType IsNot Nothing Then
                    SelectedType.StampDefinition.Color = dialog.Color
                    btnColor.BackColor = dialog.Color
                End If
            End Using
        End Sub

        ''' <summary>
        ''' A new type takes the next free key and the stamp look of the selected type.
        ''' </summary>
        Private Sub New_Click(sender As Object, e As EventArgs)
            Dim key = mTestplanTypeSettings.GetNextTestplanTypeKey()
            ' The key doubles as display name; with nothing selected the layer is empty and the
            ' stamp keeps its default.
            Dim type As New TestplanType With {.Key = key, .DisplayName = key, .Layer = If(SelectedType Is Nothing, "", SelectedType.Layer)}
            ' Cloned so later edits to the new type's stamp don't change the selected type's.
            If SelectedType IsNot Nothing Then type.StampDefinition = SelectedType.StampDefinition.Clone()
            ' The type goes into the handler's list and the list box separately, because ShowTypes
            ' is not rerun here.
            mTestplanTypeSettings.TestplanTypes.Add(type)
            lstTypes.Items.Add(type)
            ' Selecting it runs ShowType, so the editors show the new type at once.
            lstTypes.SelectedItem = type
        End Sub

        ''' <summary>
        ''' The last type can't be deleted.
        ''' </summary>
        Private Sub Delete_Click(sender As Object, e As EventArgs)
            Dim type = SelectedType
            ' With fewer than two types the click does nothing, so the page never deletes the last
            ' type.
            If type Is Nothing OrElse mTestplanTypeSettings.TestplanTypes.Count < 2 Then Return
            If MessageBox.Show(My.Resources.Msg_ConfirmDeleteTestplanType, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
            mTestplanTypeSettings.TestplanTypes.Remove(type)
            ' Rebuilding the list selects the first remaining type.
            ShowTypes()
        End Sub

        Public Sub ChangeAdminMode(Enabled As Boolean) Implements IOptionsControl.ChangeAdminMode
            ' Disabling the table locks all editors; the list stays enabled so types can still be
            ' browsed.
            tlp.Enabled = Enabled
            btnNew.Enabled = Enabled
            btnDelete.Enabled = Enabled
        End Sub

        Public Sub Save() Implements IOptionsControl.Save
            ' Writes every type to the settings file and raises TestplanTypesChanged.
            mTestplanTypeSettings.Save()
        End Sub

        Public Sub NotifySettingsChanged(source As EnumOptionChangedSource) Implements IOptionsControl.NotifySettingsChanged
        End Sub

        Public Sub OnDisplayed() Implements IOptionsControl.OnDisplayed
        End Sub
    End Class
End Namespace
