Imports Inventor
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Stamps
''' <summary>
''' Command handler for copying stamps from model to drawing.
''' </summary>
Namespace Talratra.Testplan
    ''' <summary>
    ''' Lets the user pick a reference symbol and copies its stamps into the drawing. Unlike most
    ''' commands, it builds its own button in ButtonDefinition rather than having CreateButton
    ''' called from outside.
    ''' </summary>
    Public Class cmdCopyToTestplan
        Inherits CommandHandler
        ''' <summary>
        ''' StampHandler instance.
        ''' </summary>
        Private mStampHandler As IStampHandler

        Private mAddInApplication As IAddInApplication
        ''' <summary>
        ''' Add-In ClassId.
        ''' </summary>
        Private mAddInCLSIDString As String

        Public Sub New(stampHandler As IStampHandler, addInApplication As IAddInApplication, addInClsId As String)
            mStampHandler = stampHandler
            mAddInApplication = addInApplication
            mAddInCLSIDString = addInClsId
        End Sub

        ''' <summary>
        ''' Create the button.
        ''' </summary>
        Protected Overrides ReadOnly Property ButtonDefinition As ButtonDefinition
            Get
                ' The button is created on first access and the cached definition is returned
                ' afterwards. UpdateButtonState and the ribbon setup both read this property, so
                ' the first of them triggers creation.
                If m_CmdDef Is Nothing Then
                    ' This button is registered as a shape-edit command, like the other
                    ' commands.
                    m_CmdDef = CreateButton(m_InvApp, False, My.Resources.Cmd_CopyToTestplan_Name,
                        "TALRATRA:InventorTestplanAutomation:CmdCopyToTestplan", CommandTypesEnum.kShapeEditCmdType,
                        mAddInCLSIDString, My.Resources.Cmd_CopyToTestplan_Description,
                        My.Resources.Cmd_CopyToTestplan_Description, My.Resources.VDA_Copy,
                        My.Resources.VDA_Copy, ButtonDisplayEnum.kDisplayTextInLearningMode)
                End If

                Return m_CmdDef
            End Get
        End Property

#Region " Handle Execute "

        ''' <summary>
        ''' Copy stamps from the selected reference symbol.
        ''' </summary>
        Protected Overrides Sub HandleCommand(context As NameValueMap)

            ' The dialog is disposed when the Using block ends, so its selection is read inside
            ' the block. Cancelling leaves the drawing unchanged.
            Using form = New FormSelectStampReference(mAddInApplication)
                If form.ShowDialog() = DialogResult.OK Then
                    ' The background-sheet choice is passed on exactly as it was set in the
                    ' dialog.
                    mStampHandler.CreateIndependentStampsFromReference(form.SelectedSketchedSymbol,
                                                                       form.CreateInBackgroundSheet)
                End If
            End Using

        End Sub


        ''' <summary>
        ''' Display text for this command.
        ''' </summary>
        Public Overrides ReadOnly Property GetStatusText As String
            Get
                Return My.Resources.Cmd_CopyToTestplan_Name
            End Get
        End Property

#End Region
    End Class
End Namespace
