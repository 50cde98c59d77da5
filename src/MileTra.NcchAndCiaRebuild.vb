' Runs external command-line tools on 3DS files from a Windows form. Load decides, for each tool,
' whether to use a copy beside the program or to write a bundled copy to the user app-data folder,
' and records that choice in the UseExternalPath flags that later handlers read to pick an
' executable path. The extract and rebuild handlers check their input, build an argument string
' and a progress-bar limit into shared fields, disable the form and start a worker task. The CIA
' content list is held twice, in the CiaR list box and in CxiCiaDatabase, where each entry is
' "name:i:i" with i its position; RebuildIndex renumbers the entries after a removal or move, and
' Button13 turns them into makerom -content arguments and runs makerom in the cxi folder. The help
' and browse buttons only show messages or fill text boxes.
Imports System.IO


Partial Public Class MileTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output file names handed to 3dstool. They are relative, so they resolve against the tool's
    ''' working directory, not against a fixed folder.
    ''' </summary>
    Friend ncsdheaderfile As String = "ncsdheader.bin"
    Friend ncchheaderfile = "ncchheader.bin"
    Friend exheaderfile = "exheader.bin"
    Friend exefsheaderfile As String = "exefsheader.bin"
    Friend exefsfolder As String = "exefs"
    Friend romfsfolder As String = "romfs"
    Friend exefsfile As String = "exefs.bin"
    Friend romfsfile As String = "romfs.bin"
    Friend logofile = "logo.bcma.lz"
    Friend plainfile = "plain.bin"
    Friend partition0 As String = "game.cxi"
    Friend partition1 As String = "manual.cfa"
    Friend partition2 As String = "dlpchild.cfa"
    Friend partition3 As String = "3.cfa"
    Friend partition4 As String = "4.cfa"
    Friend partition5 As String = "5.cfa"
    Friend partition6 As String = "New3DSUpdate.cfa"
    Friend partition7 As String = "Old3DSUpdate.cfa"
    ''' <summary>
    ''' Each flag is set to True in Load when that tool sits beside the program. True means the
    ''' StartupPath copy is run; False means the copy Load writes to the app-data folder is run.
    ''' </summary>
    Dim UseExternalPathNCCH = False
    Dim UseExternalPathCia = False
    Dim UseExternalPathMakerom = False
    Dim UseExternalPathNSP = False
    ''' <summary>
    ''' One "name:index:index" string per CiaR item, in the same order, so entry i always describes
    ''' list item i.
    ''' </summary>
    Dim CxiCiaDatabase As New List(Of String)
    Dim Cfaindexes As New List(Of String)
    Dim TempIndex As New List(Of String)
    ''' <summary>
    ''' The index the next added cxi receives. After each add or RebuildIndex it equals the number
    ''' of entries.
    ''' </summary>
    Dim indextracker As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        MsgBox("This will decompress code.bin if you need to edit the code. If you dont need to you can leave this unchecked.")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The help text is chosen by comparing tab captions, so a renamed tab caption no longer
        ' matches and falls through to the generic advanced-tools message.
        If Main.SelectedTab.Text = "3ds Mode" Then
            If threedstabs.SelectedTab.Text = "Extract NCCH" Then
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "First you need to extract the file for the format that it is in" & Environment.NewLine & Environment.NewLine & "The following file formats are supported:" & Environment.NewLine & Environment.NewLine & "NCCH File (cxi, app, cfa)" & Environment.NewLine & "3DS File (.3ds, cci)" & Environment.NewLine & "Cia file (.cia)" & Environment.NewLine & Environment.NewLine & "First to extract a NCCH, you will need to select the Extract NCCH tab in the program. Then select your NCCH File by clicking the first browse button at the top. Then click the second browse button and select another folder to extract the files to. (Optional) If you need to edit the code.bin, then select Decompress code otherwise just click Extract. Wait a bit then your files should be extracted in the folder you chose! (or in the original file location, if you didn't select one.)")
            ElseIf threedstabs.SelectedTab.Text = "Rebuild NCCH" Then
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "To rebuild the NCCH files, first go to rebuild NCCH tab then you will see 3 text boxes with browse buttons and a normal textbox. For the first 2 boxes (RomFs folder and ExeFs folder) You dont need to change these unless you moved or renamed your RomFs/ExeFs folders from the default. If you moved them then click browse and browse to them otherwise if you renamed then just type the new name in the textbox." & Environment.NewLine & Environment.NewLine & "Next select the folder containing ncchheader.bin, exheader.bin, plain.bin and the other files (and folders too if you didnt move them) Then you can change the name of the output file to something else if you like then simply just click rebuild and your done!")
            ElseIf threedstabs.SelectedTab.Text = "Cia tools" Then
                ' The Cia tools tab has two help texts, one for rebuilding and one for extracting,
                ' picked by the RebuildCB checkbox.
                If RebuildCB.Checked = True Then
                    MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "For rebuilding the CIA files, first select the folder that contains the extracted cxi files from the cia, then change the filename of the cia to what you want to call it, then .cia on the end. Then add your content to the cia (for more detailed help on this then click the ? next to the word content) Then choose if you want to show the detailed log output (most people dont need it on) then just click rebuild!")
                Else
                    MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "For extracting cia files its very simple! just select the cia file and change the extraction path if necessary. Then click extract and be patient for large files this can take a while, then your done!")
                End If
            ElseIf threedstabs.SelectedTab.Text = "Extract 3ds" Then
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "To extract a 3ds file just pick a 3ds file and pick where you want to extract if you want to extract to another folder. Otherwise the files will be extracted to the same folder that the 3ds file is located in. Then click rebuild. For more info on partitions click the ? next to it.")
            ElseIf threedstabs.SelectedTab.Text = "Rebuild 3ds" Then
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "To extract a 3ds file just pick a 3ds file and pick where you want to extract if you want to extract to another folder. Otherwise the files will be extracted to the same folder that the 3ds file is located in. Then click rebuild. For more info on partitions click the ? next to it.")
            Else
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "These are advanced tools, to get more info before running a tool click on the tool, a brief description of what it does is on the button text itself.")
            End If
        Else
            If switchtabs.SelectedTab.Text = "Extract NCA" Then
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "For extracting nca files its very simple! just select the nca file and change the extraction path and add a key file if necessary. Then click extract and be patient for large files this can take a while, then your done!")
            ElseIf switchtabs.SelectedTab.Text = "Extract NSP (PFS0)" Then
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "To extract a nsp file just pick a nsp file and pick where you want to extract if you want to extract to another folder. Otherwise the files will be extracted to the same folder that the nsp file is located in. Then click extract.")
            ElseIf switchtabs.SelectedTab.Text = "Extract XCI" Then
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "Select the tab you require help for, then the help will be displayed below:" & Environment.NewLine & Environment.NewLine & "For extracting xci files its very simple! just select the xci file and change the extraction path if nessary. Then click extract and be patient for large files this can take a while, then your done!")
            Else
                MsgBox("MileTra help:" & Environment.NewLine & Environment.NewLine & "These are advanced tools, to get more info before running a tool click on the tool, a brief description of what it does is on the button text itself.")
            End If
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FolderBrowserDialog1.Description = "Select the folder where you want to extract the files to."
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If String.IsNullOrEmpty(TextBox1.Text) Then
            MsgBox("Path cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        LogWindow.Clear()
        Me.Enabled = False
        ' Quotes are stripped from the path before it is wrapped in quotes, so a quote typed in
        ' the path cannot end the argument early.
        command = "-xvtf cxi """ & TextBox1.Text.Replace("""", "") & """"

        ' progressmax keeps the bar's Maximum as it was before the adjustments below change it.
        progressmax = ProgressBar1.Maximum
        If ncchhe.Checked = True Then
            command = command + " --header """ + ncchheaderfile + """"
        End If
        If exheadere.Checked = True Then
            command = command + " --exh """ + exheaderfile + """"
        End If
        If exefse.Checked = True Then
            ' ExeFS and RomFS use fixed literal names without quotes, unlike the header, logo and
            ' plain options.
            command = command & " --exefs " & "exefs.bin"
        End If
        If romfse.Checked = True Then
            command = command & " --romfs " & "romfs.bin"
        End If
        If logoe.Checked = True Then
            command = command + " --logo """ + logofile + """"
        End If
        If plaine.Checked = True Then
            command = command + " --plain """ + plainfile + """"
        End If
        ' Without RomFS the limit restarts from 0; with it, the limit drops by 150. Each part then
        ' adds 1, and ExeFS adds 2. For example, Maximum 200 with RomFS, header and ExeFS gives
        ' 200-150+1+2 = 53, and RomFS off with header and exheader gives 2.
        Try
            If romfse.Checked = False Then
                ProgressBar1.Maximum -= ProgressBar1.Maximum
            End If
            If romfse.Checked = True Then
                ' If Maximum is below 150, the result is negative and the setter throws
                ' ArgumentOutOfRangeException. The catch then sets the limit to 1 and skips the
                ' remaining additions.
                ProgressBar1.Maximum -= 150
            End If
            If ncchhe.Checked = True Then
                ProgressBar1.Maximum += 1
            End If
            If logoe.Checked = True Then
                ProgressBar1.Maximum += 1
            End If
            If plaine.Checked = True Then
                ProgressBar1.Maximum += 1
            End If
            If exefse.Checked = True Then
                ProgressBar1.Maximum += 2
            End If
            If exheadere.Checked = True Then
                ProgressBar1.Maximum += 1
            End If
        Catch ex As Exception
            ProgressBar1.Maximum = 1
        End Try
        ' The log window is shown only when detailed output is ticked. It is cleared above in both
        ' cases.
        If logoutputncche.Checked = True Then
            LogWindow.Show()
        Else
            LogWindow.Hide()
        End If
        ' Uses the same local-or-app-data choice that Load made for 3dstool.
        If UseExternalPathNCCH = True Then
            ThreeDscommand = Application.StartupPath & "\3dstool.exe"
        Else
            ThreeDscommand = Application.UserAppDataPath & "\3dstool.exe"
        End If
        ' extractncch runs on a task, so the UI thread stays free while the tool works.
        Dim task1 As New Task(AddressOf extractncch)
        task1.Start()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = OpenDialog.FileName
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        FolderBrowserDialog1.Description = "Select the folder containing ncchheader.bin, exheader.bin, plain.bin, etc"
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox5.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        FolderBrowserDialog1.Description = "Select the RomFs folder."
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox3.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        FolderBrowserDialog1.Description = "Select the ExeFs folder."
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox4.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Only the source folder is required. The RomFS and ExeFS boxes are not checked here.
        If String.IsNullOrEmpty(TextBox5.Text) Then
            MsgBox("You need to select the folder that contains the files!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        LogWindow.Clear()
        Me.Enabled = False
        ProgressBar2.Visible = True
        ProgressBar2.Value = 0
        ' progress2max keeps the bar's Maximum from before the adjustments below, as progressmax
        ' does for extraction.
        progress2max = ProgressBar2.Maximum
        If UseExternalPathNCCH = True Then
            command2 = Application.StartupPath & "\3dstool.exe"
        Else
            command2 = Application.UserAppDataPath & "\3dstool.exe"
        End If


        If logoutputncchr.Checked = True Then
            LogWindow.Show()
        Else
            LogWindow.Hide()
        End If

        ' Same scheme as extraction, except that RomFS removes 700. For example, Maximum 800 with
        ' RomFS and ExeFS gives 800-700+2 = 102, and any start below 700 throws and falls back to
        ' 1.
        Try
            If romfsr.Checked = False Then
                ProgressBar2.Maximum -= ProgressBar2.Maximum
            End If
            If romfsr.Checked = True Then
                ProgressBar2.Maximum -= 700
            End If
            If ncchhr.Checked = True Then
                ProgressBar2.Maximum += 1
            End If
            If logor.Checked = True Then
                ProgressBar2.Maximum += 1
            End If
            If plainr.Checked = True Then
                ProgressBar2.Maximum += 1
            End If
            If exefsr.Checked = True Then
                ProgressBar2.Maximum += 2
            End If
            If exheaderr.Checked = True Then
                ProgressBar2.Maximum += 1
            End If
        Catch ex As Exception

            ProgressBar2.Maximum = 1
        End Try

        ' Rebuildncch runs on a task, leaving the UI thread free while the form stays disabled.
        Dim task1 As New Task(AddressOf Rebuildncch)
        task1.Start()

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        ' Reload runs on every change to the text, including each typed character and the whole
        ' path set by Button8.
        Reload()
    End Sub


    Private Sub MileTra_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ComboBox1.Text = "None"
        ComboBox2.Text = "None"

        ' A tool found beside the program is used in place. Only tools that are missing there are
        ' written out below.
        If File.Exists(Application.StartupPath & "\3dstool.exe") Then
            UseExternalPathNCCH = True
        End If
        If File.Exists(Application.StartupPath & "\makerom.exe") Then
            UseExternalPathMakerom = True
        End If
        ' makerom and ctrtool each have a flag of their own, so the one that is not beside the
        ' program is still extracted.
        If File.Exists(Application.StartupPath & "\ctrtool.exe") Then
            UseExternalPathCia = True
        End If
        If File.Exists(Application.StartupPath & "\hactool.exe") Then
            UseExternalPathNSP = True
        End If
        Try
            If UseExternalPathCia = False Then
                ' WriteAllBytes overwrites any earlier copy, so the app-data tool matches the
                ' bundled resource on every start.
                File.WriteAllBytes(Application.UserAppDataPath & "\ctrtool.exe", My.Resources.ctrtool)
            End If
            If UseExternalPathMakerom = False Then
                File.WriteAllBytes(Application.UserAppDataPath & "\makerom.exe", My.Resources.makerom)
            End If
            If UseExternalPathNCCH = False Then
                File.WriteAllBytes(Application.UserAppDataPath & "\3dstool.exe", My.Resources._3dstool)
            End If

            ' The text file is written only when the app-data copy of 3dstool is used, so it sits
            ' in that same folder.
            If UseExternalPathNCCH = False Then
                File.WriteAllText(Application.UserAppDataPath & "\ignore_3dstool.txt", My.Resources.ignore_3dstool)
            End If

            If UseExternalPathNSP = False Then
                File.WriteAllBytes(Application.UserAppDataPath & "\hactool.exe", My.Resources.hactool)
            End If

            ' These four files have no local-copy check and are rewritten to app-data on every
            ' start.
            File.WriteAllBytes(Application.UserAppDataPath & "\DebugPaste.exe", My.Resources.DebugPaste)
            File.WriteAllBytes(Application.UserAppDataPath & "\hacbuild.exe", My.Resources.hacbuild)
            File.WriteAllText(Application.UserAppDataPath & "\game_info_preset.ini", My.Resources.game_info_preset)
            File.WriteAllBytes(Application.UserAppDataPath & "\tf.exe", My.Resources.tf)
        Catch ex As Exception
                ' If any bundled tool cannot be written, the program closes instead of running
                ' without it. Application.Exit does not end Load, so Load returns here.
                MsgBox("MileTra failed to start.", vbCritical)
                Application.Exit()
                Exit Sub
        End Try
        ImportKeys.Location = New Point(316, 48)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If String.IsNullOrEmpty(TextBox7.Text) Then
            MsgBox("You need to browse to the folder that contains your CXIs!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' InputBox returns an empty string on Cancel, so cancelling or entering nothing adds
        ' nothing.
        Dim inputcxi As String = InputBox("Type the name of the cxi you would like to include." & Environment.NewLine & "Example: game.cxi")
        If Not String.IsNullOrEmpty(inputcxi) Then
            ' The name is joined to the folder with a backslash, so it must be a file name
            ' relative to the chosen cxi folder.
            If Not File.Exists(TextBox7.Text & "\" & inputcxi) Then
                MsgBox("That cxi was not found in the folder you selected above!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' Names already in the list are refused, so each cxi appears only once in CiaR and in
            ' the database.
            If CiaR.Items.Contains(inputcxi) Then
                MsgBox("That item is already added!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
                ' For example, adding game.cxi and then manual.cfa stores "game.cxi:0:0" and
                ' "manual.cfa:1:1", matching their list positions.
                CxiCiaDatabase.Add(inputcxi & ":" & indextracker & ":" & indextracker)
                indextracker += 1
                CiaR.Items.Add(inputcxi)
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            ' The entry is rebuilt from the selection to find its match. With nothing selected the
            ' index is -1, so Remove finds nothing, RemoveAt(-1) throws, and the catch shows the
            ' message before indextracker is touched.
            CxiCiaDatabase.Remove(CiaR.SelectedItem & ":" & CiaR.SelectedIndex & ":" & CiaR.SelectedIndex)
            CiaR.Items.RemoveAt(CiaR.SelectedIndex)
            indextracker -= 1
            ' Renumbers the remaining entries. For example, removing b from [a,b,c] leaves "a:0:0"
            ' and "c:1:1".
            RebuildIndex()
        Catch ex As Exception
            MsgBox("You need to select something first!", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        FolderBrowserDialog1.Description = "Select the folder containing your CXis..."
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox7.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click


        If String.IsNullOrEmpty(TextBox7.Text) Then
            MsgBox("Path cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If String.IsNullOrEmpty(TextBox8.Text) Then
            MsgBox("Output cia name cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CiaR.Items.Count < 1 Then
            MsgBox("Content cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The output name has its quotes stripped and is wrapped in quotes. Because the working
        ' directory is set to the cxi folder below, a bare name writes the cia there.
        command = "-f cia -o """ & TextBox8.Text.Replace("""", "") & """ -target p -ignoresign"
        For Each item In CxiCiaDatabase
            ' Each item is "name:index:index" and is appended in list order, which is the
            ' order makerom receives the content. It is quoted, so a name with spaces stays
            ' one argument.
            command = command & " -content """ & item & """"
        Next
        ' The version boxes are optional; only the filled ones reach makerom.
        If Not String.IsNullOrEmpty(versionctextbox.Text) Then command = command & " -ver " & versionctextbox.Text
        If Not String.IsNullOrEmpty(TextBox9.Text) Then command = command & " -major " & TextBox9.Text
        If Not String.IsNullOrEmpty(TextBox10.Text) Then command = command & " -minor " & TextBox10.Text
        If Not String.IsNullOrEmpty(TextBox11.Text) Then command = command & " -micro " & TextBox11.Text

        LogWindow.Clear()
        ' Button4 also writes the shared command field, so disabling the form keeps command from
        ' being replaced before the task reads it.
        Me.Enabled = False
        Dim task1 As New Task(Sub()
                                  Dim myProcess As New Process()
                                  Dim tool As String
                                  If UseExternalPathMakerom = True Then
                                      tool = Application.StartupPath & "\makerom.exe"
                                  Else
                                      tool = Application.UserAppDataPath & "\makerom.exe"
                                  End If
                                  ' Running makerom in the cxi folder lets the bare file names in
                                  ' the -content arguments resolve.
                                  myProcess.StartInfo.WorkingDirectory = TextBox7.Text
                                  myProcess.StartInfo.CreateNoWindow = True
                                  myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                                  myProcess.StartInfo.FileName = tool
                                  myProcess.StartInfo.Arguments = command
                                  myProcess.StartInfo.UseShellExecute = False
                                  ' Only standard error is captured. Standard output is not
                                  ' redirected.
                                  myProcess.StartInfo.RedirectStandardError = True
                                  Dim errors As String = ""
                                  myProcess.Start()
                                  Try
                                      ' Standard error is read to the end before WaitForExit, so a
                                      ' full pipe cannot stall makerom while this code waits. The
                                      ' lines are joined again without their line feeds.
                                      For Each s In myProcess.StandardError.ReadToEnd().Split(vbLf)
                                          errors += s
                                      Next
                                  Catch ex As Exception

                                  End Try
                                  myProcess.WaitForExit()
                                  ' The task runs off the UI thread, so the form is told the
                                  ' result through Invoke.
                                  EndJob(errors, "Cia rebuilt!")
                              End Sub)

        task1.Start()
    End Sub
    ''' <summary>
    ''' Rebuilds CxiCiaDatabase from CiaR's current order, giving each item its position as the
    ''' index and leaving indextracker at the item count.
    ''' </summary>
    Public Sub RebuildIndex()
        indextracker = 0
        ' Removal runs over a ToList copy, because removing from the list while enumerating that
        ' same list throws.
        For Each item2 In CxiCiaDatabase.ToList
            CxiCiaDatabase.Remove(item2)
        Next
        For Each item1 In CiaR.Items
            CxiCiaDatabase.Add(item1 & ":" & indextracker & ":" & indextracker)
            indextracker += 1
        Next

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' The top item and the no-selection case (-1) are left alone, but the list is still
        ' renumbered.
        If CiaR.SelectedIndex > 0 Then
            Dim target = CiaR.SelectedIndex - 1
            ' The copy goes one slot up, which pushes the original down one place, two below the
            ' copy. For example, [a,b,c] with c selected becomes [a,c,b,c] before the original at
            ' the end is removed.
            CiaR.Items.Insert(target, CiaR.SelectedItem)
            CiaR.Items.RemoveAt(target + 2)
            ' Reselects the moved item at its new position, so repeated clicks keep moving the
            ' same item.
            CiaR.SelectedIndex = target
        End If
        RebuildIndex()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' The last item and the no-selection case are skipped, so there is always an item below to
        ' move past.
        If CiaR.SelectedIndex >= 0 AndAlso CiaR.SelectedIndex < CiaR.Items.Count - 1 Then
            ' The copy goes after the next item. For example, [a,b,c] with a selected gets a
            ' inserted at 2, giving [a,b,a,c].
            Dim target = CiaR.SelectedIndex + 2
            CiaR.Items.Insert(target, CiaR.SelectedItem)
            ' The insert lands below the selection, so the original is still at the selected
            ' index. Removing it gives [b,a,c], and target-1 = 1 reselects a.
            CiaR.Items.RemoveAt(CiaR.SelectedIndex)
            CiaR.SelectedIndex = target - 1
        End If
        RebuildIndex()
    End Sub
End Class
