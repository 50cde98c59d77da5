''' <summary>
''' The log output window that the jobs show or hide by their 'Show log output' boxes. Its default
''' instance belongs to the form's thread, so worker tasks reach it through Invoke.
''' </summary>
Public Class LogWindow
    Public Sub LogAdd(ByVal text As String)
        TextBox1.AppendText(text)
    End Sub

    Public Sub Clear()
        TextBox1.Clear()
    End Sub
End Class
