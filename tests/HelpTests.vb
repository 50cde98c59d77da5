''' <summary>
''' Checks the help texts the form shows: Button1's text for whichever tab is showing (and, on the
''' CIA tab, for each of the rebuild and extract modes), each question button's own text, and
''' DebugPaste, which must show nothing and leave the form enabled. Each test drives the form
''' through a Ui object, touching controls inside ui.Run, and checks the last text in ui.Shown.
''' </summary>
Public Class HelpTests
    ''' <summary>Howto shows the help of the tab selected, mode by mode.</summary>
    <Fact>
    Public Sub HowtoShowsTheSelectedTabsHelp()
        Using ui As New Ui()
            Dim f = ui.Form
            ' Each case gives a nested page, whether the rebuild mode box is used, and a phrase
            ' its help must contain. TabPage5 is listed twice so that both modes are covered.
            ' TabPage6 and moretabswitch expect the same phrase.
            Dim cases = New(page As TabPage, rebuildCia As Boolean, text As String)() {
                (f.TabPage3, False, "to extract a NCCH"),
                (f.TabPage4, False, "To rebuild the NCCH files"),
                (f.TabPage5, True, "For rebuilding the CIA files"),
                (f.TabPage5, False, "For extracting cia files"),
                (f.TabPage1, False, "To extract a 3ds file"),
                (f.TabPage6, False, "These are advanced tools"),
                (f.enca, False, "For extracting nca files"),
                (f.ensp, False, "To extract a nsp file"),
                (f.exci, False, "For extracting xci files"),
                (f.moretabswitch, False, "These are advanced tools")}
            For Each c In cases
                ui.Run(Sub()
                           ' c.page.Parent is the page's TabControl, and that control's Parent is
                           ' the outer TabPage on Main. Both levels are selected, so the nested
                           ' page is the one actually showing.
                           f.Main.SelectedTab = CType(c.page.Parent.Parent, TabPage)
                           CType(c.page.Parent, TabControl).SelectedTab = c.page
                           ' A mode box is set on every case, so the two TabPage5 rows differ only
                           ' in which box was checked.
                           If c.rebuildCia Then f.RebuildCB.Checked = True Else f.ExtractCB.Checked = True
                       End Sub)
                ui.Click(f.Button1)
                ' Contains rather than Equal, so only the key phrase of a long help text has to
                ' match. Last picks out this click's message among those of earlier cases.
                Assert.Contains(c.text, ui.Shown.Last())
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Each question button shows its own fixed text, whatever tab is selected.
    ''' </summary>
    <Fact>
    Public Sub EachQuestionButtonShowsItsText()
        Using ui As New Ui()
            Dim f = ui.Form
            For Each c In New(button As Button, text As String)() {
                (f.Button5, "decompress code.bin"),
                (f.Button16, "Add the content (usually cxi files)"),
                (f.Button24, "hash will not be updated"),
                (f.Button36, "Partition0 usually contains the game"),
                (f.Button39, "Add the content (usually cxi/cfa files)")}
                ui.Click(c.button)
                Assert.Contains(c.text, ui.Shown.Last())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DebugPasteRunsItsHelperAndEnablesTheForm()
        Using ui As New Ui()
            ui.Click(ui.Form.DebugPaste)
            ' Empty means no message at all was shown, not even an empty one.
            Assert.Empty(ui.Shown)
            ' The form is read inside ui.Run, like every other control access in these tests.
            Assert.True(ui.Run(Function() ui.Form.Enabled))
        End Using
    End Sub
End Class
