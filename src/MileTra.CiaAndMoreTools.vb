' Provides the form's CIA extraction tab, its RomFS, ExeFS and info tools, and temp-file cleanup
' on close. Each action builds an argument string in the shared command field and runs an external
' executable, taken from either the startup folder or the per-user app data folder depending on a
' flag. CIA extraction hands off to RunExtract on a background Task. The RomFS, ExeFS and info
' buttons instead run their tool synchronously on the UI thread, with the form disabled until the
' output has been read and scanned for error lines. Check boxes decide which optional output paths
' can be edited and added to the command, and closing the form deletes the top-level files in the
' app data folder.
Partial Public Class MileTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Help text only; no state is changed.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        MsgBox("Add the content (usually cxi files) here. The partition layout/order is automatically managed and will be created in the same order that you put it in here." + Environment.NewLine + _
               Environment.NewLine + "Generally, the game partition (largest file) in a cia is the first one (so you would add it first) Then the manual would come second, download play next and anything else last." + _
               " If the original files extracted from the cia are numbered, add the lowest numbers first. (Please take note of the numbers that come BEFORE the dot, not after as they are for something else)" _
             )
    End Sub
    ''' <summary>
    ''' Deletes every top-level file in the per-user app data folder, which is where the tools are
    ''' looked for when the external-path flags are off, so those copies do not survive the form
    ''' closing. Each delete has its own Try so that one locked file does not stop the rest.
    ''' </summary>
    Private Sub MileTra_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Clean up: Delete temp files.
        For Each File As String In IO.Directory.GetFiles(Application.UserAppDataPath, "*.*", IO.SearchOption.TopDirectoryOnly)
            Try
                IO.File.Delete(File)

            Catch ex As Exception
                'NOTE: Not important handling of this exception.
            End Try

        Next
        ' Directory.Delete without the recursive flag only succeeds on an empty folder, so any
        ' subfolder or undeleted file leaves the folder in place and the exception is swallowed.
        Try

            IO.Directory.Delete(Application.UserAppDataPath)
        Catch ex As Exception
            'NOTE: Not important handling of this exception.

        End Try
    End Sub

    ''' <summary>
    ''' RebuildCB and ExtractCB behave like a pair of option buttons: checking one clears the other
    ''' and swaps which panel is visible. Clearing the other box raises its own CheckedChanged, but
    ''' with Checked False that handler does nothing, so the two never bounce. Unchecking a box by
    ''' hand changes no panel.
    ''' </summary>
    Private Sub RebuildCB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RebuildCB.CheckedChanged
        If RebuildCB.Checked = True Then
            ExtractCB.Checked = False
            RebuildC.Visible = True
            ExtractC.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RebuildCB_CheckedChanged for the extract side.
    ''' </summary>
    Private Sub ExtractCB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ExtractCB.CheckedChanged
        If ExtractCB.Checked = True Then
            RebuildCB.Checked = False
            RebuildC.Visible = False
            ExtractC.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Starts CIA extraction by building the tool arguments: TextBox22 as --contents, then the
    ''' quoted CIA path, then one flag per checked option. Example: contents C:\out\c, CIA C:\g.cia
    ''' and only certchain checked with C:\cert gives --contents="C:\out\c" "C:\g.cia"
    ''' --certs="C:\cert".
    ''' </summary>
    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        Dim app As String
        ' An empty CIA path aborts before the log is cleared or the form is disabled, so nothing
        ' needs undoing.
        If String.IsNullOrEmpty(TextBox12.Text) Then MsgBox("Cia File Path cannot be empty!", MsgBoxStyle.Exclamation) : Exit Sub
        LogWindow.Clear()
        ' The form is disabled and the wait cursor set here, and nothing in this handler restores
        ' them after the task starts.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' command is a class-level field, not a local, and is rebuilt from scratch here before any
        ' optional flags are appended.
        command = "--contents=""" + TextBox22.Text + """ """ + TextBox12.Text + """"
        If certchain.Checked = True Then
            command = command + " --certs=""" + TextBox14.Text + """"
        End If

        If ticket.Checked = True Then
            command = command + " --tik=""" + TextBox15.Text + """"
        End If

        If TMD.Checked = True Then
            command = command + " --tmd=""" + TextBox16.Text + """"
        End If

        If meta.Checked = True Then
            command = command + " --meta=""" + TextBox17.Text + """"
        End If
        If logoutputciae.Checked = True Then
            LogWindow.Show()
        Else
            LogWindow.Hide()
        End If
        ' The flag chooses whether ctrtool.exe is taken from the program folder or from the
        ' per-user app data folder that the closing handler empties.
        If UseExternalPathCia = True Then
            'APPDIR
            app = Application.StartupPath + "\ctrtool.exe"
        Else
            'APPDATA
            app = Application.UserAppDataPath + "\ctrtool.exe"
        End If
        ' The extraction runs on a thread-pool Task, so this handler returns at once and the UI
        ' thread stays free. Only the tool path is passed; the arguments travel through the
        ' command field.
        Dim extract As New Task(Sub() RunExtract(app))
        extract.Start()
    End Sub

    ''' <summary>
    ''' Only a confirmed dialog replaces the CIA path; cancelling leaves the text box as it was.
    ''' </summary>
    Private Sub Button18_Click(sender As System.Object, e As System.EventArgs) Handles Button18.Click
        If OpenDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox12.Text = OpenDialog.FileName
        End If
    End Sub


    ''' <summary>
    ''' The description is set on each click because the RomFS and ExeFS tools reuse the same folder
    ''' dialog with their own text.
    ''' </summary>
    Private Sub Button19_Click(sender As System.Object, e As System.EventArgs) Handles Button19.Click
        FolderBrowserDialog1.Description = "Select the folder where you want to extract the files to."
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox13.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The link label's own text holds the toggle state, so both literal strings here must match
    ''' the label's initial text exactly for the toggle to work.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If LinkLabel1.Text = "Show advanced options..." Then
            LinkLabel1.Text = "Hide advanced options..."
            adavanced1.Show()
        Else
            LinkLabel1.Text = "Show advanced options..."
            adavanced1.Hide()
        End If
    End Sub


    ''' <summary>
    ''' Suggests a save path named cert next to the chosen CIA. GetFileInfo throws on an empty or
    ''' malformed path, and the suggestion is then cleared, which also wipes any name an earlier
    ''' button left in the shared SaveDialog.
    ''' </summary>
    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        Dim info As IO.FileInfo
        Try
            info = My.Computer.FileSystem.GetFileInfo(TextBox12.Text)
            SaveDialog.FileName = info.DirectoryName + "\cert"
        Catch ex As Exception
            SaveDialog.FileName = ""
        End Try

        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox14.Text = SaveDialog.FileName
        End If
    End Sub


    ''' <summary>
    ''' Each option check box enables its path box and browse button together; Button17 reads the
    ''' check box itself, not the enabled state, when deciding whether to add the flag.
    ''' </summary>
    Private Sub certchain_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles certchain.CheckedChanged
        If certchain.Checked = True Then
            TextBox14.Enabled = True
            Button20.Enabled = True
        Else
            TextBox14.Enabled = False
            Button20.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as Button20_Click, suggesting ticket.bin beside the CIA and filling TextBox15.
    ''' </summary>
    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        Dim info As IO.FileInfo
        Try
            info = My.Computer.FileSystem.GetFileInfo(TextBox12.Text)
            SaveDialog.FileName = info.DirectoryName + "\ticket.bin"
        Catch ex As Exception
            SaveDialog.FileName = ""
        End Try

        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox15.Text = SaveDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, suggesting tmd.bin and filling TextBox16.
    ''' </summary>
    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        Dim info As IO.FileInfo
        Try
            info = My.Computer.FileSystem.GetFileInfo(TextBox12.Text)
            SaveDialog.FileName = info.DirectoryName + "\tmd.bin"
        Catch ex As Exception
            SaveDialog.FileName = ""
        End Try

        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox16.Text = SaveDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, suggesting meta and filling TextBox17.
    ''' </summary>
    Private Sub Button23_Click(sender As System.Object, e As System.EventArgs) Handles Button23.Click
        Dim info As IO.FileInfo
        Try
            info = My.Computer.FileSystem.GetFileInfo(TextBox12.Text)
            SaveDialog.FileName = info.DirectoryName + "\meta"
        Catch ex As Exception
            SaveDialog.FileName = ""
        End Try

        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox17.Text = SaveDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Gates the ticket path box and its browse button; Button17 adds --tik only while this is
    ''' checked.
    ''' </summary>
    Private Sub ticket_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ticket.CheckedChanged
        If ticket.Checked = True Then
            TextBox15.Enabled = True
            Button21.Enabled = True
        Else
            TextBox15.Enabled = False
            Button21.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Gates the TMD path box and its browse button; Button17 adds --tmd only while this is
    ''' checked.
    ''' </summary>
    Private Sub TMD_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles TMD.CheckedChanged
        If TMD.Checked = True Then
            TextBox16.Enabled = True
            Button22.Enabled = True
        Else
            TextBox16.Enabled = False
            Button22.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Gates the meta path box and its browse button; Button17 adds --meta only while this is
    ''' checked.
    ''' </summary>
    Private Sub meta_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles meta.CheckedChanged
        If meta.Checked = True Then
            TextBox17.Enabled = True
            Button23.Enabled = True
        Else
            TextBox17.Enabled = False
            Button23.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Help text only; neither this button nor the next changes any setting.
    ''' </summary>
    Private Sub Button24_Click(sender As System.Object, e As System.EventArgs) Handles Button24.Click
        MsgBox("When rebuilding with these options on, the romfs and exefs hash will not be updated. Reccomended for installing files to a real 3ds. Does not affect playability in Citra.")
    End Sub

    Private Sub Button25_Click(sender As System.Object, e As System.EventArgs) Handles Button25.Click
        MsgBox("The encryption method to use when rebuilding the NCCH. For installing files that go on the 3ds Nand, the encryption should be enabled, When encryption is enabled, you will not be able to run this file in Citra emulator.")
    End Sub


    ''' <summary>
    ''' Extracts a RomFS image with 3dstool in this order: confirm, pick the file, choose the output
    ''' folder, run the tool synchronously, then report. Every early exit after the form is disabled
    ''' must re-enable it first.
    ''' </summary>
    Private Sub Button26_Click(sender As System.Object, e As System.EventArgs) Handles Button26.Click
        If MsgBox("This will extract the romfs file to a romfs folder.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            If OpenDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                LogWindow.Clear()
                Me.Enabled = False
                Dim extracterror As String = ""
                ' Example: picking C:\x\game.romfs gives -xvtf romfs "C:\x\game.romfs", and the
                ' directory flag is appended below.
                command = "-xvtf romfs """ + OpenDialog.FileName + """"
                Dim folderpath As String = OpenDialog.FileName

                ' Yes uses the chosen folder as it is. No (the Else branch) uses a romfs subfolder
                ' beside the image, e.g. --romfs-dir "C:\x\romfs". Cancel aborts.
                Dim answer As MsgBoxResult = MsgBox("Would you like to specify a custom directory? If not the romfs folder will be created in the same folder as the RomFs file.", MsgBoxStyle.YesNoCancel)
                If answer = MsgBoxResult.Yes Then
                    Dim message As String = "Browse to the folder where you want RomFS Files extrated."
                    FolderBrowserDialog1.Description = message
                    If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        folderpath = FolderBrowserDialog1.SelectedPath
                        command = command + " --romfs-dir """ + folderpath + """"
                    Else
                        Me.Enabled = True
                        Exit Sub
                    End If
                ElseIf answer = MsgBoxResult.Cancel Then
                    Me.Enabled = True
                    Exit Sub
                Else
                    Dim info As IO.FileInfo
                    info = My.Computer.FileSystem.GetFileInfo(folderpath)
                    folderpath = info.DirectoryName
                    command = command + " --romfs-dir """ + folderpath + "\romfs"""
                End If
                If logoutputmore.Checked = True Then
                    LogWindow.Show()
                Else
                    LogWindow.Hide()
                End If
                Dim app As String
                ' Same path choice as for ctrtool, but controlled by the separate
                ' UseExternalPathNCCH flag.
                If UseExternalPathNCCH = True Then
                    'APPDIR
                    app = Application.StartupPath + "\3dstool.exe"
                Else
                    'APPDATA
                    app = Application.UserAppDataPath + "\3dstool.exe"
                End If
                Dim prc As New Diagnostics.Process
                prc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                prc.StartInfo.FileName = app
                prc.StartInfo.Arguments = command
                ' UseShellExecute must be False for standard output to be redirected. Only stdout
                ' is captured here, so error text the tool writes to stderr is not scanned.
                prc.StartInfo.UseShellExecute = False
                prc.StartInfo.RedirectStandardOutput = True
                prc.StartInfo.CreateNoWindow = True
                Try
                    prc.Start()
                Catch ex As Exception
                    ' The comparison is an exact, case-sensitive match on the exception text. Any
                    ' other failure shows the stack trace and asks the application to exit, and
                    ' the form is still re-enabled before returning.
                    If ex.Message = "The directory name is invalid" Then
                        MsgBox("Error: " + ex.Message, MsgBoxStyle.Critical)
                    Else
                        MsgBox("The app was not supposed to do this! Send this error to Alnefen: " + ex.Message + ex.StackTrace, MsgBoxStyle.Critical)
                        Application.Exit()
                    End If
                    Me.Enabled = True
                    Exit Sub
                End Try
                Try
                    Dim stdOutput() As String
                    ' ReadToEnd blocks until the tool closes its output, which drains the pipe
                    ' before WaitForExit. Splitting on line feed alone leaves a trailing carriage
                    ' return on CRLF lines, which does not affect the prefix test, and a final
                    ' empty entry is logged as a blank line.
                    stdOutput = prc.StandardOutput.ReadToEnd.Split(vbLf)


                    For Each line As String In stdOutput
                        LogWindow.LogAdd(line & Environment.NewLine)
                        ' Error lines are joined with no separator, so several errors appear run
                        ' together in one message box.
                        If line.StartsWith("ERROR:") Then
                            extracterror = extracterror + line
                        End If

                    Next
                Catch ex As Exception

                End Try
                Try
                    prc.WaitForExit()
                Catch ex As Exception
                    MsgBox("The app was not supposed to do this! Send this error to Alnefen: " + ex.Message + ex.StackTrace, MsgBoxStyle.Critical)
                    Application.Exit()
                    Exit Sub
                End Try
                prc.Dispose()
                ' Success is judged only by ERROR: lines in the output, not by the tool's exit
                ' code.
                If String.IsNullOrEmpty(extracterror) = False Then
                    MsgBox(extracterror, MsgBoxStyle.Critical)
                    Me.Enabled = True
                Else
                    MsgBox("Extraction complete!")
                    Me.Enabled = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Extracts an ExeFS image with 3dstool in the same flow as Button26_Click. It also writes the
    ''' ExeFS header to exefsheader.bin and can decompress code.bin afterwards.
    ''' </summary>
    Private Sub Button27_Click(sender As System.Object, e As System.EventArgs) Handles Button27.Click
        If MsgBox("This will extract the exefs from a exefs file.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            If OpenDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                LogWindow.Clear()
                Me.Enabled = False
                Dim extracterror As String = ""
                command = "-xvtf exefs """ + OpenDialog.FileName + """"
                Dim folderpath As String = OpenDialog.FileName
                ' Yes puts both the header file and the extracted files directly in the chosen
                ' folder. No puts the header beside the image and the files in an exefs subfolder:
                ' C:\x\game.exefs gives --header "C:\x\exefsheader.bin" --exefs-dir "C:\x\exefs".
                Dim answer As MsgBoxResult = MsgBox("Would you like to specify a custom directory? If not the exefs folder will be created in the same folder as the ExeFS file.", MsgBoxStyle.YesNoCancel)
                If answer = MsgBoxResult.Yes Then
                    Dim message As String = "Browse to the folder where you want ExeFS Files extrated."
                    FolderBrowserDialog1.Description = message
                    If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        folderpath = FolderBrowserDialog1.SelectedPath
                        command = command + " --header """ + folderpath + "\exefsheader.bin"""

                    Else
                        Me.Enabled = True
                        Exit Sub
                    End If
                ElseIf answer = MsgBoxResult.Cancel Then
                    Me.Enabled = True
                    Exit Sub
                Else
                    Dim info As IO.FileInfo
                    info = My.Computer.FileSystem.GetFileInfo(folderpath)
                    folderpath = info.DirectoryName
                    command = command + " --header """ + folderpath + "\exefsheader.bin"""
                    ' folderpath is reassigned only after the header flag is built, so the header
                    ' stays in the parent folder while extraction and the code.bin step both use
                    ' the subfolder.
                    folderpath = folderpath + "\exefs"

                End If
                ' Appended after both branches because by this point folderpath holds the final
                ' extraction folder either way.
                command = command + " --exefs-dir """ + folderpath + """"
                If logoutputmore.Checked = True Then
                    LogWindow.Show()
                Else
                    LogWindow.Hide()
                End If
                Dim app As String
                If UseExternalPathNCCH = True Then
                    'APPDIR
                    app = Application.StartupPath + "\3dstool.exe"
                Else
                    'APPDATA
                    app = Application.UserAppDataPath + "\3dstool.exe"
                End If
                Dim prc As New Diagnostics.Process
                prc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                prc.StartInfo.FileName = app
                prc.StartInfo.Arguments = command
                prc.StartInfo.UseShellExecute = False
                prc.StartInfo.RedirectStandardOutput = True
                prc.StartInfo.CreateNoWindow = True
                Try
                    prc.Start()
                Catch ex As Exception
                    If ex.Message = "The directory name is invalid" Then
                        MsgBox("Error: " + ex.Message, MsgBoxStyle.Critical)
                    Else
                        MsgBox("The app was not supposed to do this! Send this error to Alnefen: " + ex.Message + ex.StackTrace, MsgBoxStyle.Critical)
                        Application.Exit()
                    End If
                    Me.Enabled = True
                    Exit Sub
                End Try
                Try
                    Dim stdOutput() As String
                    stdOutput = prc.StandardOutput.ReadToEnd.Split(vbLf)


                    For Each line As String In stdOutput
                        LogWindow.LogAdd(line & Environment.NewLine)
                        If line.StartsWith("ERROR:") Then
                            extracterror = extracterror + line
                        End If

                    Next
                Catch ex As Exception

                End Try
                Try
                    prc.WaitForExit()
                Catch ex As Exception
                    MsgBox("The app was not supposed to do this! Send this error to Alnefen: " + ex.Message + ex.StackTrace, MsgBoxStyle.Critical)
                    Application.Exit()
                    Exit Sub
                End Try
                prc.Dispose()
                ' code.bin is read from the extraction folder and decompressed with blz to
                ' decompressed_code.bin beside it. Shell returns without waiting by default, so
                ' the completion message below can appear before decompression finishes, and this
                ' step's output is not checked for errors.
                If MsgBox("Decompress code.bin also?", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
                    Shell("""" + app + """ -uf """ + folderpath + "\code.bin"" --compress-type blz --compress-out """ + folderpath + "\decompressed_code.bin""")
                End If
                If String.IsNullOrEmpty(extracterror) = False Then
                    MsgBox(extracterror, MsgBoxStyle.Critical)
                    Me.Enabled = True
                Else
                    MsgBox("Extraction complete!")
                    Me.Enabled = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs ctrtool on the chosen file with no flags and shows its output in the log, which is
    ''' always made visible here. Unlike the extract buttons, this one also redirects stderr and
    ''' looks for lowercase error: lines there rather than ERROR: in stdout.
    ''' </summary>
    Private Sub Button28_Click(sender As System.Object, e As System.EventArgs) Handles Button28.Click
        If MsgBox("This will show advanced info about the rom chosen.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
            If OpenDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The argument is only the quoted file path, e.g. "C:\x\game.cia".
                command = """" + OpenDialog.FileName + """"
                LogWindow.Clear()
                Me.Enabled = False
                LogWindow.Show()

                Dim app As String
                If UseExternalPathCia = True Then
                    'APPDIR
                    app = Application.StartupPath + "\ctrtool.exe"
                Else
                    'APPDATA
                    app = Application.UserAppDataPath + "\ctrtool.exe"
                End If
                Dim prc As New Diagnostics.Process
                prc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                prc.StartInfo.FileName = app
                prc.StartInfo.Arguments = command
                prc.StartInfo.UseShellExecute = False
                prc.StartInfo.RedirectStandardOutput = True
                prc.StartInfo.RedirectStandardError = True
                prc.StartInfo.CreateNoWindow = True
                Try
                    prc.Start()
                Catch ex As Exception
                    If ex.Message = "The directory name is invalid" Then
                        MsgBox("Error: " + ex.Message, MsgBoxStyle.Critical)
                    Else
                        MsgBox("The app was not supposed to do this! Send this error to Alnefen: " + ex.Message + ex.StackTrace, MsgBoxStyle.Critical)
                        Application.Exit()
                    End If
                    Me.Enabled = True
                    Exit Sub
                End Try
                ' Standard error is drained alongside, so neither pipe can fill while the other is
                ' read.
                Dim errorRead = prc.StandardError.ReadToEndAsync()
                Dim extracterror As String = ""
                Dim stdOutput() As String
                Try
                    stdOutput = prc.StandardOutput.ReadToEnd.Split(vbLf)
                    For Each line As String In stdOutput
                        LogWindow.LogAdd(line & Environment.NewLine)
                    Next
                Catch ex As Exception

                End Try
                Dim errorOutput() As String
                Try
                    ' Result blocks until the asynchronous read, started before stdout was
                    ' consumed, completes. Its lines are logged after all the stdout lines, so the
                    ' two streams are never interleaved in the log.
                    errorOutput = errorRead.Result.Split(vbLf)
                    For Each line As String In errorOutput
                        LogWindow.LogAdd(line & Environment.NewLine)
                        If line.StartsWith("error:") Then
                            extracterror = extracterror + line
                        End If
                    Next
                Catch ex As Exception

                End Try
                Try
                    prc.WaitForExit()
                Catch ex As Exception
                    MsgBox("The app was not supposed to do this! Send this error to Alnefen: " + ex.Message + ex.StackTrace, MsgBoxStyle.Critical)
                    Application.Exit()
                    Exit Sub
                End Try
                prc.Dispose()
                ' The one known message about an unreadable input file gets a second, more
                ' explanatory dialog; any other error text is shown as collected. On success the
                ' log window is the only report, with no completion box.
                If String.IsNullOrEmpty(extracterror) = False Then
                    If extracterror.Contains("error: could not open input file!") Then
                        MsgBox("error: could not open input file!", MsgBoxStyle.Critical)
                        MsgBox("Cant find the cia file you specified, pleae make sure the cia path is correct and you have access to the file.", MsgBoxStyle.Critical)
                        Me.Enabled = True
                    Else
                        MsgBox(extracterror, MsgBoxStyle.Critical)
                        Me.Enabled = True
                    End If
                Else
                    Me.Enabled = True
                End If


            End If
        End If
    End Sub
End Class
