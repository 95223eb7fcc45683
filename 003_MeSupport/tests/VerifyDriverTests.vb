Imports Microsoft.Win32

''' <summary>
''' Runs the driver-check dialog against registry entries and INF files that the test creates itself
''' and removes afterwards.
''' </summary>
Public Class VerifyDriverTests
    ''' <summary>
    ''' Parent key under which the test adds its device entries.
    ''' </summary>
    Private Const ClassKey As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E978-E325-11CE-BFC1-08002BE10318}"

    ' One device entry for each setting the OS version checks may pick; only the Windows 10 one skips the INF.
    Private Shared ReadOnly Entries As String()() = {
        New String() {"9901", "DRAVEVIO S.p.A., Low Voltage Products Division", "DriverDesc", "Domustech Free"},
        New String() {"9902", "Microsoft", "InfSection", "UsbSerial_Install"}}

    ' Environment.SystemDirectory is empty under Mono, so InfPath is a file of the working folder.
    <Fact>
    Public Sub FindsTheRegisteredDriverWhoseInfIdentifiesIt()
        Try
            For Each e In Entries
                ' Each entry gets a ProviderName, a description or install-section value, and an
                ' InfPath naming the file written next; writing under LocalMachine needs write
                ' access to that hive.
                Using k = Registry.LocalMachine.CreateSubKey(ClassKey & "\" & e(0))
                    k.SetValue("ProviderName", e(1))
                    k.SetValue(e(2), e(3))
                    k.SetValue("InfPath", "oem" & e(0) & ".inf")
                End Using
                ' The Identify_ line carries the same value the entry stores.
                File.WriteAllText("oem" & e(0) & ".inf", "; test driver" & vbCrLf & "[IDENTIFICATION]" & vbCrLf & "Identify_DRAVEVIO=" & e(3) & vbCrLf)
            Next
            Using f As New Me_UIVerifyDriver
                Assert.Equal(DialogResult.Yes, f.ShowDialog())
            End Using
        Finally
            For Each e In Entries
                ' Passing False lets the cleanup go on when a key was never created.
                Registry.LocalMachine.DeleteSubKeyTree(ClassKey & "\" & e(0), False)
                File.Delete("oem" & e(0) & ".inf")
            Next
        End Try
    End Sub

    <Fact>
    Public Sub WithoutTheDriverShowsTheRedMessageAndReturnsNo()
        Dim shown As Color = Color.Empty
        ' The first lambda records the label colour and the second tests the label text; the
        ' colour is only asserted once the dialog has closed.
        Using f As New Me_UIVerifyDriver, tm = WhenOpen(Of Me_UIVerifyDriver)(Sub(d) shown = d.Label_TEXT.Appearance.ForeColor,
                                                                                Function(d) d.Label_TEXT.Text.StartsWith("No driver"))
            f.MEVERIFDRIVER_SetMessageToNotFoundDriver = "No driver here"
            Assert.Equal(DialogResult.No, f.ShowDialog())
        End Using
        Assert.Equal(Color.Red, shown)
    End Sub
End Class
