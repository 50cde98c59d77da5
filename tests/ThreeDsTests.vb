''' <summary>The Extract 3DS and Rebuild 3DS tabs and the banner, logo and patch jobs of the More tab.</summary>
Public Class ThreeDsTests
    ''' <summary>Types a name into Rebuild 3DS's Add box, with the partition number when asked.</summary>
    Private Shared Sub Add(ui As Ui, ParamArray answers As String())
        ' Sets the answers before the click, in the order they are asked for: the content name
        ' first, then the partition number when one is needed.
        ui.Answer(answers)
        ui.Click(ui.Form.Button43)
    End Sub

    <Fact>
    Public Sub ExtractWritesTheCheckedPartitionsUnderTheAdvancedNames()
        ' Two new folders: the image is written in the first, and the chosen output goes to the
        ' second.
        Dim dir = Ui.NewFolder(), other = Ui.NewFolder()
        Dim image = Path.Combine(dir, "game.3ds")
        ' Partitions 0, 1 and 7 get different seeds, so each output file can be matched with its
        ' source bytes.
        File.WriteAllBytes(image, Cci((0, Bytes(&H400, 1)), (1, Bytes(&H200, 2)), (7, Bytes(&H200, 3))))
        Using ui As New Ui()
            Dim f = ui.Form
            ' No input path yet, which gives Path cannot be empty!
            ui.Click(f.Button34)
            ui.Type(f.TextBox18, image)
            ' Clears every partition box, so the next click gives the at-least-one message.
            ui.Run(Sub()
                       For i = 0 To f.part1.Items.Count - 1
                           f.part1.SetItemChecked(i, False)
                       Next
                   End Sub)
            ui.Click(f.Button34)
            ' Names the outputs in the advanced dialog. one.bin, set for partition 1, must not
            ' appear among the files below.
            ui.Advanced(f.LinkLabel2, ("ComboBox1", "h.bin"), ("ComboBox9", "zero.bin"), ("ComboBox11", "one.bin"), ("ComboBox16", "seven.bin"))
            ui.Run(Sub() f.part1.SetItemChecked(0, True))
            ui.Run(Sub() f.part1.SetItemChecked(2, True))
            ui.Type(f.TextBox19, other)
            ui.Click(f.Button34)
            Assert.Equal({"Path cannot be empty!", "You need to check at least 1 partition!", "Extraction complete!"}, ui.Shown)
        End Using
        ' The names are sorted so the order of writing does not matter.
        Assert.Equal({"h.bin", "seven.bin", "zero.bin"}, Directory.GetFiles(other).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        ' h.bin is the image's first 0x4000 bytes, the NCSD header.
        Assert.Equal(File.ReadAllBytes(image).Take(&H4000), File.ReadAllBytes(Path.Combine(other, "h.bin")))
        Assert.Equal(Bytes(&H400, 1), File.ReadAllBytes(Path.Combine(other, "zero.bin")))
        Assert.Equal(Bytes(&H200, 3), File.ReadAllBytes(Path.Combine(other, "seven.bin")))
    End Sub

    ''' <summary>Extract 3DS beside the file under the default names, then Rebuild 3DS from them, gives the image back.</summary>
    <Fact>
    Public Sub ExtractThenRebuildGivesTheSameImage()
        Dim dir = Ui.NewFolder()
        ' Partitions 0, 1, 2 and 6 of sizes 0x600, 0x200, 0x400 and 0x200 are laid out back to
        ' back after the 0x4000 header. The header's other bytes are seeded and must survive the
        ' round trip.
        Dim image = Cci((0, Bytes(&H600, 1)), (1, Bytes(&H200, 2)), (2, Bytes(&H400, 4)), (6, Bytes(&H200, 5)))
        File.WriteAllBytes(Path.Combine(dir, "game.3ds"), image)
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Type(f.TextBox18, Path.Combine(dir, "game.3ds"))
            ui.Click(f.Button34)
            ' The rebuild reads the parts from the same folder, where the extraction wrote them
            ' beside the image.
            ui.Type(f.TextBox21, dir)
            ' These are the default extracted names. No autodetect failure is expected for them,
            ' because the filter keeps only the two completion messages.
            For Each n In {"game.cxi", "manual.cfa", "dlpchild.cfa", "New3DSUpdate.cfa"}
                Add(ui, n)
            Next
            ui.Type(f.TextBox20, "rebuilt.3ds")
            ui.Click(f.Button45)
            ' Messages starting with Type the are dropped before the comparison.
            Assert.Equal({"Extraction complete!", "Done!"}, ui.Shown.Where(Function(s) Not s.StartsWith("Type the")))
        End Using
        ' The rebuilt image must be byte for byte identical, seeded header bytes included.
        Assert.Equal(image, File.ReadAllBytes(Path.Combine(dir, "rebuilt.3ds")))
    End Sub

    <Fact>
    Public Sub RebuildAddsRemovesAndUsesTheAdvancedHeaderName()
        Dim dir = Ui.NewFolder()
        File.WriteAllBytes(Path.Combine(dir, "game.cxi"), Bytes(&H400, 1))
        File.WriteAllBytes(Path.Combine(dir, "my extra-2.cfa"), Bytes(&H300, 2))
        ' Cci() with no partitions gives a header with an empty table and an image size of 0x4000
        ' / 0x200 = 0x20.
        Dim header = Cci()
        File.WriteAllBytes(Path.Combine(dir, "custom.bin"), header)
        Using ui As New Ui()
            Dim f = ui.Form
            ' The first four clicks give, in order: no path, Add before the folder is chosen, an
            ' empty output name after it is cleared, and no content.
            ui.Click(f.Button45)
            ui.Click(f.Button43)
            ui.Type(f.TextBox21, dir)
            ui.Type(f.TextBox20, "")
            ui.Click(f.Button45)
            ui.Type(f.TextBox20, "out.3ds")
            ui.Click(f.Button45)
            ' missing.cfa is not in the folder, so it is refused before any partition question.
            Add(ui, "missing.cfa")
            Add(ui, "game.cxi")
            Add(ui, "game.cxi")
            ' The name gives no partition, so the number is asked for. 8 and two are refused, and
            ' 2 is accepted.
            Add(ui, "my extra-2.cfa", "8")
            Add(ui, "my extra-2.cfa", "two")
            Add(ui, "my extra-2.cfa", "2")
            Assert.Equal({"Path cannot be empty!", "You need to browse to the folder that contains your CXIs/CFAs!", "Output 3ds name cannot be empty!", "Content cannot be empty!",
                         "That cxi/cfa was not found in the folder you selected above!", "That item is already added!",
                         "Autodetect failed! Please type the partition number that this file is for!", "Invaild partition code!",
                         "Autodetect failed! Please type the partition number that this file is for!", "Invaild partition code!",
                         "Autodetect failed! Please type the partition number that this file is for!"},
                         ui.Shown.Where(Function(s) Not s.StartsWith("Type the")))
            ' Remove takes the selected name only.
            ui.Click(f.Button42)
            ' Nothing is selected, so the first Remove leaves both entries.
            Assert.Equal(2, ui.Run(Function() f.Cfa3ds.Items.Count))
            ui.Run(Sub() f.Cfa3ds.SelectedItem = "game.cxi")
            ui.Click(f.Button42)
            Assert.Equal({"my extra-2.cfa"}, ui.Run(Function() f.Cfa3ds.Items.Cast(Of String)().ToArray()))
            ' No ncsdheader.bin in the folder: the tool's error is shown.
            ui.Click(f.Button45)
            ' The tool's error text is passed through to the message.
            Assert.StartsWith("ERROR: open header file ncsdheader.bin", ui.Shown.Last())
            ' Naming custom.bin as the header lets the rebuild find one and succeed.
            ui.Advanced(f.LinkLabel3, ("ComboBox1", "custom.bin"))
            ui.Click(f.Button45)
            Assert.Equal("Done!", ui.Shown.Last())
            Assert.Empty(ui.Unanswered)
        End Using
        Dim image = File.ReadAllBytes(Path.Combine(dir, "out.3ds"))
        ' The header as given but for the image size and partition table.
        Dim kept = Function(b As Byte, i As Integer) i < &H104 Or i >= &H160
        Assert.Equal(header.Where(kept), image.Take(&H4000).Where(kept))
        ' The image size at 0x104 counts 0x200-byte units.
        Assert.Equal(image.Length \ &H200, BitConverter.ToInt32(image, &H104))
        ' game.cxi was removed, so only partition 2 remains, at 0x4000. Its 0x300 bytes are
        ' rounded up to 0x400.
        Assert.Equal({(0L, 0L), (0L, 0L), (&H4000L, &H400L), (0L, 0L), (0L, 0L), (0L, 0L), (0L, 0L), (0L, 0L)}, Table(image))
        ' After the header come the 0x300 content bytes and 0x100 zero bytes of padding.
        Assert.Equal(Bytes(&H300, 2).Concat(New Byte(&HFF) {}), image.Skip(&H4000))
    End Sub

    <Fact>
    Public Sub BannerExtractsAndRebuildsBesideOrWhereChosen()
        Dim dir = Ui.NewFolder(), other = Ui.NewFolder()
        Dim bnr = Path.Combine(dir, "banner.bnr")
        ' CGFX blocks sit in slots 0 and 5, and the CWAV is in slot 14, whose offset is stored at
        ' 0x84.
        Dim banner = ThreeDsData.Banner((0, Block("CGFX", &H40, 1)), (5, Block("CGFX", &H24, 2)), (14, Block("CWAV", &H30, 3)))
        File.WriteAllBytes(bnr, banner)
        Using ui As New Ui()
            Dim f = ui.Form
            ' The first run answers No and the output goes to a banner folder beside the file. The
            ' second answers Yes and names the other folder.
            ui.Answer("OK", bnr, "No")
            ui.Click(f.Button31)
            ui.Answer("OK", bnr, "Yes", other)
            ui.Click(f.Button31)
            For Each d In {Path.Combine(dir, "banner"), other}
                ' Ordinal order puts banner.bcwav first because '.' sorts before the digits.
                Assert.Equal({"banner.bcwav", "banner0.bcmdl", "banner5.bcmdl"}, Directory.GetFiles(d).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
                Assert.Equal(Block("CGFX", &H24, 2), File.ReadAllBytes(Path.Combine(d, "banner5.bcmdl")))
                Assert.Equal(Block("CWAV", &H30, 3), File.ReadAllBytes(Path.Combine(d, "banner.bcwav")))
            Next
            ' The .bnr is deleted, so the rebuild must recreate it from the extracted banner
            ' folder.
            File.Delete(bnr)
            ui.Answer("OK", Path.Combine(dir, "banner"), "No")
            ui.Click(f.Button32)
            ' Rebuilding from the other folder with Yes writes to the chosen new.bnr path.
            ui.Answer("OK", other, "Yes", Path.Combine(other, "new.bnr"))
            ui.Click(f.Button32)
            ' All four jobs report Extraction complete!, the rebuilds included.
            Assert.Equal(Enumerable.Repeat("Extraction complete!", 4), ui.Shown.Where(Function(s) s.Contains("complete")))
            Assert.Empty(ui.Unanswered)
        End Using
        ' Both rebuilt banners must equal the original bytes exactly.
        Assert.Equal(banner, File.ReadAllBytes(bnr))
        Assert.Equal(banner, File.ReadAllBytes(Path.Combine(other, "new.bnr")))
    End Sub

    <Fact>
    Public Sub LogoDecompressesAndRecompresses()
        Dim dir = Ui.NewFolder()
        Dim lz = Path.Combine(dir, "logo.bcma.lz"), bcma = Path.Combine(dir, "logo.bcma")
        File.WriteAllBytes(lz, Lz11)
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Answer("OK", lz)
            ui.Click(f.Button47)
            ' The output is waited for before it is read.
            Ui.WaitForPath(bcma)
            Assert.Equal(Lz11Plain(), File.ReadAllBytes(bcma))
            ' Recompressed, then decompressed again.
            File.Delete(lz)
            ui.Answer("OK", bcma)
            ui.Click(f.Button46)
            Ui.WaitForPath(lz)
            Dim packed = File.ReadAllBytes(lz)
            ' The header is type 0x11 followed by the 24-bit size 0x22D = 557, the length of
            ' Lz11Plain: 12 + 32 + 512 + 1.
            Assert.Equal({&H11, &H2D, 2, 0}, packed.Take(4).Select(Function(b) CInt(b)))
            ' Fewer than 100 bytes for 557 input bytes shows that back references were used.
            Assert.True(packed.Length < 100, "compressed to " & packed.Length)
            File.Delete(bcma)
            ui.Answer("OK", lz)
            ui.Click(f.Button47)
            Ui.WaitForPath(bcma)
            ' Decompressing the recompressed stream must give the same plain bytes again.
            Assert.Equal(Lz11Plain(), File.ReadAllBytes(bcma))
            Assert.Empty(ui.Unanswered)
        End Using
    End Sub

    <Fact>
    Public Sub PatchFileIsAppliedInPlace()
        Dim dir = Ui.NewFolder()
        Dim target = Path.Combine(dir, "code.bin"), ips = Path.Combine(dir, "fix.ips")
        ' A 10-byte file; the patch's second record writes past its end.
        File.WriteAllText(target, "0123456789")
        File.WriteAllBytes(ips, ThreeDsData.Ips)
        Using ui As New Ui()
            ui.Answer("OK", target, ips)
            ui.Click(ui.Form.Button40)
            ' The file grows to 0x15 = 21 bytes: the run of five starts at 0x10 and ends at 0x15.
            ui.WaitFor(Function() New FileInfo(target).Length = &H15)
            Assert.Equal("Appled patch file to input file.", ui.Shown.Last())
        End Using
        ' xyz replaces bytes 2 to 4, zeros fill 0x0A to 0x0F, and then five r bytes follow at
        ' 0x10.
        Assert.Equal(Encoding.ASCII.GetBytes("01xyz56789").Concat(New Byte(5) {}).Concat(Encoding.ASCII.GetBytes("rrrrr")), File.ReadAllBytes(target))
    End Sub

    ''' <summary>Cancel at each question of the More tab's jobs: the form is enabled again and nothing is written.</summary>
    <Fact>
    Public Sub CancelAtEachQuestionWritesNothing()
        Dim dir = Ui.NewFolder()
        Dim bnr = Path.Combine(dir, "banner.bnr")
        ' A small valid banner, so the cases that choose it get past the file question.
        File.WriteAllBytes(bnr, ThreeDsData.Banner((0, Block("CGFX", 8, 1)), (14, Block("CWAV", 8, 2))))
        Using ui As New Ui()
            Dim f = ui.Form
            ' Each job is stopped at each of its questions in turn: Cancel, no path, Cancel at the
            ' next question, and no output path.
            Dim cases = New(button As Button, answers As String())() {
                (f.Button31, {"Cancel"}), (f.Button31, {"OK", Nothing}), (f.Button31, {"OK", bnr, "Cancel"}), (f.Button31, {"OK", bnr, "Yes", Nothing}),
                (f.Button32, {"Cancel"}), (f.Button32, {"OK", Nothing}), (f.Button32, {"OK", dir, "Cancel"}), (f.Button32, {"OK", dir, "Yes", Nothing}),
                (f.Button47, {"Cancel"}), (f.Button47, {"OK", Nothing}), (f.Button46, {"Cancel"}), (f.Button46, {"OK", Nothing}),
                (f.Button40, {"Cancel"}), (f.Button40, {"OK", Nothing}), (f.Button40, {"OK", bnr, Nothing})}
            For Each c In cases
                ui.Answer(c.answers)
                ui.Click(c.button)
                ' The form must be enabled again after every stopped run.
                Assert.True(ui.Run(Function() f.Enabled))
            Next
            ' Waits a second before the final checks, so output written late would still be
            ' caught.
            Threading.Thread.Sleep(1000)
            Assert.Empty(ui.Unanswered)
        End Using
        ' Only the banner remains, so no stopped run wrote anything into the folder.
        Assert.Equal({bnr}, Directory.GetFileSystemEntries(dir))
    End Sub
End Class
