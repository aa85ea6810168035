' Defines an Inventor command that shows the current project's parameters in a dialog and saves
' the project when the dialog closes with OK. While the dialog is open, its RefreshParameter event
' is routed to RefreshParameter, which asks the user to confirm before handing the parameter list
' to the project handler for updating.
Imports System.Windows.Forms
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Project

Class cmdProjectParameter
    Inherits Command
    Private mApplication As AddInApplication
    Private mFormSettingsHandler As Common.Forms.SettingsHandler

    Public Sub New(addInApplication As AddInApplication, CLSID As String)
        mApplication = addInApplication


        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")

        CreateButton(mApplication.InventorApplication,
                     False,
                     My.Resources.Cmd_ProjectParameter,
                     "TALRATRA:InventorTestplanAutomation:CmdProjectParameter",
                     Inventor.CommandTypesEnum.kShapeEditCmdType,
                     CLSID,
                     My.Resources.Cmd_ProjectParameter_Description,
                     My.Resources.Cmd_ProjectParameter_Description,
                     My.Resources.ProjectParameter_16,
                     My.Resources.ProjectParameter_32,
                     Inventor.ButtonDisplayEnum.kDisplayTextInLearningMode)
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        Dim testplanProject As Common.Project.Project = mApplication.ProjectHandler.GetProject
        ' Using disposes the form once the dialog closes; Cancel skips SaveProject, but an update
        ' confirmed through the refresh event has already reached the project handler.
        Using frm As New frmProjectParameter(True, mFormSettingsHandler)
            AddHandler frm.RefreshParameter, AddressOf RefreshParameter
            frm.Init(testplanProject.ProjectParameters)
            If frm.ShowDialog = DialogResult.OK Then
                mApplication.ProjectHandler.SaveProject(testplanProject)
            End If
        End Using
    End Sub

    Private Function RefreshParameter(parameterList As List(Of ProjectParameter)) As frmProjectParameter.RefreshParameterEventHandler
        ' Answering No leaves the parameters as they are; only Yes calls UpdateProjectParameter.
        If MessageBox.Show(My.Resources.Msg_RefreshProjectParameter, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            mApplication.ProjectHandler.UpdateProjectParameter(parameterList)
        End If
    End Function
End Class
