' A modal port-picker dialog that lists serial ports found through WMI in a fixed grid of numbered
' COM rows and reports the user's choice through the MEPORTS_SelectPORT event. Each scan runs
' VisualizzaEnumerazionePorte, which resets the shared _MESYSRES_ENUMPORTS table and fills it in
' Me_SystemEnumeratePortsRELOAD. That reload queries Win32_PnpEntity when enabled, then
' Win32_SerialPort, and probes each port by opening it. A timeout timer marks the scan as failed
' if both phases have not finished when it fires. The scan runs at Shown and again on every
' WM_DEVICECHANGE message. The caller must set MEPORTS_SetValueParameters before Load, because
' Load reads its first five elements.
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO.Ports
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class Me_UIEnumeratePorts
    ''''' Const Port State (Bit1, Bit2, Bit4): '''''
    Private Const SSYSTEMPORT As String = "[System Port]"
    Private Const LPORTSUI_COMN = 0   '// user-visible COM number checkbox
    Private Const LPORTSUI_COMH = 1   '// user-visible COM history port
    Private Const LPORTSUI_COMD = 2   '// user-visible display device
    Private Const LPORTSUI_BITS = 3    '// User-Visible INUSE BITS 
    ''' <summary>
    ''' The hidden BitS cell holds "modem|usb|inuse", and these values are the positions of those
    ''' flags after splitting on "|". Index 2, the in-use flag, is the one read by RowCellStyle and
    ''' VisualizzaDettaglio.
    ''' </summary>
    Private Const LPORTSTATE_MODEM = 0   '// modem vs direct
    Private Const LPORTSTATE_ISUSB = 1  '// USB Port vs OEM 
    Private Const LPORTSTATE_INUSE = 2   '// 1-in use
    ''' <summary>
    ''' This also fixes the grid at rows COM 001 to COM 200.
    ''' </summary>
    Private Const ENUMERATE_MAXLIMITSPORTS As Integer = 200  '// Limits of Total Ports Controlled
    Private Const ENUMERATE_NPORT = 0
    Private Const ENUMERATE_SHWID = 1   '// Short Hardware ID to be used
    Private Const ENUMERATE_SDESC = 2
    Private Const ENUMERATE_ISUSB = 3
    Private Const ENUMERATE_ISMDM = 4
    Private Const ENUMERATE_ISOPN = 5

    ''' <summary>
    ''' Form dragging: MouseDown stores the cursor's offset from the form's top-left corner in the X
    ''' and Y fields, and MouseMove subtracts that offset from the cursor position to place the
    ''' form.
    ''' </summary>
    Private MeUIEnumeratePorts_Point As Point = New Point
    Private MeUIEnumeratePorts_X As Integer
    Private MeUIEnumeratePorts_Y As Integer

    ''' <summary>
    ''' Back colour painted on whichever of BT_2 or BT_3 has focus.
    ''' </summary>
    Private _apparenceDefaultButtonColor As Color = Color.FromArgb(51, 102, 255)
    ''' <summary>
    ''' Stays False until Shown, so the button focus handlers leave colours alone while the form is
    ''' still being built.
    ''' </summary>
    Private _formShowingArrived As Boolean = False

    ''' <summary>
    ''' Backing table for the grid. Column 1 holds the "COM nnn" label and column 2 the visible
    ''' description text. Hidden column 3 holds the hardware ID, and hidden column 4 holds the BitS
    ''' string.
    ''' </summary>
    Private dtAssembly As New DataTable
    Private dtColumn1 As DataColumn
    Private dtColumn2 As DataColumn
    Private dtColumn3 As DataColumn
    Private dtColumn4 As DataColumn

    Private Column1_HeaderText As String = ""
    Private Column1_ToolTipText As String = ""
    Private Column2_HeaderText As String = ""
    Private Column2_ToolTipText As String = ""

    ''' <summary>
    ''' Row handle last passed to VisualizzaDettaglio. HoSelezionatoUnaPortaValida reads the chosen
    ''' port from this row.
    ''' </summary>
    Private nRowSelected As Integer = 0
    ''' <summary>
    ''' Handle of the row highlighted and focused after a scan, or -1 when no row matched.
    ''' </summary>
    Private nRowDomustech As Integer = 0
    Private nCellSelected As Integer = 0
    ''' <summary>
    ''' True while a scan is filling the grid. Double-clicks are ignored during that time, and a
    ''' nested scan skips the hide-and-pause step.
    ''' </summary>
    Private bStatoCaricamentoLista_COM As Boolean = False
    Private DescButton_Confirm As String = ""

    Private nBit_MODEM As Integer = 0
    Private nBit_USB As Integer = 0
    Private nBit_ISUSE As Integer = 0

    Private sTextERROR_ISERROR As String = ""
    Private sTextERROR_ISWAIT As String = ""
    Private bViewERRORE As Boolean = False

    ''' <summary>
    ''' These flags are Shared, so a value set through one instance applies to every instance of
    ''' this form.
    ''' </summary>
    Private Shared _IsSelectSystemPorts As Boolean = False
    Private Shared _bUseVMI_PnpEntity As Boolean = False
    Private Shared _bShowTopMost As Boolean = True

    ''' <summary>
    ''' While the first flag is True, a scan request only sets the pending flag and returns without
    ''' scanning.
    ''' </summary>
    Private _StatoModificaParametriATTIVATO As Boolean = False
    Private _RichiestaPendenteDEVICECHANGE As Boolean = False

    ''' <summary>
    ''' Progress flags for the timeout timer. Each is set when its WMI phase completes.
    ''' PassoXTimer_ERRORE makes the enumeration loops exit early.
    ''' </summary>
    Private PassoXTimer_Win32PnPEntity As Boolean = False
    Private PassoXTimer_Win32SerialPort As Boolean = False
    Private PassoXTimer_ERRORE As Boolean = False


    ''' <summary>
    ''' One detected port. A slot is free when bIsPresent is False.
    ''' </summary>
    Public Structure _ENUMPORTS
        Dim nPort As Integer
        Dim sHwID As String
        Dim sDesc As String
        Dim bIsUSB As Boolean
        Dim bIsPresent As Boolean           ' Check Present Enumerate Port
        Dim bIsModem As Boolean            ' Check Present Under MODEM Logic
        Dim bIsOpened As Boolean            ' Check Present Opened Port (INUSE)
    End Structure

    ''' <summary>
    ''' Every member is Shared, so there is a single port table per process, rebuilt at the start of
    ''' each scan.
    ''' </summary>
    Public Structure _MESYSRES_ENUMPORTS
        Public Shared bReloadIsExecuted As Boolean
        Public Shared bErrorOnEnumerationPorts As Boolean
        Public Shared sEnumPorts() As _ENUMPORTS

        ''' <summary>
        ''' Resets the table before a scan. Slots 0 to ENUMERATE_MAXLIMITSPORTS - 1 get nPort -1 and
        ''' bIsPresent False, which lets InsertValueInto_MySystemEnumeratePort reuse them from the
        ''' start.
        ''' </summary>
        Public Shared Sub Inizialize_Struct()
            ReDim sEnumPorts(ENUMERATE_MAXLIMITSPORTS)
            bErrorOnEnumerationPorts = False
            bReloadIsExecuted = False
            For mIA As Integer = 0 To ENUMERATE_MAXLIMITSPORTS - 1
                sEnumPorts(mIA).nPort = -1
                sEnumPorts(mIA).sHwID = ""
                sEnumPorts(mIA).sDesc = ""
                sEnumPorts(mIA).bIsUSB = False
                sEnumPorts(mIA).bIsPresent = False
                sEnumPorts(mIA).bIsModem = False
                sEnumPorts(mIA).bIsOpened = False
            Next
        End Sub
    End Structure


    ''''''''' Eventi For UIEnumerate ''''''''
    Public Event MEPORTS_SelectPORT(ByVal nNumPort As Integer, ByVal sHardwareID As String, ByVal sDescription As String, ByVal GetValueParameters() As String)

    ''''''''' Property For UIEnumerate (Public) '''''''''
    Public WriteOnly Property MEPORTS_IsSelectSystemPorts() As Boolean
        Set(value As Boolean)
            _IsSelectSystemPorts = value
        End Set
    End Property
    ''' <summary>
    ''' When True, the reload also walks Win32_PnpEntity before Win32_SerialPort.
    ''' </summary>
    Public WriteOnly Property MEPORTS_IsUseVMI_PnpEntity() As Boolean
        Set(value As Boolean)
            _bUseVMI_PnpEntity = value
        End Set
    End Property

    ''' <summary>
    ''' Array supplied by the caller. Load joins elements 0 to 4 into the parameter label, and the
    ''' array is passed back unchanged through MEPORTS_SelectPORT. It needs at least five elements
    ''' before Load runs.
    ''' </summary>
    Private _SetValueParameters() As String
    Public WriteOnly Property MEPORTS_SetValueParameters() As String()
        Set(ByVal value As String())
            _SetValueParameters = value
        End Set
    End Property

    Private _SetImageTTIPButton As String = Nothing

    Private _SetTitleApplicationName As String = "Nome Applicazione"
    Public WriteOnly Property MEPORTS_SetTitleApplicationName() As String
        Set(ByVal value As String)
            _SetTitleApplicationName = value
        End Set
    End Property

    ''' <summary>
    ''' Set True by the cancel button and False when a port is chosen, so the caller can tell how
    ''' the dialog ended.
    ''' </summary>
    Private _GetRiconoscimentoPortaAnnullata As Boolean = False
    Public ReadOnly Property MEPORTS_StatusDoorCanceledRecognition() As Boolean
        Get
            Return _GetRiconoscimentoPortaAnnullata
        End Get
    End Property

    ''' <summary>
    ''' Text for the highlighted row's description. It replaces the description before Windows 10
    ''' and is appended in parentheses on Windows 10. It is ignored when blank.
    ''' </summary>
    Private _SetReplaceTextDriverName As String = ""
    Public WriteOnly Property MEPORTS_SetReplaceTextDriverName() As String
        Set(ByVal value As String)
            _SetReplaceTextDriverName = value
        End Set
    End Property
    ''''''''' Fine Property For UIEnumerate (Public) '''''''''

    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            ' WM_DEVICECHANGE (0x219) triggers a full synchronous rescan. The base WndProc call
            ' sits in Finally, so the message is always passed on even if the rescan throws.
            Const WM_DEVICECHANGE = &H219
            Select Case m.Msg
                Case WM_DEVICECHANGE 'Notifica Una Modifica di Stato Device Dispositivi Variati
                    VisualizzaEnumerazionePorte()
            End Select
        Catch ex As Exception
        Finally
            MyBase.WndProc(m)
        End Try
    End Sub
    Private Sub MePorts_UIEnumerate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The interface message is split on "|". Indices 1 and 3 to 10 are used, and 0 and 2 are
        ' skipped. If there are fewer than eleven parts, the resulting exception sends every text
        ' to the English defaults in the Catch block.
        Label_TEXT.Text = MeControl.FNGeneralFunctions.Me_QueryMessage.MeQueryMessage_RetryMessage("ENUMERATEPORTS_TITLE", False)
        Dim _TextSetButton As String() = MeControl.FNGeneralFunctions.Me_QueryMessage.MeQueryMessage_RetryMessage("ENUMERATEPORTS_INTERFACE", False).Split("|"c)
        Try
            BT_3.Text = _TextSetButton(1)
            DescButton_Confirm = _TextSetButton(1)
            Column1_HeaderText = _TextSetButton(3) 'Com name.
            Column1_ToolTipText = _TextSetButton(4)
            Column2_HeaderText = _TextSetButton(5) 'hWid
            Column2_ToolTipText = _TextSetButton(6)
            Label_TXT_DESCRIPT.Text = _TextSetButton(7)
            Label_TXT_INUSE.Tag = _TextSetButton(8)
            Label_TXT_INUSE.Text = ""
            ' The literal two-character sequence "\n" in the message text becomes a real line
            ' break.
            sTextERROR_ISWAIT = _TextSetButton(9).Replace("\n", vbNewLine)
            sTextERROR_ISERROR = _TextSetButton(10).Replace("\n", vbNewLine)
        Catch ex As Exception
            BT_3.Text = "Select"
            DescButton_Confirm = "Selected"
            Column1_HeaderText = "Com #"
            Column1_ToolTipText = "Number of communication port"
            Column2_HeaderText = "Hardware ID"
            Column2_ToolTipText = "ID type of hardware"
            Label_TXT_DESCRIPT.Text = "Description Port Type"
            Label_TXT_INUSE.Tag = "This port is already in use ?"
            Label_TXT_INUSE.Text = ""
            sTextERROR_ISWAIT = "Automatic Detection!\n\n\nWait .....".Replace("\n", vbNewLine)
            sTextERROR_ISERROR = "Error detection in the automatic doors!\n\n\nOne or more devices are not properly installed.\n\n\n(Wait for automatic attempt to re-read) ".Replace("\n", vbNewLine)
        End Try

        ' These are cleared regardless of the texts set above. VisualizzaDettaglio fills them when
        ' a row gets focus.
        Label_TXT_PARAMS.Text = ""
        Label_TXT_DESCRIPT.Text = ""
        Label_TXT_INUSE.Text = ""

        ' The Tag keeps the joined parameters, for example "a,b,c,d,e". It is copied into the
        ' label only for rows that have a description.
        Label_TXT_PARAMS.Tag = _SetValueParameters(0) & "," & _SetValueParameters(1) & "," & _SetValueParameters(2) & "," & _SetValueParameters(3) & "," & _SetValueParameters(4)

        dtAssembly.Clear()
        ' Columns are added unnamed and renamed below to "_" plus their caption, for example "_Com
        ' #". For that reason the two header texts must differ, because DataTable column names
        ' must be unique.
        dtColumn1 = dtAssembly.Columns.Add()
        dtColumn2 = dtAssembly.Columns.Add()
        dtColumn3 = dtAssembly.Columns.Add()
        dtColumn4 = dtAssembly.Columns.Add()

        dtColumn1.Caption = Column1_HeaderText
        dtColumn1.ColumnName = "_" & dtColumn1.Caption
        dtColumn2.Caption = Column2_HeaderText
        dtColumn2.ColumnName = "_" & dtColumn2.Caption

        dtColumn3.Caption = "Desc"
        dtColumn3.ColumnName = "_" & dtColumn3.Caption
        dtColumn4.Caption = "BitS"
        dtColumn4.ColumnName = "_" & dtColumn4.Caption

        ' Binding creates the grid columns from the table, so the lookups by ColumnName below only
        ' work after this line.
        gridControl1.DataSource = dtAssembly
        With gridView1
            .Columns(dtColumn1.ColumnName).OptionsColumn.FixedWidth = True
            .Columns(dtColumn1.ColumnName).OptionsColumn.AllowSize = False
            .Columns(dtColumn1.ColumnName).OptionsColumn.AllowEdit = False
            .Columns(dtColumn1.ColumnName).OptionsColumn.AllowMove = False
            .Columns(dtColumn1.ColumnName).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            .Columns(dtColumn1.ColumnName).OptionsColumn.ShowInExpressionEditor = False

            .Columns(dtColumn2.ColumnName).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Columns(dtColumn2.ColumnName).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Columns(dtColumn2.ColumnName).OptionsColumn.AllowEdit = False
            .Columns(dtColumn2.ColumnName).OptionsColumn.AllowMove = False
            .Columns(dtColumn2.ColumnName).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            .Columns(dtColumn2.ColumnName).OptionsColumn.ShowInExpressionEditor = False
            ' Desc and BitS are hidden but still read through GetDataRow indexes 2 and 3.
            .Columns(dtColumn3.ColumnName).Visible = False
            .Columns(dtColumn4.ColumnName).Visible = False

        End With
    End Sub

    Private Sub MePorts_UIEnumerate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Label_APP.Text = _SetTitleApplicationName
        Me.Text = _SetTitleApplicationName & Space(5) & "[ " & MeControl.FNGeneralFunctions.Me_QueryMessage.MeQueryMessage_RetryMessage("ENUMERATEPORTS_TITLE", False) & " ]"

        ' TopMost comes from the shared _bShowTopMost flag.
        Me.TopMost = _bShowTopMost
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.WindowState = FormWindowState.Normal
        ' Set before SettingButtonDefault so the GotFocus handler paints BT_3 as the focused
        ' button.
        _formShowingArrived = True
        SettingButtonDefault(BT_3)
        VisualizzaEnumerazionePorte()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from a fresh scan. Rows are refilled only when the reload completed and
    ''' the timer did not flag an error. Otherwise the previous rows stay as they were.
    ''' </summary>
    Private Sub VisualizzaEnumerazionePorte()
        If _StatoModificaParametriATTIVATO Then
            _RichiestaPendenteDEVICECHANGE = True
            Exit Sub
        Else
            _RichiestaPendenteDEVICECHANGE = False
            _StatoModificaParametriATTIVATO = False
        End If
        Try
            ' On the first entry of a scan, the select button is hidden and focus moves to BT_2.
            ' The form is repainted and paused through MeUtilities_SleepSec before the slow WMI
            ' work begins.
            If bStatoCaricamentoLista_COM = False Then
                BT_3.Visible = False
                SettingButtonDefault(BT_2)
                bViewERRORE = False
                Me.Refresh()
                MeControl.FNGeneralFunctions.Me_Utilities.MeUtilities_SleepSec(1000)
            End If
            bStatoCaricamentoLista_COM = True
            Dim Index As Integer = 0
            SplashScreenPorts.ShowWaitForm()
            SplashScreenPorts.SetWaitFormCaption("DRAVEVIO SpA")
            SplashScreenPorts.SetWaitFormDescription(sTextERROR_ISWAIT)
            ' The table must be reset before the reload, because
            ' InsertValueInto_MySystemEnumeratePort fills the first free slots.
            _MESYSRES_ENUMPORTS.Inizialize_Struct()
            Me_SystemEnumeratePortsRELOAD()
            If SplashScreenPorts.IsSplashFormVisible Then SplashScreenPorts.CloseWaitForm()
            ''' Aggiornamento Lista Porte Com '''
            If _MESYSRES_ENUMPORTS.bReloadIsExecuted Then
                If Not _MESYSRES_ENUMPORTS.bErrorOnEnumerationPorts Then
                    '''' Vuoto le Celle
                    dtAssembly.Rows.Clear()
                    ' Creates one empty row per possible port: row 0 is "COM 001" and row 199 is
                    ' "COM 200".
                    For Index = 0 To ENUMERATE_MAXLIMITSPORTS - 1
                        dtAssembly.Rows.Add("COM " & Format(Index + 1, "000"), "", "", "")
                    Next
                    gridControl1.RefreshDataSource()
                    nRowDomustech = -1
                    For Index = 0 To ENUMERATE_MAXLIMITSPORTS - 1
                        nBit_MODEM = 0
                        nBit_USB = 0
                        nBit_ISUSE = 0
                        If _MESYSRES_ENUMPORTS.sEnumPorts(Index).bIsPresent Then
                            ' A port's row index is its number minus one. For example, COM7 goes
                            ' to row 6, shown as "COM 007".
                            Dim nNameRow As Integer = _MESYSRES_ENUMPORTS.sEnumPorts(Index).nPort - 1 'Nome Porta.
                            nBit_MODEM = CInt(IIf(_MESYSRES_ENUMPORTS.sEnumPorts(Index).bIsModem, 1, 0))
                            nBit_USB = CInt(IIf(_MESYSRES_ENUMPORTS.sEnumPorts(Index).bIsUSB, 1, 0))
                            nBit_ISUSE = CInt(IIf(_MESYSRES_ENUMPORTS.sEnumPorts(Index).bIsOpened, 1, 0))
                            Dim sDescString As String = _MESYSRES_ENUMPORTS.sEnumPorts(Index).sDesc
                            ' Before Windows 10, the row whose description contains a fixed
                            ' driver-name text is highlighted. On Windows 10, any USB port is
                            ' highlighted. When several ports match, the last one enumerated wins.
                            If Not MeControl.FNGeneralFunctions.Me_Utilities.MeUtilities_IsWindows10 Then
                                If _MESYSRES_ENUMPORTS.sEnumPorts(Index).sDesc.ToUpper.Contains("DOMUSTECH FREE") Then
                                    nRowDomustech = gridView1.GetRowHandle(nNameRow)
                                    If _SetReplaceTextDriverName.Trim.Length > 0 Then sDescString = _SetReplaceTextDriverName
                                End If
                            Else
                                If _MESYSRES_ENUMPORTS.sEnumPorts(Index).bIsUSB Then
                                    nRowDomustech = gridView1.GetRowHandle(nNameRow)
                                    If _SetReplaceTextDriverName.Trim.Length > 0 Then sDescString = _MESYSRES_ENUMPORTS.sEnumPorts(Index).sDesc & " (" & _SetReplaceTextDriverName & ")"
                                End If
                            End If
                            ' COM1 and COM2 get the SSYSTEMPORT tag. VisualizzaDettaglio checks
                            ' for that tag to refuse selection unless _IsSelectSystemPorts is set.
                            If _MESYSRES_ENUMPORTS.sEnumPorts(Index).nPort >= 1 And _MESYSRES_ENUMPORTS.sEnumPorts(Index).nPort <= 2 Then sDescString &= "  " & SSYSTEMPORT
                            ' When the PnpEntity query is on, a port found by both queries fills
                            ' two slots. The Win32_SerialPort entry comes later and writes last
                            ' into the same row.
                            gridView1.SetRowCellValue(gridView1.GetRowHandle(nNameRow), dtColumn2.ColumnName, sDescString)
                            gridView1.SetRowCellValue(gridView1.GetRowHandle(nNameRow), dtColumn3.ColumnName, _MESYSRES_ENUMPORTS.sEnumPorts(Index).sHwID)
                            ' For example, "0|1|0" means a USB port that is not a modem and is
                            ' free.
                            gridView1.SetRowCellValue(gridView1.GetRowHandle(nNameRow), dtColumn4.ColumnName, nBit_MODEM & "|" & nBit_USB & "|" & nBit_ISUSE)
                        End If
                    Next
                    gridControl1.Refresh()

                    ' Cleared before focus moves, so a double-click works as soon as the row is
                    ' focused.
                    bStatoCaricamentoLista_COM = False

                    If nRowDomustech > -1 Then
                        gridView1.FocusedRowHandle = nRowDomustech
                    Else
                        ' Focus goes to row 1 first and then row 0, so the focused row really
                        ' changes and FocusedRowChanged refreshes the detail labels for row 0.
                        gridView1.FocusedRowHandle = gridView1.GetRowHandle(1)
                        System.Threading.Thread.Sleep(100)
                        gridView1.FocusedRowHandle = gridView1.GetRowHandle(0)
                    End If
                    gridView1.Focus()
                    gridView1.UpdateCurrentRow()
                End If
            End If
            ' Also reached when the grid was not rebuilt, so the loading flag does not stay set
            ' after a failed or timed-out scan.
            bStatoCaricamentoLista_COM = False
        Catch ex As Exception
            If SplashScreenPorts.IsSplashFormVisible Then SplashScreenPorts.CloseWaitForm()
        End Try
    End Sub

    Private Sub BT_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_2.Click
        ' Cancelling closes with DialogResult.No, and no selection event is raised.
        Me.DialogResult = DialogResult.No
        _GetRiconoscimentoPortaAnnullata = True
        Me.Close()
    End Sub

    Private Sub GridView1_DoubleClick(sender As Object, e As EventArgs) Handles gridView1.DoubleClick
        ' A double-click selects only when no scan is running, the port is not in use, and
        ' VisualizzaDettaglio has shown the select button.
        If bStatoCaricamentoLista_COM = True Then Exit Sub
        If Not Is_INUSE.Checked Then
            If BT_3.Visible = True Then HoSelezionatoUnaPortaValida()
        End If
    End Sub
    Private Sub GridView1_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles gridView1.RowCellStyle
        ' Styles cells from the BitS column. An in-use port gets a salmon gradient on its COM
        ' cell. The highlighted row is painted blue with white text unless it is in use, in which
        ' case only the salmon cell marks it.
        Dim bIsSELECT As Boolean = False
        ' Negative row handles, which hold no data row, keep the default style.
        If e.RowHandle < 0 Then Return
        Try
            If gridView1.GetDataRow(e.RowHandle)(3).ToString.Trim.Length > 0 Then
                Dim Hbits() As String = gridView1.GetDataRow(e.RowHandle)(3).ToString.Split("|"c)
                If Hbits(2) = "1" Then ' porta utilizzata!!!!
                    If e.Column.FieldName = dtColumn1.ColumnName Then
                        e.Appearance.BackColor2 = Color.LightSalmon
                    End If
                    If nRowDomustech = e.RowHandle Then bIsSELECT = True
                End If
            End If
            If nRowDomustech = e.RowHandle AndAlso Not bIsSELECT Then
                e.Appearance.BackColor = Color.FromArgb(42, 53, 255)
                e.Appearance.BackColor2 = Color.FromArgb(27, 13, 216)
                e.Appearance.ForeColor = Color.White
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The detail panel follows both keyboard focus changes and mouse clicks, and any exception
    ''' leaves it unchanged.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridView1.FocusedRowChanged
        Try
            VisualizzaDettaglio(gridView1.GetDataRow(e.FocusedRowHandle), e.FocusedRowHandle)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub GridView1_RowClick(sender As Object, e As RowClickEventArgs) Handles gridView1.RowClick, gridView1.RowCellClick
        Try
            VisualizzaDettaglio(gridView1.GetDataRow(e.RowHandle), e.RowHandle)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A row counts as an available port when its description is non-blank. The select button is
    ''' shown only for available ports that are not in use. Tagged system ports also require
    ''' _IsSelectSystemPorts. In every other case focus falls back to BT_2.
    ''' </summary>
    Private Sub VisualizzaDettaglio(ByVal row As DataRow, ByVal _HrowHandle As Integer)
        If row Is Nothing Then Exit Sub
        Dim bPortaDisponibile As Boolean = False
        Try

            Is_INUSE.Checked = False
            If row(1).ToString.Trim.Length > 0 Then bPortaDisponibile = True
            If row(3).ToString.Trim.Length > 0 Then
                Dim Hbits() As String = Split(row(3).ToString(), "|")
                Is_INUSE.Checked = Hbits(2) = "1" ' porta utilizzata!!!!
            Else
                Is_INUSE.Checked = False
            End If
            If Is_INUSE.Checked Then
                Label_TXT_INUSE.Text = Label_TXT_INUSE.Tag.ToString
                Label_TXT_INUSE.Appearance.ForeColor = Color.FromArgb(255, 77, 0)
            Else
                Label_TXT_INUSE.Appearance.ForeColor = Color.White
                Label_TXT_INUSE.Text = ""
            End If

            Label_TXT_DESCRIPT.Text = row(1).ToString
            If Label_TXT_DESCRIPT.Text.Trim.Length > 0 Then
                Label_TXT_PARAMS.Text = Label_TXT_PARAMS.Tag.ToString
            Else : Label_TXT_PARAMS.Text = ""
            End If


            If bPortaDisponibile Then
                ' For example, "Selected: COM 005", built from DescButton_Confirm and the row
                ' label.
                BT_3.Text = DescButton_Confirm & ": " & row(0).ToString.Trim()
                If Is_INUSE.Checked Then
                    BT_3.Visible = False
                    SettingButtonDefault(BT_2)
                Else
                    ''''''''' Se non presente Attiva Selezione Delle Porte System Port ''''''''''
                    If _IsSelectSystemPorts Then
                        BT_3.Visible = True
                        SettingButtonDefault(BT_3)
                        '''''' Mostra Sempre La Seleziona abilitata Porte Disponibili ''''''''''
                    Else
                        If row(1).ToString.Contains(SSYSTEMPORT) Then
                            BT_3.Visible = False
                            SettingButtonDefault(BT_2)
                        Else
                            BT_3.Visible = True
                            SettingButtonDefault(BT_3)
                        End If
                    End If
                End If
            Else
                BT_3.Visible = False
                SettingButtonDefault(BT_2)
            End If
            ' Stored even for rows that cannot be selected. The callers check BT_3 and Is_INUSE
            ' before using it.
            nRowSelected = _HrowHandle
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reports the chosen row to event handlers and closes with OK. The port number comes from the
    ''' label: "COM 005" becomes " 005" after removing "COM", and CInt turns that into 5. Hardware
    ''' ID comes from column 2 and description from column 1, including any system tag or driver
    ''' text.
    ''' </summary>
    Private Sub HoSelezionatoUnaPortaValida()
        _GetRiconoscimentoPortaAnnullata = False
        RaiseEvent MEPORTS_SelectPORT(CInt(CStr(gridView1.GetDataRow(nRowSelected)(0)).Replace("COM", "")), CStr(gridView1.GetDataRow(nRowSelected)(2)), CStr(gridView1.GetDataRow(nRowSelected)(1)), _SetValueParameters)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub BT_3_Click(sender As Object, e As EventArgs) Handles BT_3.Click
        If Not Is_INUSE.Checked Then HoSelezionatoUnaPortaValida()
    End Sub

#Region "Enumerate Serial Ports Objects"
    Private Sub Me_SystemEnumeratePortsRELOAD()
        Dim sPort As String
        Dim bIsUSBDEV As Boolean = False
        Dim bIsCOM_OK As Boolean = False
        PassoXTimer_Win32PnPEntity = False
        PassoXTimer_Win32SerialPort = False
        PassoXTimer_ERRORE = False
        ' The timer is armed for 10000 ms before the queries start. Its Tick handler flags an
        ' error if either phase flag is still False by then.
        GestioneTimer_TIMEOUT.Interval = 10000
        GestioneTimer_TIMEOUT.Enabled = True
        GestioneTimer_TIMEOUT.Start()
        ' Any statement that fails below is skipped and the loop goes on. A device with an
        ' unreadable property, or a port name that CInt cannot convert, loses its entry but does
        ' not stop the scan, and bReloadIsExecuted is still set at the end. The device test is
        ' kept in bIsCOM_OK first: a failing If condition would go on into its body.
        On Error Resume Next
        ''''''''''''' Verifica Presenza Porte Note Dispositivi Abilitati '''''''''''''''
        Dim objCol As ManagementObjectCollection
        Dim objMgmt As ManagementObjectSearcher
        Dim obj As ManagementObject
        If _bUseVMI_PnpEntity Then
            objMgmt = New ManagementObjectSearcher("root\\CIMV2", "Select * from Win32_PnpEntity")
            objMgmt.Options.EnsureLocatable = True
            objCol = objMgmt.Get()
            For Each obj In objCol
                If PassoXTimer_ERRORE = True Then Exit Sub '''''''''''''''' Blocca Lo Scodinamento Timer
                bIsCOM_OK = False
                ' The test is case-insensitive. The Name must contain "(COM" and the Status must
                ' contain "OK".
                bIsCOM_OK = obj.Properties("Name").Value.ToString().ToUpper().Contains("(COM") AndAlso obj.Properties("Status").Value.ToString().ToUpper().Contains("OK")
                If bIsCOM_OK Then
                    ' For example, Name "USB Serial Device (COM5)" becomes "5)" after "(COM", then
                    ' "5" after trimming the ")".
                    sPort = obj.Properties("Name").Value.ToString().Substring(obj.Properties("Name").Value.ToString.IndexOf("(COM") + 4)
                    sPort = sPort.TrimEnd(")"c)

                    bIsUSBDEV = False
                    ' This check is case-sensitive on Name, unlike the "(COM" test.
                    If obj.Properties("Name").Value.ToString().Contains("USB") Then bIsUSBDEV = True
                    ' The modem flag is always False here. The port is briefly opened and closed
                    ' to fill the in-use flag.
                    InsertValueInto_MySystemEnumeratePort(CInt(sPort), obj.Properties("DeviceID").Value.ToString(), obj.Properties("Description").Value.ToString(), bIsUSBDEV, False, VerifyIfComPortISOpened(CInt(sPort)))
                End If
            Next
        End If
        ' Set even when the PnpEntity query was skipped, so the timer sees the first phase as
        ' done.
        PassoXTimer_Win32PnPEntity = True ''''''''''''''''''''''''''''''''''''''''''' Dichiaro Come Passato '''''''''''''''''''''''''''''''''''''''
        objMgmt = New ManagementObjectSearcher("Select * from Win32_SerialPort")
        objMgmt.Options.EnsureLocatable = True
        objCol = objMgmt.Get()
        For Each obj In objCol
            ''''''''' Captures ''''''
            If PassoXTimer_ERRORE = True Then Exit Sub '''''''''''''''' Blocca Lo Scodinamento Timer
            bIsCOM_OK = False
            bIsCOM_OK = obj.Properties("Name").Value.ToString().ToUpper().Contains("(COM") AndAlso obj.Properties("Status").Value.ToString().ToUpper().Contains("OK")
            If bIsCOM_OK Then
                sPort = obj.Properties("Name").Value.ToString().Substring(obj.Properties("Name").Value.ToString.IndexOf("(COM") + 4)
                sPort = sPort.TrimEnd(")"c)

                bIsUSBDEV = False
                If obj.Properties("Name").Value.ToString().Contains("USB") Then bIsUSBDEV = True
                InsertValueInto_MySystemEnumeratePort(CInt(sPort), obj.Properties("DeviceID").Value.ToString(), obj.Properties("Description").Value.ToString(), bIsUSBDEV, False, VerifyIfComPortISOpened(CInt(sPort)))
            End If
        Next
        PassoXTimer_Win32SerialPort = True
        ' Marks the table as usable. VisualizzaEnumerazionePorte rebuilds the grid only when this
        ' flag is set.
        _MESYSRES_ENUMPORTS.bReloadIsExecuted = True '''' Eseguita una verifica di caricamento Porte COM Richieste
    End Sub
#End Region

    ''' <summary>
    ''' Returns False when the port can be opened, and True when Open fails for any reason, such as
    ''' the port being held by another program or refusing access. The port is closed again before
    ''' returning.
    ''' </summary>
    Private Shared Function VerifyIfComPortISOpened(ByVal nComPort As Integer) As Boolean
        Dim TestSerialPort As New SerialPort
        Dim bPortInUseCheck As Boolean = False
        Try
            TestSerialPort.PortName = "COM" & nComPort
            TestSerialPort.Open()
            If TestSerialPort.IsOpen Then
                bPortInUseCheck = False
            Else
                bPortInUseCheck = True
            End If
        Catch ex As Exception
            bPortInUseCheck = True
        End Try
        TestSerialPort.Close()
        Return bPortInUseCheck
    End Function
    ''' <summary>
    ''' Writes into the first free slot without checking for duplicates. If all
    ''' ENUMERATE_MAXLIMITSPORTS slots are taken, the entry is dropped.
    ''' </summary>
    Private Sub InsertValueInto_MySystemEnumeratePort(ByVal nEnumeratePORT As Integer, ByVal sEnumerateHW As String, ByVal sEnumerateDS As String, ByVal bEnumerateUSB As Boolean, ByVal bEnumerateMODEM As Boolean, ByVal bEnumerateOPENED As Boolean)
        For i As Integer = 0 To ENUMERATE_MAXLIMITSPORTS - 1
            If Not _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsPresent Then
                _MESYSRES_ENUMPORTS.sEnumPorts(i).nPort = nEnumeratePORT
                _MESYSRES_ENUMPORTS.sEnumPorts(i).sHwID = sEnumerateHW
                _MESYSRES_ENUMPORTS.sEnumPorts(i).sDesc = sEnumerateDS
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsUSB = bEnumerateUSB
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsPresent = True
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsModem = bEnumerateMODEM
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsOpened = bEnumerateOPENED
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Matches slots by description rather than port number and overwrites the first match. With no
    ''' match it falls back to inserting. An empty description matches the first reset slot, because
    ''' reset slots hold "".
    ''' </summary>
    Private Sub VerifyValueInto_MySystemEnumeratePort(ByVal nEnumeratePORT As Integer, ByVal sEnumerateHW As String, ByVal sEnumerateDS As String, ByVal bEnumerateUSB As Boolean, ByVal bEnumerateMODEM As Boolean, ByVal bEnumerateOPENED As Boolean)
        Dim bFindIDEM As Boolean = False
        For i As Integer = 0 To ENUMERATE_MAXLIMITSPORTS - 1
            If _MESYSRES_ENUMPORTS.sEnumPorts(i).sDesc = sEnumerateDS Then
                _MESYSRES_ENUMPORTS.sEnumPorts(i).nPort = nEnumeratePORT
                _MESYSRES_ENUMPORTS.sEnumPorts(i).sHwID = sEnumerateHW
                _MESYSRES_ENUMPORTS.sEnumPorts(i).sDesc = sEnumerateDS
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsUSB = bEnumerateUSB
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsPresent = True
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsModem = bEnumerateMODEM
                _MESYSRES_ENUMPORTS.sEnumPorts(i).bIsOpened = bEnumerateOPENED
                bFindIDEM = True
                Exit For
            End If
        Next
        If Not bFindIDEM Then InsertValueInto_MySystemEnumeratePort(nEnumeratePORT, sEnumerateHW, sEnumerateDS, bEnumerateUSB, bEnumerateMODEM, bEnumerateOPENED)
    End Sub
    ''' <summary>
    ''' Returns False for a blank path or when the existence check throws.
    ''' </summary>
    Private Function FIleIsPresent(ByVal sPath_Filename As String) As Boolean
        Dim bResult_INFO As Boolean = False
        If Len(Trim(sPath_Filename)) > 0 Then
            Try
                bResult_INFO = My.Computer.FileSystem.FileExists(sPath_Filename)
            Catch ex As Exception
                bResult_INFO = False
            End Try
        End If
        Return bResult_INFO
    End Function
    Private Sub GestioneTimer_TIMEOUT_Tick(sender As Object, e As EventArgs) Handles GestioneTimer_TIMEOUT.Tick
        ' Stopping first makes the timer one-shot per scan. The error flag it may set is cleared
        ' by Inizialize_Struct at the start of the next scan.
        GestioneTimer_TIMEOUT.Stop()
        If PassoXTimer_Win32PnPEntity AndAlso PassoXTimer_Win32SerialPort Then
        Else
            _MESYSRES_ENUMPORTS.bErrorOnEnumerationPorts = True
        End If
    End Sub

    Private Sub MeUIEnumeratePorts_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, TableLayoutPanel1.MouseMove, Label_TEXT.MouseMove, LabelControl1.MouseMove, LabelControl2.MouseMove, Label_APP.MouseMove, Label_TXT_DESCRIPT.MouseMove, Label_TXT_INUSE.MouseMove, Label_TXT_PARAMS.MouseMove
        ' For example, pressing at screen (500,300) with the form at (400,250) gives an offset of
        ' (100,50). Dragging to (520,310) moves the form to (420,260).
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            MeUIEnumeratePorts_Point = MousePosition
            MeUIEnumeratePorts_Point.X = MeUIEnumeratePorts_Point.X - MeUIEnumeratePorts_X
            MeUIEnumeratePorts_Point.Y = MeUIEnumeratePorts_Point.Y - MeUIEnumeratePorts_Y
            Me.Location = MeUIEnumeratePorts_Point
        End If
    End Sub
    Private Sub MeUIEnumeratePorts_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, TableLayoutPanel1.MouseDown, Label_TEXT.MouseDown, LabelControl1.MouseDown, LabelControl2.MouseDown, Label_APP.MouseDown, Label_TXT_DESCRIPT.MouseDown, Label_TXT_INUSE.MouseDown, Label_TXT_PARAMS.MouseDown
        MeUIEnumeratePorts_X = MousePosition.X - Me.Location.X
        MeUIEnumeratePorts_Y = MousePosition.Y - Me.Location.Y
    End Sub

    ''' <summary>
    ''' Chooses the button by Name. Select raises GotFocus, which applies the highlight colours.
    ''' </summary>
    Private Sub SettingButtonDefault(ByVal oButton As DevExpress.XtraEditors.SimpleButton)
        If oButton.Name = "BT_2" Then
            BT_2.Select()
        ElseIf oButton.Name = "BT_3" Then
            BT_3.Select()
        End If
    End Sub
    Private Sub BT_32_GotFocus(sender As Object, e As EventArgs) Handles BT_2.GotFocus, BT_3.GotFocus
        If Not _formShowingArrived Then Exit Sub
        ' Clears both buttons' back colours, then paints the one receiving focus with the
        ' highlight colour and white text.
        Dim nowButtonFocus As DevExpress.XtraEditors.SimpleButton = TryCast(sender, DevExpress.XtraEditors.SimpleButton)
        BT_3.Appearance.BackColor = System.Drawing.Color.Empty
        BT_3.Appearance.BackColor2 = System.Drawing.Color.Empty
        BT_2.Appearance.BackColor = System.Drawing.Color.Empty
        BT_2.Appearance.BackColor2 = System.Drawing.Color.Empty
        nowButtonFocus.Appearance.BackColor = _apparenceDefaultButtonColor
        nowButtonFocus.Appearance.BackColor2 = _apparenceDefaultButtonColor
        nowButtonFocus.Appearance.ForeColor = Color.White
    End Sub
    Private Sub BT_32_LostFocus(sender As Object, e As EventArgs) Handles BT_2.LostFocus, BT_3.LostFocus
        If Not _formShowingArrived Then Exit Sub
        Dim nowButtonFocus As DevExpress.XtraEditors.SimpleButton = TryCast(sender, DevExpress.XtraEditors.SimpleButton)
        ' Resets both buttons to plain back colours and black text.
        BT_3.Appearance.BackColor = System.Drawing.Color.Empty
        BT_3.Appearance.BackColor2 = System.Drawing.Color.Empty
        BT_3.Appearance.ForeColor = System.Drawing.Color.Black
        BT_2.Appearance.BackColor = System.Drawing.Color.Empty
        BT_2.Appearance.BackColor2 = System.Drawing.Color.Empty
        BT_2.Appearance.ForeColor = System.Drawing.Color.Black
    End Sub
End Class
