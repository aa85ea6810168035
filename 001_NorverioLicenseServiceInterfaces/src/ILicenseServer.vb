' Declares a WCF service contract of five operations that exchange license requests and replies as
' plain strings.
Imports System.ServiceModel

<ServiceContract()> _
Public Interface ILicenseServer

    <OperationContract()> _
    Function GetLicense(ByVal LicenseRequest As String) As String

    ''' <summary>
    ''' Not marked one-way, so callers still wait for completion or a fault.
    ''' </summary>
    <OperationContract()> _
    Sub ReturnLicense(ByVal LicenseRequest As String)

    <OperationContract()> _
    Function StatusInquiry() As String

    <OperationContract()> _
    Function MachineID() As String

    <OperationContract()> _
    Function GetTrialLicense(ByVal LicenseRequest As String) As String

End Interface
