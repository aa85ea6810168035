' Maintenance button. It shows a maintenance dialog and runs the one action the user picked there.
' The actions are: clear the attribute sets of the selected objects, open a debug window, open a
' pattern tester for hole/thread or chamfer notes, or run a file upgrade through UpgradeHandler.
' All of them except the upgrade read the active document's SelectSet, so they work on what is
' selected in Inventor.
Imports Inventor
Imports System
Imports System.Collections.Generic
Imports System.Linq.Enumerable
Imports System.Collections
Imports Talratra.Testplan.Common.TestplanTypes

Friend Class cmdMaintenance
    Inherits Command
    Dim mAddInApplication As AddInApplication
    Dim mStampHandler As StampHandler

    Sub New(ByVal AddInApplication As AddInApplication, ByVal StampHandler As StampHandler, ByVal AddInCLSID As String)
        MyBase.New()

        mAddInApplication = AddInApplication
        ' cd must be set before CreateButton, because the button definition is created from it.
        MyBase.cd = mAddInApplication.InventorApplication
        mStampHandler = StampHandler

        CreateButton(MyBase.cd, False, My.Resources.Cmd_Maintenance_Name,
                            "TALRATRA:InventorTestplanAutomation:CmdDebug", CommandTypesEnum.kShapeEditCmdType, AddInCLSID,
                            My.Resources.Cmd_Maintenance_Description, My.Resources.Cmd_Maintenance_Description, My.Resources.maintenance_16, My.Resources.maintenance_16,
                            CType(43011, ButtonDisplayEnum))

    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        Dim Form = New frmMaintenance
        ' The dialog is told whether the project handler reports that the document needs an
        ' update. Nothing runs unless the dialog returns OK, and a MaintenanceAction value not
        ' listed below also does nothing.
        Form.Init(mAddInApplication.ProjectHandler.DocumentRequiresUpdate)

        If Form.ShowDialog = DialogResult.OK Then
            Select Case Form.MaintenanceAction
                Case EnumMaintenanceAction.ResetElement
                    ResetElement()
                Case EnumMaintenanceAction.ShowDebugWindow
                    ShowDebugWindow()
                Case EnumMaintenanceAction.ShowPatternTestWindow
                    ShowPatternTester()
                Case EnumMaintenanceAction.UpgradeFile
                    UpgradeFile()
            End Select
        End If
    End Sub

    Private Sub UpgradeFile()
        Dim Upgrade = New UpgradeHandler(mAddInApplication)
        Upgrade.RunUpgrade()
    End Sub

    Private Sub ShowPatternTester()
        Dim oSelectSet As SelectSet
        Dim oObj As Object
        Dim oObjType As EnumObjectType = EnumObjectType.Free
        oSelectSet = cd.ActiveDocument.SelectSet

        If oSelectSet.Count > 0 Then
            ' Only the first selected item is examined; SelectSet indexing starts at 1.
            oObj = oSelectSet(1)
            If TypeOf (oObj) Is Inventor.HoleThreadNote Then
                oObjType = EnumObjectType.HoleThreadNote
            End If
            If TypeOf (oObj) Is Inventor.ChamferNote Then
                oObjType = EnumObjectType.ChamferNote
            End If

            ' Any other selected object type leaves oObjType at Free, so no dialog opens.
            If oObjType <> EnumObjectType.Free Then
                Dim Dialog = New frmTestPatternParser
                Dialog.Init(oObj, oObjType)
                Dialog.ShowDialog()
            End If
        End If
    End Sub

    Private Sub ShowDebugWindow()
        Dim oSelectSet As SelectSet
        Dim oObj As Object

        oSelectSet = cd.ActiveDocument.SelectSet
        If oSelectSet.Count > 0 Then
            oObj = oSelectSet(1)
        End If

        ' With an empty selection oObj is still Nothing, and the debug dialog is initialised with
        ' Nothing.
        Dim Dialog As New frmDebug
        Dialog.Init(cd, mStampHandler, oObj)
        Dialog.ShowDialog()
    End Sub

    Private Sub ResetElement()
        Dim oSelectSet As SelectSet
        Dim oObj As Object
        Dim Objs As New List(Of Object)

        oSelectSet = cd.ActiveDocument.SelectSet
        If oSelectSet.Count > 0 Then
            ' The selection is copied into a list first, so the loop runs over a fixed snapshot
            ' rather than the live SelectSet.
            Objs.AddRange(DirectCast(oSelectSet, System.Collections.IEnumerable).Cast(Of Object)())
            For i As Integer = 0 To Objs.Count - 1
                oObj = Objs(i)
                If oObj Is Nothing Then
                    'NOP
                ElseIf TypeOf (oObj) Is SketchedSymbol AndAlso DirectCast(oObj, SketchedSymbol).Name.StartsWith("VDA_Stamp_") Then
                    'Standardstempel niemals löschen
                Else
                    ' Every other selected object loses its attribute set. The prefix test above
                    ' is case-sensitive, unlike the upper-cased comparisons in the refresh
                    ' commands.
                    AttributeHelper.DeleteAttributeSet(oObj)
                End If
            Next
        End If
    End Sub

End Class
