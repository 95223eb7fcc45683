''' <summary>
''' Compares the major and minor numbers of Environment.OSVersion with thresholds; each check means
''' "this version or later", not an exact match.
''' </summary>
Module VerifySO
    Public Function IsRunningOnWin7() As Boolean
        ' And binds tighter than Or, so this means major above 6, or major 6 with minor at least
        ' 1.
        Return ((System.Environment.OSVersion.Version.Major > 6) _
                    Or (System.Environment.OSVersion.Version.Major = 6) And System.Environment.OSVersion.Version.Minor >= 1)
    End Function

    Public Function IsRunningOnVista() As Boolean
        Return System.Environment.OSVersion.Version.Major >= 6
    End Function

    Public Function IsRunningOnXP() As Boolean
        Return ((System.Environment.OSVersion.Version.Major > 5) _
                    Or (System.Environment.OSVersion.Version.Major = 5) And System.Environment.OSVersion.Version.Minor >= 1)
    End Function
End Module
