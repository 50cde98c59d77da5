<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub StartWritesTheToolsAndClosingRemovesThem()
        ' Each tool and preset file must exist in the user app data folder while the application
        ' runs, and must be gone after it closes; the file's name is the assertion message.
        Dim names = {"ctrtool.exe", "makerom.exe", "3dstool.exe", "ignore_3dstool.txt", "hactool.exe", "DebugPaste.exe", "hacbuild.exe", "game_info_preset.ini", "tf.exe"}
        Dim folder As String
        Using ui As New Ui()
            folder = ui.Run(Function() Application.UserAppDataPath)
            For Each n In names
                Assert.True(File.Exists(Path.Combine(folder, n)), n)
            Next
        End Using
        ' These checks run after the Using block ends, so the files must already have been removed
        ' on closing.
        For Each n In names
            Assert.False(File.Exists(Path.Combine(folder, n)), n)
        Next
    End Sub

    ''' <summary>A tool that cannot be written at start (tf.exe, here a folder's name) stops the start with a message.</summary>
    <Fact>
    Public Sub StartStopsWithAMessageWhenAToolCannotBeWritten()
        ' A folder named tf.exe takes that path, so the file cannot be written there at start. The
        ' Finally block removes the folder so later tests start normally.
        Dim blocked = Path.Combine(Application.UserAppDataPath, "tf.exe")
        Directory.CreateDirectory(blocked)
        Try
            Using ui As New Ui(waitForForm:=False)
                ' The test fails if the thread has not ended within 60 seconds.
                Assert.True(ui.AppThread.Join(60000), "MileTra did not stop")
                Assert.Equal({"MileTra failed to start."}, ui.Shown)
            End Using
        Finally
            Directory.Delete(blocked)
        End Try
    End Sub
End Class
