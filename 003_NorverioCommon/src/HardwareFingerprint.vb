Namespace Norverio.Common
    Friend Class HardwareFingerprint

        ''' <summary>
        ''' Id of this machine: the machine name, the processor count and the hardware addresses of
        ''' the network adapters, sorted and hashed with SHA-256, as 8 groups of 8 hex digits.
        ''' </summary>
        Friend Shared Function Value() As String
            Dim lAddresses As List(Of String) = (From n In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                                                 Where n.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback
                                                 Select lAddress = n.GetPhysicalAddress().ToString()).Distinct().OrderBy(Function(a) a, StringComparer.Ordinal).ToList()
            Dim lSource As String = Environment.MachineName.ToUpperInvariant() & ";" & Environment.ProcessorCount & ";" & String.Join(";", lAddresses)
            Using lSha As New Security.Cryptography.SHA256Managed()
                Dim lHex As String = BitConverter.ToString(lSha.ComputeHash(Text.Encoding.UTF8.GetBytes(lSource))).Replace("-", "")
                Return String.Join("-", Enumerable.Range(0, 8).Select(Function(i) lHex.Substring(i * 8, 8)))
            End Using
        End Function

    End Class
End Namespace
