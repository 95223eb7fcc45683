Imports System.Reflection

Public Class AboutTests
    ' The xunit domain has no entry assembly, and the grid lists the entry assembly's references. So the example host
    ' is run here once without arguments (it only prints its usage), which makes it this domain's entry assembly.
    Private Shared Function Host() As Assembly
        If Assembly.GetEntryAssembly() Is Nothing Then AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MeSupport.Example.exe"))
        Return Assembly.GetEntryAssembly()
    End Function

    ' The names of the unsigned assemblies reachable from a, itself included, not looking into those in the GAC.
    Private Shared Sub Unsigned(a As Assembly, seen As HashSet(Of String), names As List(Of String))
        If Not seen.Add(a.FullName) Then Return
        If a.GetName().GetPublicKeyToken().Length = 0 Then names.Add(a.GetName().Name)
        If a.GlobalAssemblyCache Then Return
        For Each r In a.GetReferencedAssemblies()
            Unsigned(Assembly.Load(r), seen, names)
        Next
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ShowsTabsTheHostsReferencesAndTheLicence(activated As Boolean)
        Dim expected As New List(Of String)
        Unsigned(Host(), New HashSet(Of String), expected)
        Dim tabs As String = Nothing, listed As String() = Nothing, description As String = Nothing
        Dim licence As String = Nothing, colour As Color
        Using f As New MeAbout, tm = WhenOpen(Of MeAbout)(
            Sub(a)
                tabs = a.XtraTab_A.Text & "|" & a.XtraTab_B.Text & "|" & a.XtraTab_C.Text
                Dim grid = CType(a.Controls.Find("gridControl1", True)(0), DevExpress.XtraGrid.GridControl)
                listed = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
                ' A mouse click on the BRAVIREN row.
                Dim click As New DataGridViewCellMouseEventArgs(0, Array.IndexOf(listed, "BRAVIREN"), 2, 2, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                GetType(DataGridView).GetMethod("OnCellMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {click})
                description = a.TextBoxDescription.Text
                a.XtraTabControl.SelectedTabPage = a.XtraTab_C
                licence = If(a.LabelVersioneRegistrata.Visible, a.LabelVersioneRegistrata.Text, Nothing)
                colour = a.LabelVersioneRegistrata.ForeColor
                Press(a.TS_OKButton)
            End Sub, Function(a) CType(a.Controls.Find("gridControl1", True)(0), DataGridView).Rows.Count > 0)
            f.ABOUTSHOW_TitleTabPanels = "Base|Plugins|Licences"
            f.ABOUTSHOW_ShowLicenceCopy = True
            f.ABOUTSHOW_VersionLicencedTo = "Licensed to nobody"
            f.ABOUTSHOW_IsLicenceActivated = activated
            f.ShowDialog()
        End Using
        Assert.Equal("Base|Plugins|Licences", tabs)
        Assert.Subset(New HashSet(Of String)(expected), New HashSet(Of String) From {"MeSupport.Example", "MeSupport", "BRAVIREN"})
        Assert.Equal(expected, listed)
        Assert.Equal("BRAVIREN skin information", description)
        Assert.Equal("Licensed to nobody", licence)
        Assert.Equal(Not activated, colour = Color.Orange)
    End Sub
End Class
