Namespace Norverio.Common
    Friend Class BuildDateExtractor

        ''' <summary>
        ''' The assemblies are built deterministic, so the PE header holds no link time; the file's
        ''' write time is the build date.
        ''' </summary>
        Friend Shared Function GetBuildDateTime(ByVal AssemblyPath As String) As Date
            Return IO.File.GetLastWriteTime(AssemblyPath)
        End Function

    End Class
End Namespace
