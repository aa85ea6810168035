Imports Norverio.LicenseService.Interfaces
Imports System.Runtime.Remoting

Namespace Norverio.Common
''' <summary>
''' Wraps an ILicenseServer reached either in-process from a local assembly or over a TCP remoting
''' channel. Init must run before the license, trial and machine-ID calls; otherwise they
''' dereference a Nothing server and end in their catch blocks. Results come back as return values,
''' while failure text is kept in fields read through ErrorMessage, ErrorCode and TrialErrorMessage.
''' </summary>
Class LicenseHandler

    ''' <summary>
    ''' Raised for failures caught inside the handler; with no listener attached the text is simply
    ''' dropped.
    ''' </summary>
    Friend Event LogErrorMessage(ByVal Message As String)
    Friend Event LogDebugMessage(ByVal Message As String)

    ' Placeholder values: set the shared communication key and IV of the license server
    Private COMMKEY() As Byte = New Byte() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}
    ''' <summary>
    ''' TripleDES takes a 24-byte key and an 8-byte IV, matching the two array sizes here. The
    ''' server must use the same pair to read requests and to encrypt its replies.
    ''' </summary>
    Private COMMIV() As Byte = New Byte() {1, 2, 3, 4, 5, 6, 7, 8}

#Region "Private members"

    ''' <summary>
    ''' Holds either the unwrapped local server object or a remoting proxy, and stays Nothing if
    ''' initialisation fails.
    ''' </summary>
    Private mLicenseServer As ILicenseServer
    ''' <summary>
    ''' mError and mErrorCode describe the last failed license or machine-ID call; mTrialError is
    ''' kept apart so a trial failure does not overwrite them.
    ''' </summary>
    Private mError As String
    Private mErrorCode As EnumErrorCode
    Private mTrialError As String
    ''' <summary>
    ''' Becomes True only after a successful local instantiation or a remote ping answered inside
    ''' the timeout.
    ''' </summary>
    Private mConnected As Boolean = False
    Private mLocalMode As Boolean = False
    ''' <summary>
    ''' Maps the derived client name to the session ID returned by the server, so ReturnLicence can
    ''' tell the server which grant to release.
    ''' </summary>
    Private mSessions As New Dictionary(Of String, String)
    Private mSettings As Settings

#End Region


#Region "Constructors"

    Friend Sub New(ByVal Settings As Settings)
        mSettings = Settings
        ' The mode is fixed at construction, so changing Settings.LocalMode later has no effect on
        ' Init.
        mLocalMode = mSettings.LocalMode
    End Sub

#End Region

#Region "Init"

    Friend Sub Init()

        '------------------------------------------------
        ' Connect local or remote
        '------------------------------------------------

        If mLocalMode Then
            ' Both paths catch and log their own exceptions, so callers should check Connected
            ' afterwards.
            InitLocal()
        Else
            InitRemote()
        End If

    End Sub

    Private Sub InitLocal()

        RaiseEvent LogDebugMessage("LicenseHandler.InitLocal [START]")

        '------------------------------------------------
        ' Get Assembly
        '------------------------------------------------

        Dim FilePath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' The server assembly is looked for beside this assembly, not on the probing path.
        FilePath = System.IO.Path.Combine(FilePath, "Norverio.Local.dll")

        '------------------------------------------------
        ' Create instanc via reflection to avoid
        ' reference to local component on dlls which
        ' is a client as server itself and does not 
        ' need this dll as reference
        '------------------------------------------------

        If System.IO.File.Exists(FilePath) AndAlso FileTools.FileHash(FilePath) = mSettings.LocalMD5 Then

            ' The existence and hash check above gates loading: a missing file or a mismatched
            ' hash leaves mConnected False, with only the debug messages logged.
            Try

                'Create instance of assembly using reflection: local file to avoid assembly loading failures
                Dim objHandle As Runtime.Remoting.ObjectHandle = Activator.CreateInstanceFrom(FilePath, "Norverio.Local.LicenseServer", True, Reflection.BindingFlags.Default, Nothing, New Object() {mSettings.LicenseFile, mSettings.TrialFile}, Globalization.CultureInfo.CurrentCulture, Nothing)
                ' CreateInstanceFrom loads by file path, ignores type-name case (the True
                ' argument) and passes LicenseFile and TrialFile to the server's constructor;
                ' Unwrap yields the object, which is cast to the shared interface.
                mLicenseServer = DirectCast(objHandle.Unwrap(), ILicenseServer)
                mConnected = True

                'create dummy trial file if it does not exist
                If Not IO.File.Exists(mSettings.TrialFile) Then
                    Dim fi As IO.StreamWriter = Nothing
                    Try
                        ' CreateText makes an empty file that is closed at once; a failure here is
                        ' logged but leaves the connection already set in place.
                        fi = IO.File.CreateText(mSettings.TrialFile)
                    Catch ex As Exception
                        RaiseEvent LogErrorMessage("LicenseHandler.InitLocal: " & ex.ToString)
                    Finally
                        If fi IsNot Nothing Then fi.Close()
                    End Try
                End If

            Catch ex As Exception
                RaiseEvent LogErrorMessage("LicenseHandler.InitLocal: " & ex.ToString)
            End Try

        End If

        RaiseEvent LogDebugMessage("LicenseHandler.InitLocal [END]")

    End Sub

    Private Sub InitRemote()
        InitWCFConnection(mSettings.ServerName, mSettings.Port)
    End Sub

    Private Sub InitWCFConnection(ByVal ServerName As String, ByVal Port As Integer)

        RaiseEvent LogDebugMessage("LicenseHandler.InitWCFConnection [START]")

        ' server-Url zusammenstellen ...
        Dim sUrl As String

        Try

            ' Channels are registered process-wide by name, so an existing one is reused;
            ' registering the same name twice would fail.
            mChannel = DirectCast(Runtime.Remoting.Channels.ChannelServices.GetChannel("NorverioLicenseServerChannel"), Runtime.Remoting.Channels.Tcp.TcpClientChannel)
            If mChannel Is Nothing Then

                Dim channelProperties As IDictionary = New Hashtable
                Dim formatter As Runtime.Remoting.Channels.BinaryClientFormatterSinkProvider = New Runtime.Remoting.Channels.BinaryClientFormatterSinkProvider()

                channelProperties.Item("port") = 0
                channelProperties.Item("name") = "NorverioLicenseServerChannel"

                mChannel = New Runtime.Remoting.Channels.Tcp.TcpClientChannel(channelProperties, formatter)
                ' The False argument registers the channel without channel security.
                Runtime.Remoting.Channels.ChannelServices.RegisterChannel(mChannel, False)

            End If

            sUrl = "tcp://" & ServerName & ":" & Trim(Str(Port)) & "/NorverioLicenseServer"

            ' ... und holen uns den Objekt-Stub
            mLicenseServer = DirectCast(Activator.GetObject(GetType(ILicenseServer), sUrl), ILicenseServer)

            ' GetObject only builds a proxy without contacting the server, so the ping is what
            ' shows whether the server is reachable.
            mConnected = TestConnection()

        Catch ex As Exception
            RaiseEvent LogErrorMessage("LicenseHandler.InitWCFConnection: " & ex.ToString)
        End Try

        RaiseEvent LogDebugMessage("LicenseHandler.InitWCFConnection [END]")

    End Sub

    Private Function TestConnection() As Boolean

        RaiseEvent LogDebugMessage("LicenseHandler.TestConnection [START]")

        ' Default timeout of 5 seconds is not enough to detect server
        ' cause raises a 30 seconds timeout on socket connection
        ' use a thread with given mSettings.RemoteTimeOut seconds timeout
        Dim ret As Boolean = False

        ' The call runs on a worker thread so the wait can be bounded by RemoteTimeOut instead of
        ' the socket's own connect timeout.
        Dim th As New Threading.Thread(AddressOf PingServer)
        th.Start()
        ' RemoteTimeOut is in seconds, so a value of 10 waits 10000 ms. On timeout ret stays False
        ' and the worker thread is left running.
        If th.Join(mSettings.RemoteTimeOut * 1000) Then
            ' A finished ping counts as success only if PingServer recorded no exception.
            ret = (mTestException Is Nothing)
        Else
            RaiseEvent LogDebugMessage("LicenseHandler.TestConnection.TimeOut [" & mSettings.RemoteTimeOut & "]")
        End If

        RaiseEvent LogDebugMessage("LicenseHandler.TestConnection [END]")

        RaiseEvent LogDebugMessage("LicenseHandler.TestConnection [Result: " & ret & "]")

        Return ret

    End Function

    ''' <summary>
    ''' Written by the worker thread and read after Join returns.
    ''' </summary>
    Private mTestException As Exception
    Private Sub PingServer()

        RaiseEvent LogDebugMessage("LicenseHandler.PingServer [START]")

        Try
            ' Any answer counts; only an exception marks the server unreachable.
            mLicenseServer.StatusInquiry()

        Catch ex As Exception
            mTestException = ex
            RaiseEvent LogErrorMessage("LicenseHandler.PingServer: " & ex.ToString)
        End Try

        RaiseEvent LogDebugMessage("LicenseHandler.PingServer [END]")

    End Sub

#End Region

#Region "MachineID"

    Friend Function GetMachineID() As String

        Dim Result As String = ""

        Try

            Dim tmp As String = mLicenseServer.MachineID
            ' The server signals failure in-band with a string starting "ERROR" rather than by
            ' throwing; such a reply sets the error fields, and the method returns an empty
            ' string.
            If tmp.StartsWith("ERROR") Then
                mError = tmp
                mErrorCode = GetErrorCodeFromMessage(mError)
            Else
                Result = tmp
            End If

        Catch ex As Exception
            ' Transport or remoting failures also return an empty string, with the inner exception
            ' appended to the error text.
            mError = ex.Message
            If ex.InnerException IsNot Nothing Then
                mError &= Environment.NewLine & ex.InnerException.ToString
            End If
            RaiseEvent LogErrorMessage("LicenseHandler.MachineID: " & ex.ToString)
        End Try

        Return Result

    End Function

#End Region

#Region "CheckLicence"

    ''' <summary>
    ''' Returns True only when the server grants a license and its reply decrypts and splits. Every
    ''' failure returns False and leaves the details in ErrorMessage.
    ''' </summary>
    Friend Function CheckLicence(ByVal ProductCode As String, ByVal ClientName As String) As Boolean

        mError = ""

        Dim SBSend As New Text.StringBuilder

        Dim AppVersionString As String
        Dim AppBuildDate As DateTime
        Dim IsLicensed As Boolean = False

        ' Assume Client Name is different if checked Terminal Name
        Dim LCClientName As String = ClientName
        ' An empty ClientName falls back to the computer name. With CheckTerminalServer on inside
        ' a terminal session, the user name is appended, so "PC01" for user "user1" becomes
        ' "PC01_user1" and each session user needs its own license.
        If LCClientName = "" Then LCClientName = My.Computer.Name
        If mSettings.CheckTerminalServer AndAlso SystemInformation.TerminalServerSession Then
            LCClientName &= "_" & Environment.UserName
        End If
        LCClientName.ToUpperInvariant()

        ' Build version number of assembly for version/license check
        AppVersionString = ByteToHexStr(mSettings.LicKey)

        'Get build date of assembly
        AppBuildDate = BuildDateExtractor.GetBuildDateTime(mSettings.BuildDateAssembly)

        ' build string for sending
        SBSend.Append(LCClientName)
        ' The request is "client;product;version;ticks", for example "PC01;P1;0AFF;..." where
        ' version is LicKey as upper-case hex and the last field is the assembly build date in
        ' ticks.
        SBSend.Append(";")
        SBSend.Append(ProductCode)
        SBSend.Append(";")
        SBSend.Append(AppVersionString)
        SBSend.Append(";")
        SBSend.Append(AppBuildDate.Ticks)

        ' Send message for verification
        Try
            ' The plain text is UTF-8 encoded, TripleDES-encrypted and sent as hex; the reply is
            ' either an "ERROR..." string or hex ciphertext under the same key and IV.
            Dim Tmp As String = mLicenseServer.GetLicense(ByteToHexStr(Encrypt(COMMKEY, COMMIV, SBSend.ToString)))
            ' The second field of the decrypted reply is stored under the client name for
            ' ReturnLicence.
            If Tmp.StartsWith("ERROR") Then
                mError = Tmp
                mErrorCode = GetErrorCodeFromMessage(mError)
            Else
                ' Decrypt
                Dim StringParts() As String = Decrypt(COMMKEY, COMMIV, HexStrToByte(Tmp)).Split(";"c)

                ' Save return string for session
                mSessions.Add(LCClientName, StringParts(1))

                ' Set result
                IsLicensed = True

            End If
        Catch ex As Exception
            ' A reply with fewer than two fields, a bad hex string or bad padding throws and ends
            ' here, so the method returns False.
            mError = ex.Message
            If ex.InnerException IsNot Nothing Then
                mError &= Environment.NewLine & ex.InnerException.ToString
            End If
            RaiseEvent LogErrorMessage("LicenseHandler.CheckLicence: " & ex.ToString)
        End Try

        Return IsLicensed

    End Function

#End Region

#Region "ReturnLicence"

    ''' <summary>
    ''' Rebuilds the client name exactly as CheckLicence does, since the lookup key in mSessions
    ''' must match.
    ''' </summary>
    Friend Sub ReturnLicence(ByVal ProductCode As String, ByVal ClientName As String)

        mError = ""

        ' Send message for verification
        Try

            Dim SBSend As New Text.StringBuilder

            Dim LCClientName As String = ClientName
            If LCClientName = "" Then LCClientName = My.Computer.Name
            If mSettings.CheckTerminalServer AndAlso SystemInformation.TerminalServerSession Then LCClientName &= "_" & Environment.UserName
            LCClientName.ToUpperInvariant()

            ' With no stored session the ID stays empty and the request still goes out, ending in
            ' ";" after the product code.
            Dim ClientID As String = ""
            mSessions.TryGetValue(LCClientName, ClientID)

            SBSend.Append(LCClientName)
            SBSend.Append(";")
            SBSend.Append(ProductCode)
            SBSend.Append(";")
            SBSend.Append(ClientID)

            ' The request is "client;product;sessionID", encrypted like the license request; the
            ' server's reply is not inspected.
            mLicenseServer.ReturnLicense(ByteToHexStr(Encrypt(COMMKEY, COMMIV, SBSend.ToString)))

            ' remove client id from session dictionary
            If mSessions.ContainsKey(LCClientName) Then mSessions.Remove(LCClientName)

        Catch ex As Exception
            ' Failures are recorded in ErrorMessage but not raised as LogErrorMessage events, and
            ' the session entry is then kept.
            mError = ex.Message
            If ex.InnerException IsNot Nothing Then
                mError &= Environment.NewLine & ex.InnerException.ToString
            End If
        End Try

    End Sub

#End Region

#Region "Trial"

    ''' <summary>
    ''' Returns -1 on a server error, an exception or a reply that is not exactly two fields; 0 when
    ''' the trial is older than 30 days; and 1 while it runs. Both 0 and 1 show the trial dialog
    ''' first.
    ''' </summary>
    Friend Function GetTrialLicense(ByVal ProductCode As String, ByVal InitTrial As Boolean) As Integer

        Dim Result As Integer = -1

        mTrialError = ""

        Dim SBSend As New Text.StringBuilder

        Dim AppVersionString As String
        Dim TrialCode As String
        Dim TrialDate As String

        ' Build version number of assembly for version/license check
        AppVersionString = ByteToHexStr(mSettings.LicKey)

        ' With InitTrial set, this fixed code is sent to start a trial; later calls send the code
        ' saved in Settings.TrialCode from the previous reply. The request is
        ' "trialcode;product;version".
        TrialCode = "6E3EAEA410C5CD2A215DE6E069F35E0412318B897212D35350ACB455766A6D9A729B9EBE008E7D4CA06BBA63AE620CE535151CE0C6A026FED2281205253C2263"
        If Not InitTrial Then TrialCode = mSettings.TrialCode

        ' build string for sending
        SBSend.Append(TrialCode)
        SBSend.Append(";")
        SBSend.Append(ProductCode)
        SBSend.Append(";")
        SBSend.Append(AppVersionString)

        ' Send message for verification
        Try

            ' Send message for verification
            Dim Tmp As String = mLicenseServer.GetTrialLicense(ByteToHexStr(Encrypt(COMMKEY, COMMIV, SBSend.ToString)))
            ' An "ERROR" reply goes to TrialErrorMessage only, leaving ErrorMessage and ErrorCode
            ' untouched.
            If Tmp.StartsWith("ERROR") Then
                mTrialError = Tmp
            Else

                ' Decrypt
                Dim StringParts() As String = Decrypt(COMMKEY, COMMIV, HexStrToByte(Tmp)).Split(";"c)
                ' The reply must hold exactly two fields: the trial start as ticks and the next
                ' trial code.
                If StringParts.GetUpperBound(0) = 1 Then

                    Dim StartDate As New Date(CLng(StringParts(0)))
                    TrialDate = StringParts(1)

                    ' Only calendar dates are compared, so the time of day is ignored: a start 10
                    ' days ago gives TotalDays 10.
                    Dim TS As TimeSpan = Now.Date.Subtract(StartDate.Date)

                    ' Exactly 30 days is still within the trial; 31 days expires it.
                    If TS.TotalDays > 30 Then

                        Dim frm As New frmTrialLicense
                        ' The dialog gets 0 days left and a machine ID fetched again through the
                        ' server.
                        frm.Init(0, mSettings.ApplicationName, mSettings.ApplicationNameLong, mSettings.ApplicationIcon, mSettings.LocalMode, mLicenseServer.MachineID, mSettings.MessageBoxInfoTitle, mSettings.MessageBoxErrorTitle)
                        frm.ShowDialog()

                        ' In local mode a license file picked in the dialog replaces
                        ' Settings.LicenseFile, yet this path still returns 0.
                        If mSettings.LocalMode AndAlso frm.LicenseFileName <> "" Then mSettings.LicenseFile = frm.LicenseFileName

                        'lizenzdatei wurde nicht akzeptiert!
                        mTrialError = "Trial expired (" & TS.Days & ")"
                        Result = 0

                    Else

                        ' With 10 days elapsed this gives 30 - 10 = 20, and 30 days gives 0;
                        ' Math.Max keeps the value from going negative.
                        Dim remainingTrial As Integer = CInt(Math.Max(30 - TS.TotalDays, 0))

                        Dim frm As New frmTrialLicense
                        frm.Init(remainingTrial, mSettings.ApplicationName, mSettings.ApplicationNameLong, mSettings.ApplicationIcon, mSettings.LocalMode, mLicenseServer.MachineID, mSettings.MessageBoxInfoTitle, mSettings.MessageBoxErrorTitle)
                        frm.ShowDialog()

                        If mSettings.LocalMode AndAlso frm.LicenseFileName <> "" Then mSettings.LicenseFile = frm.LicenseFileName

                        'continue trial
                        mSettings.TrialCode = TrialDate
                        ' Saving the returned code into Settings is what lets the next call with
                        ' InitTrial False continue this trial.
                        Result = 1

                    End If

                End If

            End If

        Catch ex As Exception
            ' Exceptions, including failed decryption or a non-numeric tick field, leave Result at
            ' -1.
            mTrialError = ex.Message
            If ex.InnerException IsNot Nothing Then
                mTrialError &= Environment.NewLine & ex.InnerException.ToString
            End If
            RaiseEvent LogErrorMessage("LicenseHandler.GetTrialLicense: " & ex.ToString)
        End Try

        Return Result

    End Function

#End Region

#Region "Propterties"

    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mError
        End Get
    End Property

    ''' <summary>
    ''' Keeps the last parsed code; a call that fails by exception sets ErrorMessage without
    ''' changing it.
    ''' </summary>
    Friend ReadOnly Property ErrorCode() As EnumErrorCode
        Get
            Return mErrorCode
        End Get
    End Property

    Friend ReadOnly Property TrialErrorMessage() As String
        Get
            Return mTrialError
        End Get
    End Property

    Friend ReadOnly Property Connected() As Boolean
        Get
            Return mConnected
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Releasing the registered channel lets a later remote Init register a fresh one under the
    ''' same name.
    ''' </summary>
    Friend Sub Close()
        mLicenseServer = Nothing
        ' Local mode registers no channel.
        If mChannel IsNot Nothing Then System.Runtime.Remoting.Channels.ChannelServices.UnregisterChannel(mChannel)
        mChannel = Nothing
    End Sub

    Private mChannel As Runtime.Remoting.Channels.Tcp.TcpClientChannel

#Region "Helpers"

    ''' <summary>
    ''' The plain text is UTF-8 encoded before encryption, and Decrypt decodes as UTF-8, so both
    ''' ends must agree on that encoding.
    ''' </summary>
    Private Function Encrypt(ByVal key As Byte(), ByVal iv As Byte(), ByVal plainText As String) As Byte()
        Dim inputInBytes As Byte() = (New Text.UTF8Encoding).GetBytes(plainText)
        Return Encrypt(key, iv, inputInBytes)
    End Function

    Private Function Encrypt(ByVal key As Byte(), ByVal iv As Byte(), ByVal inputInBytes As Byte()) As Byte()

        ' TripleDESCryptoServiceProvider defaults to CBC with PKCS7 padding, so the output is a
        ' multiple of 8 bytes: 13 input bytes give 16.
        Dim cTransform As Security.Cryptography.ICryptoTransform = (New System.Security.Cryptography.TripleDESCryptoServiceProvider).CreateEncryptor(key, iv)
        Dim ms As New IO.MemoryStream
        Dim cs As New Security.Cryptography.CryptoStream(ms, cTransform, Security.Cryptography.CryptoStreamMode.Write)
        cs.Write(inputInBytes, 0, inputInBytes.Length)
        ' FlushFinalBlock writes the padded last block; without it that block would be missing
        ' from the stream.
        cs.FlushFinalBlock()

        ' put back at start
        ms.Position = 0

        ' The stream is rewound and copied out whole; ms.Length - 1 is the bound because a VB
        ' array declaration gives the last index.
        Dim outputInBytes(CInt(ms.Length - 1)) As Byte
        ms.Read(outputInBytes, 0, CInt(ms.Length))

        ' Closing the CryptoStream also closes the MemoryStream, so the bytes are read out first.
        cs.Close()

        Return outputInBytes

    End Function

    Private Function Decrypt(ByVal key As Byte(), ByVal iv As Byte(), ByVal inputInBytes As Byte()) As String

        Dim outputString As String = ""
        ' Nothing input, which HexStrToByte returns for strings shorter than two characters, gives
        ' an empty string rather than an exception.
        If Not inputInBytes Is Nothing Then

            Dim UTF8 As New Text.UTF8Encoding
            Dim cTransform As Security.Cryptography.ICryptoTransform = (New System.Security.Cryptography.TripleDESCryptoServiceProvider).CreateDecryptor(key, iv)
            Dim ms As New IO.MemoryStream
            Dim cs As New Security.Cryptography.CryptoStream(ms, cTransform, Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(inputInBytes, 0, inputInBytes.Length)
            ' A wrong key or IV, or corrupted input, typically fails here with a padding error,
            ' which the callers catch.
            cs.FlushFinalBlock()

            ' put back at start
            ms.Position = 0

            Dim outputInBytes(CInt(ms.Length - 1)) As Byte
            ms.Read(outputInBytes, 0, CInt(ms.Length))

            cs.Close()

            outputString = (New Text.UTF8Encoding).GetString(outputInBytes)

        End If

        Return outputString

    End Function


    Private Function HexStrToByte(ByVal Input As String) As Byte()

        ' There are two hex digits per byte, and an odd trailing character is ignored: "0AF" gives
        ' one byte, 10.
        Dim BLen As Integer = Input.Length \ 2
        Dim Result() As Byte = Nothing

        If BLen > 0 Then

            ReDim Result(BLen - 1)
            For i As Integer = 0 To BLen - 1
                ' Mid is 1-based, hence the +1: i = 1 reads characters 3 and 4. Byte.Parse throws
                ' on non-hex characters.
                Result(i) = Byte.Parse(Mid(Input, (i * 2) + 1, 2), System.Globalization.NumberStyles.HexNumber)
            Next i

        End If

        Return Result

    End Function


    Private Function ByteToHexStr(ByVal Input() As Byte) As String
        Dim Result As String = ""
        For cnt As Integer = 0 To Input.GetLength(0) - 1
            ' Hex gives no leading zero and uses upper-case digits, so 10 becomes "0A" and 255
            ' "FF"; {10, 255} yields "0AFF", the inverse of HexStrToByte.
            If Hex(Input(cnt)).Length = 1 Then
                Result &= "0" & Hex(Input(cnt))
            Else
                Result &= Hex(Input(cnt))
            End If
        Next cnt
        Return Result
    End Function

    Private Function GetErrorCodeFromMessage(ByVal Message As String) As EnumErrorCode

        ' Anything not shaped like "ERROR ... [n] ..." keeps UnexpectedError.
        Dim Result As EnumErrorCode = EnumErrorCode.UnexpectedError

        If Message.StartsWith("ERROR") AndAlso Message.Contains("[") AndAlso Message.Contains("]") Then

            Dim PosS As Integer = Message.IndexOf("[")
            Dim PosE As Integer = Message.IndexOf("]")

            ' Only the first "[" and the first "]" count: "ERROR [7] ok" yields "7", while "ERROR
            ' ]x[" keeps the default.
            If PosS < PosE Then
                Dim tmp As String = Message.Substring(PosS + 1, PosE - PosS - 1)
                If IsNumeric(tmp) Then
                    ' TryParse accepts a numeric string even when no member has that value.
                    [Enum].TryParse(Of EnumErrorCode)(tmp, Result)
                End If
            End If

        End If

        Return Result

    End Function

#End Region

End Class
End Namespace
