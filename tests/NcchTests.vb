''' <summary>
''' The NCCH jobs (Extract NCCH, Rebuild NCCH and the More tab's ExeFS, RomFS and code.bin tools)
''' through the form, on the input NcchData makes, driving the 3dstool stand-in.
''' </summary>
Public Class NcchTests
    ''' <summary>
    ''' The expected listing uses the same "path=text" form and ordinal sort as Tree, so comparing
    ''' the two arrays checks file names and contents at once.
    ''' </summary>
    Private Shared ReadOnly RomFsTree As String() = RomFsFiles.Select(Function(kv) kv.Key & "=" & kv.Value).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()

    ''' <summary>
    ''' The name may include a subfolder, such as "exefs/code.bin", which Path.Combine joins as it
    ''' stands.
    ''' </summary>
    Private Shared Function Read(folder As String, name As String) As Byte()
        Return File.ReadAllBytes(Path.Combine(folder, name))
    End Function

    ''' <summary>The files under folder as "path=text", sorted.</summary>
    Private Shared Function Tree(folder As String) As String()
        ' Substring(folder.Length + 1) strips the folder and one separator, so folder must not end
        ' with a separator. The ordinal sort keeps the order independent of culture.
        Return Directory.GetFiles(folder, "*", SearchOption.AllDirectories).Select(Function(p) p.Substring(folder.Length + 1) & "=" & File.ReadAllText(p)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>
    ''' Only top-level entries, files and folders alike, are listed. Tests use this to prove that
    ''' nothing extra was written.
    ''' </summary>
    Private Shared Function Names(folder As String) As String()
        Return Directory.GetFileSystemEntries(folder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>
    ''' SHA-256 over a slice, used to check the 32-byte hash fields in a rebuilt NCCH header.
    ''' </summary>
    Private Shared Function Sha(b As Byte(), offset As Integer, length As Integer) As Byte()
        Return Security.Cryptography.SHA256.Create().ComputeHash(b, offset, length)
    End Function

    ''' <summary>
    ''' An empty folder makes the parts go beside the input file, as the advanced-names test shows.
    ''' </summary>
    Private Shared Sub ExtractNcch(ui As Ui, file As String, folder As String)
        ui.Type(ui.Form.TextBox1, file)
        ui.Type(ui.Form.TextBox2, folder)
        ui.Click(ui.Form.Button4)
    End Sub

    ''' <summary>Extracts the NCCH into a new folder, which it returns, and selects the Rebuild NCCH tab.</summary>
    Private Shared Function ExtractForRebuild(ui As Ui) As String
        ' src holds the .cxi. work receives the extracted parts that Rebuild NCCH then reads back.
        Dim src = Ui.NewFolder(), work = Ui.NewFolder()
        File.WriteAllBytes(Path.Combine(src, "game.cxi"), Ncch())
        ExtractNcch(ui, Path.Combine(src, "game.cxi"), work)
        ui.Run(Sub() ui.Form.threedstabs.SelectedTab = ui.Form.TabPage4)
        Return work
    End Function

    ''' <summary>
    ''' One extraction with decompcbe checked must reproduce every part NcchData built, byte for
    ''' byte.
    ''' </summary>
    <Fact>
    Public Sub ExtractNcchWritesEachPartAndUnpacksExeFsRomFsAndCode()
        Dim src = Ui.NewFolder(), out = Ui.NewFolder()
        File.WriteAllBytes(Path.Combine(src, "game.cxi"), Ncch())
        Using ui As New Ui()
            ui.Run(Sub() ui.Form.decompcbe.Checked = True)
            ExtractNcch(ui, Path.Combine(src, "game.cxi"), out)
            ' A one-item array means exactly one message came up, so no error or extra prompt
            ' appeared.
            Assert.Equal({"Extraction complete!"}, ui.Shown)
        End Using
        ' The header is written unchanged, EE hash fields included.
        Assert.Equal(Ncch().Take(&H200).ToArray(), Read(out, "ncchheader.bin"))
        Assert.Equal(Exheader, Read(out, "exheader.bin"))
        Assert.Equal(Plain, Read(out, "plain.bin"))
        Assert.Equal(Logo, Read(out, "logo.bcma.lz"))
        Assert.Equal(ExeFs(), Read(out, "exefs.bin"))
        Assert.Equal(ExeFs().Take(&H200).ToArray(), Read(out, "exefsheader.bin"))
        ' The NCCH pads each region to 0x200, so romfs.bin can be longer than the image. Only its
        ' first RomFs().Length bytes are compared.
        Assert.Equal(NcchData.RomFs(), Read(out, "romfs.bin").Take(NcchData.RomFs().Length).ToArray())
        ' .code becomes code.bin and the other ExeFS entries gain .bin. decompressed_code.bin
        ' appears only because decompcbe was checked.
        Assert.Equal({"banner.bin", "code.bin", "decompressed_code.bin", "icon.bin"}, Names(Path.Combine(out, "exefs")))
        Assert.Equal(CodeBlz, Read(out, "exefs/code.bin"))
        Assert.Equal(ExeFsFiles("icon"), Read(out, "exefs/icon.bin"))
        ' This proves the hand-built CodeBlz decodes to the 25 bytes of Code.
        Assert.Equal(NcchData.Code, Read(out, "exefs/decompressed_code.bin"))
        Assert.Equal(RomFsTree, Tree(Path.Combine(out, "romfs")))
        ' With an output folder given, nothing is written beside the input.
        Assert.Equal({"game.cxi"}, Names(src))
    End Sub

    ''' <summary>
    ''' Unchecked parts are skipped, and the LinkLabel4 names replace the defaults for the header,
    ''' ExeFS folder and ExeFS header.
    ''' </summary>
    <Fact>
    Public Sub ExtractNcchWritesTheCheckedPartsBesideTheFileUnderTheAdvancedNames()
        Dim src = Ui.NewFolder()
        File.WriteAllBytes(Path.Combine(src, "game.cxi"), Ncch())
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Advanced(f.LinkLabel4, ("ComboBox2", "head.bin"), ("ComboBox4", "code_dir"), ("ComboBox8", "efsh.bin"))
            ui.Run(Sub()
                       f.exheadere.Checked = False
                       f.romfse.Checked = False
                       f.logoe.Checked = False
                   End Sub)
            ExtractNcch(ui, Path.Combine(src, "game.cxi"), "")
            Assert.Equal("Extraction complete!", ui.Shown.Last())
        End Using
        ' exheader.bin, romfs and logo.bcma.lz are missing because their boxes were cleared.
        ' plain.bin and exefs.bin keep their default names.
        Assert.Equal({"code_dir", "efsh.bin", "exefs.bin", "game.cxi", "head.bin", "plain.bin"}, Names(src))
        ' There is no decompressed_code.bin, since decompcbe is left unchecked here.
        Assert.Equal({"banner.bin", "code.bin", "icon.bin"}, Names(Path.Combine(src, "code_dir")))
    End Sub

    ''' <summary>
    ''' An empty path is refused before any work starts. A tool failure is reported and the form is
    ''' enabled again.
    ''' </summary>
    <Fact>
    Public Sub ExtractNcchReportsAnEmptyPathAndTheToolsError()
        Dim src = Ui.NewFolder()
        ' Zero bytes hold no "NCCH" magic at 0x100, so the tool rejects the file.
        File.WriteAllBytes(Path.Combine(src, "junk.cxi"), New Byte(&H3FF) {})
        Using ui As New Ui()
            ui.Click(ui.Form.Button4)
            Assert.Equal({"Path cannot be empty!"}, ui.Shown)
            ExtractNcch(ui, Path.Combine(src, "junk.cxi"), "")
            Assert.StartsWith("ERROR: ", ui.Shown.Last())
            Assert.Contains("is not an NCCH file", ui.Shown.Last())
            Assert.True(ui.Run(Function() ui.Form.Enabled))
        End Using
        ' A failed run leaves nothing beside the input.
        Assert.Equal({"junk.cxi"}, Names(src))
    End Sub

    ''' <summary>
    ''' With the default options, the rebuild must round-trip through extraction. Then clearing the
    ''' two "Dont update" boxes and picking Basic changes the header hashes and the encryption flag.
    ''' </summary>
    <Fact>
    Public Sub RebuildNcchRoundTripsAndAppliesTheHashAndEncryptionOptions()
        Dim again = Ui.NewFolder()
        Using ui As New Ui()
            Dim f = ui.Form, work = ExtractForRebuild(ui)
            ui.Type(f.TextBox5, work)
            ' A complete folder leaves all six part boxes checked and enabled, Button9 enabled and
            ' the invalid label hidden.
            Assert.True(ui.Run(Function() {f.ncchhr, f.exheaderr, f.exefsr, f.romfsr, f.logor, f.plainr}.All(Function(c) c.Checked AndAlso c.Enabled) AndAlso f.Button9.Enabled AndAlso Not f.ncchinvaild.Visible))
            ' The defaults: both 'Dont update' boxes checked, encryption None.
            ui.Click(f.Button9)
            Assert.Equal("Done!", ui.Shown.Last())
            Dim cxi = Read(work, "edited.cxi")
            ' Even with the defaults, the field at 0x160 gets SHA-256 over the first 0x400 bytes
            ' of the 0x800-byte exheader.
            Assert.Equal(Sha(Exheader, 0, &H400), cxi.Skip(&H160).Take(32).ToArray())
            ' The ExeFS and RomFS hash fields at 0x1C0 and 0x1E0 keep NcchData's EE fill, because
            ' updating them is turned off.
            Assert.Equal(Enumerable.Repeat(CByte(&HEE), 64).ToArray(), cxi.Skip(&H1C0).Take(64).ToArray())
            ' Bit 4 of byte 0x18F is set under encryption None. It is cleared under Basic, as
            ' checked below.
            Assert.Equal(4, cxi(&H18F) And 4)
            ' The size field at 0x104 counts 0x200-byte units and must match the real file length.
            Assert.Equal(cxi.Length \ &H200, BitConverter.ToInt32(cxi, &H104))
            Assert.Equal(ExeFs(), Read(work, "exefs.bin"))
            ExtractNcch(ui, Path.Combine(work, "edited.cxi"), again)
            For Each name In {"exheader.bin", "plain.bin", "logo.bcma.lz", "exefs.bin", "exefsheader.bin"}
                Assert.Equal(Read(work, name), Read(again, name))
            Next
            Assert.Equal(Tree(Path.Combine(work, "exefs")), Tree(Path.Combine(again, "exefs")))
            Assert.Equal(RomFsTree, Tree(Path.Combine(again, "romfs")))
            ' Hashes updated, encryption Basic.
            ui.Run(Sub()
                       f.donturh.Checked = False
                       f.dontueh.Checked = False
                       f.ComboBox2.SelectedIndex = 1
                   End Sub)
            ui.Click(f.Button9)
            cxi = Read(work, "edited.cxi")
            ' The offset field at 0x1A0 counts 0x200-byte units. NcchData sets each hash region to
            ' 1 unit, so the hash covers the first 0x200 bytes of the ExeFS.
            Assert.Equal(Sha(cxi, BitConverter.ToInt32(cxi, &H1A0) * &H200, &H200), cxi.Skip(&H1C0).Take(32).ToArray())
            Assert.Equal(Sha(cxi, BitConverter.ToInt32(cxi, &H1B0) * &H200, &H200), cxi.Skip(&H1E0).Take(32).ToArray())
            Assert.Equal(0, cxi(&H18F) And 4)
        End Using
    End Sub

    ''' <summary>
    ''' Removing parts one at a time shows which ones are required. Browsed folders and LinkLabel5
    ''' names then stand in for the default locations.
    ''' </summary>
    <Fact>
    Public Sub RebuildNcchChecksTheFolderAndUsesBrowsedFoldersAndAdvancedNames()
        Dim other = Ui.NewFolder(), work As String
        Using ui As New Ui()
            Dim f = ui.Form
            work = ExtractForRebuild(ui)
            Dim boxes = {f.logor, f.plainr, f.romfsr, f.ncchhr, f.exheaderr, f.exefsr}
            ' parts matches boxes index for index. Indexes 3 to 5 (header, exheader, ExeFS) are
            ' the ones that invalidate the folder.
            Dim parts = {"logo.bcma.lz", "plain.bin", "romfs", "ncchheader.bin", "exheader.bin", "exefs"}
            ' Each part taken away in turn: its box says '(not found)'; only the header, exheader
            ' and ExeFS folder make the folder invalid.
            For i = 0 To parts.Length - 1
                Dim part = Path.Combine(work, parts(i)), box = boxes(i)
                Directory.Move(part, part & "-")
                ' Clearing and retyping makes the text change even though the folder is the same.
                ui.Type(f.TextBox5, "")
                ui.Type(f.TextBox5, work)
                ' The part name is passed as the assertion message, so a failure shows which part
                ' broke.
                Assert.True(ui.Run(Function() box.Text.EndsWith("(not found)") AndAlso Not box.Checked AndAlso Not box.Enabled), parts(i))
                ' i >= 3 is true only for the header, exheader and ExeFS rows.
                Assert.Equal(i >= 3, ui.Run(Function() f.ncchinvaild.Visible AndAlso Not f.Button9.Enabled))
                Directory.Move(part & "-", part)
            Next
            ' Browsed folders, found by their full paths.
            Directory.Move(Path.Combine(work, "exefs"), Path.Combine(other, "exefs2"))
            Directory.CreateDirectory(Path.Combine(other, "romfs2"))
            File.WriteAllText(Path.Combine(other, "romfs2", "other.txt"), "other")
            ui.Type(f.TextBox5, "")
            ui.Type(f.TextBox5, work)
            ' The first tick after the start only passes over the boxes' designer text; a user
            ' browses after it.
            ui.WaitFor(Function() Not f.Delay.Enabled)
            ' The two answers are for the browse dialogs of Button6 and Button7, in click order.
            ui.Answer(Path.Combine(other, "exefs2"), Path.Combine(other, "romfs2"))
            ui.Click(f.Button6)
            ui.Click(f.Button7)
            ' WaitFor is used rather than an assert, because the boxes settle only after the form
            ' rechecks.
            ui.WaitFor(Function() f.exefsr.Checked AndAlso f.romfsr.Checked AndAlso f.Button9.Enabled)
            ' The advanced names: the header file read, the ExeFS and RomFS files written.
            File.Move(Path.Combine(work, "ncchheader.bin"), Path.Combine(work, "hdr.bin"))
            ui.Advanced(f.LinkLabel5, ("ComboBox2", "hdr.bin"), ("ComboBox4", "e.bin"), ("ComboBox5", "r.bin"))
            Assert.True(ui.Run(Function() f.ncchhr.Checked AndAlso f.Button9.Enabled))
            ' A file the ExeFS header names is missing: the tool's error is shown.
            File.Move(Path.Combine(other, "exefs2", "icon.bin"), Path.Combine(other, "icon.bin"))
            ' The ExeFS header still lists icon, so the tool fails and its message names icon.bin.
            ui.Click(f.Button9)
            Assert.StartsWith("ERROR: ", ui.Shown.Last())
            Assert.Contains("icon.bin", ui.Shown.Last())
            File.Move(Path.Combine(other, "icon.bin"), Path.Combine(other, "exefs2", "icon.bin"))
            ui.Click(f.Button9)
            Assert.Equal("Done!", ui.Shown.Last())
        End Using
        ' ExeFS was rebuilt from the browsed folder to e.bin, byte for byte equal to the source.
        Assert.Equal(ExeFs(), Read(work, "e.bin"))
        Dim romfs = Read(work, "r.bin"), cxi = Read(work, "edited.cxi")
        ' RomFS metadata stores names as UTF-16, so the file from romfs2 is found by decoding as
        ' Unicode.
        Assert.Contains("other.txt", Encoding.Unicode.GetString(romfs))
        ' The rebuilt RomFS sits in edited.cxi at the offset field at 0x1B0 times 0x200.
        Assert.Equal(romfs, cxi.Skip(BitConverter.ToInt32(cxi, &H1B0) * &H200).Take(romfs.Length).ToArray())
    End Sub

    ''' <summary>
    ''' "No" extracts or rebuilds beside the chosen path. "Yes" asks for a folder or file to use
    ''' instead.
    ''' </summary>
    <Fact>
    Public Sub MoreTabExtractsAndRebuildsRomFs()
        Dim dir = Ui.NewFolder(), custom = Ui.NewFolder()
        File.WriteAllBytes(Path.Combine(dir, "game.romfs"), NcchData.RomFs())
        Using ui As New Ui()
            Dim f = ui.Form
            ' Cancel after choosing the image stops both tools before anything is written, as the
            ' next assertion proves.
            ui.Answer("OK", Path.Combine(dir, "game.romfs"), "Cancel")
            ui.Click(f.Button26)
            ui.Answer("OK", Path.Combine(dir, "romfs"), "Cancel")
            ui.Click(f.Button30)
            Assert.Equal({"game.romfs"}, Names(dir))
            ui.Answer("OK", Path.Combine(dir, "game.romfs"), "No")
            ui.Click(f.Button26)
            Assert.Equal("Extraction complete!", ui.Shown.Last())
            Assert.Equal(RomFsTree, Tree(Path.Combine(dir, "romfs")))
            ui.Answer("OK", Path.Combine(dir, "game.romfs"), "Yes", custom)
            ui.Click(f.Button26)
            Assert.Equal(RomFsTree, Tree(custom))
            ' Rebuilt beside the folder and to a chosen file, leaving out what ignore_3dstool.txt names.
            File.WriteAllText(Path.Combine(dir, "romfs", "sub", "Thumbs.db"), "x")
            ' The answers serve two Button30 clicks: "No" writes romfs.bin beside the folder, and
            ' "Yes" writes chosen.bin.
            ui.Answer("OK", Path.Combine(dir, "romfs"), "No", "OK", Path.Combine(dir, "romfs"), "Yes", Path.Combine(dir, "chosen.bin"))
            ui.Click(f.Button30)
            ui.Click(f.Button30)
            For Each image In {"romfs.bin", "chosen.bin"}
                Dim out = Ui.NewFolder()
                ui.Answer("OK", Path.Combine(dir, image), "Yes", out)
                ui.Click(f.Button26)
                ' Getting RomFsTree back proves Thumbs.db was left out of both images.
                Assert.Equal(RomFsTree, Tree(out))
            Next
            Assert.True(ui.Run(Function() f.Enabled))
        End Using
    End Sub

    ''' <summary>
    ''' Runs ExeFS extraction beside the file and into a chosen folder, then rebuilds the ExeFS with
    ''' a header found beside the folder, with a chosen one, and with none.
    ''' </summary>
    <Fact>
    Public Sub MoreTabExtractsAndRebuildsExeFs()
        Dim dir = Ui.NewFolder(), custom = Ui.NewFolder()
        File.WriteAllBytes(Path.Combine(dir, "game.exefs"), ExeFs())
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Answer("OK", Path.Combine(dir, "game.exefs"), "Cancel")
            ui.Click(f.Button27)
            Assert.Equal({"game.exefs"}, Names(dir))
            ' Beside the file, then code.bin decompressed too.
            ui.Answer("OK", Path.Combine(dir, "game.exefs"), "No", "OK")
            ui.Click(f.Button27)
            ' Waits for the file, since it can appear after the click returns.
            Ui.WaitForPath(Path.Combine(dir, "exefs", "decompressed_code.bin"))
            Assert.Equal(ExeFs().Take(&H200).ToArray(), Read(dir, "exefsheader.bin"))
            Assert.Equal(NcchData.Code, Read(dir, "exefs/decompressed_code.bin"))
            Assert.Equal(ExeFsFiles("banner"), Read(dir, "exefs/banner.bin"))
            ' Into a chosen folder, header included, without decompressing.
            ui.Answer("OK", Path.Combine(dir, "game.exefs"), "Yes", custom, "Cancel")
            ui.Click(f.Button27)
            ' A chosen folder also gets exefsheader.bin, and no decompressed file.
            Assert.Equal({"banner.bin", "code.bin", "exefsheader.bin", "icon.bin"}, Names(custom))
            ' Rebuilt beside the folder with the header there, then to a chosen file with a chosen header.
            ui.Answer("OK", Path.Combine(dir, "exefs"), "No", "OK", custom, "Yes", Path.Combine(dir, "chosen.bin"), Path.Combine(custom, "exefsheader.bin"))
            ui.Click(f.Button29)
            Assert.Equal("Done!", ui.Shown.Last())
            ui.Click(f.Button29)
            ' Both rebuilds equal the original ExeFS, so the names, offsets, sizes and hashes are
            ' all rebuilt identically.
            Assert.Equal(ExeFs(), Read(dir, "exefs.bin"))
            Assert.Equal(ExeFs(), Read(dir, "chosen.bin"))
            ' No header chosen, or Cancel: nothing written.
            ui.Answer("OK", custom, "Yes", Path.Combine(dir, "none.bin"), Nothing, "OK", custom, "Cancel")
            ui.Click(f.Button29)
            Assert.Equal("You didnt specify a header file! Aborting process...", ui.Shown.Last())
            ui.Click(f.Button29)
            ' none.bin is absent, so neither aborted run wrote a file.
            Assert.Equal({"chosen.bin", "exefs", "exefs.bin", "exefsheader.bin", "game.exefs"}, Names(dir))
            Assert.True(ui.Run(Function() f.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub MoreTabDecompressesAndRecompressesCodeBin()
        Dim dir = Ui.NewFolder(), other = Ui.NewFolder()
        ' 300 entries built from only 7 distinct ones, repetitive enough that compression must at
        ' least halve it.
        Dim data = Encoding.ASCII.GetBytes(String.Concat(Enumerable.Range(0, 300).Select(Function(i) "line " & i Mod 7 & ";")))
        File.WriteAllBytes(Path.Combine(dir, "code.bin"), CodeBlz)
        File.WriteAllBytes(Path.Combine(other, "plain_code.bin"), data)
        Using ui As New Ui()
            Dim f = ui.Form
            ' Both tools are cancelled at their first prompt, and neither folder changes.
            ui.Answer("Cancel", "Cancel")
            ui.Click(f.Button38)
            ui.Click(f.Button41)
            Assert.Equal({"code.bin"}, Names(dir))
            Assert.Equal({"plain_code.bin"}, Names(other))
            ui.Answer("OK", Path.Combine(dir, "code.bin"), "OK", Path.Combine(other, "plain_code.bin"))
            ui.Click(f.Button38)
            Assert.Equal("code.bin decompressed in same folder as original file.", ui.Shown.Last())
            ui.Click(f.Button41)
            Assert.Equal("code.bin recompressed in same folder as original file.", ui.Shown.Last())
            Ui.WaitForPath(Path.Combine(dir, "decompressed_code.bin"))
            Ui.WaitForPath(Path.Combine(other, "code.bin"))
            Assert.Equal(NcchData.Code, Read(dir, "decompressed_code.bin"))
            ' The compressed output must hold at least one byte and at most half the input length.
            Assert.InRange(Read(other, "code.bin").Length, 1, data.Length \ 2)
            ' Recompressed code decompresses to what it was.
            ui.Answer("OK", Path.Combine(other, "code.bin"))
            ui.Click(f.Button38)
            Ui.WaitForPath(Path.Combine(other, "decompressed_code.bin"))
            ' Decompressing the recompressed file must return the exact input, proving the round
            ' trip is lossless.
            Assert.Equal(data, Read(other, "decompressed_code.bin"))
        End Using
    End Sub
End Class
