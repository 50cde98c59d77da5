' Runs the options dialog that collects file names for NCSD and NCCH rebuilds, checks an NCCH
' source folder before allowing a rebuild, and launches the external 3dstool and hactool programs
' for patching, compression and NSP/NCA extraction. e3ds and ncch open OptionsWindow modally and
' copy its nonempty act fields into the form's fields. ncch may then call Reload, which checks
' each named item under TextBox5 and decides whether Button9 is enabled. Edits in TextBox3 and
' TextBox4 disable Button9 and start the Delay timer, whose tick runs Reload again. The tool
' buttons start 3dstool with Shell, and NSP and NCA extraction build hactool arguments in the
' shared command field before handing off to a background Task.
Imports System.IO
Partial Public Class MileTra
    Inherits System.Windows.Forms.Form

    Sub e3ds(size)
        ' resizew and modechange change the window before ShowDialog loads it, which blocks until
        ' the user closes it.
        ' Only "smallsize" gives the short layout; any other value, including Nothing, gives the
        ' tall one.
        If size = "smallsize" Then
            OptionsWindow.resizew(464, 160)
        Else
            OptionsWindow.resizew(464, 350)
        End If
        OptionsWindow.modechange("e3ds")
        OptionsWindow.ShowDialog()
        ' Each of act1 to act9 fills one field: act1 goes to ncsdheaderfile, and act2 to act9 go
        ' to partition0 to partition7. An empty or Nothing value leaves the field's earlier value,
        ' so closing the dialog without entering anything changes nothing.
        If String.IsNullOrEmpty(OptionsWindow.act1) = False Then

            ncsdheaderfile = OptionsWindow.act1

        End If
        If String.IsNullOrEmpty(OptionsWindow.act2) = False Then
            partition0 = OptionsWindow.act2

        End If
        If String.IsNullOrEmpty(OptionsWindow.act3) = False Then
            partition1 = OptionsWindow.act3
        End If
        If String.IsNullOrEmpty(OptionsWindow.act4) = False Then
            partition2 = OptionsWindow.act4
        End If
        If String.IsNullOrEmpty(OptionsWindow.act5) = False Then
            partition3 = OptionsWindow.act5
        End If
        If String.IsNullOrEmpty(OptionsWindow.act6) = False Then
            partition4 = OptionsWindow.act6
        End If
        If String.IsNullOrEmpty(OptionsWindow.act7) = False Then
            partition5 = OptionsWindow.act7
        End If
        If String.IsNullOrEmpty(OptionsWindow.act8) = False Then
            partition6 = OptionsWindow.act8
        End If
        If String.IsNullOrEmpty(OptionsWindow.act9) = False Then
            partition7 = OptionsWindow.act9
        End If
        ' OptionsWindow is one shared instance that ncch also reconfigures with resizew and
        ' modechange before each use.
        OptionsWindow.Close()
    End Sub
    ''' <summary>
    ''' Sets up OptionsWindow for NCCH names. A value of "folder" makes act3 and act4 folder paths,
    ''' and any other value makes them file paths; the same test on value decides which pair of
    ''' fields receives them after the dialog closes.
    ''' </summary>
    Sub ncch(value As String)
        OptionsWindow.resizew(465, 299)
        OptionsWindow.modechange("ncch")
        If value = "folder" Then
            OptionsWindow.ncchmode("folder")
        Else
            OptionsWindow.ncchmode("file")
        End If
        OptionsWindow.ShowDialog()
        If String.IsNullOrEmpty(OptionsWindow.act1) = False Then
            ncchheaderfile = OptionsWindow.act1
        End If
        If String.IsNullOrEmpty(OptionsWindow.act2) = False Then
            exheaderfile = OptionsWindow.act2
        End If
        If value = "folder" Then
            If String.IsNullOrEmpty(OptionsWindow.act3) = False Then
                exefsfolder = OptionsWindow.act3
            End If
            If String.IsNullOrEmpty(OptionsWindow.act4) = False Then
                romfsfolder = OptionsWindow.act4
            End If
        Else
            If String.IsNullOrEmpty(OptionsWindow.act3) = False Then
                exefsfile = OptionsWindow.act3
            End If
            If String.IsNullOrEmpty(OptionsWindow.act4) = False Then
                romfsfile = OptionsWindow.act4
            End If
        End If

        If String.IsNullOrEmpty(OptionsWindow.act5) = False Then
            logofile = OptionsWindow.act5
        End If
        If String.IsNullOrEmpty(OptionsWindow.act6) = False Then
            plainfile = OptionsWindow.act6
        End If
        If String.IsNullOrEmpty(OptionsWindow.act7) = False Then
            exefsheaderfile = OptionsWindow.act7
        End If
        ' Reload runs only when the dialog returned OK and the tab showing has the exact caption
        ' "Rebuild NCCH", so changing that tab's text would stop the refresh.
        If OptionsWindow.DialogResult = Windows.Forms.DialogResult.OK And threedstabs.SelectedTab.Text = "Rebuild NCCH" Then
            Reload()
        End If


        OptionsWindow.Close()
    End Sub

    ''' <summary>
    ''' The link always opens the dialog in file mode.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        ncch("file")

    End Sub
    ''' <summary>
    ''' Checks each NCCH input against the base folder in TextBox5. A found item has its box enabled
    ''' and checked; a missing item is disabled, unchecked and captioned "(not found)". It then
    ''' sizes ProgressBar2 by scanning the folder and enables Button9 only when invalid stayed 0.
    ''' </summary>
    Sub Reload()
        ' Maximum starts again at 100 on every call, so repeated reloads don't keep adding to it.
        ' It then grows by one for each file and folder found; for example, 3 files spread over 2
        ' subfolders give 105.
        ProgressBar2.Maximum = 100
        Dim invalid = 0
        ' File items are always joined to TextBox5 with a backslash; for example, TextBox5
        ' "D:\game" and a name "header.bin" check "D:\game\header.bin". Unlike the folder boxes
        ' below, a rooted name gets no special handling here.
        If File.Exists(TextBox5.Text + "\" + ncchheaderfile) Then
            'set ncchhr
            ncchhr.Enabled = True
            ncchhr.Checked = True
            ncchhr.Text = "Ncchheader"
        End If
        If Not File.Exists(TextBox5.Text + "\" + ncchheaderfile) Then
            'set ncchhr
            ncchhr.Enabled = False
            ncchhr.Checked = False
            ncchhr.Text = "Ncchheader (not found)"
            invalid = 1
        End If
        If File.Exists(TextBox5.Text + "\" + exheaderfile) Then
            exheaderr.Enabled = True
            exheaderr.Checked = True
            exheaderr.Text = "Exheader"
        End If
        If Not File.Exists(TextBox5.Text + "\" + exheaderfile) Then
            exheaderr.Enabled = False
            exheaderr.Checked = False
            exheaderr.Text = "Exheader (not found)"
            invalid = 1
        End If
        ' A rooted value is taken as a full path; otherwise it is relative to TextBox5. So "exefs"
        ' with TextBox5 = "D:\game" checks "D:\game\exefs".
        If Path.IsPathRooted(TextBox4.Text) = False Then
            If Directory.Exists(TextBox5.Text & "\" + TextBox4.Text) Then
                'set ncchexefs
                exefsr.Enabled = True
                exefsr.Checked = True
                exefsr.Text = "Exefs"
            End If
            If Not Directory.Exists(TextBox5.Text & "\" + TextBox4.Text) Then
                'set ncchexefs
                exefsr.Enabled = False
                exefsr.Checked = False
                exefsr.Text = "Exefs (not found)"
                invalid = 1
            End If
        Else

            If Directory.Exists(TextBox4.Text) Then
                'set ncchexefs
                exefsr.Enabled = True
                exefsr.Checked = True
                exefsr.Text = "Exefs"
            End If
            If Not Directory.Exists(TextBox4.Text) Then
                'set ncchexefs
                exefsr.Enabled = False
                exefsr.Checked = False
                exefsr.Text = "Exefs (not found)"
                invalid = 1
            End If
        End If
        ' Same rule as the exefs box: a rooted path is a full path, otherwise the name is relative
        ' to TextBox5.
        If Path.IsPathRooted(TextBox3.Text) = False Then

            If Directory.Exists(TextBox5.Text & "\" + TextBox3.Text) Then
                'set ncchromfs
                romfsr.Enabled = True
                romfsr.Checked = True
                romfsr.Text = "Romfs"
            End If
            If Not Directory.Exists(TextBox5.Text & "\" + TextBox3.Text) Then
                'set ncchromfs
                romfsr.Enabled = False
                romfsr.Checked = False
                romfsr.Text = "Romfs (not found)"
            End If
        Else
            If Directory.Exists(TextBox3.Text) Then
                'set ncchromfs
                romfsr.Enabled = True
                romfsr.Checked = True
                romfsr.Text = "Romfs"
            End If
            If Not Directory.Exists(TextBox3.Text) Then
                'set ncchromfs
                romfsr.Enabled = False
                romfsr.Checked = False
                romfsr.Text = "Romfs (not found)"
            End If

        End If
        If File.Exists(TextBox5.Text + "\" + logofile) Then
            logor.Enabled = True
            logor.Checked = True
            logor.Text = "Logo"
        End If
        If Not File.Exists(TextBox5.Text + "\" + logofile) Then
            logor.Enabled = False
            logor.Checked = False
            logor.Text = "Logo (not found)"
        End If
        If File.Exists(TextBox5.Text + "\" + plainfile) Then
            plainr.Enabled = True
            plainr.Checked = True
            plainr.Text = "Plain"
        End If
        If Not File.Exists(TextBox5.Text + "\" + plainfile) Then
            plainr.Enabled = False
            plainr.Checked = False
            plainr.Text = "Plain (not found)"
        End If
        ' The form is disabled and shows a wait cursor while the recursive scans run on the UI
        ' thread; both are restored at the end.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor


        Try

            ' A scan error, such as a missing or unreadable TextBox5 folder or an empty TextBox5,
            ' is caught and marks the input invalid instead of ending Reload.
            For Each folder_file In My.Computer.FileSystem.GetFiles(TextBox5.Text, FileIO.SearchOption.SearchAllSubDirectories)

                ProgressBar2.Maximum += 1

            Next

        Catch ex As Exception
            invalid = 1
        End Try

        Try

            For Each folders As String In My.Computer.FileSystem.GetDirectories(TextBox5.Text, FileIO.SearchOption.SearchAllSubDirectories)

                ProgressBar2.Maximum += 1

            Next

        Catch ex As Exception
            invalid = 1
        End Try
        ' Only a missing ncch header, exheader or exefs folder, or a failed folder scan, sets
        ' invalid. Missing romfs, logo or plain items only uncheck their boxes and still allow
        ' Button9.
        If invalid = 1 Then
            ncchinvaild.Visible = True
            Button9.Enabled = False

        Else
            ncchinvaild.Visible = False
            Button9.Enabled = True
        End If
        Me.Enabled = True


        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Editing the exefs folder name disables Button9 at once. Delay's tick later runs Reload,
    ''' which enables it again only if the checks pass.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        Button9.Enabled = False


        Delay.Enabled = True

    End Sub

    ''' <summary>
    ''' Same handling as the exefs box, for the romfs folder name.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        Button9.Enabled = False

        Delay.Enabled = True


    End Sub

    ''' <summary>
    ''' While firstload is empty, a tick only records "done" and skips Reload; every later tick runs
    ''' Reload. Turning the timer off at the end makes each enable produce a single tick.
    ''' </summary>
    Private Sub Delay_Tick(sender As Object, e As EventArgs) Handles Delay.Tick
        If Not String.IsNullOrEmpty(firstload) Then
            Reload()
        Else
            firstload = "done"
        End If
        Delay.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs 3dstool's patch mode on a file the user picks, with a patch file picked next.
    ''' Cancelling the message box or either dialog stops before anything runs.
    ''' </summary>
    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        Dim tool3ds As String
        ' With UseExternalPathNCCH set, the 3dstool.exe beside the program is used; otherwise the
        ' copy in the user's application data folder is used. Each 3dstool button repeats this
        ' choice.
        If UseExternalPathNCCH = True Then
            tool3ds = Application.StartupPath & "\" & "3dstool.exe"
        Else
            tool3ds = Application.UserAppDataPath & "\3dstool.exe"
        End If
        OpenDialog.Filter = "All files|*.*"
        OpenDialog.Title = "Browse for the file to patch..."
        If MsgBox("This will apply a patch from a patch file.", MsgBoxStyle.Information + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim inputfile = OpenDialog.FileName
                ' The shared OpenDialog keeps this filter and title afterwards, so later browse
                ' buttons that don't set their own will show them.
                OpenDialog.Filter = "Patch file|*.*"
                OpenDialog.Title = "Browse for the patch file..."
                If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim patchfile = OpenDialog.FileName
                    ' Each path is wrapped in quotes so that spaces survive. Shell returns without
                    ' waiting for 3dstool, so the message below can appear before the patch has
                    ' finished, and a failure is not reported here.
                    Shell(tool3ds + " --patch -vf " + """" + inputfile + """" + " --patch-file " + """" + patchfile + """", AppWinStyle.MinimizedFocus)
                    MsgBox("Appled patch file to input file.")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs 3dstool with -zf and compress type blz on the chosen file and writes code.bin into that
    ''' file's own folder; for example, input D:\x\code.dec gives D:\x\code.bin.
    ''' </summary>
    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        Dim tool3ds As String
        Dim folder As String = ""
        If UseExternalPathNCCH = True Then
            tool3ds = Application.StartupPath & "\" & "3dstool.exe"
        Else
            tool3ds = Application.UserAppDataPath & "\3dstool.exe"
        End If
        If MsgBox("This will decompress code.bin from a code.bin file.", MsgBoxStyle.Information + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                folder = My.Computer.FileSystem.GetFileInfo(OpenDialog.FileName).DirectoryName
                Shell(tool3ds + " -zf " + """" + OpenDialog.FileName + """" + " --compress-type blz --compress-out " + """" + folder & "\code.bin" + """", AppWinStyle.MinimizedFocus)
                MsgBox("code.bin recompressed in same folder as original file.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the code.bin button, using -uf with lzex and writing logo.bcma beside the
    ''' chosen file.
    ''' </summary>
    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click
        Dim tool3ds As String
        Dim folder As String = ""
        If UseExternalPathNCCH = True Then
            tool3ds = Application.StartupPath & "\" & "3dstool.exe"
        Else
            tool3ds = Application.UserAppDataPath & "\3dstool.exe"
        End If
        If MsgBox("This will decompress logo.bcma from a logo.bcma.lz file.", MsgBoxStyle.Information + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                folder = My.Computer.FileSystem.GetFileInfo(OpenDialog.FileName).DirectoryName
                Shell(tool3ds + " -uf " + """" + OpenDialog.FileName + """" + " --compress-type lzex --compress-out " + """" + folder & "\logo.bcma" + """", AppWinStyle.MinimizedFocus)
                MsgBox("logo.bcma.lz decompressed in same folder as original file.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, using -zf with lzex and writing logo.bcma.lz beside the chosen file.
    ''' </summary>
    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        Dim tool3ds As String
        Dim folder As String = ""
        If UseExternalPathNCCH = True Then
            tool3ds = Application.StartupPath & "\" & "3dstool.exe"
        Else
            tool3ds = Application.UserAppDataPath & "\3dstool.exe"
        End If
        If MsgBox("This will recompress logo.bcma.lz from a logo.bcma file.", MsgBoxStyle.Information + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                folder = My.Computer.FileSystem.GetFileInfo(OpenDialog.FileName).DirectoryName
                Shell(tool3ds + " -zf " + """" + OpenDialog.FileName + """" + " --compress-type lzex --compress-out " + """" + folder & "\logo.bcma.lz" + """", AppWinStyle.MinimizedFocus)
                MsgBox("logo.bcma recompressed in same folder as original file.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds hactool's pfs0 extract arguments for the file in TextBox24 and starts extractnsptask
    ''' on a new Task. The arguments are stored in the form-level command field, so they are
    ''' complete before the task starts; the task itself receives only the file info and the tool
    ''' path.
    ''' </summary>
    Private Sub Nspextract_Click(sender As Object, e As EventArgs) Handles nspextract.Click
        Dim tool As String
        Dim extractfile As FileInfo
        If String.IsNullOrEmpty(TextBox24.Text) Then
            MsgBox("Path cannot be empty!", vbExclamation)
            Exit Sub
        End If
        ' Trailing backslashes are removed because the folder is later wrapped in quotes, and
        ' Windows argument parsing reads a backslash just before a closing quote as an escaped
        ' quote. For example, "D:\out\" becomes "D:\out".
        If TextBox23.Text.EndsWith("\") Then
            TextBox23.Text = TextBox23.Text.TrimEnd("\")
        End If
        LogWindow.Clear()

        ' On the success path the form is still disabled when this method returns; only the error
        ' branch below enables it again.
        Me.Enabled = False

        Try
            ' GetFileInfo throws here only for a malformed path; a well-formed path to a file that
            ' doesn't exist still passes.
            extractfile = My.Computer.FileSystem.GetFileInfo(TextBox24.Text)
        Catch ex As Exception
            MsgBox("Invaild file.", vbCritical)
            Me.Enabled = True
            Exit Sub
        End Try
        If UseExternalPathNSP = True Then
            tool = Application.StartupPath & "\" & "hactool.exe"
        Else
            tool = Application.UserAppDataPath & "\" & "hactool.exe"
        End If
        ' The output folder defaults to the input file's folder and is replaced when TextBox23 has
        ' text. For example, TextBox24 "D:\a\b.nsp" with TextBox23 empty gives --outdir="D:\a",
        ' followed by the quoted input path.
        command = "-x --intype=pfs0 --outdir=" + """" + extractfile.DirectoryName + """"
        If Not String.IsNullOrEmpty(TextBox23.Text) Then
            command = "-x --intype=pfs0 --outdir=" + """" + TextBox23.Text + """"
        End If
        command = command + " " + """" + TextBox24.Text + """"


        If logoutputnsp.Checked = True Then
            LogWindow.Show()
        Else
            LogWindow.Hide()
        End If

        Dim mytask As New Task(Sub() extractnsptask(extractfile, tool))
        mytask.Start()
    End Sub

    Private Sub Button49_Click(sender As Object, e As EventArgs) Handles Button49.Click

        If OpenDialog.ShowDialog() = DialogResult.OK Then

            TextBox24.Text = OpenDialog.FileName

        End If

    End Sub

    Private Sub Button48_Click(sender As Object, e As EventArgs) Handles Button48.Click
        FolderBrowserDialog1.Description = "Select the folder where you want to extract the files to."

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then

            TextBox23.Text = FolderBrowserDialog1.SelectedPath

        End If

    End Sub
    ''' <summary>
    ''' Builds hactool section arguments for the file in TextBox26 and starts extractncatask. The
    ''' output folder is TextBox25 when it has text and the input file's folder otherwise, with
    ''' trailing backslashes trimmed for the same quoting reason as in the NSP extract.
    ''' </summary>
    Sub extractnca()

        Dim extractfile As FileInfo
        If String.IsNullOrEmpty(TextBox26.Text) Then
            MsgBox("Path cannot be empty!", vbExclamation)
            Exit Sub
        End If
        If TextBox25.Text.EndsWith("\") Then
            TextBox25.Text = TextBox25.Text.TrimEnd("\")
        End If
        ' When autoncaafter is checked, the log keeps its earlier contents instead of being
        ' cleared.
        If autoncaafter.Checked = False Then
            LogWindow.Clear()
        End If

        Me.Enabled = False

        Try
            extractfile = My.Computer.FileSystem.GetFileInfo(TextBox26.Text)
        Catch ex As Exception
            MsgBox("Invaild file.", vbCritical)
            Me.Enabled = True
            Exit Sub
        End Try

        ' command is reset first because Nspextract fills the same field.
        command = ""
        Dim folder = extractfile.DirectoryName
        If Not String.IsNullOrEmpty(TextBox29.Text) Then
            ' A title key is added only when TextBox29 has text, and it comes first. Without one,
            ' the string starts with a space that TrimStart removes below.
            command = "--titlekey " + """" + TextBox29.Text + """"
        End If
        If Not String.IsNullOrEmpty(TextBox25.Text) Then
            folder = TextBox25.Text
        End If
        ' Each checked section adds one option, and its folder checkbox chooses between the dir
        ' form and a single output file. For example, exefs in folder mode and romfs in file mode,
        ' with folder D:\out, give --section0dir="D:\out" --section1="D:\out\RomFS.romfs".
        If exefsc.Checked = True Then
            If exefsfolderb.Checked = True Then
                command = command + " --section0dir=" + """" + folder + """"
            Else
                command = command + " --section0=" + """" + folder + "\exefs" + """"
            End If
        End If
        If romfsc.Checked = True Then
            If romfsfolderb.Checked = True Then
                command = command + " --section1dir=" + """" + folder + "\RomFs" + """"

            Else
                command = command + " --section1=" + """" + folder & "\RomFS.romfs" + """"

            End If

        End If
        If logoc.Checked = True Then
            If logofolderb.Checked = True Then
                command = command + " --section2dir=" + """" + folder + """"
            Else
                command = command + " --section2=" + """" + folder & "\logo" + """"

            End If
        End If
        If part4c.Checked = True Then
            If part4folderb.Checked = True Then
                command = command + " --section3dir=" + """" + folder + """"
            Else
                command = command + " --section3=" + """" + folder & "\partition4" + """"

            End If
        End If

        ' With no section checked there is no --section text, so extraction stops and the form is
        ' enabled again.
        If Not command.Contains("--section") Then
            MsgBox("You need to check at least one partition type!", vbExclamation)
            Me.Enabled = True
            Exit Sub
        End If
        Try
            ' Removes the leading space and appends the quoted input path as the final argument.
            command = command.TrimStart(" ") + " " + """" + TextBox26.Text + """"
        Catch ex As Exception
            MsgBox("You need to check at least one partition type!", vbExclamation)
            Me.Enabled = True
        End Try

        Dim tool As String
        If UseExternalPathNSP = True Then
            tool = Application.StartupPath & "\" & "hactool.exe"
        Else
            tool = Application.UserAppDataPath & "\" & "hactool.exe"
        End If
        Dim mytask2 As New Task(Sub() extractncatask(tool))
        mytask2.Start()

    End Sub


    ''' <summary>
    ''' Log visibility is set before extractnca runs, so it takes effect even when extractnca
    ''' returns early.
    ''' </summary>
    Private Sub Ncaextract_Click(sender As Object, e As EventArgs) Handles Ncaextract.Click
        If logoutputnca.Checked = True Then
            LogWindow.Show()
        Else
            LogWindow.Hide()
        End If
        extractnca()
    End Sub

    ''' <summary>
    ''' Only fills TextBox26; nothing is extracted until Ncaextract is clicked.
    ''' </summary>
    Private Sub Button50_Click(sender As Object, e As EventArgs) Handles Button50.Click
        If OpenDialog.ShowDialog() = DialogResult.OK Then

            TextBox26.Text = OpenDialog.FileName

        End If
    End Sub

End Class
