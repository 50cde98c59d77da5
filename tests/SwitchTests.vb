''' <summary>The Switch jobs, run through the form on files built by SwitchData.</summary>
Public Class SwitchTests
    Implements IDisposable
    ''' <summary>Each test's own folder, removed after it.</summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "miletra-switch-" & Guid.NewGuid().ToString("N"))).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The delete is recursive, so everything the jobs wrote under the folder goes with it.
        ' xUnit makes a new instance for each test, so each test creates and removes its own
        ' folder.
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Compares each expected file byte for byte with the file of the same relative name, which may
    ''' include a subfolder such as data/level.bin. Extra files in the folder are not checked.
    ''' </summary>
    Private Shared Sub AssertFiles(folder As String, files As IEnumerable(Of (Name As String, Data As Byte())))
        For Each f In files
            Assert.Equal(f.Data, File.ReadAllBytes(Path.Combine(folder, f.Name)))
        Next
    End Sub

    ''' <summary>Writes the files into the test's folder and returns their paths.</summary>
    Private Function Written(ParamArray files As (Name As String, Data As Byte())()) As String()
        ' Returns the paths in argument order, so the tests refer to inputs by their index.
        Return files.Select(Function(f)
                                File.WriteAllBytes(Path.Combine(dir, f.Name), f.Data)
                                Return Path.Combine(dir, f.Name)
                            End Function).ToArray()
    End Function

    <Fact>
    Public Sub ExtractNspIntoAFolderOrBesideItThenItsLargestNca()
        ' paths(0) is a real NSP and paths(1) holds only text. paths(2) is a plain file whose path
        ' is later used as a parent folder, so the output folder cannot be created.
        Dim paths = Written(("game.nsp", Pack("PFS0", NspFiles())), ("notes.nsp", Hello), ("blocker", Hello))
        Using ui As New Ui()
            Dim f = ui.Form
            ' No input path is set yet, which gives the first expected message, Path cannot be
            ' empty!
            ui.Click(f.nspextract)
            ' With the ticket option off, the title key box must stay empty, as checked below.
            ui.Run(Sub() f.attempttk.Checked = False)
            ui.Type(f.TextBox24, paths(0))
            ' The backslash form with a trailing separator must still put the files in the folder
            ' checked on the next line.
            ui.Type(f.TextBox23, dir & "\out\")
            ui.Click(f.nspextract)
            AssertFiles(dir & "/out", NspFiles())
            Assert.Equal("", ui.Run(Function() f.TextBox29.Text))
            ' Beside the file; the ticket's key fills the NCA tab and its largest NCA is extracted
            ' with the NCA tab's choices: ExeFS as a file, RomFS as a folder.
            ui.Type(f.TextBox23, "")
            ' The NCA tab's output folder; the follow-up NCA extraction writes exefs and RomFs
            ' under it.
            ui.Type(f.TextBox25, dir & "\nca")
            ui.Run(Sub()
                       f.attempttk.Checked = True
                       f.autoncaafter.Checked = True
                       f.exefsfileb.Checked = True
                       f.romfsfolderb.Checked = True
                   End Sub)
            ' The output box is empty, so the NSP's files go beside it in the test folder. The
            ' follow-up then takes 0a1b2c.nca, which is larger than the 0x400-byte cnmt NCA.
            ui.Click(f.nspextract)
            AssertFiles(dir, NspFiles())
            Assert.Equal(TitleKey, ui.Run(Function() f.TextBox29.Text))
            ' Only the leading bytes are compared: the NCA pads each section to 0x200, so the
            ' exefs file can be longer than the PFS0.
            Assert.Equal(Sections()(0), File.ReadAllBytes(dir & "/nca/exefs").Take(Sections()(0).Length))
            AssertFiles(dir & "/nca/RomFs", {("hello.txt", Hello), ("data/level.bin", Level)})
            Assert.Contains("0100abcd12340000.tik", ui.Log)
            Assert.Contains("Titlekey: " & TitleKey, ui.Log)
            ' A file that is no NSP, and an output folder that cannot be made.
            ui.Run(Sub() f.autoncaafter.Checked = False)
            ui.Type(f.TextBox24, paths(1))
            ' notes.nsp holds only text, which gives Not a switch file.
            ui.Click(f.nspextract)
            ui.Type(f.TextBox24, paths(0))
            ' paths(2) is a regular file, so no folder can be made beneath it.
            ui.Type(f.TextBox23, paths(2) & "\out")
            ui.Click(f.nspextract)
            ' The first four messages are the click with no path, the two extractions and the text
            ' file. The fifth is checked by prefix because it ends with the failure text.
            Assert.Equal({"Path cannot be empty!", "Extraction complete!", "Extraction complete!", "Not a switch file."}, ui.Shown.Take(4))
            Assert.StartsWith("Failed to open " & paths(2), ui.Shown(4))
        End Using
    End Sub

    <Fact>
    Public Sub ExtractNcaSectionsAsFolderOrFile()
        ' locked.nca has its first 0xC00 bytes XORed, so its header cannot be recognized.
        Dim paths = Written(("game.nca", Nca()), ("locked.nca", Nca(True)))
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Type(f.TextBox26, paths(0))
            ' The title key is typed by hand, and the log must echo it.
            ui.Type(f.TextBox29, TitleKey)
            ' No section, then the default ones: ExeFS as a folder, RomFS as a file, the absent logo.
            For Each checked In {False, True}
                ui.Run(Sub()
                           f.exefsc.Checked = checked
                           f.romfsc.Checked = checked
                           f.logoc.Checked = checked
                       End Sub)
                ui.Click(f.Ncaextract)
            Next
            ' ExeFS lands as loose files directly in the test folder.
            AssertFiles(dir, {("main", SwitchData.Code), ("main.npdm", Npdm())})
            ' RomFS.romfs holds the padded section, so only the section's own length is compared.
            Assert.Equal(Sections()(1), File.ReadAllBytes(dir & "/RomFS.romfs").Take(Sections()(1).Length))
            Assert.Contains("Titlekey: " & TitleKey, ui.Log)
            ui.Type(f.TextBox26, paths(1))
            ui.Click(f.Ncaextract)
            Assert.Equal({"You need to check at least one partition type!", "Extraction complete!", "Not a switch file."}, ui.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub ExtractXciPartitionsIntoAFolderOrBesideIt()
        ' fake.xci holds only text and gives the failure message at the end.
        Dim paths = Written(("game.xci", Xci()), ("fake.xci", Hello))
        Using ui As New Ui()
            Dim f = ui.Form
            ' With this option on, the log window must be visible after the extraction.
            ui.Run(Sub() f.logoutputxci.Checked = True)
            ui.Type(f.TextBox27, paths(0))
            ui.Type(f.TextBox28, dir & "\out")
            ui.Click(f.Xciextract)
            ' The secure partition holds the NSP files and normal holds normal.nca. The empty
            ' update partition is not checked.
            AssertFiles(dir & "/out/secure", NspFiles())
            AssertFiles(dir & "/out/normal", {("normal.nca", Hello)})
            Assert.True(ui.Run(Function() Global.MileTra.My.MyProject.Forms.LogWindow.Visible))
            ' Separators are normalized so the check holds whichever one the log uses.
            Assert.Contains("secure/0a1b2c.nca", ui.Log.Replace("\", "/"))
            ' With the output box cleared, the partitions go beside the XCI, into the test
            ' folder's secure subfolder.
            ui.Type(f.TextBox28, "")
            ui.Click(f.Xciextract)
            AssertFiles(dir & "/secure", NspFiles())
            ui.Type(f.TextBox27, paths(1))
            ui.Click(f.Xciextract)
            Assert.Equal({"Not a switch file."}, ui.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub ExtractOtherFormats()
        Dim tree = {("hello.txt", Hello), ("data/level.bin", Level)}
        ' There are seven inputs: three formats this button extracts into a folder and an NPDM
        ' turned into JSON. The other three are files named .nca, .xci and .nsp that contain only
        ' text.
        Dim paths = Written(("game.romfs", SwitchData.RomFs(tree)), ("part.hfs0", Pack("HFS0", NspFiles())), ("main.npdm", Npdm()),
                            ("a.nca", Hello), ("a.xci", Hello), ("a.nsp", Hello), ("package1.pk11", Hello))
        Using ui As New Ui()
            For Each p In paths
                ' Every file is chosen with OK. The romfs, hfs0 and pk11 inputs are also given the
                ' output folder path & "-out".
                ui.Answer("OK", p)
                ' All but NPDM and the types of the other tabs go into the folder named in the save dialog.
                If {".romfs", ".hfs0", ".pk11"}.Contains(Path.GetExtension(p)) Then ui.Answer(p & "-out")
                ui.Click(ui.Form.Button52)
            Next
            AssertFiles(paths(0) & "-out", tree)
            AssertFiles(paths(1) & "-out", NspFiles())
            ' The NPDM result is written beside it as main.npdm.json, with the ACI0 program id as
            ' a lowercase hex title id.
            Assert.Contains("""title_id"": ""0x0100abcd12340000""", File.ReadAllText(paths(2) & ".json"))
            ' The messages at odd positions 1, 3, 5 and so on are taken as the results, one per
            ' input in path order.
            Dim results = ui.Shown.Where(Function(s, i) i Mod 2 = 1).ToList()
            ' Results 0 to 2 are the romfs, hfs0 and npdm inputs. Result 3 is a.nca, 4 is a.xci
            ' (not checked), 5 is a.nsp and 6 is the pk11.
            Assert.All(results.Take(3), Sub(r) Assert.Equal("Sucessfully preformed the extraction on the file.", r))
            Assert.Contains("Please use the Extract NCA tab", results(3))
            Assert.Contains("Please use the Extract NSP tab", results(5))
            Assert.Equal("Not a switch file.", results(6))
            Assert.Empty(ui.Unanswered)
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedInfoOnNspNcaAndXci()
        ' readme.bin holds only text, so it gives the last message, Not a switch file.
        Dim paths = Written(("game.nsp", Pack("PFS0", NspFiles())), ("game.nca", Nca()), ("game.xci", Xci()), ("readme.bin", Hello))
        Using ui As New Ui()
            Dim logs As New List(Of String)
            For Each p In paths
                ui.Answer("OK", p)
                ui.Click(ui.Form.gainfoswitch)
                ' The log is read after each click so that logs(i) can be matched with paths(i).
                logs.Add(ui.Log)
            Next
            ' 0x2C0 is the ticket's length, from tik(&H2BF), the size of the array in NspFiles.
            Assert.Contains("pfs0:/0100abcd12340000.tik (0x2C0 bytes)", logs(0))
            Assert.Contains("Title ID: 0100ABCD12340000", logs(1))
            Assert.Contains("Section 1: RomFS", logs(1))
            ' 0xFA is the byte Xci() writes at 0x10D.
            Assert.Contains("Card size: 0xFA", logs(2))
            Assert.Contains("secure:/0a1b2c.nca", logs(2))
            Assert.Equal("Not a switch file.", ui.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ConvertNspToXciThenExtractIt()
        Dim nsp = Written(("game.nsp", Pack("PFS0", NspFiles())))(0)
        Using ui As New Ui()
            Dim f = ui.Form
            ' These are three aborted runs: Cancel, no file chosen, and no output name. The
            ' assertion after the loop requires that none of them wrote into the test folder.
            For Each answers In New String()() {New String() {"Cancel"}, New String() {"OK", Nothing}, New String() {"OK", nsp, Nothing}}
                ui.Answer(answers)
                ui.Click(f.Button55)
            Next
            Assert.Equal({nsp}, Directory.GetFileSystemEntries(dir))
            ' The output name has no extension, and the expected result path ends in .xci.
            ui.Answer("OK", nsp, dir & "/converted")
            ui.Click(f.Button55)
            Assert.Equal("Converted the NSP to " & dir & "/converted.xci", ui.Shown.Last())
            ' The form must be enabled again once the conversion ends.
            Assert.True(ui.Run(Function() f.Enabled))
            ' The card size comes from game_info_preset.ini.
            Assert.Equal(&HF8, File.ReadAllBytes(dir & "/converted.xci")(&H10D))
            ' Extracting the converted XCI must give back the NSP's files in its secure partition.
            ui.Type(f.TextBox27, dir & "/converted.xci")
            ui.Type(f.TextBox28, dir & "\back")
            ui.Click(f.Xciextract)
            AssertFiles(dir & "/back/secure", NspFiles())
            ' A second NSP from the same folder: its XCI holds its own files alone.
            Dim second = Written(("second.nsp", Pack("PFS0", ("hello.txt", Hello))))(0)
            ui.Answer("OK", second, dir & "/second")
            ui.Click(f.Button55)
            ' No temporary folder may be left in the test folder after the second conversion.
            Assert.False(Directory.Exists(dir & "/grtguitmp"))
            ui.Type(f.TextBox27, dir & "/second.xci")
            ui.Type(f.TextBox28, dir & "\back2")
            ui.Click(f.Xciextract)
            ' Only hello.txt is present, so nothing from the first NSP carries over.
            Assert.Equal({"hello.txt"}, Directory.GetFiles(dir & "/back2/secure").Select(Function(n) Path.GetFileName(n)))
        End Using
    End Sub

    <Fact>
    Public Sub ImportKeysCopiesTheChosenFileIntoTheHome()
        ' Mono reads HOME once, at start, so the run gets a temporary one from tests/test.runsettings.
        Dim home = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
        ' GetTempPath ends with a separator, so a slash is appended to home before the prefix
        ' check. The test then never deletes a .switch folder outside the temp path.
        Assert.StartsWith(Path.GetTempPath(), home & "/")
        ' The test starts with no keys file, so the first import writes it without the update
        ' question.
        If Directory.Exists(home & "/.switch") Then Directory.Delete(home & "/.switch", True)
        Dim keys = home & "/.switch/prod.keys"
        Dim paths = Written(("a.keys", {1}), ("b.keys", {2}), ("c.keys", {3}))
        Using ui As New Ui()
            Dim f = ui.Form
            ' The button is hidden until the Switch tab is selected.
            Assert.False(ui.Run(Function() f.ImportKeys.Visible))
            ui.Run(Sub() f.Main.SelectedTab = f.switchmode)
            Assert.True(ui.Run(Function() f.ImportKeys.Visible))
            ' First import: there is no existing prod.keys, so a.keys is copied after the ask
            ' question alone.
            ui.Answer("OK", paths(0))
            ui.Click(f.ImportKeys)
            Assert.Equal({1}, File.ReadAllBytes(keys))
            ' Second import: prod.keys exists, so the update question follows, and OK replaces it
            ' with b.keys.
            ui.Answer("OK", paths(1), "OK")
            ui.Click(f.ImportKeys)
            Assert.Equal({2}, File.ReadAllBytes(keys))
            ' Cancel at the update question, and then no file chosen, must both leave b.keys's
            ' content in place.
            ui.Answer("OK", paths(2), "Cancel")
            ui.Click(f.ImportKeys)
            ui.Answer("OK", Nothing)
            ui.Click(f.ImportKeys)
            Assert.Equal({2}, File.ReadAllBytes(keys))
            Assert.Equal("", ui.Run(Function() f.TextBox27.Text))
            Dim ask = "Do you want to import your switch keys file?"
            ' Only the second import shows Successfully added keys. The first shows the ask
            ' question alone, the third stops at the update question and the fourth stops after
            ' the ask question.
            Assert.Equal({ask, ask, "Keys already exists, update it?", "Successfully added keys.", ask, "Keys already exists, update it?", ask}, ui.Shown)
        End Using
    End Sub
End Class
