Imports Inventor
Imports Norverio.Common.LicenseManager

''' <summary>
''' Shows the info dialog modally, initialised with the license manager given at construction.
''' </summary>
Friend Class cmdInfo
    Inherits Command
    Private mStampHandler As StampHandler
        Dim mLicenseManager As Norverio.Common.LicenseManager

        ''' <summary>
        ''' Stores both arguments; the license manager is passed on to the form each time the
        ''' command runs.
        ''' </summary>
        Sub New(ByVal StampHandler As StampHandler, ByVal LicenseManager As Norverio.Common.LicenseManager)
        MyBase.New()

        mStampHandler = StampHandler
            mLicenseManager = LicenseManager
    End Sub

    ''' <summary>
    ''' The button's context map is ignored, so a click follows the same path as calling
    ''' ExecuteCommand directly.
    ''' </summary>
    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

        Public Overrides Sub ExecuteCommand()
            ' A new form is built on each run, and Init is called before ShowDialog, which blocks
            ' until the dialog closes.
            Dim Form = New frmInfo
            Form.Init(mLicenseManager)
            Form.ShowDialog()
        End Sub

    End Class
