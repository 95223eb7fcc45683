' Example host of MeSupport: opens the dialog named by the first argument and prints its result.
' Usage (see run.sh): message <text> [<notify type> <registry path>] | about | ports | driver
Module Program
    ' The skin name comes from the skin part and is shown in the output and the window titles.
    Private ReadOnly SkinName As String = New DevExpress.UserSkins.BRAVIREN().SkinInfo1(0)
    Private ReadOnly AppTitle As String = "MeSupport example [" & SkinName & "]"
    ' Where Me_Utilities keeps this application's licence certificate and notice counters (HKCU).
    Private Const RegistryPath As String = "Software\MeSupport Example"

    Function Main(args As String()) As Integer
        Console.WriteLine("Skin: " & SkinName)
        Select Case If(args.Length > 0, args(0), "")
            Case "message"
                If args.Length < 2 Then Return Usage()
                ' With a notify type and a registry path, a repeated notice can be silenced.
                Console.WriteLine(Me_Utilities.ShowMsgBox(args(1), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information,
                                                          If(args.Length > 2, args(2), ""), If(args.Length > 3, args(3), RegistryPath)).ToString())
            Case "about"
                Dim licensedTo As String = Me_Utilities.MeUtilities_RetryInfoLicenceVersion(RegistryPath)
                Using f As New MeAbout
                    f.ABOUTSHOW_TextForm = AppTitle
                    f.ABOUTSHOW_SetCopyright = My.Application.Info.Copyright
                    f.ABOUTSHOW_ShowReferenceLicence = "\nMeSupport dialogs\n\nSkin " & SkinName & "\n\nCLR " & Environment.Version.ToString
                    f.ABOUTSHOW_ShowLicenceCopy = True
                    f.ABOUTSHOW_VersionLicencedTo = If(licensedTo = "", "Unlicensed copy", "Licensed to " & licensedTo)
                    f.ABOUTSHOW_IsLicenceActivated = Me_Utilities.MeUtilities_IsVersionLicenced(RegistryPath)
                    f.ShowDialog()
                End Using
                Console.WriteLine("About closed")
            Case "ports"
                Using f As New Me_UIEnumeratePorts
                    AddHandler f.MEPORTS_SelectPORT, Sub(nPort, sHardwareID, sDescription, pars)
                                                         Console.WriteLine("Selected COM" & nPort & " " & sHardwareID & " " & sDescription & " " & String.Join(",", pars))
                                                     End Sub
                    f.MEPORTS_SetValueParameters = {"9600", "N", "8", "1", "NONE"}
                    f.MEPORTS_SetTitleApplicationName = AppTitle
                    If f.ShowDialog() <> DialogResult.OK Then Console.WriteLine("Cancelled (" & f.MEPORTS_StatusDoorCanceledRecognition & ")")
                End Using
            Case "driver"
                Using f As New Me_UIVerifyDriver
                    f.MEVERIFDRIVER_SetTitleApplicationName = AppTitle
                    Console.WriteLine(If(f.ShowDialog() = DialogResult.Yes, "Yes", "No"))
                End Using
            Case Else
                Return Usage()
        End Select
        Return 0
    End Function

    Private Function Usage() As Integer
        Console.Error.WriteLine("usage: MeSupport.Example.exe message <text> [<notify type> <registry path>] | about | ports | driver")
        Return 2
    End Function
End Module
