' Checks whether a particular USB serial driver is registered on the machine, and reports the
' outcome through the form's DialogResult. Load chooses a search specification by operating system
' and parses it into a registry path plus name/value pairs held in fields. Shown then runs the
' search behind a wait form, using those fields. Each device subkey under the path is matched on
' two registry values, its INF file must exist, and outside Windows 10 an identification value
' read from that INF must also match. The form closes itself with Yes or No, and the mouse
' handlers let the user drag it by its body or labels.
Imports DevExpress.XtraEditors
Imports MeSupport.MeControl.FNGeneralFunctions

Public Class Me_UIVerifyDriver

    ''' <summary>
    ''' Drag state: the point is rebuilt on every left-button move, while X and Y hold the cursor
    ''' offset from the form's corner, captured on MouseDown.
    ''' </summary>
    Private Me_UIVerifyDriver_Point As New Point
    Private Me_UIVerifyDriver_X As Int32
    Private Me_UIVerifyDriver_Y As Int32

    'APPEARENCE COLOR DEFINE
    Private _apparenceDefaultButtonColor As Color = System.Drawing.Color.FromArgb(51, 102, 255)

    ''' <summary>
    ''' Stays False until Shown fires, so the driver search cannot start before the form is on
    ''' screen.
    ''' </summary>
    Private _formShowingArrived As Boolean = False

#Region " ATTRIBUTI CONTROL"

    ''' <summary>
    ''' Format is registry path, then '|', then name=value pairs separated by '#'. Load splits it on
    ''' these three characters in that order.
    ''' </summary>
    Private Const DEFAULTVALUEPROTOCOL_NOW10 As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E978-E325-11CE-BFC1-08002BE10318}|ProviderName=DRAVEVIO S.p.A., Low Voltage Products Division#DriverDesc=Domustech Free"
    Private Const DEFAULTVALUEPROTOCOL_SIW10 As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E978-E325-11CE-BFC1-08002BE10318}|ProviderName=Microsoft#InfSection=UsbSerial_Install"

    ''' <summary>
    ''' Filled by Load as a flat list [name0, value0, name1, value1]. The search indexes it directly
    ''' at 0 to 3, so it needs at least two pairs.
    ''' </summary>
    Private sConfigProtocolKeyNameArray() As String = {}
    Private sConfigProtocolValueItem_0 As String = ""
    Private sConfigProtocolValueItem_1 As String = ""

#End Region

#Region "-- PROTOCOLLO ATTRIBUTES --"

    Private _SetTitleApplicationName As String = "secure@home"
    Private _SetMessageToNotFoundDriver As String = "ERROR." & ControlChars.CrLf & "The USB driver was not found." & ControlChars.CrLf & "Missing installation!"
    Private _SetValueProtocolRegistrySearch As String = ""

    Private Shared _bShowTopMost As Boolean = True

    Public WriteOnly Property MEVERIFDRIVER_SetTitleApplicationName() As String
        Set(value As String)
            _SetTitleApplicationName = value
        End Set
    End Property
    Public WriteOnly Property MEVERIFDRIVER_SetMessageToNotFoundDriver() As String
        Set(value As String)
            _SetMessageToNotFoundDriver = value
        End Set
    End Property

#End Region


    Public Sub New()

        ' Progettazione Windows Form necessita di questa chiamata.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Sets the label text, picks the specification for the running OS, and parses it into the
    ''' fields the search reads.
    ''' </summary>
    Private Sub Me_UIVerifyDriver_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Label_TEXT.Text = Me_QueryMessage.MeQueryMessage_RetryMessage("ENUMERATEPORTS_TITLE", False)

        If Me_Utilities.MeUtilities_IsWindows7() Then
            _SetValueProtocolRegistrySearch = DEFAULTVALUEPROTOCOL_NOW10
        ElseIf Me_Utilities.MeUtilities_IsWindows10() Then
            _SetValueProtocolRegistrySearch = DEFAULTVALUEPROTOCOL_SIW10
        Else
            _SetValueProtocolRegistrySearch = DEFAULTVALUEPROTOCOL_NOW10
        End If

        Dim Cindex As Integer = 0
        ' Element 0 is the registry path under LocalMachine and element 1 is the '#'-separated
        ' pair list. A string with no '|' would make index 1 fail.
        Dim sConfigProtocolItem() As String = _SetValueProtocolRegistrySearch.Split("|"c)

        sConfigProtocolValueItem_0 = sConfigProtocolItem(0)
        sConfigProtocolValueItem_1 = sConfigProtocolItem(1)

        Dim sConfigProtocolKeyItem() As String = sConfigProtocolValueItem_1.Split("#"c)

        ' Two slots per pair, so the name and value of pair t land at indices 2t and 2t+1.
        ReDim sConfigProtocolKeyNameArray((sConfigProtocolKeyItem.Length * 2) - 1)
        For t As Integer = 0 To sConfigProtocolKeyItem.Length - 1
            ' Splitting on '=' gives name and value. For example "A=1#B=2" yields
            ' {"A","1","B","2"}. A pair with no '=' has no element 1 and throws.
            Dim sKbItem() As String = sConfigProtocolKeyItem(t).Split("="c)
            If sKbItem.Length > 0 Then
                sConfigProtocolKeyNameArray(Cindex) = sKbItem(0)
                Cindex += 1
                sConfigProtocolKeyNameArray(Cindex) = sKbItem(1)
                Cindex += 1
            End If
        Next

    End Sub
    Private Sub Me_UIVerifyDriver_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Label_APP.Text = _SetTitleApplicationName
        ' TopMost keeps the checker in front of other windows while it runs.
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterParent
        Me.WindowState = FormWindowState.Normal

        _formShowingArrived = True
        GO_VerificaPresenzaDriver()
    End Sub
    Private Sub GO_VerificaPresenzaDriver()
        ' Called only from Shown after the flag is set.
        If Not _formShowingArrived Then Exit Sub
        Dim FlagDriverPresent As Boolean = False
        ' No is the default result, so any path that finds nothing closes the dialog as a failure.
        Dim nDialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.No

        SplashScreenPorts.ShowWaitForm()
        SplashScreenPorts.SetWaitFormCaption("DRAVEVIO SpA")
        SplashScreenPorts.SetWaitFormDescription("Wait. USB driver search in progress.")

        If Not VerificaPresenzaDriver() Then
            FlagDriverPresent = False
            nDialogResult = Windows.Forms.DialogResult.No
        Else
            FlagDriverPresent = True
            nDialogResult = Windows.Forms.DialogResult.Yes
        End If
        ' Pause before closing the wait form, so it stays visible even when the search finishes
        ' quickly.
        Me_Utilities.MeUtilities_SleepSec(2000)

        If SplashScreenPorts.IsSplashFormVisible Then
            SplashScreenPorts.CloseWaitForm()
        End If

        ' On failure, the label turns red and shows the not-found message, and a longer pause lets
        ' it be read before the form closes.
        If Not FlagDriverPresent Then
            Label_TEXT.Appearance.ForeColor = Color.Red
            Label_TEXT.Text = _SetMessageToNotFoundDriver
            Me_Utilities.MeUtilities_SleepSec(5000)
        End If

        ' Setting DialogResult then closing hands Yes or No back to whoever opened this form with
        ' ShowDialog.
        Me.DialogResult = nDialogResult
        Me.Close()

    End Sub
    ''' <summary>
    ''' Returns True once any enumerated subkey passed every check. Any exception during the scan
    ''' gives False.
    ''' </summary>
    Private Function VerificaPresenzaDriver() As Boolean
        Dim RegExists As Boolean

        Try
            ' 'GESTIONE COMPORT 
            '------------------
            Dim Key As Microsoft.Win32.RegistryKey = Nothing, SubKey As Microsoft.Win32.RegistryKey
            Dim listaCom() As String = {}
            Dim i As Integer
            Dim nameProtocolString As String = ""
            Dim w As Integer
            Dim CompareValueEquals() As Boolean = {}
            Dim c As Integer = 0
            Dim d As Integer = 0
            Dim Infpath As String
            Dim ValDscKey As String

            Try
                ' One flag slot per pair. Four array entries give 4/2-1 = 1, so there are slots 0
                ' and 1.
                ReDim CompareValueEquals(((sConfigProtocolKeyNameArray.Length / 2) - 1))
                Key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sConfigProtocolValueItem_0, False)
                If Not Key Is Nothing Then

                    listaCom = Key.GetSubKeyNames()

                    If listaCom.Length > 0 Then
                        For i = 0 To listaCom.Length - 1
                            'Escludo la chiave secondaria Propreties
                            If Not listaCom(i).ToUpper = "PROPERTIES" Then

                                ' Absolute path of the device subkey, reused for each value read
                                ' through the helper below.
                                nameProtocolString = sConfigProtocolValueItem_0 & "\" & listaCom(i)

                                SubKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(nameProtocolString, False)

                                If Not SubKey Is Nothing Then
                                    c = 0
                                    Dim RegistryGetStringValueFirstPair As String = Verify_RegistryGetStringOnlyEnumerate(nameProtocolString, _
                                                                                                          sConfigProtocolKeyNameArray(0))
                                    Dim RegistryGetStringValueSecondPair As String = Verify_RegistryGetStringOnlyEnumerate(nameProtocolString, _
                                                                                                          sConfigProtocolKeyNameArray(2))

                                    ' Compares the first pair's value and the second pair's value,
                                    ' both trimmed, against what this subkey stores under the pair
                                    ' names.
                                    If RegistryGetStringValueFirstPair.Trim = sConfigProtocolKeyNameArray(1).Trim AndAlso _
                                                            RegistryGetStringValueSecondPair.Trim = sConfigProtocolKeyNameArray(3).Trim Then
                                        ' Builds the INF location from the system directory with
                                        ' the case-sensitive "system32" replaced. For example,
                                        ' C:\Windows\system32 becomes C:\Windows\inf\, and the
                                        ' InfPath value is appended.
                                        Infpath = Environment.SystemDirectory.Replace("system32", "inf\") & Verify_RegistryGetStringOnlyEnumerate(nameProtocolString, _
                                                                                                          "InfPath")
                                        If Me_Utilities.MeUtilities_FileIsPresent(Infpath) Then
                                            If Not Me_Utilities.MeUtilities_IsWindows10() Then
                                                ValDscKey = VerifyIdentificationDriver(Infpath)
                                                ' The identification value taken from the INF must
                                                ' equal the second pair's value.
                                                If ValDscKey.Trim = sConfigProtocolKeyNameArray(3).Trim Then
                                                    CompareValueEquals(c) = True
                                                    c += 1
                                                End If
                                            Else
                                                'Parametro non verificabile su Win10/64b
                                                CompareValueEquals(c) = True
                                                c += 1
                                            End If
                                        End If
                                    End If
                                    SubKey.Close()
                                End If

                                ' Counts the set flags after each subkey and adds them to d. Since
                                ' d only grows, one match anywhere is enough.
                                For w = 0 To CompareValueEquals.Length - 1
                                    If CompareValueEquals(w) Then d += 1
                                Next

                            End If
                        Next
                    End If
                End If

            Catch ex As Exception
                ' Resetting d means a failure midway discards matches already found.
                d = 0
            Finally
                If Key IsNot Nothing Then Key.Close()
                Microsoft.Win32.Registry.LocalMachine.Close()
                ' RegExists stays at its default False unless d is positive.
                If d > 0 Then RegExists = True
            End Try

        Catch ex As Exception
            ' Errors raised outside the inner handler are shown to the user, and the function
            ' still returns False.
            Me_Utilities.ShowMsgBox("ERROR" & vbCrLf & ex.Message, My.Application.Info.Description, System.Windows.Forms.MessageBoxButtons.OK, _
                 System.Windows.Forms.MessageBoxIcon.Error, "", "Software\DomusTech Free Manager", "WARNINGINTERFACE_STOPREPETITIVEPOSTS", _
                  Nothing, "Yes|No|Cancel|Ok|Abort|Retry(*)", 3, False, True)
        End Try
        Return RegExists
    End Function
    ''' <summary>
    ''' Reads a single value as text from a LocalMachine subkey. It returns "" when the key or value
    ''' is missing or when reading throws.
    ''' </summary>
    Private Function Verify_RegistryGetStringOnlyEnumerate(ByVal PercorsoRegistry As String, ByVal sSubKey As String) As String
        Dim Key As Microsoft.Win32.RegistryKey
        Dim RegistryGetString As String = ""

        Try
            Key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(PercorsoRegistry, False)

            If Key Is Nothing Then
                RegistryGetString = ""
            Else
                ' Passing "" as the default makes a missing value come back as an empty string
                ' rather than Nothing.
                RegistryGetString = Key.GetValue(sSubKey, "").ToString
                Key.Close()
            End If

            Microsoft.Win32.Registry.LocalMachine.Close()
        Catch ex As Exception
            RegistryGetString = ""
        End Try

        If RegistryGetString Is Nothing Then RegistryGetString = ""
        Return RegistryGetString
    End Function

    ''' <summary>
    ''' While the left button is held, the form is placed so the cursor keeps the offset recorded on
    ''' MouseDown. For example, an offset of (30,10) with the cursor at (200,150) puts the form at
    ''' (170,140).
    ''' </summary>
    Private Sub Me_UIVerifyDriver_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, LabelControl1.MouseMove, LabelControl2.MouseMove, Label_APP.MouseMove, Label_TEXT.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me_UIVerifyDriver_Point = MousePosition
            Me_UIVerifyDriver_Point.X -= Me_UIVerifyDriver_X
            Me_UIVerifyDriver_Point.Y -= Me_UIVerifyDriver_Y
            Me.Location = Me_UIVerifyDriver_Point
        End If
    End Sub
    Private Sub Me_UIVerifyDriver_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, LabelControl1.MouseDown, LabelControl2.MouseDown, Label_APP.MouseDown, Label_TEXT.MouseDown
        Me_UIVerifyDriver_X = MousePosition.X - Me.Location.X
        Me_UIVerifyDriver_Y = MousePosition.Y - Me.Location.Y
    End Sub
    ''' <summary>
    ''' Loads the INF file and returns the Identify value from its [IDENTIFICATION] group, or ""
    ''' when that group is absent.
    ''' </summary>
    Public Function VerifyIdentificationDriver(ByVal FileName As String) As String
        Dim Key As String = ""
        Dim myIni As MeUI_FileInF
        myIni = New MeUI_FileInF(FileName)
        myIni.Carica()
        ' The group is looked up twice, once to test for Nothing and once to read the key.
        If Not myIni.GetGruppoByNome("[IDENTIFICATION]") Is Nothing Then
            Key = myIni.GetGruppoByNome("[IDENTIFICATION]").GetChiaveByNome("Identify_DRAVEVIO").Valore
        End If
        Return Key
    End Function

End Class
