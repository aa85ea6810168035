Imports System.Net
Imports System.Net.Sockets
Imports LicenseServerStandIn
Imports Norverio.Common

''' <summary>
''' The Inventor add-in's licence check (Norverio.Common in VB) against the licence server stand-in on
''' this machine, which refuses every licence and trial.
''' </summary>
Public Class LicenseTests

    ''' <summary>
    ''' CheckLicense is the interactive path: when the server refuses, it shows one modal message,
    ''' which DialogAnswers records and closes so that CheckLicense can return False.
    ''' </summary>
    <Fact>
    Public Sub CheckLicenseShowsTheServersRefusalOfLicenseAndTrial()
        ' This port is where the server host listens and what the settings point at. A second
        ' FreePort call supplies the host's other argument.
        Dim lPort As Integer = FreePort()
        Using lHost As New LicenseServerHost(lPort, FreePort())
            Dim lManager As New LicenseManager(NetworkSettings(lPort))
            ' Every test that checks a licence calls Init first and Close at the end.
            lManager.Init()
            ' The timer inside DialogAnswers must already be running when CheckLicense opens its
            ' modal form, so this Using block opens before the call. Its one step closes that
            ' form.
            Using lAnswers As New DialogAnswers(Sub(f) f.Close())
                Assert.False(lManager.CheckLicense())
                ' Assert.Single needs exactly one recorded dialog, so any further prompt after the
                ' refusal would fail this test.
                Dim lText As String = Assert.Single(lAnswers.Dialogs)
                Assert.StartsWith("frmMessage", lText)
                ' The message names the server as host:port, for example "localhost:50123" for
                ' port 50123, which shows that the configured port was used.
                Assert.Contains("localhost:" & lPort, lText)
                Assert.Contains("No license is available on license server", lText)
                Assert.Contains("issues no trial licenses", lText)
            End Using
            ' After the dialog closes, the state stays NotLicensed, yet a machine ID has still
            ' been filled in.
            Assert.Equal(EnumLicenseState.NotLicensed, lManager.LicenseData.State)
            Assert.False(String.IsNullOrEmpty(lManager.LicenseData.MachineID))
            lManager.Close()
        End Using
    End Sub

    ''' <summary>
    ''' CheckLicenseSilent reports through a CheckResult instead of dialogs, so no DialogAnswers is
    ''' needed here.
    ''' </summary>
    <Fact>
    Public Sub CheckLicenseSilentWithoutTrialGivesTheRefusalAsError()
        Dim lPort As Integer = FreePort()
        Using lHost As New LicenseServerHost(lPort, FreePort())
            Dim lSettings As Settings = NetworkSettings(lPort)
            ' With TryToGetTrial off, the error text must not mention a trial, unlike the
            ' interactive message above.
            lSettings.TryToGetTrial = False
            Dim lManager As New LicenseManager(lSettings)
            lManager.Init()
            Dim lResult As CheckResult = lManager.CheckLicenseSilent()
            Assert.True(lResult.Error)
            Assert.Contains("No license is available on license server", lResult.ErrorMessage)
            Assert.DoesNotContain("trial", lResult.ErrorMessage)
            Assert.Equal(EnumLicenseState.NotLicensed, lResult.LicenseState)
            Assert.Equal(EnumLicenseState.NotLicensed, lManager.LicenseData.State)
            lManager.Close()
        End Using
    End Sub

    ''' <summary>
    ''' No host is started, so nothing listens on the freed port and the silent check must fail to
    ''' connect.
    ''' </summary>
    <Fact>
    Public Sub WithNothingListeningTheCheckCannotConnect()
        Dim lPort As Integer = FreePort()
        Dim lManager As New LicenseManager(NetworkSettings(lPort))
        lManager.Init()
        Dim lResult As CheckResult = lManager.CheckLicenseSilent()
        Assert.True(lResult.Error)
        ' This is an exact comparison that includes the closing full stop, for example
        ' "…localhost:50123.", so any change in wording breaks it.
        Assert.Equal("Cannot connect to the license server localhost:" & lPort & ".", lResult.ErrorMessage)
        lManager.Close()
    End Sub

    ''' <summary>
    ''' The settings start at a second, unused port, so the first dialog is the connection error.
    ''' The first step enters the real server port in numPort and clicks btnRetry, and the second
    ''' step closes the refusal that follows.
    ''' </summary>
    <Fact>
    Public Sub TheConnectionDialogRetriesAtTheEditedPort()
        Dim lServerPort As Integer = FreePort()
        Using lHost As New LicenseServerHost(lServerPort, FreePort())
            Dim lSettings As Settings = NetworkSettings(FreePort())
            Dim lManager As New LicenseManager(lSettings)
            lManager.Init()
            Using lAnswers As New DialogAnswers(
                    Sub(f)
                        ' Controls.Find with True searches nested containers and takes the first
                        ' match. It throws if the dialog has no control of that name.
                        CType(f.Controls.Find("numPort", True)(0), NumericUpDown).Value = lServerPort
                        CType(f.Controls.Find("btnRetry", True)(0), Button).PerformClick()
                    End Sub,
                    Sub(f) f.Close())
                Assert.False(lManager.CheckLicense())
                ' The order is fixed: first the connection error, then the licence refusal after
                ' the retry.
                Assert.Equal(2, lAnswers.Dialogs.Count)
                Assert.StartsWith("frmConnectionError", lAnswers.Dialogs(0))
                Assert.Contains("Cannot connect to the license server localhost:", lAnswers.Dialogs(0))
                Assert.Contains("No license is available on license server", lAnswers.Dialogs(1))
            End Using
            ' The port edited in the dialog ends up in the same Settings instance that was given
            ' to the manager.
            Assert.Equal(lServerPort, lSettings.Port)
            lManager.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LocalModeWithoutTheLocalComponentGivesTheLocalMessageAndCloses()
        ' In local mode the licence file points at "none.lic" in the temp folder, and the silent
        ' check fails with the local-component message.
        Dim lSettings As Settings = NetworkSettings(0)
        lSettings.LocalMode = True
        lSettings.LicenseFile = IO.Path.Combine(IO.Path.GetTempPath(), "none.lic")
        Dim lManager As New LicenseManager(lSettings)
        lManager.Init()
        Dim lResult As CheckResult = lManager.CheckLicenseSilent()
        Assert.True(lResult.Error)
        Assert.Equal("The local license component could not be loaded.", lResult.ErrorMessage)
        Assert.Equal(EnumLicenseState.NotLicensed, lManager.LicenseData.State)
        lManager.Close()
    End Sub

    <Fact>
    Public Sub MachineIdIsStable()
        ' Two separate managers must return the same ID: eight groups of eight upper-case hex
        ' digits joined by dashes.
        Dim lId As String = New LicenseManager(NetworkSettings(0)).GetMachineID()
        Assert.Matches("^[0-9A-F]{8}(-[0-9A-F]{8}){7}$", lId)
        Assert.Equal(lId, New LicenseManager(NetworkSettings(0)).GetMachineID())
    End Sub

    Private Shared Function FreePort() As Integer
        ' Binding to port 0 lets the OS pick a free port. The listener stops at once to release
        ' the port, but nothing holds it until the test uses it.
        Dim lListener As New TcpListener(IPAddress.Any, 0)
        lListener.Start()
        Dim lPort As Integer = CType(lListener.LocalEndpoint, IPEndPoint).Port
        lListener.Stop()
        Return lPort
    End Function

    ''' <summary>
    ''' All tests share these settings; only Port varies, and BuildDateAssembly is the path of this
    ''' test assembly.
    ''' </summary>
    Private Shared Function NetworkSettings(ByVal Port As Integer) As Settings
        Return New Settings With {.ApplicationName = "Talratra.Testplan", .ApplicationNameLong = "Talratra Testplan",
            .MessageBoxErrorTitle = "Error", .MessageBoxInfoTitle = "Information", .LicKey = New Byte() {1, 2, 3, 4},
            .TrialCode = "", .ServerName = "localhost", .Port = Port, .ProductCode = "RTTPINV15",
            .ClientMachine = Environment.MachineName, .BuildDateAssembly = GetType(LicenseTests).Assembly.Location}
    End Function

    ''' <summary>
    ''' Answers the modal dialogs as they open, one step each, and keeps each dialog's type name and label texts.
    ''' </summary>
    Private Class DialogAnswers
        Implements IDisposable

        ''' <summary>
        ''' Holds one entry per handled dialog, as "TypeName: label texts", in the order the dialogs
        ''' were seen.
        ''' </summary>
        Public ReadOnly Dialogs As New List(Of String)
        Private ReadOnly mSteps As Queue(Of Action(Of Form))
        ''' <summary>
        ''' A WinForms timer ticks through the message loop, so it keeps firing while a modal dialog
        ''' runs; it checks every 100 ms.
        ''' </summary>
        Private ReadOnly mTimer As New Timer With {.Interval = 100}
        ''' <summary>
        ''' This is the form last handled, so a dialog that is still closing is not answered twice.
        ''' </summary>
        Private mLast As Form

        Public Sub New(ByVal ParamArray Steps() As Action(Of Form))
            mSteps = New Queue(Of Action(Of Form))(Steps)
            AddHandler mTimer.Tick, AddressOf Tick
            mTimer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            ' The last visible form in Application.OpenForms is taken as the dialog now showing.
            Dim lForm As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
            ' The tick does nothing when no form is visible, when this form was already handled,
            ' or when all steps are used; extra dialogs then stay open.
            If lForm Is Nothing OrElse lForm Is mLast OrElse mSteps.Count = 0 Then Return
            mLast = lForm
            Dialogs.Add(lForm.GetType().Name & ": " & String.Join(" ", Labels(lForm).Select(Function(l) l.Text)))
            ' Steps run in constructor order, one for each new dialog.
            mSteps.Dequeue()(lForm)
        End Sub

        Private Shared Function Labels(ByVal Parent As Control) As IEnumerable(Of Label)
            ' Labels are collected recursively: direct Label children first, then labels at any
            ' depth below each child.
            Return Parent.Controls.OfType(Of Label)().Concat(Parent.Controls.Cast(Of Control)().SelectMany(Function(c) Labels(c)))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The timer is stopped here, so no later tick can act on forms opened after the Using
            ' block.
            mTimer.Dispose()
        End Sub
    End Class

End Class
