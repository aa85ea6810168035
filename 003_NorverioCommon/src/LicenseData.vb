Namespace Norverio.Common
''' <summary>
''' Holds a machine identifier and a license state as plain values, with no validation on either.
''' </summary>
Public Class LicenseData

#Region "Constructors"

    Public Sub New()
        ' New instances start as NotLicensed, so State reports unlicensed until a caller sets it.
        State = EnumLicenseState.NotLicensed
    End Sub

#End Region

#Region "Private members"

    Private _MachineID As String
    Private _State As EnumLicenseState

#End Region

#Region "Public properties"

    ''' <summary>
    ''' MachineID is Nothing until assigned.
    ''' </summary>
    Public Property MachineID() As String
        Get
            Return _MachineID
        End Get
        Set(ByVal value As String)
            _MachineID = value
        End Set
    End Property

    Public Property State() As EnumLicenseState
        Get
            Return _State
        End Get
        Set(ByVal value As EnumLicenseState)
            _State = value
        End Set
    End Property

#End Region

End Class
End Namespace
