''' <summary>
''' Button command that opens the options dialog directly on the test plan types page, by calling
''' the cmdOptions instance handed to the constructor.
''' </summary>
Friend Class cmdEditTestplanTypes
    Inherits Command

    Private mOptionsCommand As cmdOptions

    Sub New(ByVal OptionsCommand As cmdOptions)
        mOptionsCommand = OptionsCommand
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        mOptionsCommand.ShowTestplanTypesOptions()
    End Sub

End Class
