' Wraps two console tools for a form: ctrtool unpacks FIRM images and lists the partitions of a
' 3ds file, and 3dstool extracts or builds CCI images and decompresses code.bin. The handlers
' share form-level fields: command holds the argument string for the next tool run, ThreeDscommand
' holds the 3dstool path, and Cfaindexes runs in step with the Cfa3ds list box. Picking a 3ds file
' into TextBox18 triggers a partition scan that fills part1, which the extract button then reads.
' Building needs a content folder in TextBox21, an output name in TextBox20 and content added one
' file at a time. FIRM extraction and the scan run their tool synchronously on the UI thread,
' while 3ds extraction and building hand off to ext3ds or Prepare3ds on a Task.
Imports System.IO

Partial Public Class MileTra
    Inherits Form

    ''' <summary>
    ''' Runs ctrtool synchronously to unpack a FIRM image, after a confirm box, a file pick and a
    ''' choice of output folder. The form stays disabled during the run and is re-enabled on each
    ''' return path except the ones that call Application.Exit. Success or failure is judged from
    ''' the tool's text output, not from its exit code.
    ''' </summary>
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        If MsgBox("This will extract a FIRM File into a folder.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            OpenDialog.Title = "Browse to the FIRM file."
            If OpenDialog.ShowDialog = DialogResult.OK Then
                ' Resets the title so later uses of the shared OpenDialog, such as Button35 and
                ' Button38, do not show this one.
                OpenDialog.Title = ""
                LogWindow.Clear()
                Me.Enabled = False
                Dim errors As String = ""
                ' command is a form-level field shared with the other handlers, so it is rebuilt
                ' from scratch here. It starts with the quoted input path, which keeps a path with
                ' spaces as one argument.
                command = """" & OpenDialog.FileName & """"
                Dim filepath As String = OpenDialog.FileName
                ' There are three outcomes. Yes asks for a folder and passes it unchanged, Cancel
                ' aborts, and No derives a folder beside the input file.
                Dim answer = MsgBox("Would you like to specify a custom filename? If not the firm folder will be created in the same folder as the FIRM file.", MsgBoxStyle.YesNoCancel)
                If answer = MsgBoxResult.Yes Then
                    FolderBrowserDialog1.Description = "Browse to where you want the FIRM Files created."
                    If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
                        filepath = FolderBrowserDialog1.SelectedPath
                        command = command & " --firmdir=""" & filepath & """"
                    Else
                        ' Cancelling the folder browser abandons the run, and the form was
                        ' disabled above, so it must be re-enabled before leaving.
                        Me.Enabled = True
                        Exit Sub
                    End If
                ElseIf answer = MsgBoxResult.Cancel Then
                    Me.Enabled = True
                    Exit Sub
                Else
                    ' For C:\dumps\native.firm this gives C:\dumps, so the argument becomes
                    ' --firmdir="C:\dumps\FIRM-Files". That is a subfolder, whereas the Yes branch
                    ' uses the chosen folder itself.
                    filepath = My.Computer.FileSystem.GetFileInfo(filepath).DirectoryName
                    command = command & " --firmdir=""" & filepath & "\" & "FIRM-Files" & """"
                End If
                ' The checkbox only controls whether the log window is visible; output is logged
                ' to it either way.
                If logoutputmore.Checked = True Then
                    LogWindow.Show()
                Else
                    LogWindow.Hide()
                End If
                Dim tool As String
                ' The tool lives next to the executable when its flag is True, otherwise in the
                ' per-user application data folder.
                If UseExternalPathCia = True Then
                    tool = Application.StartupPath + "\ctrtool.exe"
                Else
                    tool = Application.UserAppDataPath + "\ctrtool.exe"
                End If
                ' UseShellExecute must be False for the stream redirection to work. The hidden,
                ' windowless settings keep a console from appearing.
                Dim cp As New Process()
                cp.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                cp.StartInfo.FileName = tool
                cp.StartInfo.Arguments = command
                cp.StartInfo.UseShellExecute = False
                cp.StartInfo.RedirectStandardOutput = True
                cp.StartInfo.RedirectStandardError = True
                cp.StartInfo.CreateNoWindow = True
                Try
                    cp.Start()
                Catch ex As Exception
                    ' Only this exact exception message is treated as recoverable. Any other start
                    ' failure shows the stack trace and shuts the application down.
                    If ex.Message = "The directory name is invalid" Then
                        MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                    Else
                        MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                        Application.Exit()
                    End If
                    Me.Enabled = True
                    Exit Sub
                End Try
                ' Standard error is drained alongside, so neither pipe can fill while the other is
                ' read.
                Dim errorRead = cp.StandardError.ReadToEndAsync()

                Try
                    ' Read all output before WaitForExit. If the tool fills the redirected pipe
                    ' while this thread is waiting, both sides block. Output is split on LF only,
                    ' so pieces may keep a trailing CR; the StartsWith check below still matches.
                    ' ctrtool's "error:" lines come on standard error, logged after standard output.
                    Dim lines As String() = (cp.StandardOutput.ReadToEnd() & errorRead.Result).Split(vbLf)
                    For Each line As String In lines
                        LogWindow.LogAdd(line & Environment.NewLine)
                        If line.StartsWith("error:") Then
                            errors = errors & line
                        End If
                    Next
                Catch
                End Try

                Try
                    ' WaitForExit runs after both streams have been read to the end, so it only
                    ' waits for the process to finish. An exception here also ends the
                    ' application.
                    cp.WaitForExit()
                Catch ex As Exception
                    MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                    Application.Exit()
                    Exit Sub
                End Try
                ' Releases the process; cp is not used after this point.
                cp.Dispose()


                ' Failure is judged only from output lines starting with "error:". Those lines are
                ' joined without separators into the message shown.
                If Not String.IsNullOrEmpty(errors) Then
                    MsgBox(errors, MsgBoxStyle.Critical)
                    Me.Enabled = True
                    Exit Sub
                End If
                ' Reached whenever no "error:" line was seen, whatever exit code the tool
                ' returned.
                MsgBox("Extraction complete!")
                Me.Enabled = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting TextBox18.Text raises TextChanged, which runs the partition scan below. Cancelling
    ''' the dialog leaves the current path and partition list as they are.
    ''' </summary>
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        If OpenDialog.ShowDialog = DialogResult.OK Then
            TextBox18.Text = OpenDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change to TextBox18, including changes made in code, and asks ctrtool to
    ''' describe the file given only its quoted path. Each "Partition N" mention in the output adds
    ''' a checked "PartitionN" entry to part1, the list that Button34 turns into extract arguments.
    ''' The tool runs synchronously while the form is disabled and shows a wait cursor.
    ''' </summary>
    Private Sub TextBox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.TextChanged
        ' This overwrites the shared command field, so anything another handler left there is
        ' lost.
        command = """" & TextBox18.Text & """"
        LogWindow.Clear()
        ' The list is rebuilt for each path, so entries never carry over from a previous file.
        part1.Items.Clear()
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Dim tool As String
        ' ctrtool's location comes from UseExternalPathCia, here and for FIRM, while the 3dstool
        ' handlers use UseExternalPathNCCH.
        If UseExternalPathCia = True Then
            tool = Application.StartupPath + "\ctrtool.exe"
        Else
            tool = Application.UserAppDataPath + "\ctrtool.exe"
        End If
        Dim cp As New Process()
        cp.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        cp.StartInfo.CreateNoWindow = True
        cp.StartInfo.FileName = tool
        cp.StartInfo.Arguments = command
        cp.StartInfo.UseShellExecute = False
        ' Only standard output is redirected here, so the partition listing is parsed from it
        ' alone.
        cp.StartInfo.RedirectStandardOutput = True
        Try
            cp.Start()
        Catch ex As Exception
            If ex.Message = "The directory name is invalid" Then
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
            Else
                MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                Application.Exit()
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try


        Try
            ' Output is split on LF, as in FIRM extraction; Contains still matches when a piece
            ' keeps a trailing CR.
            Dim lines As String() = cp.StandardOutput.ReadToEnd().Split(vbLf)
            For Each line As String In lines
                ' The eight checks are independent. One line that mentions two partition labels
                ' adds both, and a label repeated on several lines is added once per line.
                If line.Contains("Partition 0") Then
                    part1.Items.Add("Partition0", True)
                End If
                If line.Contains("Partition 1") Then
                    part1.Items.Add("Partition1", True)
                End If
                If line.Contains("Partition 2") Then
                    part1.Items.Add("Partition2", True)
                End If
                If line.Contains("Partition 3") Then
                    part1.Items.Add("Partition3", True)
                End If
                If line.Contains("Partition 4") Then
                    part1.Items.Add("Partition4", True)
                End If
                If line.Contains("Partition 5") Then
                    part1.Items.Add("Partition5", True)
                End If
                If line.Contains("Partition 6") Then
                    part1.Items.Add("Partition6", True)
                End If
                If line.Contains("Partition 7") Then
                    part1.Items.Add("Partition7", True)
                End If
                ' Clearing TextBox18 raises TextChanged at once, so this handler runs again with
                ' an empty quoted path before the current loop continues.
                If line.Contains("Unknown file") Then
                    MsgBox("Invaild or corrupted file chosen!", MsgBoxStyle.Critical)
                    TextBox18.Text = ""
                End If
            Next
        Catch

        End Try

        Try
            cp.WaitForExit()
        Catch ex As Exception
            MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End Try
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        ' Empties TempIndex each time a scan reaches its normal end; nothing else in this file
        ' reads it.
        TempIndex.RemoveRange(0, TempIndex.Count)
    End Sub

    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        ' This is help text only; it gives the usual content of each partition number that the
        ' scan can list.
        MsgBox("This box contains the partitions that the 3ds file contains." & Environment.NewLine & Environment.NewLine & "Partition0 usually contains the game/app data." & Environment.NewLine & "Partition1 usually contains the Manual." & Environment.NewLine & "Partition2 usually contains the Download Play files." & Environment.NewLine & "Partitions 3-5 usually dont contain any data" & Environment.NewLine & "Partition6 usually contains the New3DS update data (if any)" & Environment.NewLine & "Partition7 usually contains the Old3DS update data (if any)")
    End Sub

    ''' <summary>
    ''' Builds a 3dstool command that extracts the chosen CCI image, its header and each checked
    ''' partition, then starts ext3ds on a Task. The form is disabled here and is not re-enabled by
    ''' this handler.
    ''' </summary>
    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        If String.IsNullOrEmpty(TextBox18.Text) Then
            MsgBox("Path cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' CheckedItems only holds entries added by the scan, so an empty or failed scan stops the
        ' run here.
        If part1.CheckedItems.Count < 1 Then
            MsgBox("You need to check at least 1 partition!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        LogWindow.Clear()
        Me.Enabled = False
        ' With Partition0 and Partition6 checked, the result is -xvtf cci "game.3ds" --header
        ' "<ncsdheaderfile>" -0 "<partition0>" -6 "<partition6>". Flags appear in list order.
        command = "-xvtf cci """ & TextBox18.Text & """" & " --header """ + ncsdheaderfile + """"
        ' The eight labels are distinct, so each checked item matches one comparison and adds one
        ' flag.
        For i As Integer = 0 To part1.CheckedItems.Count - 1
            If part1.CheckedItems.Item(i).ToString = "Partition0" Then
                command = command + " -0 """ + partition0 + """"
            End If
            If part1.CheckedItems.Item(i).ToString = "Partition1" Then
                command = command + " -1 """ + partition1 + """"
            End If
            If part1.CheckedItems.Item(i).ToString = "Partition2" Then
                command = command + " -2 """ + partition2 + """"
            End If
            If part1.CheckedItems.Item(i).ToString = "Partition3" Then
                command = command + " -3 """ + partition3 + """"
            End If
            If part1.CheckedItems.Item(i).ToString = "Partition4" Then
                command = command + " -4 """ + partition4 + """"
            End If
            If part1.CheckedItems.Item(i).ToString = "Partition5" Then
                command = command + " -5 """ + partition5 + """"
            End If
            If part1.CheckedItems.Item(i).ToString = "Partition6" Then
                command = command + " -6 """ + partition6 + """"
            End If
            If part1.CheckedItems.Item(i).ToString = "Partition7" Then
                command = command + " -7 """ + partition7 + """"
            End If
        Next
        ' The two Ifs on the same checkbox act as an If/Else.
        If logoutpute3ds.Checked = True Then
            LogWindow.Show()
        End If
        If logoutpute3ds.Checked = False Then
            LogWindow.Hide()
        End If
        ' ThreeDscommand and command are both assigned before the task is started.
        If UseExternalPathNCCH = True Then
            ThreeDscommand = Application.StartupPath + "\3dstool.exe"
        Else
            ThreeDscommand = Application.UserAppDataPath + "\3dstool.exe"
        End If
        ' New plus Start queues ext3ds on the thread pool and returns at once, which leaves the UI
        ' thread free while the form stays disabled.
        Dim task2 = New Task(AddressOf ext3ds)
        task2.Start()
    End Sub

    ''' <summary>
    ''' TextBox19 is filled here, but no handler in this file reads it.
    ''' </summary>
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        FolderBrowserDialog1.Description = "Select the folder where you want to extract the files to."
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            TextBox19.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Decompresses a BLZ-compressed code.bin with 3dstool and writes decompressed_code.bin next to
    ''' the input. For C:\x\code.bin the output argument is --compress-out
    ''' "C:\x\decompressed_code.bin".
    ''' </summary>
    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        Dim tool As String
        Dim folder As String = ""
        If UseExternalPathNCCH = True Then
            tool = Application.StartupPath + "\3dstool.exe"
        Else
            tool = Application.UserAppDataPath + "\3dstool.exe"
        End If
        If MsgBox("This will decompress code.bin from a code.bin file.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            If OpenDialog.ShowDialog = DialogResult.OK Then
                folder = My.Computer.FileSystem.GetFileInfo(OpenDialog.FileName).DirectoryName
                ' Shell does not wait for the process by default, so the message below appears as
                ' soon as the tool has started.
                Shell("""" & tool & """ -uf """ & OpenDialog.FileName & """ --compress-type blz --compress-out """ & folder & "\decompressed_code.bin" & """")
                MsgBox("code.bin decompressed in same folder as original file.")
            End If
        End If
    End Sub

    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click
        ' This is help text only; it explains the order in which content is usually added.
        MsgBox("Add the content (usually cxi/cfa files) here. The partition layout/order is automatically detected and will be created in the correct order for the files that are used." & Environment.NewLine & Environment.NewLine & "Generally, the game partition (largest file) in a 3ds is the first one (so you would add it first) Then the manual would come second, download play next and new3ds update data then old3ds update data last. Anything else inbetween download play and update data. If the original files extracted from the 3ds are numbered, add the lowest numbers first. (Please take note of the numbers that come BEFORE the dot, not after as they are for something else)")
    End Sub

    ''' <summary>
    ''' Adds one CXI or CFA from the folder in TextBox21 to the build list. The list box shows the
    ''' bare name, and Cfaindexes pairs that name with a partition number. The typed name is checked
    ''' for existence and uniqueness, then mapped to a partition automatically or by asking the
    ''' user.
    ''' </summary>
    Private Sub Button43_Click(sender As Object, e As EventArgs) Handles Button43.Click
        If String.IsNullOrEmpty(TextBox21.Text) Then
            MsgBox("You need to browse to the folder that contains your CXIs/CFAs!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim InputCfa As String = InputBox("Type the name of the cxi/cfa you would like to include." & Environment.NewLine & "Example: game.cxi")
        If String.IsNullOrEmpty(InputCfa) Then
            Exit Sub
        End If
        ' The folder is used only for this existence check; the build command gets the bare file
        ' name.
        If Not File.Exists(TextBox21.Text & "\" & InputCfa) Then
            MsgBox("That cxi/cfa was not found in the folder you selected above!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Uniqueness is by exact typed name, which is what lets Button42 remove an entry by name.
        If Cfa3ds.Items.Contains(InputCfa) Then
            MsgBox("That item is already added!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Declared as Object so it can hold either an Integer from detection or the String typed
        ' into the InputBox below.
        Dim cfapart As Object = -1
        ' The outer comparison in each block decides the number, and every nested branch sets the
        ' same value. Detection therefore maps game.cxi to 0, manual.cfa to 1, dlpchild.cfa to 2,
        ' 3.cfa to 5.cfa to 3 to 5, New3DSUpdate.cfa to 6 and Old3DSUpdate.cfa to 7. Any other
        ' name stays at -1.
        If InputCfa = "game.cxi" Then
            cfapart = 0
            If InputCfa = "0.cxi" Then
                cfapart = 0
                If InputCfa = "content0.game.ncch" Then
                    cfapart = 0
                    If InputCfa.EndsWith("cxi") Then
                        cfapart = 0
                        If InputCfa.StartsWith("contents.0000") Then
                            cfapart = 0
                        End If
                    End If
                End If
            End If
        End If
        If InputCfa = "manual.cfa" Then
            cfapart = 1
            If InputCfa = "1.cfa" Then
                cfapart = 1
                If InputCfa = "content1.manual.ncch" Then
                    cfapart = 1
                    If InputCfa = partition1 Then
                        cfapart = 1
                        If InputCfa.StartsWith("contents.0001") Then
                            cfapart = 1
                        End If
                    End If
                End If
            End If
        End If
        If InputCfa = "dlpchild.cfa" Then
            cfapart = 2
            If InputCfa = "2.cfa" Then
                cfapart = 2
                If InputCfa = "content2.dlp.ncch" Then
                    cfapart = 2
                    If InputCfa = partition2 Then
                        cfapart = 2
                        If InputCfa.StartsWith("contents.0002") Then
                            cfapart = 2
                        End If
                    End If
                End If
            End If
        End If
        ' Partitions 3 to 5 are recognised only by their plain numbered names.
        If InputCfa = "3.cfa" Then
            cfapart = 3
            If InputCfa = "content3.unk.ncch" Then
                cfapart = 3
                If InputCfa = partition3 Then
                    cfapart = 3
                    If InputCfa.StartsWith("contents.0003") Then
                        cfapart = 3
                    End If
                End If
            End If
        End If
        If InputCfa = "4.cfa" Then
            cfapart = 4
            If InputCfa = "content4.unk.ncch" Then
                cfapart = 4
                If InputCfa = partition4 Then
                    cfapart = 4
                    If InputCfa.StartsWith("contents.0004") Then
                        cfapart = 4
                    End If
                End If
            End If
        End If
        If InputCfa = "5.cfa" Then
            cfapart = 5
            If InputCfa = "content5.unk.ncch" Then
                cfapart = 5
                If InputCfa = partition5 Then
                    cfapart = 5
                    If InputCfa.StartsWith("contents.0005") Then
                        cfapart = 5
                    End If
                End If
            End If
        End If
        ' Partition 6 is detected from the New3DS update name and partition 7, below, from the
        ' Old3DS one, matching the help text order.
        If InputCfa = "New3DSUpdate.cfa" Then
            cfapart = 6
            If InputCfa = "6.cfa" Then
                cfapart = 6
                If InputCfa = "content6.update_n3ds.ncch" Then
                    cfapart = 6
                    If InputCfa = partition6 Then
                        cfapart = 6
                        If InputCfa.StartsWith("contents.0006") Then
                            cfapart = 6
                        End If
                    End If
                End If
            End If
        End If
        If InputCfa = "Old3DSUpdate.cfa" Then
            cfapart = 7
            If InputCfa = "7.cfa" Then
                cfapart = 7
                If InputCfa = "content7.update_o3ds.ncch" Then
                    cfapart = 7
                    If InputCfa = partition7 Then
                        cfapart = 7
                        If InputCfa.StartsWith("contents.0007") Then
                            cfapart = 7
                        End If
                    End If
                End If
            End If
        End If
        If cfapart = -1 Then
            MsgBox("Autodetect failed! Please type the partition number that this file is for!", MsgBoxStyle.Exclamation)
            ' The typed answer replaces the Integer with a String, and cancelling the box gives an
            ' empty string.
            cfapart = InputBox("Type the partition number that this file belongs to.")
        End If
        Try
            ' Late binding converts the string to a number for these comparisons. Text that is not
            ' numeric, including an empty answer, throws and reaches the Catch, which shows the
            ' same message as an out-of-range value such as 8.
            If cfapart > 7 Or cfapart < 0 Then
                MsgBox("Invaild partition code!")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Invaild partition code!")
            Exit Sub
        End Try
        ' Entry format is name-partition, for example "manual.cfa-1". It is split at its last '-'
        ' when the build command is made, so a file name may contain '-' too.
        Cfaindexes.Add(InputCfa & "-" & cfapart)
        Cfa3ds.Items.Add(InputCfa)
    End Sub

    ''' <summary>
    ''' Removes the selected content from both the list box and Cfaindexes. With nothing selected,
    ''' the name is empty and only the list box removal runs.
    ''' </summary>
    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        Dim removedName As String = CStr(Cfa3ds.SelectedItem)
        If Not String.IsNullOrEmpty(removedName) Then
            ' Keeps Cfaindexes in step with the list box. The duplicate check on add means at most
            ' one entry holds this name before its last dash.
            Cfaindexes.RemoveAll(Function(entry) entry.Substring(0, entry.LastIndexOf("-")) = removedName)
        End If
        Cfa3ds.Items.Remove(Cfa3ds.SelectedItem)
    End Sub

    ''' <summary>
    ''' Validates the inputs, builds the 3dstool create command from Cfaindexes, and starts
    ''' Prepare3ds on a Task, leaving the form disabled.
    ''' </summary>
    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        If String.IsNullOrEmpty(TextBox21.Text) Then
            MsgBox("Path cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If String.IsNullOrEmpty(TextBox20.Text) Then
            MsgBox("Output 3ds name cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The count is taken from the list box, while the command is built from Cfaindexes, which
        ' Button43 and Button42 keep in step with it.
        If Cfa3ds.Items.Count < 1 Then
            MsgBox("Content cannot be empty!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If logoutputr3ds.Checked = True Then
            LogWindow.Show()
        Else
            LogWindow.Hide()
        End If
        If UseExternalPathNCCH = True Then
            ThreeDscommand = Application.StartupPath + "\3dstool.exe"
        Else
            ThreeDscommand = Application.UserAppDataPath + "\3dstool.exe"
        End If
        ' Partitions are emitted in the order they were added. For example, entries "game.cxi-0"
        ' and "manual.cfa-1" give: -cvtf cci "out.3ds" --header "<header>" --not-pad -0 "game.cxi"
        ' -1 "manual.cfa". File names are passed quoted, without the folder from TextBox21.
        command = "-cvtf cci """ & TextBox20.Text & """" & " --header """ + ncsdheaderfile + """ --not-pad"
        For Each entry As String In Cfaindexes
            ' "my-game.cxi-0" splits at its last dash into "my-game.cxi" and "0", so the name
            ' keeps its own dash.
            Dim parts As String() = {entry.Substring(0, entry.LastIndexOf("-")), entry.Substring(entry.LastIndexOf("-") + 1)}
            command = command + " -" + parts(1) + " """ + parts(0) + """"
        Next
        LogWindow.Clear()
        Me.Enabled = False
        ' As with extraction, the task is started only after command and ThreeDscommand are set.
        Dim task3 = New Task(AddressOf Prepare3ds)
        task3.Start()
    End Sub

    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        ' The folder chosen here is the one Button43 checks typed names against; changing it
        ' leaves entries already added.
        FolderBrowserDialog1.Description = "Select the folder containing your CXis/CFAs..."
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            TextBox21.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Each link only forwards a fixed mode string: "normalsize" here, "smallsize" for
        ' LinkLabel3, and "folder" to ncch for LinkLabel4.
        e3ds("normalsize")
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        e3ds("smallsize")
    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ncch("folder")
    End Sub

End Class
