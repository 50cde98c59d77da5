<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub StartWritesTheToolsAndClosingRemovesThem()
        Dim names = {"ctrtool.exe", "makerom.exe", "3dstool.exe", "ignore_3dstool.txt", "hactool.exe", "DebugPaste.exe", "hacbuild.exe", "game_info_preset.ini", "tf.exe"}
        Dim folder As String
        Using ui As New Ui()
            folder = ui.Run(Function() Application.UserAppDataPath)
            For Each n In names
                Assert.True(File.Exists(Path.Combine(folder, n)), n)
            Next
        End Using
        For Each n In names
            Assert.False(File.Exists(Path.Combine(folder, n)), n)
        Next
    End Sub
End Class
