' Decides whether the product may run by asking a license handler whether it is connected,
' checking the licence and, when no license file exists, requesting a trial. It then records the
' outcome as a licence state and either shows dialogs or returns a result object. A LicenseManager
' is built around one Settings object, and Init must run before the checks, Close or
' ReturnLicence, because they all use the handler that Init creates. CheckLicense is interactive
' and can loop to retry with new server details, while CheckLicenseSilent makes the same decision
' without any window. Log events from the handler are passed on as the manager's own events.
Imports Norverio.LicenseService.Interfaces


Namespace Norverio.Common

    Public Class LicenseManager

        Public Event LogErrorMessage(ByVal Message As String)
        Public Event LogDebugMessage(ByVal Message As String)
        ''' <summary>
        ''' Raised in pairs around each branch of CheckLicense that may open a modal window, so a
        ''' host can suspend its own UI meanwhile. They fire even when a granted trial ends up
        ''' showing nothing.
        ''' </summary>
        Public Event BeforeWindowDisplay()
        Public Event AfterWindowDisplay()

        ''' <summary>
        ''' WithEvents makes the Handles clauses below forward this handler's log events. When
        ''' CheckLicense swaps in a new handler, the handlers are rewired to the new instance
        ''' automatically.
        ''' </summary>
        Private WithEvents mLicenseHandler As LicenseHandler
        ''' <summary>
        ''' The caller's own instance; CheckLicense and ShowErrorMessage write server, port, timeout
        ''' and license file back into it, so those edits are visible to the caller afterwards.
        ''' </summary>
        Private mSettings As Settings
        ''' <summary>
        ''' Kept across calls; CheckLicense fills MachineID and State, while CheckLicenseSilent only
        ''' fills MachineID and the MaintenanceExpired state.
        ''' </summary>
        Private mLicenseData As New LicenseData()

        Public Sub New(ByVal Settings As Settings)
            mSettings = Settings
        End Sub

        ''' <summary>
        ''' Until this runs, mLicenseHandler is Nothing and any check, Close or ReturnLicence throws
        ''' a NullReferenceException.
        ''' </summary>
        Public Sub Init()
            mLicenseHandler = New LicenseHandler(mSettings)
            mLicenseHandler.Init()
        End Sub

        Public ReadOnly Property LicenseData() As LicenseData
            Get
                Return mLicenseData
            End Get
        End Property

        ''' <summary>
        ''' Returns True only for a valid licence or a granted trial, that is GetTrialLicense
        ''' returning 1. Any other outcome returns False, and a trial result other than -1 or 1
        ''' returns False without any message. The loop repeats only after the connection dialog is
        ''' confirmed with OK, using a rebuilt handler.
        ''' </summary>
        Public Function CheckLicense() As Boolean
            RaiseEvent LogDebugMessage("LicenseManager.CheckLicense [START]")

            Dim lReturnValue As Boolean = False
            Dim lErrorMessage As String = ""
            Dim lRepeat As Boolean

            Do
                lRepeat = False

                If mLicenseHandler.Connected Then
                    ' Recorded on every connected pass, before the licence outcome is known.
                    mLicenseData.MachineID = mLicenseHandler.GetMachineID()
                    If Not mLicenseHandler.CheckLicence(mSettings.ProductCode, mSettings.ClientMachine) Then
                        RaiseEvent BeforeWindowDisplay()

                        Dim lRetValue As Integer
                        ' A trial is requested only for a missing license file when settings allow
                        ' it. For example, MaximumSeatsUsed with TryToGetTrial True still goes to
                        ' the else branch.
                        If mLicenseHandler.ErrorCode = EnumErrorCode.NoLicenseFileFound AndAlso mSettings.TryToGetTrial Then
                            lRetValue = mLicenseHandler.GetTrialLicense(mSettings.ProductCode, False)
                            Select Case lRetValue
                                Case -1
                                    RaiseEvent LogErrorMessage("LicenseManager.CheckLicense [ErrorMessage:" & mLicenseHandler.ErrorMessage & "]")
                                    ' The placeholder becomes "server:port", so ServerName "lic01"
                                    ' with Port 5000 gives "lic01:5000". In local mode a different
                                    ' resource replaces this text, so the substitution is
                                    ' discarded there.
                                    lErrorMessage = My.Resources.MsgErrorInvalidLicence.Replace("{SERVERANDPORTNAME}", mSettings.ServerName & ":" & Trim(mSettings.Port))
                                    If mSettings.LocalMode Then
                                        lErrorMessage = My.Resources.MsgErrorLocalInvalidLicence
                                    End If
                                    ' Runs after the local-mode swap, so both texts get the
                                    ' handler's error, the trial error and a line break for each
                                    ' literal {\n} token.
                                    lErrorMessage = lErrorMessage.Replace("{ERROR}", mLicenseHandler.ErrorMessage).Replace("{ERRORTRIAL}", mLicenseHandler.TrialErrorMessage).Replace("{\n}", Environment.NewLine)
                                    ShowErrorMessage(lErrorMessage)
                                Case 1
                                    mLicenseData.State = EnumLicenseState.TrialLicense
                                    lReturnValue = True
                            End Select
                        Else
                            RaiseEvent LogErrorMessage("LicenseManager.CheckLicense [ErrorMessage:" & mLicenseHandler.ErrorMessage & "]")
                            lErrorMessage = My.Resources.MsgErrorInvalidLicence2.Replace("{SERVERANDPORTNAME}", mSettings.ServerName & ":" & Trim(mSettings.Port))
                            If mSettings.LocalMode Then
                                lErrorMessage = My.Resources.MsgErrorLocalInvalidLicence2
                            End If
                            lErrorMessage = lErrorMessage.Replace("{ERROR}", mLicenseHandler.ErrorMessage).Replace("{\n}", Environment.NewLine)
                            ShowErrorMessage(lErrorMessage)

                            ' Only this error code changes the stored state; other failures leave
                            ' State as the previous check set it.
                            If mLicenseHandler.ErrorCode = EnumErrorCode.MaintenanceExpired Then
                                mLicenseData.State = EnumLicenseState.MaintenanceExpired
                            End If
                        End If
                        RaiseEvent AfterWindowDisplay()
                    Else
                        mLicenseData.State = EnumLicenseState.ValidLicense
                        lReturnValue = True
                    End If
                Else
                    RaiseEvent BeforeWindowDisplay()

                    RaiseEvent LogErrorMessage("LicenseManager.CheckLicense [ErrorMessage: Cannot connect to the license server.]")
                    lErrorMessage = My.Resources.MsgErrorLicenseServer.Replace("{SERVERANDPORTNAME}", mSettings.ServerName & ":" & Trim(mSettings.Port))
                    ' Local mode shows a plain message box with no way to retry, so the loop ends
                    ' and False is returned.
                    If mSettings.LocalMode Then
                        lErrorMessage = My.Resources.MsgErrorLocalLicenseServer
                        MessageBox.Show(lErrorMessage, mSettings.MessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Dim lFr As frmConnectionError = New frmConnectionError()
                        lFr.Init(mSettings.ApplicationIcon, _
                            mSettings.MessageBoxErrorTitle, lErrorMessage, _
                            mSettings.ServerName, mSettings.Port, mSettings.RemoteTimeOut)
                        ' Any result other than OK leaves lRepeat False, ending the loop with
                        ' False.
                        If lFr.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            lRepeat = True
                            mSettings.ServerName = lFr.ServerName
                            mSettings.Port = lFr.Port
                            mSettings.RemoteTimeOut = lFr.TimeOut
                            ' The old handler is closed before its replacement is built from the
                            ' settings just edited. The next pass then checks against the new
                            ' server.
                            mLicenseHandler.Close()
                            mLicenseHandler = New LicenseHandler(mSettings)
                            mLicenseHandler.Init()
                        End If
                    End If
                    RaiseEvent AfterWindowDisplay()
                End If
            Loop While lRepeat

            RaiseEvent LogDebugMessage("LicenseManager.CheckLicense [END]")
            RaiseEvent LogDebugMessage("LicenseManager.CheckLicense [Succes: " & lReturnValue & "]")

            Return lReturnValue
        End Function

        ''' <summary>
        ''' Makes the same decision as CheckLicense but opens no window, raises neither window event
        ''' and never retries; the outcome goes into the returned CheckResult. Valid and trial
        ''' outcomes set only the result's LicenseState, not mLicenseData.State.
        ''' </summary>
        Public Function CheckLicenseSilent() As CheckResult
            RaiseEvent LogDebugMessage("LicenseManager.CheckLicenseSilent [START]")

            Dim lReturnValue As New CheckResult()
            Dim lErrorMessage As String = ""

            If mLicenseHandler.Connected Then
                mLicenseData.MachineID = mLicenseHandler.GetMachineID()
                If Not mLicenseHandler.CheckLicence(mSettings.ProductCode, mSettings.ClientMachine) Then

                    If mLicenseHandler.ErrorCode = EnumErrorCode.NoLicenseFileFound AndAlso mSettings.TryToGetTrial Then
                        Dim lRetValue As Integer
                        lRetValue = mLicenseHandler.GetTrialLicense(mSettings.ProductCode, False)
                        Select Case lRetValue
                            Case -1
                                RaiseEvent LogErrorMessage("LicenseManager.CheckLicenseSilent [ErrorMessage:" & mLicenseHandler.ErrorMessage & "]")
                                lErrorMessage = My.Resources.MsgErrorInvalidLicence.Replace("{SERVERANDPORTNAME}", mSettings.ServerName & ":" & Trim(mSettings.Port))
                                If mSettings.LocalMode Then
                                    lErrorMessage = My.Resources.MsgErrorLocalInvalidLicence
                                End If
                                lReturnValue.Error = True
                                lReturnValue.ErrorMessage = lErrorMessage.Replace("{ERROR}", mLicenseHandler.ErrorMessage).Replace("{ERRORTRIAL}", mLicenseHandler.TrialErrorMessage).Replace("{\n}", Environment.NewLine)
                            Case 1
                                ' A granted trial leaves Error at its default, so the closing log
                                ' reports success.
                                lReturnValue.LicenseState = EnumLicenseState.TrialLicense
                        End Select
                    Else
                        RaiseEvent LogErrorMessage("LicenseManager.CheckLicenseSilent [ErrorMessage:" & mLicenseHandler.ErrorMessage & "]")
                        lErrorMessage = My.Resources.MsgErrorInvalidLicence2.Replace("{SERVERANDPORTNAME}", mSettings.ServerName & ":" & Trim(mSettings.Port))
                        If mSettings.LocalMode Then
                            lErrorMessage = My.Resources.MsgErrorLocalInvalidLicence2
                        End If
                        lReturnValue.Error = True
                        lReturnValue.ErrorMessage = lErrorMessage.Replace("{ERROR}", mLicenseHandler.ErrorMessage).Replace("{\n}", Environment.NewLine)

                        If mLicenseHandler.ErrorCode = EnumErrorCode.MaintenanceExpired Then
                            mLicenseData.State = EnumLicenseState.MaintenanceExpired
                        End If
                    End If
                Else
                    lReturnValue.LicenseState = EnumLicenseState.ValidLicense
                End If
            Else
                RaiseEvent LogErrorMessage("LicenseManager.CheckLicenseSilent [ErrorMessage: Cannot connect to the license server.]")
                lReturnValue.Error = True
                lErrorMessage = My.Resources.MsgErrorLicenseServer.Replace("{SERVERANDPORTNAME}", mSettings.ServerName & ":" & Trim(mSettings.Port))
                If mSettings.LocalMode Then
                    lErrorMessage = My.Resources.MsgErrorLocalLicenseServer
                End If
                lReturnValue.Error = True
                ' The server message gets only the server and port substitution, not the {ERROR}
                ' or {\n} replacements used for licence failures.
                lReturnValue.ErrorMessage = lErrorMessage
            End If

            RaiseEvent LogDebugMessage("LicenseManager.CheckLicenseSilent [END]")
            RaiseEvent LogDebugMessage("LicenseManager.CheckLicenseSilent [Succes: " & (Not lReturnValue.Error) & "]")

            Return lReturnValue
        End Function

        ''' <summary>
        ''' Read straight from HardwareFingerprint rather than the handler, so this works even
        ''' before Init.
        ''' </summary>
        Public Function GetMachineID() As String
            Return HardwareFingerprint.Value()
        End Function

        Public Sub Close()
            mLicenseHandler.Close()
        End Sub

        Public Sub ReturnLicence()
            ' Passes the same product code and client machine that the checks use, so the licence
            ' released matches the one checked.
            mLicenseHandler.ReturnLicence(mSettings.ProductCode, mSettings.ClientMachine)
        End Sub

        ''' <summary>
        ''' Handler messages pass through unchanged, so the host subscribes only to the manager.
        ''' </summary>
        Private Sub mLicenseHandler_LogDebugMessage(ByVal Message As String) Handles mLicenseHandler.LogDebugMessage
            RaiseEvent LogDebugMessage(Message)
        End Sub

        Private Sub mLicenseHandler_LogErrorMessage(ByVal Message As String) Handles mLicenseHandler.LogErrorMessage
            RaiseEvent LogErrorMessage(Message)
        End Sub

        ''' <summary>
        ''' Shows the modal error form with the machine ID and current license file. In local mode
        ''' the form may return a newly chosen file name, which is written back into settings; an
        ''' empty name keeps the existing file.
        ''' </summary>
        Private Sub ShowErrorMessage(ByVal message As String)
            Dim iForm As frmMessage
            iForm = New frmMessage(
                mSettings.MessageBoxErrorTitle, message, mSettings.ApplicationIcon, mSettings.LocalMode,
                mLicenseHandler.GetMachineID(), mSettings.LicenseFile, mSettings.ApplicationNameLong, mSettings.MessageBoxErrorTitle, mSettings.MessageBoxInfoTitle)
            iForm.ShowDialog()

            If mSettings.LocalMode Then
                If iForm.LicenseFileName <> "" Then
                    mSettings.LicenseFile = iForm.LicenseFileName
                End If
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Property bag shared by LicenseManager, the handler and the dialogs. RemoteTimeOut starts at
    ''' 10, CheckTerminalServer at False and TryToGetTrial at True, so trials are requested unless a
    ''' caller turns that off.
    ''' </summary>
    Public Class Settings

        Public Property ApplicationName As String
        Public Property ApplicationNameLong As String
        Public Property ApplicationIcon As Icon
        Public Property MessageBoxErrorTitle As String
        Public Property MessageBoxInfoTitle As String
        Public Property LicKey As Byte()
        Public Property TrialCode As String
        Public Property LicenseFile As String
        Public Property TrialFile As String
        Public Property LocalMD5 As String
        Public Property ServerName As String
        Public Property Port As Integer
        Public Property LocalMode As Boolean
        Public Property ProductCode As String
        Public Property ClientMachine As String
        Public Property RemoteTimeOut As Integer = 10
        Public Property BuildDateAssembly As String
        Public Property CheckTerminalServer As Boolean = False
        Public Property TryToGetTrial As Boolean = True


    End Class

    ''' <summary>
    ''' Compared with the handler's ErrorCode; in this code only NoLicenseFileFound and
    ''' MaintenanceExpired change the flow, and every other code takes the generic invalid-licence
    ''' path.
    ''' </summary>
    Public Enum EnumErrorCode
        MaximumSeatsUsed = 1
        MaintenanceExpired = 2
        NoLicenseFileFound = 3
        InvalidRequest = 4
        UnexpectedError = 5
    End Enum

    ''' <summary>
    ''' Stored in LicenseData.State and CheckResult.LicenseState. NotLicensed is 0, the value an
    ''' unassigned field of this enum holds.
    ''' </summary>
    Public Enum EnumLicenseState
        NotLicensed = 0
        ValidLicense = 1
        TrialLicense = 2
        MaintenanceExpired = 3
    End Enum
End Namespace
