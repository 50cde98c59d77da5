''' <summary>
''' Drives the main form through the Ui helper to test the 3DS jobs end to end: CIA extract and
''' rebuild, file info, FIRM extract, NCSD partitions and the NCCH progress bar. Each test writes
''' sample files from CiaData or NcchData into a Ui.NewFolder folder and sets fields. It gives
''' dialog answers with ui.Answer before the click that needs them. It then checks the files
''' written, read back through Saved, or the messages in ui.Shown and ui.Log, in click order.
''' </summary>
Public Class CiaTests
    ''' <summary>
    ''' Reads the files in the order named, so a whole set compares in one Assert.Equal; a file the
    ''' job did not write makes File.ReadAllBytes throw.
    ''' </summary>
    Private Shared Function Saved(folder As String, ParamArray names As String()) As Byte()()
        Return names.Select(Function(n) File.ReadAllBytes(Path.Combine(folder, n))).ToArray()
    End Function

    ''' <summary>Extract CIA writes each content and the sections checked under Show advanced options.</summary>
    <Fact>
    Public Sub ExtractCiaWritesTheContentsAndTheSectionsChecked()
        Dim dir = Ui.NewFolder(), out = Path.Combine(dir, "out"), cia = Path.Combine(dir, "game.cia")
        Directory.CreateDirectory(out)
        File.WriteAllBytes(cia, CiaData.Cia())
        Dim p = CiaData.CiaParts()
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Run(Sub() f.ExtractCB.Checked = True)
            ' Clicked with no path yet, for the first expected message.
            ui.Click(f.Button17)
            ui.Type(f.TextBox12, cia)
            ui.Click(f.LinkLabel1)
            Assert.True(ui.Run(Function() f.adavanced1.Visible))
            For Each c In {f.certchain, f.ticket, f.TMD, f.meta}
                ui.Click(c)
            Next
            ' This answers the dialog Button20 opens; the check below expects the cert chain here,
            ' and the ticket at out/tik.bin from the bare name typed into TextBox15.
            ui.Answer(Path.Combine(out, "chain.bin"))
            ui.Click(f.Button20)
            ui.Type(f.TextBox15, "tik.bin")
            ui.Type(f.TextBox13, out)
            ui.Click(f.Button17)
            ' Contents are named contents.<index, 4 hex digits>.<id, 8 hex digits>, so index 1
            ' with id 0x200 gives contents.0001.00000200.
            Assert.Equal({p.Contents(0), p.Contents(1), p.Certs, p.Ticket, p.Tmd, p.Meta},
                         Saved(out, "contents.0000.00000100", "contents.0001.00000200", "chain.bin", "tik.bin", "tmd.bin", "meta"))
            ' With no output folder the files land beside the CIA, in dir, as the next check
            ' shows.
            ui.Type(f.TextBox13, "")
            ui.Click(f.Button17)
            Assert.Equal(p.Contents(1), Saved(dir, "contents.0001.00000200")(0))
            ' This missing CIA and the folder path below account between them for the last three
            ' expected messages.
            ui.Type(f.TextBox12, Path.Combine(dir, "none.cia"))
            ui.Click(f.Button17)
            ' A folder's path with its closing separator names no file.
            ui.Type(f.TextBox12, dir & "\")
            ui.Click(f.Button17)
            Assert.Equal({"Cia File Path cannot be empty!", "Extraction complete!", "Extraction complete!", "error: could not open input file!",
                          "Cant find the cia file you specified, pleae make sure the cia path is correct and you have access to the file.", "Invaild file."}, ui.Shown)
        End Using
    End Sub

    ''' <summary>
    ''' Rebuild CIA refuses what it cannot build, passes the contents in the list's order with the
    ''' version to makerom, and Extract CIA gives the same content files back.
    ''' </summary>
    <Fact>
    Public Sub RebuildCiaKeepsTheListOrderAndExtractGivesTheContentsBack()
        Dim dir = Ui.NewFolder(), out = Path.Combine(dir, "out")
        Directory.CreateDirectory(out)
        For Each n In {"a.cxi", "my b.cfa", "c.cfa"}
            File.WriteAllText(Path.Combine(dir, n), n)
        Next
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Run(Sub() f.RebuildCB.Checked = True)
            ' With no folder chosen, Button10 gives the first message; the next three Button13
            ' clicks each fail on one empty field: path, output name, then content list.
            ui.Click(f.Button10)
            ui.Click(f.Button13)
            ui.Type(f.TextBox7, dir)
            ui.Type(f.TextBox8, "")
            ui.Click(f.Button13)
            ui.Type(f.TextBox8, "new.cia")
            ui.Click(f.Button13)
            ui.Click(f.Button11)
            ' One answer is used per Button10 click: x.cfa is not in dir and the second a.cxi is a
            ' duplicate, so the list becomes a.cxi, my b.cfa, c.cfa.
            ui.Answer("a.cxi", "x.cfa", "a.cxi", "my b.cfa", "c.cfa")
            For i = 1 To 5
                ui.Click(f.Button10)
            Next
            ui.Run(Sub() f.CiaR.SelectedIndex = 2)
            ui.Click(f.Button14)
            Assert.Equal({"a.cxi", "c.cfa", "my b.cfa"}, ui.Run(Function() f.CiaR.Items.Cast(Of String)().ToArray()))
            ' After c.cfa has moved up to index 1, a.cxi moves down from index 0, giving c.cfa,
            ' a.cxi, my b.cfa; removing index 2 then leaves two.
            ui.Run(Sub() f.CiaR.SelectedIndex = 0)
            ui.Click(f.Button15)
            ui.Run(Sub() f.CiaR.SelectedIndex = 2)
            ui.Click(f.Button11)
            Assert.Equal({"c.cfa", "a.cxi"}, ui.Run(Function() f.CiaR.Items.Cast(Of String)().ToArray()))
            ui.Click(f.Button11)
            ui.Answer("my b.cfa")
            ui.Click(f.Button10)
            ' Major 1, minor 2 and micro 3 pack as (1 << 10) Or (2 << 4) Or 3 = 0x423, the value
            ' checked in the TMD at the end.
            ui.Type(f.TextBox9, "1")
            ui.Type(f.TextBox10, "2")
            ui.Type(f.TextBox11, "3")
            ui.Click(f.Button13)
            Assert.Equal({"You need to browse to the folder that contains your CXIs!", "Path cannot be empty!", "Output cia name cannot be empty!",
                          "Content cannot be empty!", "You need to select something first!", "That cxi was not found in the folder you selected above!",
                          "That item is already added!", "You need to select something first!", "Cia rebuilt!"}, ui.Shown.Where(Function(s) Not s.StartsWith("Type the name")))

            ui.Run(Sub() f.ExtractCB.Checked = True)
            ui.Type(f.TextBox12, Path.Combine(dir, "new.cia"))
            ui.Type(f.TextBox13, out)
            ui.Click(f.LinkLabel1)
            ui.Click(f.TMD)
            ui.Click(f.Button17)
            ' Rebuild sets both index and id to the list position, so c.cfa, first in the list,
            ' comes back as contents.0000.00000000.
            Dim files = Saved(out, "contents.0000.00000000", "contents.0001.00000001", "contents.0002.00000002", "tmd.bin")
            Assert.Equal({"c.cfa", "a.cxi", "my b.cfa"}, files.Take(3).Select(Function(b) Encoding.ASCII.GetString(b)))
            ' The title version is big-endian at TMD bytes 0x1DC and 0x1DD, past the 0x140-byte
            ' signature block.
            Assert.Equal((1 << 10) Or (2 << 4) Or 3, files(3)(&H140 + &H9C) * 256 + files(3)(&H140 + &H9D))
        End Using
    End Sub

    ''' <summary>Get advanced file info logs what ctrtool reads from each format, or says it cannot open the file.</summary>
    <Fact>
    Public Sub FileInfoLogsEachFormat()
        Dim dir = Ui.NewFolder()
        Using ui As New Ui()
            ' NCSD partition 1 starts at media unit 0x21 and is 1 unit long, so the log shows 0x21
            ' * 0x200 = 0x4200 and size 0x200.
            For Each c In {("game.cia", CiaData.Cia(), "Content 0001: id 00000200, type 0000, size 0x50"),
                           ("game.3ds", CiaData.Ncsd(), "Partition 1: offset 0x00004200, size 0x00000200"),
                           ("game.cxi", NcchData.Ncch(), "0004000000012345"),
                           ("boot.firm", CiaData.Firm(), "Section 2: offset 0x00000280, address 0x1FF00000, size 0x00000080")}
                File.WriteAllBytes(Path.Combine(dir, c.Item1), c.Item2)
                ui.Answer("OK", Path.Combine(dir, c.Item1))
                ui.Click(ui.Form.Button28)
                Assert.Contains(c.Item3, ui.Log)
            Next
            ' A path ctrtool cannot read; its open error is expected as the second-to-last
            ' message.
            ui.Answer("OK", "/proc/self/mem")
            ui.Click(ui.Form.Button28)
            Assert.Equal("error: could not open input file!", ui.Shown(ui.Shown.Count - 2))
        End Using
    End Sub

    ''' <summary>Extract FIRM writes each section into the folder chosen, or into FIRM-Files beside the file.</summary>
    <Fact>
    Public Sub ExtractFirmWritesEachSection()
        Dim dir = Ui.NewFolder(), out = Path.Combine(dir, "out"), firm = Path.Combine(dir, "boot.firm")
        File.WriteAllBytes(firm, CiaData.Firm())
        Using ui As New Ui()
            ' Yes takes the folder answered next; the No run below uses FIRM-Files beside
            ' boot.firm.
            ui.Answer("OK", firm, "Yes", out)
            ui.Click(ui.Form.Button33)
            ui.Answer("OK", firm, "No")
            ui.Click(ui.Form.Button33)
            For Each folder In {out, Path.Combine(dir, "FIRM-Files")}
                ' Names are firm_<index>_<load address, 8 hex digits>; section 1 has size 0 and
                ' gets no file.
                Assert.Equal({CiaData.Filled(&H80, 5), CiaData.Filled(&H80, 6)}, Saved(folder, "firm_0_08006000.bin", "firm_2_1FF00000.bin"))
            Next
            ' A FIRM-Files that is a file cannot take the sections: ctrtool's error is shown.
            Directory.Delete(Path.Combine(dir, "FIRM-Files"), True)
            File.WriteAllText(Path.Combine(dir, "FIRM-Files"), "")
            ui.Answer("OK", firm, "No")
            ui.Click(ui.Form.Button33)
            ' Only the first two runs complete; the third ends on ctrtool's error.
            Assert.Equal(2, ui.Shown.Where(Function(s) s = "Extraction complete!").Count)
            Assert.StartsWith("error: ", ui.Shown.Last())
        End Using
    End Sub

    ''' <summary>Choosing a 3DS file lists its non-empty partitions, checked; an unknown file is refused.</summary>
    <Fact>
    Public Sub Choosing3dsFileListsItsPartitions()
        Dim dir = Ui.NewFolder()
        File.WriteAllBytes(Path.Combine(dir, "game.3ds"), CiaData.Ncsd())
        ' Without its first 4 bytes the FIRM has no magic at 0 or 0x100 and is under 0x2020 bytes,
        ' so it matches none of the formats Bin.Kind looks for.
        File.WriteAllBytes(Path.Combine(dir, "junk.3ds"), CiaData.Firm().Skip(4).ToArray())
        Using ui As New Ui()
            Dim f = ui.Form
            ui.Type(f.TextBox18, Path.Combine(dir, "game.3ds"))
            ' Only partitions 0 and 1 of CiaData.Ncsd have a non-zero size, and both are listed
            ' and checked.
            Assert.Equal({"Partition0", "Partition1"}, ui.Run(Function() f.part1.CheckedItems.Cast(Of String)().ToArray()))
            Assert.Equal(2, ui.Run(Function() f.part1.Items.Count))
            ui.Type(f.TextBox18, Path.Combine(dir, "junk.3ds"))
            ui.WaitIdle()
            Assert.Equal({"Invaild or corrupted file chosen!"}, ui.Shown)
            Assert.Equal("", ui.Run(Function() f.TextBox18.Text))
        End Using
    End Sub

    ''' <summary>Choosing an NCCH for Extract NCCH sizes the progress bar from its RomFS listing.</summary>
    <Fact>
    Public Sub ChoosingNcchSizesTheProgressBarFromTheRomFs()
        Dim ncch = Path.Combine(Ui.NewFolder(), "game.cxi")
        File.WriteAllBytes(ncch, NcchData.Ncch())
        Using ui As New Ui()
            ui.Type(ui.Form.TextBox1, ncch)
            ' One step a file, and the empty piece after the listing's last line break.
            Assert.Equal(NcchData.RomFsFiles.Count + 1, ui.Run(Function() ui.Form.ProgressBar1.Maximum))
        End Using
    End Sub
End Class
