Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

' The COM-port dialog as a user runs it: pseudo-terminals linked as COM<n> in the working folder, listed by the
' WMI stand-in and probed by Mono's SerialPort (stubs/ptyline preloaded). Each test makes its own folder.
Public Class PortsDialogTests
    Implements IDisposable

    <DllImport("libc")> Private Shared Function posix_openpt(flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function grantpt(fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function unlockpt(fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function ptsname(fd As Integer) As IntPtr
    End Function
    <DllImport("libc")> Private Shared Function symlink(target As String, linkPath As String) As Integer
    End Function
    <DllImport("libc")> Private Shared Function close(fd As Integer) As Integer
    End Function

    Private Shared ReadOnly Params As String() = {"9600", "N", "8", "1", "NONE"}
    Private ReadOnly _home As String = Directory.GetCurrentDirectory()
    Private ReadOnly _folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ports-" & Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly _masters As New List(Of Integer)
    Private _selected As String = Nothing

    Public Sub New()
        Directory.SetCurrentDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _masters.ForEach(Sub(fd) close(fd))
        Directory.SetCurrentDirectory(_home)
        Directory.Delete(_folder, True)
    End Sub

    ' Opens a pseudo-terminal, kept open until Dispose, links it as name and gives its device path.
    Private Function LinkPty(name As String) As String
        Dim fd = posix_openpt(&H102) ' O_RDWR | O_NOCTTY
        Assert.True(fd >= 0 AndAlso grantpt(fd) = 0 AndAlso unlockpt(fd) = 0)
        _masters.Add(fd)
        Dim device = Marshal.PtrToStringAnsi(ptsname(fd))
        Assert.Equal(0, symlink(device, name))
        Return device
    End Function

    ' Shows the dialog as a caller does; act runs once its grid is filled, and the selection is kept in _selected.
    Private Function Run(act As Action(Of Me_UIEnumeratePorts, GridView), Optional dlg As Me_UIEnumeratePorts = Nothing) As Me_UIEnumeratePorts
        dlg = If(dlg, New Me_UIEnumeratePorts)
        dlg.MEPORTS_SetValueParameters = Params
        AddHandler dlg.MEPORTS_SelectPORT, Sub(n, hwID, desc, p) _selected = n & "|" & hwID & "|" & desc & "|" & String.Join(",", p)
        Dim grid = CType(dlg.Controls.Find("gridControl1", True)(0), GridControl)
        Using WhenOpen(Of Me_UIEnumeratePorts)(Sub(d)
                                                   act(d, CType(grid.MainView, GridView))
                                                   If d.DialogResult = DialogResult.None Then d.Close() ' not left open by a failing test
                                               End Sub, Function(d) grid.Rows.Count = 200)
            dlg.ShowDialog()
        End Using
        Return dlg
    End Function

    ' What the detail panel shows: description, parameters, in-use text, and the Select button when it is offered.
    Private Shared Function Details(d As Me_UIEnumeratePorts) As String
        Return d.Label_TXT_DESCRIPT.Text & "|" & d.Label_TXT_PARAMS.Text & "|" & d.Label_TXT_INUSE.Text & "|" & If(d.BT_3.Visible, d.BT_3.Text, "-")
    End Function

    Private Shared Sub DoubleClick(v As GridView)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(v.GridControl, {EventArgs.Empty})
    End Sub

    ' Three links: two ptys (COM7 through a second link, so its description and device differ) and COM5 to a missing path.
    <Fact>
    Public Sub ListsTheLinkedPortsAndSelectsOne()
        Dim com3 = LinkPty("COM3")
        Dim com7 = LinkPty("pty7")
        symlink("pty7", "COM7")
        symlink(Path.Combine(_folder, "missing"), "COM5")
        Dim rows As String = Nothing, com5 As String = Nothing, com7Shown As String = Nothing
        ' The wait form is up only during the scan, when the dialog's thread pumps no messages: a thread watches for it.
        Dim dlg As New Me_UIEnumeratePorts, waitShown = False, watching = True
        Dim watcher As New Threading.Thread(Sub()
                                                Do While watching AndAlso Not waitShown
                                                    waitShown = dlg.SplashScreenPorts.IsSplashFormVisible
                                                    Threading.Thread.Sleep(2)
                                                Loop
                                            End Sub) With {.IsBackground = True}
        watcher.Start()
        Using Run(Sub(d, v)
                      rows = v.GetDataRow(0)(0) & ".." & v.GetDataRow(199)(0) & ";" & String.Join(";",
                          Enumerable.Range(0, 200).Select(Function(i) v.GetDataRow(i)).Where(Function(r) r(1).ToString <> "").Select(Function(r) r(0) & "=" & r(1) & "," & r(2) & "," & r(3)))
                      v.FocusedRowHandle = 4
                      com5 = Details(d)
                      v.FocusedRowHandle = 6
                      com7Shown = Details(d)
                      d.BT_3.PerformClick()
                  End Sub, dlg)
            watching = False
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            Assert.False(dlg.MEPORTS_StatusDoorCanceledRecognition)
        End Using
        Assert.True(waitShown)
        Assert.Equal($"COM 001..COM 200;COM 003={com3},{com3},0|0|0;COM 005={_folder}/missing,{_folder}/missing,0|0|1;COM 007=pty7,{com7},0|0|0", rows)
        Assert.Equal($"{_folder}/missing|9600,N,8,1,NONE|This port is already in use ?|-", com5)
        Assert.Equal("pty7|9600,N,8,1,NONE||Select: COM 007", com7Shown)
        Assert.Equal($"7|{com7}|pty7|9600,N,8,1,NONE", _selected)
    End Sub

    ' A port that cannot be opened is in use: neither its Select handler nor a double-click takes it; Cancel returns No.
    <Fact>
    Public Sub APortInUseIsNotTakenAndCancelReturnsNo()
        symlink(Path.Combine(_folder, "missing"), "COM5")
        Dim inUse = False
        Using dlg = Run(Sub(d, v)
                            v.FocusedRowHandle = 4
                            inUse = d.Is_INUSE.Checked
                            Press(d.BT_3)
                            DoubleClick(v)
                            Press(d.BT_2)
                        End Sub)
            Assert.Equal(DialogResult.No, dlg.DialogResult)
            Assert.True(dlg.MEPORTS_StatusDoorCanceledRecognition)
        End Using
        Assert.True(inUse)
        Assert.Null(_selected)
    End Sub

    ' COM1 and COM2 are system ports, offered only with MEPORTS_IsSelectSystemPorts (here with the Win32_PnpEntity pass
    ' too). The dialog opens on COM 001 when no port is preferred.
    <Fact>
    Public Sub SystemPortsAreOfferedOnlyWhenAllowed()
        Dim com1 = LinkPty("COM1")
        Dim refused As String = Nothing, allowed As String = Nothing
        Using dlg = Run(Sub(d, v)
                            refused = Details(d)
                            DoubleClick(v)
                            Press(d.BT_2)
                        End Sub)
        End Using
        Assert.Equal($"{com1}  [System Port]|9600,N,8,1,NONE||-", refused)
        Assert.Null(_selected)
        Try
            Using dlg = Run(Sub(d, v)
                                allowed = Details(d)
                                DoubleClick(v)
                            End Sub, New Me_UIEnumeratePorts With {.MEPORTS_IsSelectSystemPorts = True, .MEPORTS_IsUseVMI_PnpEntity = True})
                Assert.Equal(DialogResult.OK, dlg.DialogResult)
            End Using
        Finally
            Call New Me_UIEnumeratePorts With {.MEPORTS_IsSelectSystemPorts = False, .MEPORTS_IsUseVMI_PnpEntity = False}.Dispose()
        End Try
        Assert.Equal($"{com1}  [System Port]|9600,N,8,1,NONE||Select: COM 001", allowed)
        Assert.Equal($"1|{com1}|{com1}  [System Port]|9600,N,8,1,NONE", _selected)
    End Sub
End Class
