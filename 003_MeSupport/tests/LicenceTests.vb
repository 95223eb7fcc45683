' The licence check stays in force: these tests only ever hold no licence, or a wrong one.
Public Class LicenceTests
    Private Const Reg As String = "Software\MeSupportTests\Licence"

    Private Shared Sub ClearRegistry()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\MeSupportTests", False)
    End Sub

    Private Shared Function Stored(name As String) As String
        Return Me_Utilities.MeUtilities_RegistryGetString(Reg, "Certificate." & name)
    End Function

    Private Shared Sub Put(name As String, value As String)
        Me_Utilities.MeUtilities_RegistryWriteString(Reg, "Certificate." & name, value)
    End Sub

    <Fact>
    Public Sub ProtectCodeRoundTripsAndRejectsForeignText()
        Dim keys As String() = {ProtectCODE.ProtectCODE_pwdKey, ProtectCODE.ProtectCODE_initKey}
        ProtectCODE.ProtectCODE_pwdKey = "TestPwdKey-16chr"
        ProtectCODE.ProtectCODE_initKey = "TestInitVec16chr"
        Try
            Dim enc As String = ProtectCODE.ProtectCODE_Encode("Società Rossi")
            Assert.NotEqual("Società Rossi", enc)
            Assert.Equal("Società Rossi", ProtectCODE.ProtectCODE_Decode(enc))
            Assert.Equal("", ProtectCODE.ProtectCODE_Decode("not base64!"))
            Assert.Equal("", ProtectCODE.ProtectCODE_Decode(Convert.ToBase64String(New Byte() {1, 2, 3, 4, 5})))
        Finally
            ProtectCODE.ProtectCODE_pwdKey = keys(0)
            ProtectCODE.ProtectCODE_initKey = keys(1)
        End Try
    End Sub

    <Fact>
    Public Sub NoLicenceWithoutAUsablePid()
        ClearRegistry()
        Try
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Put("Other", "x")
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Null(Me_Utilities.MeUtilities_RetryPIDLicenceVersion(Reg))
            Assert.Equal("", Me_Utilities.MeUtilities_RetryInfoLicenceVersion(Reg))
            Put("Pid", "  ")
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Null(Me_Utilities.MeUtilities_RetryPIDLicenceVersion(Reg))
            ' A Pid that does not decode stops the check before anything is written.
            Put("Pid", "bm90IGEgcGlk")
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Equal("bm90IGEgcGlk", Me_Utilities.MeUtilities_RetryPIDLicenceVersion(Reg))
            Assert.Null(Stored("Pro"))
        Finally
            ClearRegistry()
        End Try
    End Sub

    <Fact>
    Public Sub EachFailedStageResetsTheCertificate()
        Const pid As String = "PidPwdKey-16char/INSTALL-0001/PidInitVec16char"
        ClearRegistry()
        ' The Pid is stored encoded with the fixed pair that IsVersionLicenced decodes it with.
        ProtectCODE.ProtectCODE_pwdKey = "PWD_KEY_16_CHARS"
        ProtectCODE.ProtectCODE_initKey = "INIT_KEY_16CHARS"
        Dim encodedPid As String = ProtectCODE.ProtectCODE_Encode(pid)
        Put("Pid", encodedPid)
        Try
            ' No Pro: seeded from the Pid; the keys now come from the Pid's ends.
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Equal("PidPwdKey-16char", ProtectCODE.ProtectCODE_pwdKey)
            Assert.Equal("PidInitVec16char", ProtectCODE.ProtectCODE_initKey)
            Assert.Equal(pid, ProtectCODE.ProtectCODE_Decode(Stored("Pro")))
            Assert.Null(Stored("User"))
            ' A Pro that differs from the Pid is rewritten from it.
            Put("Pro", ProtectCODE.ProtectCODE_Encode("another product"))
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Equal(pid, ProtectCODE.ProtectCODE_Decode(Stored("Pro")))
            Assert.Null(Stored("User"))
            ' No User: an empty one is written.
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Equal("", Stored("User"))
            Assert.Null(Stored("Key"))
            ' No Key: an empty one is written.
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Equal("", Stored("Key"))
            ' A Key that does not match: User and Key are cleared again.
            Put("User", ProtectCODE.ProtectCODE_Encode("Mario Rossi"))
            Put("Key", ProtectCODE.ProtectCODE_Encode("00-0000-0000-0000"))
            Assert.False(Me_Utilities.MeUtilities_IsVersionLicenced(Reg))
            Assert.Equal("", Stored("User"))
            Assert.Equal("", Stored("Key"))
            Assert.Equal(pid, ProtectCODE.ProtectCODE_Decode(Stored("Pro")))
            Assert.Equal("", Me_Utilities.MeUtilities_RetryInfoLicenceVersion(Reg))
            Assert.Equal(encodedPid, Me_Utilities.MeUtilities_RetryPIDLicenceVersion(Reg))
        Finally
            ClearRegistry()
            ProtectCODE.ProtectCODE_pwdKey = ""
            ProtectCODE.ProtectCODE_initKey = ""
        End Try
    End Sub
End Class
