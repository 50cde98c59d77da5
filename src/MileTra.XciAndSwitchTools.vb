' Runs an external extraction executable as a hidden child process to unpack, inspect or convert
' console game container files chosen through file and folder dialogs, and copies a user-picked
' keys file into a folder under the user profile. Each handler builds an argument string in the
' shared command field, picks the executable's folder from UseExternalPathNSP, starts the process
' with redirected output and feeds each output line to LogWindow. Output lines are scanned for
' fixed marker text that turns a run into an error message box instead of a normal finish. XCI
' extraction and NSP-to-XCI conversion run on a Task and reach the UI through Invoke, while the
' info and other-format paths block the UI thread until the process exits. The form is disabled
' while a run is in progress, and command must be complete before savefile is called because
' savefile only reads it.
Imports System.IO
Imports System.Environment
Partial Public Class MileTra
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "ExtractXCI"
    ''' <summary>
    ''' Puts the chosen folder into TextBox25, and cancelling leaves the box unchanged. It shares
    ''' the dialog and its description with Button53, which fills TextBox28 instead.
    ''' </summary>
    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        FolderBrowserDialog1.Description = "Select the folder where you want to extract the files to."
        If (FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            TextBox25.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Extracts the XCI file named in TextBox27 into the folder in TextBox28. If that box is empty,
    ''' it extracts into the input file's own folder. The process runs on a background Task so the
    ''' window keeps repainting. The form stays disabled until the Task re-enables it through
    ''' Invoke.
    ''' </summary>
    Private Sub Xciextract_Click(sender As Object, e As EventArgs) Handles Xciextract.Click
        ' Only the input file is required. An empty output box is allowed, and the command built
        ' below then falls back to the input file's directory.
        If String.IsNullOrEmpty(TextBox27.Text) Then
            MsgBox("Path cannot be empty!", MsgBoxStyle.Exclamation)
            Return
        Else
            ' A trailing backslash right before the closing quote of --outdir would escape that
            ' quote on the command line. TrimEnd strips every trailing backslash, so "D:\out\\"
            ' becomes "D:\out".
            If (TextBox28.Text.EndsWith("\")) Then
                TextBox28.Text = TextBox28.Text.TrimEnd("\")
            End If
            LogWindow.Clear()
            ' Disabling the whole form blocks other handlers from changing the shared command
            ' field or starting a second run while this one is in progress.
            Me.Enabled = False
            Dim filepath As System.IO.FileInfo
            Try
                ' A path that cannot form a FileInfo ends up here. The form was disabled just
                ' above, so this branch has to re-enable it before returning.
                filepath = My.Computer.FileSystem.GetFileInfo(TextBox27.Text)
            Catch ex As Exception
                MsgBox("Invaild file.", MsgBoxStyle.Critical)
                Me.Enabled = True
                Return
            End Try
            ' For TextBox27 set to "C:\g\a.xci" with TextBox28 empty, this produces -x
            ' --intype=xci --outdir="C:\g" "C:\g\a.xci". A non-empty TextBox28 replaces only the
            ' --outdir value.
            command = "-x --intype=xci --outdir=" & """" & filepath.DirectoryName & """"
            If (Not String.IsNullOrEmpty(TextBox28.Text)) Then
                command = "-x --intype=xci --outdir=" & """" & TextBox28.Text & """"
            End If
            command = command & " " & """" & TextBox27.Text & """"
            ' The checkbox decides only whether the log is visible. Lines are still added to
            ' LogWindow either way.
            If (logoutputxci.Checked = True) Then
                LogWindow.Show()
            Else
                LogWindow.Hide()
            End If
            Dim tool As String
            ' UseExternalPathNSP chooses between the executable beside the program and the copy in
            ' the per-user application data folder. The info, savefile and conversion paths make
            ' the same choice.
            If UseExternalPathNSP = True Then
                tool = Application.StartupPath & "\hactool.exe"
            Else
                tool = Application.UserAppDataPath & "\hactool.exe"
            End If
            Dim T As Task
            ' The lambda reads the command field when the Task runs, not when the Task is created.
            ' That works because the form is already disabled and no other handler can overwrite
            ' it in the meantime.
            T = New Task(Sub()
                             Dim proc As New Process
                             proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                             proc.StartInfo.FileName = tool
                             proc.StartInfo.Arguments = command
                             proc.StartInfo.UseShellExecute = False
                             proc.StartInfo.RedirectStandardOutput = True
                             proc.StartInfo.RedirectStandardError = True
                             proc.StartInfo.CreateNoWindow = True
                             Try
                                 proc.Start()
                             Catch ex As Exception
                                 ' Invoke runs this on the UI thread, since message boxes and
                                 ' Enabled must not be touched from the Task. Only that exact
                                 ' exception message gets a plain error. Any other start failure
                                 ' shows the exception and ends the application.
                                 Invoke(Sub()
                                            If (ex.Message = "The directory name is invalid") Then
                                                MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                                            Else
                                                MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                                                System.Windows.Forms.Application.Exit()
                                            End If
                                            Me.Enabled = True
                                        End Sub)
                                 Return
                             End Try
                             Dim Errors As String = ""
                             Try
                                 ' ReadToEnd returns only after the process closes its output. The
                                 ' text is split on LF only, so CRLF output leaves a trailing CR
                                 ' on each line. Each line is logged through a synchronous Invoke,
                                 ' which keeps the lines in order.
                                 For Each line As String In proc.StandardOutput.ReadToEnd.Split(vbLf)
                                     Invoke(Sub() LogWindow.LogAdd(line & NewLine))
                                     ' Either of the two marker lines marks the input as not
                                     ' usable. Both set the same fixed message, so it does not
                                     ' matter which one appears or how often.
                                     If line.Contains("hactool (c) SciresM.") Then
                                         Errors = "Not a switch file."
                                     End If
                                     If line.Contains("Invalid NCA header! Are keys correct?") Then
                                         Errors = "Not a switch file."
                                     End If
                                     If Not String.IsNullOrEmpty(Errors) Then
                                         Invoke(Sub() LogWindow.Clear())
                                     End If
                                 Next
                             Catch
                             End Try
                             ' This clear also covers a loop that was cut short by an exception
                             ' swallowed in the empty Catch. The log is then empty whenever an
                             ' error message is about to be shown.
                             If Not String.IsNullOrEmpty(Errors) Then
                                 Invoke(Sub() LogWindow.Clear())
                             End If
                             Try
                                 ' The wait comes after the output is fully read, so the process
                                 ' has finished writing before its exit is awaited. A failure here
                                 ' shows the exception and ends the application.
                                 proc.WaitForExit()
                             Catch ex As Exception
                                 Invoke(Sub()
                                            MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                                            System.Windows.Forms.Application.Exit()
                                        End Sub)
                                 Return
                             End Try
                             ' The error path clears the log again, shows the collected message
                             ' and re-enables the form in one UI-thread call.
                             If Not String.IsNullOrEmpty(Errors) Then
                                 Invoke(Sub()
                                            LogWindow.Clear()
                                            MsgBox(Errors, MsgBoxStyle.Critical)
                                            Me.Enabled = True
                                        End Sub)
                                 Return
                             End If
                             ' A run without a marker line just re-enables the form. This path
                             ' shows no success message.
                             Invoke(Sub() Me.Enabled = True)
                         End Sub)
            T.Start()
        End If
    End Sub
    ''' <summary>
    ''' Sets the input file for XCI extraction. Cancelling leaves TextBox27 as it was.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        If (OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            TextBox27.Text = OpenDialog.FileName
        End If
    End Sub
    ''' <summary>
    ''' Sets the XCI output folder. Xciextract trims a trailing backslash from this value before it
    ''' builds the command.
    ''' </summary>
    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        FolderBrowserDialog1.Description = "Select the folder where you want to extract the files to."
        If (FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            TextBox28.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
#End Region
#Region "ExtractNCA"
    ''' <summary>
    ''' Puts the file chosen in the shared OpenDialog into TextBox29. Cancelling keeps the old text.
    ''' </summary>
    Private Sub Button52_Click(sender As Object, e As EventArgs)
        If (OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            TextBox29.Text = OpenDialog.FileName
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Copies a chosen keys file to prod.keys inside the .switch folder of the user profile. It
    ''' asks before starting and asks again before overwriting an existing copy. Cancelling either
    ''' prompt or the file dialog ends without changes.
    ''' </summary>
    Private Sub ImportKeys_Click(sender As Object, e As EventArgs) Handles ImportKeys.Click
        If MsgBox("Do you want to import your switch keys file?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            If (OpenDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then
                Return
            End If
            ' CreateDirectory is called only when the folder is missing, so the copy below always
            ' has a target directory.
            If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\.switch") Then
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\.switch")
            End If
            Try
                ' The first copy does not overwrite, which lets an existing keys file be detected
                ' through the exception it raises. A successful first copy ends without a message,
                ' and only the overwrite path reports success.
                File.Copy(OpenDialog.FileName, Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\.switch\prod.keys")
            Catch ex As Exception
                ' The branch is chosen from the exception's message text, so only an error whose
                ' text contains "already exists" leads to the overwrite prompt. Every other
                ' failure gets the permission message.
                If ex.Message.Contains("already exists") Then
                    If MsgBox("Keys already exists, update it?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                        Try
                            ' The second copy passes True to overwrite, and it runs only after the
                            ' user confirms the update.
                            File.Copy(OpenDialog.FileName, Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\.switch\prod.keys", True)
                        Catch exc As Exception
                            ' Disk-space failures are also recognised only by message text. Any
                            ' other failure of the overwrite falls through to the permission
                            ' message.
                            If exc.Message.Contains("not enough space") Then
                                MsgBox("You are severely running out of disk space, please delete some files in order to import keys.", MsgBoxStyle.Critical)
                                Return
                            End If
                            MsgBox("Failed to add keys you may not have permission to access it.", MsgBoxStyle.Critical)
                            Return
                        End Try
                        MsgBox("Successfully added keys.")
                    End If
                Else
                    MsgBox("Failed to add keys you may not have permission to access it.", MsgBoxStyle.Critical)
                    Return
                End If
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The import button is visible only while the tab whose text is exactly "Switch Mode" is
    ''' selected. Any other tab, or a change to that tab's text, hides it.
    ''' </summary>
    Private Sub Main_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Main.SelectedIndexChanged
        If Main.SelectedTab.Text = "Switch Mode" Then
            ImportKeys.Show()
        Else
            ImportKeys.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Runs the executable on a chosen file with no extract option, only an input type and the
    ''' path, and shows everything it prints in LogWindow. It runs synchronously, so the UI thread
    ''' is blocked until the process exits.
    ''' </summary>
    Private Sub Gainfoswitch_Click(sender As Object, e As EventArgs) Handles gainfoswitch.Click
        If MsgBox("This will show advanced info about the rom chosen.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            If (OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                ' Extensions are compared case-sensitively; .nsp maps to the pfs0 type and each
                ' other ending maps to a type of the same name. Any other ending names no type.
                command = ""
                If OpenDialog.SafeFileName.EndsWith(".nca") Then
                    command = " --intype=nca"
                End If
                If OpenDialog.SafeFileName.EndsWith(".xci") Then
                    command = " --intype=xci"
                End If
                If OpenDialog.SafeFileName.EndsWith(".nsp") Then
                    command = " --intype=pfs0"
                End If
                If OpenDialog.SafeFileName.EndsWith(".romfs") Then
                    command = " --intype=romfs"
                End If
                If OpenDialog.SafeFileName.EndsWith(".hfs0") Then
                    command = " --intype=hfs0"
                End If
                If OpenDialog.SafeFileName.EndsWith(".npdm") Then
                    command = " --intype=npdm"
                End If
                If OpenDialog.SafeFileName.EndsWith(".pk11") Then
                    command = " --intype=pk11"
                End If
                If OpenDialog.SafeFileName.EndsWith(".pk21") Then
                    command = " --intype=pk21"
                End If
                If OpenDialog.SafeFileName.EndsWith(".ini1") Then
                    command = " --intype=ini1"
                End If
                If OpenDialog.SafeFileName.EndsWith(".kip1") Then
                    command = " --intype=kip1"
                End If
                If OpenDialog.SafeFileName.EndsWith(".nax0") Then
                    command = " --intype=nax0"
                End If
                If OpenDialog.SafeFileName.EndsWith(".keygen") Then
                    command = " --intype=keygen"
                End If
                ' The path is quoted and added after any type option. For "D:\a.nsp" the arguments
                ' are --intype=pfs0 "D:\a.nsp". For "D:\a.NSP" no ending matches, so only the
                ' quoted path is passed.
                command = command & " " & """" & OpenDialog.FileName & """"
                LogWindow.Clear()
                Me.Enabled = False
                ' Unlike the extract paths, this one always shows the log, because the printed
                ' output is the result the user asked for.
                LogWindow.Show()
                Dim tool As String
                If UseExternalPathNSP = True Then
                    tool = Application.StartupPath & "\hactool.exe"
                Else
                    tool = Application.UserAppDataPath & "\hactool.exe"
                End If
                ' The process is started and read directly on the UI thread. No Invoke is needed,
                ' but the window cannot repaint until the output has been read and the process has
                ' exited.
                Dim proc As New Process
                proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                proc.StartInfo.FileName = tool
                proc.StartInfo.Arguments = command
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.RedirectStandardOutput = True
                proc.StartInfo.RedirectStandardError = True
                proc.StartInfo.CreateNoWindow = True
                Try
                    proc.Start()
                Catch ex As Exception
                    ' A start failure with that exact message gets a plain error and leaves the
                    ' program running. Any other failure shows the exception and ends the
                    ' application.
                    If (ex.Message = "The directory name is invalid") Then
                        MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                    Else
                        MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                        System.Windows.Forms.Application.Exit()
                    End If
                    Me.Enabled = True
                    Return
                End Try
                ' Standard error is drained alongside and logged after standard output, so
                ' neither pipe can fill while the other is read.
                Dim errorRead = proc.StandardError.ReadToEndAsync()
                Dim Errors As String = ""
                Try
                    For Each line As String In (proc.StandardOutput.ReadToEnd & errorRead.Result).Split(vbLf)
                        LogWindow.LogAdd(line & NewLine)
                        ' These are the same two marker lines and the same fixed message as in XCI
                        ' extraction. Once one is seen, the log is cleared after each later line.
                        If line.Contains("hactool (c) SciresM.") Then
                            Errors = "Not a switch file."
                        End If
                        If line.Contains("Invalid NCA header! Are keys correct?") Then
                            Errors = "Not a switch file."
                        End If
                        If Not String.IsNullOrEmpty(Errors) Then
                            LogWindow.Clear()
                        End If
                    Next
                Catch
                End Try
                If Not String.IsNullOrEmpty(Errors) Then
                    LogWindow.Clear()
                End If
                Try
                    ' A failure while waiting ends the application without re-enabling the form.
                    proc.WaitForExit()
                Catch ex As Exception
                    MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                    System.Windows.Forms.Application.Exit()
                    Return
                End Try
                ' The process is disposed only after it has exited and its output has been read.
                ' The early-return paths above skip this call.
                proc.Dispose()
                If Not String.IsNullOrEmpty(Errors) Then
                    LogWindow.Clear()
                    MsgBox(Errors, MsgBoxStyle.Critical)
                    Me.Enabled = True
                    Return
                End If
                Me.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clicking the box while it is disabled explains why key entry is not needed. An enabled box
    ''' just receives the click as usual.
    ''' </summary>
    Private Sub TextBox29_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox29.MouseDown
        If Not TextBox29.Enabled Then
            MsgBox("Because keys were imported either by this or another application, there is no need to specify keys. If you need to update the keys click import keys at the top right of the 2nd tab rows to import your new keys!")
            Return
        End If
    End Sub
    ''' <summary>
    ''' Extracts container types other than NCA, XCI and NSP. Those three are redirected to their
    ''' own tabs. An npdm file is written out as JSON next to the input, and every other type goes
    ''' into a folder picked through SaveDialog. The actual run happens in savefile.
    ''' </summary>
    Private Sub Button52_Click_1(sender As Object, e As EventArgs) Handles Button52.Click
        If MsgBox("This will extract other switch files not shown on the top tabs" & System.Environment.NewLine & System.Environment.NewLine & "Supported other formats: .romfs, .hfs0, .npdm, .pk11, .pk21, .ini11, .kip1, .nax0 and .keygen files.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            If (OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                command = "-x "
                ' The endings are checked case-sensitively. Each of these three shows the redirect
                ' message and returns before any process is started.
                If OpenDialog.SafeFileName.EndsWith(".nca") Then
                    xcincansp("NCA")
                    Return
                End If
                If OpenDialog.SafeFileName.EndsWith(".xci") Then
                    xcincansp("XCI")
                    Return
                End If
                If OpenDialog.SafeFileName.EndsWith(".nsp") Then
                    xcincansp("NSP")
                    Return
                End If
                ' Each known ending replaces command with its type option. The endings do not
                ' overlap, so at most one of these assignments takes effect.
                If OpenDialog.SafeFileName.EndsWith(".romfs") Then
                    command = "--intype=romfs"
                End If
                If OpenDialog.SafeFileName.EndsWith(".hfs0") Then
                    command = "--intype=hfs0"
                End If
                If OpenDialog.SafeFileName.EndsWith(".npdm") Then
                    command = "--intype=npdm"
                End If
                If OpenDialog.SafeFileName.EndsWith(".pk11") Then
                    command = "--intype=pk11"
                End If
                If OpenDialog.SafeFileName.EndsWith(".pk21") Then
                    command = "--intype=pk21"
                End If
                If OpenDialog.SafeFileName.EndsWith(".ini1") Then
                    command = "--intype=ini1"
                End If
                If OpenDialog.SafeFileName.EndsWith(".kip1") Then
                    command = "--intype=kip1"
                End If
                If OpenDialog.SafeFileName.EndsWith(".nax0") Then
                    command = "--intype=nax0"
                End If
                If OpenDialog.SafeFileName.EndsWith(".keygen") Then
                    command = "--intype=keygen"
                End If
                ' npdm input needs no save dialog. For "C:\m\main.npdm" the JSON target is
                ' "C:\m\main.npdm.json", because ".json" is appended to the full file name.
                If command.Contains("intype=npdm") Then
                    Dim file As String = OpenDialog.FileName
                    If Not file.EndsWith(".json") Then
                        file = file & ".json"
                    End If
                    command = command & " --json=" & """" & file & """" & " " & """" & OpenDialog.FileName & """"
                    savefile()
                Else
                    ' The name chosen in SaveDialog is passed as --outdir, followed by the quoted
                    ' input path. Cancelling the dialog ends without running anything.
                    If (SaveDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                        command = command & " --outdir=" & """" & SaveDialog.FileName & """" & " " & """" & OpenDialog.FileName & """"
                        savefile()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the redirect message for a type that has its own tab. The type parameter is inserted
    ''' into the text twice.
    ''' </summary>
    Sub xcincansp(type As String)
        MsgBox("This appears to be a " & type & " file. " & System.Environment.NewLine & "Please use the Extract " & type & " tab above to extract it")
    End Sub
    ''' <summary>
    ''' Runs the executable with whatever the caller left in command, reads all output on the UI
    ''' thread and reports either a success message or the collected errors. Callers must fill
    ''' command completely before calling.
    ''' </summary>
    Sub savefile()
        LogWindow.Clear()
        Me.Enabled = False
        If (Logoutputmswitch.Checked = True) Then
            LogWindow.Show()
        Else
            LogWindow.Hide()
        End If
        Dim tool As String
        ' The executable's folder is chosen the same way as in the other paths, so all of them use
        ' one copy of the executable.
        If UseExternalPathNSP = True Then
            tool = Application.StartupPath & "\hactool.exe"
        Else
            tool = Application.UserAppDataPath & "\hactool.exe"
        End If
        Dim proc As New Process
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        proc.StartInfo.FileName = tool
        proc.StartInfo.Arguments = command
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.RedirectStandardError = True
        proc.StartInfo.CreateNoWindow = True
        Try
            proc.Start()
        Catch ex As Exception
            If (ex.Message = "The directory name is invalid") Then
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
            Else
                MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                System.Windows.Forms.Application.Exit()
            End If
            Me.Enabled = True
            Return
        End Try
        ' Standard error is drained alongside and logged after standard output, so neither pipe
        ' can fill while the other is read.
        Dim errorRead = proc.StandardError.ReadToEndAsync()
        Dim Errors As String = ""
        Try
            ' Standard output comes first and standard error is appended after it. Result waits
            ' until standard error has also been read to its end.
            For Each line As String In (proc.StandardOutput.ReadToEnd & errorRead.Result).Split(vbLf)
                LogWindow.LogAdd(line & NewLine)
                If line.Contains("hactool (c) SciresM.") Then
                    Errors = "Not a switch file."
                End If
                If line.Contains("Invalid NCA header! Are keys correct?") Then
                    Errors = "Not a switch file."
                End If
                ' Each "Failed to open" line is appended with its CR removed and a newline after
                ' it. Two such lines give two lines of text, and the permission and disk-space
                ' message below is then shown.
                If line.Contains("Failed to open") Then
                    Errors = Errors & line.Trim(vbCr) & System.Environment.NewLine
                End If
                If Not String.IsNullOrEmpty(Errors) Then
                    LogWindow.Clear()
                End If
            Next
        Catch
        End Try
        If Not String.IsNullOrEmpty(Errors) Then
            LogWindow.Clear()
        End If
        Try
            proc.WaitForExit()
        Catch ex As Exception
            MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
            System.Windows.Forms.Application.Exit()
            Return
        End Try
        proc.Dispose()
        ' Any "Failed to open" line picks the longer message about permissions, space and existing
        ' files. Marker-only errors show the fixed message, and a clean run is the only case that
        ' reports success.
        If Not String.IsNullOrEmpty(Errors) Then
            LogWindow.Clear()
            If Errors.Contains("Failed to open") Then
                MsgBox(Errors & NewLine & NewLine & "Could not save some or all files, do you have permission and disk space also does a file with the same name already exist?", MsgBoxStyle.Critical)
                Me.Enabled = True
                Return
            Else
                MsgBox(Errors, MsgBoxStyle.Critical)
                Me.Enabled = True
                Return
            End If
        Else
            MsgBox("Sucessfully preformed the extraction on the file.", MsgBoxStyle.Information)
            Me.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Unchecking re-enables TextBox29. Checking the box does not disable it here.
    ''' </summary>
    Private Sub Attempttk_CheckedChanged(sender As Object, e As EventArgs) Handles attempttk.CheckedChanged
        If attempttk.Checked = False Then
            TextBox29.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Starts the helper executable from the per-user application data folder and blocks the UI
    ''' thread until the helper exits. The form is then re-enabled and brought back to the front.
    ''' </summary>
    Private Sub DebugPaste_Click(sender As Object, e As EventArgs) Handles DebugPaste.Click
        Dim Process1 As New Process
        Process1.StartInfo.FileName = Application.UserAppDataPath & "\DebugPaste.exe"
        Process1.StartInfo.UseShellExecute = False
        Try
            Process1.Start()
        Catch ex As Exception
            MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
            System.Windows.Forms.Application.Exit()
            Return
        End Try
        ' The form is disabled only after a successful start. If the start fails, the application
        ' exits and the form is never disabled.
        Me.Enabled = False
        Try
            Process1.WaitForExit()
        Catch ex As Exception
            MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
            System.Windows.Forms.Application.Exit()
            Return
        End Try
        Me.Enabled = True
        ' Activate returns focus to this form after the helper's own window closes.
        Activate()
    End Sub
    ''' <summary>
    ''' Converts an NSP to an XCI in two steps. The NSP is first unpacked into a grtguitmp folder
    ''' beside it, then a second executable builds the XCI from that folder. Both steps run on a
    ''' background Task.
    ''' </summary>
    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click
        If MsgBox("This will convert a NSP To a XCI.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            If (OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                If (SaveDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                    Dim nspfile As String = OpenDialog.FileName
                    Dim xcifile As String = SaveDialog.FileName
                    ' This strips trailing backslashes from the input path so that none of them
                    ' sit right before a closing quote on the command line.
                    If nspfile.EndsWith("\") Then
                        nspfile = nspfile.TrimEnd("\")
                    End If
                    ' A chosen name of "C:\out\game" becomes "C:\out\game.xci". A name that
                    ' already ends in ".xci" is left as it is.
                    If Not xcifile.EndsWith(".xci") Then
                        xcifile = xcifile & ".xci"
                    End If
                    Dim filepath As System.IO.FileInfo
                    Try
                        ' A path that cannot form a FileInfo stops here, before the form is
                        ' disabled, so nothing has to be re-enabled.
                        filepath = My.Computer.FileSystem.GetFileInfo(nspfile)
                    Catch ex As Exception
                        Invoke(Sub()
                                   MsgBox("Invaild location.", MsgBoxStyle.Critical)
                               End Sub)
                        Return
                    End Try
                    LogWindow.Clear()
                    Me.Enabled = False
                    ' hactool is taken from beside the program when it was found there, as on the
                    ' extract paths; hacbuild always comes from UserAppDataPath.
                    Dim tool As String = If(UseExternalPathNSP = True, Application.StartupPath, Application.UserAppDataPath) & "\hactool.exe"
                    ' For "C:\games\a.nsp" the command is -x --intype=pfs0
                    ' --outdir="C:\games\grtguitmp" "C:\games\a.nsp". The unpack folder is always
                    ' named grtguitmp and sits in the NSP's own directory.
                    command = "-x --intype=pfs0 --outdir=" & """" & filepath.DirectoryName & "\grtguitmp" & """"
                    command = command & " " & """" & nspfile & """"
                    If (Logoutputmswitch.Checked = True) Then
                        LogWindow.Show()
                    Else
                        LogWindow.Hide()
                    End If
                    Dim T As Task
                    ' The first step reads the shared command field. The second step builds its
                    ' own arguments inline, so command is not changed again while the Task runs.
                    T = New Task(Sub()
                                     Dim proc As New Process
                                     proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                                     proc.StartInfo.FileName = tool
                                     proc.StartInfo.Arguments = command
                                     proc.StartInfo.UseShellExecute = False
                                     proc.StartInfo.RedirectStandardOutput = True
                                     proc.StartInfo.RedirectStandardError = True
                                     proc.StartInfo.CreateNoWindow = True
                                     Try
                                         proc.Start()
                                     Catch ex As Exception
                                         Invoke(Sub()
                                                    If (ex.Message = "The directory name is invalid") Then
                                                        MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                                                    Else
                                                        MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                                                        Application.Exit()
                                                    End If
                                                    Me.Enabled = True
                                                End Sub)
                                         Return
                                     End Try
                                     Try
                                         ' Unpack output is only logged. It is not scanned for
                                         ' marker lines, so the second step runs whatever the
                                         ' first one printed.
                                         For Each line As String In proc.StandardOutput.ReadToEnd.Split(vbLf)
                                             Invoke(Sub() LogWindow.LogAdd(line & NewLine))
                                         Next
                                     Catch
                                     End Try
                                     Try
                                         ' The build step needs the unpacked folder to be
                                         ' complete, so it starts only after the unpack process
                                         ' has exited.
                                         proc.WaitForExit()
                                     Catch ex As Exception
                                         Invoke(Sub()
                                                    MsgBox("The app was not supposed to do this! Send this error to Alnefen: " & ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
                                                    Application.Exit()
                                                End Sub)
                                         Return
                                     End Try
                                     ' hacbuild then builds the XCI from the unpacked folder, e.g.
                                     ' -p"C:\games\grtguitmp" -o"C:\games\a.xci". The folder has no
                                     ' trailing backslash, which would escape its closing quote. The
                                     ' folder is removed before the result is shown, so that each
                                     ' conversion starts from an empty one.
                                     Dim errors As String = ToolErrors(Application.UserAppDataPath & "\hacbuild.exe", "-p" & """" & filepath.DirectoryName & "\grtguitmp" & """" & " -o" & """" & xcifile & """", "", Nothing)
                                     If Directory.Exists(filepath.DirectoryName & "\grtguitmp") Then Directory.Delete(filepath.DirectoryName & "\grtguitmp", True)
                                     EndJob(errors, "Converted the NSP to " & xcifile)
                                 End Sub)
                    T.Start()
                End If
            End If
        End If
    End Sub
End Class
