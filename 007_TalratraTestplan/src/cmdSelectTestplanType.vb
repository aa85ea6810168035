' Inventor combo box listing the configured test plan types; picking an entry makes that type the
' add-in's active type and gives it a new StyleTracker. The list is built in the constructor and
' rebuilt whenever the type settings raise TestplanTypesChanged.
Imports Inventor
Imports Talratra.Testplan.Common.TestplanTypes

Friend Class cmdSelectTestplanType
    Inherits ComboBoxCommand

    Private mTestplanTypeSettings As Common.TestplanTypes.SettingsHandler
        ''' <summary>
        ''' Maps the combo box's 1-based list index to the type shown at that index.
        ''' </summary>
        Private mTypeIndexHash As New Dictionary(Of Integer, Common.TestplanTypes.TestplanType)
        Private mSelectedType As Common.TestplanTypes.TestplanType

        Public Sub New(ByVal InventorApplication As Inventor.Application, ByVal ClientId As String)
        MyBase.New(InventorApplication)

        CreateComboBoxDefintion(My.Resources.Cmd_SelectTestplanTypes_Name, "TALRATRA:InventorTestplanAutomation:CmdSelectTestplanType",
                                CommandTypesEnum.kShapeEditCmdType, ClientId, My.Resources.Cmd_SelectTestplanTypes_Description,
                                My.Resources.Cmd_SelectTestplanTypes_Description, Nothing, Nothing)

        mTestplanTypeSettings = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("TestplanTypeSettingsHandler")
        ' Changes to the set of test plan types rebuild the combo box list.
        AddHandler mTestplanTypeSettings.TestplanTypesChanged, AddressOf TestplanTypesChanged

        InitTestplanTypes()
    End Sub

    Protected Overrides Sub OnSelect()
        ' On a miss, for example an empty list, TryGetValue sets mSelectedType to Nothing and the
        ' active type is left as it was.
        If mTypeIndexHash.TryGetValue(ComboBoxDefinition.ListIndex, mSelectedType) Then
            TestplanTypeHandler.Instance.ActiveType = mSelectedType
            TestplanTypeHandler.Instance.StyleTracker = New StyleTracker(mSelectedType)
        End If
    End Sub

    Private Sub InitTestplanTypes()
        Dim OldType As TestplanType = mSelectedType
        Dim i As Integer

        'Combo leeren
        i = ComboBoxDefinition.ListCount
        ' Items are removed from the last index down to 1, so each removal leaves the lower
        ' indices unchanged.
        Do While i >= 1
            ComboBoxDefinition.RemoveItem(i)
            i -= 1
        Loop

        mTypeIndexHash.Clear()

        Dim DefaultIndex As Integer = 1 'Default: kein Typ gewählt

        i = 1
        For Each Type As Common.TestplanTypes.TestplanType In mTestplanTypeSettings.TestplanTypes
            ComboBoxDefinition.AddItem(Type.DisplayName, 0)

            mTypeIndexHash.Add(i, Type)

            ' Is compares references, so the earlier choice is kept only if that same object is in
            ' the new list. With types A, B, C and B previously chosen, DefaultIndex becomes 2;
            ' otherwise it stays 1.
            If Type Is OldType Then DefaultIndex = i

            i += 1
        Next

        ' The entry shown is the type the add-in works in, also after the types were read anew.
        ComboBoxDefinition.ListIndex = DefaultIndex
        ' Setting ListIndex in code is followed by an explicit OnSelect, so the active type and
        ' its StyleTracker match the shown entry.
        OnSelect()
    End Sub

    Private Sub TestplanTypesChanged()
        InitTestplanTypes()
    End Sub
End Class
