''' <summary>
''' Tests the file, registry, INF and PDF-printing helpers against real temporary files and real
''' registry keys under HKCU and HKCR. Each test removes in a Finally block whatever it created, and
''' the registry test also clears its subtree before starting, so leftovers from an earlier run
''' cannot change results. The INF test writes a small file, loads it twice, edits one value, saves,
''' and reloads into a fresh instance to check the round trip. The print test points the acrobat
''' open command at a stub reader and counts the copies it spools.
''' </summary>
Public Class FilesAndRegistryTests
    <Fact>
    Public Sub FilesAreFoundAndDeletedOnlyWhenPresent()
        Dim f As String = Path.GetTempFileName()
        Assert.True(Me_Utilities.MeUtilities_FileIsPresent(f))
        Assert.True(Me_Utilities.MeUtilities_DeleteFileAsIsPresent(f))
        Assert.False(File.Exists(f))
        Assert.False(Me_Utilities.MeUtilities_FileIsPresent(f))
        Assert.False(Me_Utilities.MeUtilities_DeleteFileAsIsPresent(f))
        Assert.False(Me_Utilities.MeUtilities_FileIsPresent("  "))
        Assert.False(Me_Utilities.MeUtilities_FileIsPresent(Nothing))
    End Sub

    <Fact>
    Public Sub RegistryStringsTellAMissingKeyFromAMissingValue()
        Const sKey As String = "Software\MeSupportTests\Registry"
        ' Passing False lets this run without error when the subtree was never created.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\MeSupportTests", False)
        Try
            ' Before the key exists the getter gives an empty string, while a missing value in an
            ' existing key gives Nothing, so callers can tell the two cases apart.
            Assert.Equal("", Me_Utilities.MeUtilities_RegistryGetString(sKey, "Name"))
            Me_Utilities.MeUtilities_RegistryWriteString(sKey, "Name", "Mario")
            Assert.Equal("Mario", Me_Utilities.MeUtilities_RegistryGetString(sKey, "Name"))
            Assert.Null(Me_Utilities.MeUtilities_RegistryGetString(sKey, "Other"))
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\MeSupportTests", False)
        End Try
    End Sub

    Private Shared Function Dump(inf As MeUI_FileInF) As String
        Return String.Join(" ", inf.SelectMany(Function(g) {g.Nome}.Concat(g.Select(Function(c) c.Nome & "=" & c.Valore))))
    End Function

    <Fact>
    Public Sub InfFileKeepsGroupBracketsSkipsCommentsAndSavesWhatItRead()
        Dim f As String = Path.GetTempFileName()
        ' A key before any group lands in a group with no name; only a key's first "=" ends its name.
        File.WriteAllLines(f, {"; settings", "Top=1", "[Rete]", "Host = 127.0.0.1", "Expr=x=1", ";Port=1", "Port=5000", "", "[Log]", "Level=2"})
        Try
            Dim inf As New MeUI_FileInF(f)
            inf.Carica()
            ' The dump below lists each key only once, so a second Carica does not add to what the
            ' first one read.
            inf.Carica()
            Assert.Equal(" Top=1 [Rete] Host=127.0.0.1 Expr=x=1 Port=5000 [Log] Level=2", Dump(inf))
            ' Groups keep their brackets in their names, so the bare name Rete matches no group.
            Assert.Null(inf.GetGruppoByNome("Rete"))
            Assert.Equal("5000", inf.GetGruppoByNome("[Rete]").GetChiaveByNome("Port").Valore)
            Assert.Null(inf.GetGruppoByNome("[Log]").GetChiaveByNome("Port"))
            inf.GetGruppoByNome("[Log]").GetChiaveByNome("Level").Valore = "3"
            inf.Salva()
            ' Salva writes only what Carica read, so the comment lines from the original file are
            ' gone.
            Assert.DoesNotContain(";", File.ReadAllText(f))
            Dim back As New MeUI_FileInF(f)
            back.Carica()
            Assert.Equal(" Top=1 [Rete] Host=127.0.0.1 Expr=x=1 Port=5000 [Log] Level=3", Dump(back))
            ' With nothing loaded, Salva leaves the file as it is.
            Dim before As String = File.ReadAllText(f)
            Call New MeUI_FileInF(f).Salva()
            Assert.Equal(before, File.ReadAllText(f))
        Finally
            File.Delete(f)
        End Try
    End Sub

    <Fact>
    Public Sub PrintPDFDocumentRunsTheRegisteredReader()
        Dim root As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
        Dim dir As String = Path.Combine(Path.GetTempPath(), "MeSupportPrint" & Guid.NewGuid.ToString("N"))
        Dim pdf As String = Path.Combine(dir, "doc.pdf")
        Directory.CreateDirectory(dir)
        File.WriteAllText(pdf, "%PDF-1.4" & vbLf & "%%EOF" & vbLf)
        root.DeleteSubKeyTree("acrobat", False)
        Try
            ' With the acrobat key removed, the call throws FileNotFoundException instead of
            ' printing.
            Assert.Throws(Of FileNotFoundException)(Sub() Me_Utilities.MeUtilities_PrintPDFDocument(pdf))
            Dim up As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            ' Walks up from the test's base directory to the first folder that holds
            ' stubs/AcroRd32.exe.
            Do Until File.Exists(Path.Combine(up.FullName, "stubs", "AcroRd32.exe"))
                up = up.Parent
            Loop
            ' The stub reader drops a copy of each document it is asked to print into this spool
            ' folder.
            Environment.SetEnvironmentVariable("ACRORD32_SPOOL", Path.Combine(dir, "spool"))
            ' The reader as installed, then under another name and letter case.
            File.Copy(Path.Combine(up.FullName, "stubs", "AcroRd32.exe"), Path.Combine(dir, "PdfReader.EXE"))
            For Each reader In {Path.Combine(up.FullName, "stubs", "AcroRd32.exe"), Path.Combine(dir, "PdfReader.EXE")}
                Using k As Microsoft.Win32.RegistryKey = root.CreateSubKey("acrobat\shell\open\command")
                    ' The registry value uses the shell command form: the quoted reader path, then
                    ' /p /h, then the quoted %1 placeholder that stands for the document.
                    k.SetValue("", """" & reader & """ /p /h ""%1""")
                End Using
                Me_Utilities.MeUtilities_PrintPDFDocument(pdf)
            Next
            Dim jobs As String() = Directory.GetFiles(Path.Combine(dir, "spool"))
            ' One spooled job for each registered reader, and each copy must match the PDF byte
            ' for byte.
            Assert.Equal(2, jobs.Length)
            Assert.All(jobs, Sub(j) Assert.Equal(File.ReadAllText(pdf), File.ReadAllText(j)))
        Finally
            root.DeleteSubKeyTree("acrobat", False)
            Environment.SetEnvironmentVariable("ACRORD32_SPOOL", Nothing)
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
