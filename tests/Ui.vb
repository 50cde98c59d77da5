Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts MileTra as the program does (its application framework, on a thread of its own) and
''' answers the message boxes, input boxes and file and folder dialogs that its jobs open from a
''' script, recording the texts shown. Message boxes with an OK button alone are answered OK.
''' </summary>
Public NotInheritable Class Ui
    Implements IDisposable

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared ReadOnly DialogForm As Type = GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)

    Public ReadOnly Form As Global.MileTra.MileTra
    ''' <summary>The thread the program runs on; it ends when the program does.</summary>
    Public ReadOnly AppThread As Thread
    ''' <summary>The texts of the message boxes and input boxes shown, in order.</summary>
    Public ReadOnly Shown As New List(Of String)
    ''' <summary>Dialogs that asked for an answer when the script had none left (they were cancelled).</summary>
    Public ReadOnly Unanswered As New List(Of String)
    Private ReadOnly answers As New Queue(Of String)
    Private ReadOnly seen As New HashSet(Of Form)
    ''' <summary>Answered dialogs that have been hidden since (see Reply).</summary>
    Private ReadOnly closedDialogs As New HashSet(Of Form)
    Private ReadOnly open As New HashSet(Of Form)
    Private stopping As Boolean

    ''' <summary>Starts MileTra and, unless told not to, waits until its window shows.</summary>
    Public Sub New(Optional waitForForm As Boolean = True)
        ' The file dialogs fall back to the Desktop folder, which a fresh home lacks.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop, Environment.SpecialFolderOption.DoNotVerify))
        AppThread = New Thread(Sub() Call New Global.MileTra.My.MyApplication().Run(New String() {}))
        AppThread.SetApartmentState(ApartmentState.STA)
        AppThread.IsBackground = True
        AppThread.Start()
        Dim poller As New Thread(AddressOf Poll) With {.IsBackground = True}
        poller.Start()
        If Not waitForForm Then Return
        Dim deadline = Date.Now.AddSeconds(60)
        Do While Form Is Nothing
            Form = FindForm(Of Global.MileTra.MileTra)()
            If Date.Now > deadline Then Throw New TimeoutException("MileTra did not start")
            Thread.Sleep(50)
        Loop
        WaitFor(Function() Form.IsHandleCreated AndAlso Form.Visible)
    End Sub

    Private Shared Function FindForm(Of T As Form)() As T
        Try
            Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
        Catch ex As InvalidOperationException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Queues answers, taken in order by the dialogs that ask: "OK", "Cancel", "Yes" or "No" for a
    ''' message box; the text for an input box; the path for a file or folder dialog; Nothing cancels
    ''' an input box or a dialog.
    ''' </summary>
    Public Sub Answer(ParamArray values As String())
        SyncLock answers
            For Each v In values
                answers.Enqueue(v)
            Next
        End SyncLock
    End Sub

    Private Function NextAnswer(what As String, ByRef value As String) As Boolean
        SyncLock answers
            If answers.Count = 0 Then
                Unanswered.Add(what)
                Return False
            End If
            value = answers.Dequeue()
            Return True
        End SyncLock
    End Function

    Private Sub Poll()
        Do Until stopping
            Thread.Sleep(40)
            Dim forms As Form()
            Try
                forms = Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As Exception
                Continue Do
            End Try
            ' A file or folder dialog keeps its window between showings: it is new again once it
            ' has gone.
            seen.IntersectWith(forms.Where(Function(f) f.Visible))
            SyncLock closedDialogs
                seen.ExceptWith(closedDialogs)
                closedDialogs.Clear()
            End SyncLock
            For Each f In forms
                If seen.Contains(f) OrElse Not f.IsHandleCreated OrElse Not f.Visible Then Continue For
                If f.GetType().Name = "MessageBoxForm" OrElse f.GetType() Is GetType(Form) OrElse DialogForm.IsAssignableFrom(f.GetType()) Then
                    seen.Add(f)
                    SyncLock open
                        open.Add(f)
                    End SyncLock
                    f.BeginInvoke(Sub()
                                      Try
                                          Reply(f)
                                      Catch ex As Exception
                                          Unanswered.Add(ex.ToString())
                                      End Try
                                  End Sub)
                End If
            Next
        Loop
    End Sub

    ''' <summary>Answers one dialog, on its own thread.</summary>
    Private Sub Reply(f As Form)
        Dim value As String = Nothing
        If f.GetType().Name = "MessageBoxForm" Then
            Dim text = CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f))
            SyncLock Shown
                Shown.Add(text)
            End SyncLock
            Dim buttons = CType(f.GetType().GetField("msgbox_buttons", Hidden).GetValue(f), MessageBoxButtons)
            If buttons = MessageBoxButtons.OK Then
                f.DialogResult = DialogResult.OK
            ElseIf NextAnswer(text, value) Then
                f.DialogResult = CType([Enum].Parse(GetType(DialogResult), value), DialogResult)
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        ElseIf f.GetType() Is GetType(Form) Then
            ' An input box: a prompt label, a text box and OK and Cancel buttons.
            Dim prompt = f.Controls.OfType(Of Label)().First().Text
            SyncLock Shown
                Shown.Add(prompt)
            End SyncLock
            If NextAnswer(prompt, value) AndAlso value IsNot Nothing Then
                f.Controls.OfType(Of TextBox)().First().Text = value
                f.DialogResult = DialogResult.OK
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        Else
            ' The window serves the dialog's next showing too, which can follow before the poller
            ' sees it go: it counts as new again once it has been hidden.
            Dim gone As EventHandler = Nothing
            gone = Sub()
                       If f.Visible Then Return
                       RemoveHandler f.VisibleChanged, gone
                       SyncLock closedDialogs
                           closedDialogs.Add(f)
                       End SyncLock
                   End Sub
            AddHandler f.VisibleChanged, gone
            Dim owner = DialogForm.GetField("owner", Hidden).GetValue(f)
            If NextAnswer(owner.GetType().Name, value) AndAlso value IsNot Nothing Then
                ' The path is typed where the user would type it, and the dialog's own OK button
                ' pressed.
                If TypeOf owner Is FolderBrowserDialog Then
                    CType(owner, FolderBrowserDialog).SelectedPath = value
                    CType(GetType(FolderBrowserDialog).GetField("okButton", Hidden).GetValue(owner), Button).PerformClick()
                Else
                    CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(owner), ComboBox).Text = value
                    CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(owner), Button).PerformClick()
                End If
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        End If
        SyncLock open
            open.Remove(f)
        End SyncLock
    End Sub

    ''' <summary>Runs action on the form's thread and returns its value.</summary>
    Public Function Run(Of T)(action As Func(Of T)) As T
        Return CType(Form.Invoke(action), T)
    End Function

    Public Sub Run(action As Action)
        Form.Invoke(action)
    End Sub

    ''' <summary>Waits up to seconds for condition, checked on the form's thread.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 60)
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until Run(condition)
            If Date.Now > deadline Then Throw New TimeoutException("condition not met; shown: " & String.Join(" | ", Shown))
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>A new empty folder under the temp folder, with a space in its name.</summary>
    Public Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "miletra test-" & Guid.NewGuid().ToString("N").Substring(0, 8))).FullName
    End Function

    ''' <summary>
    ''' Clicks a "Show advanced options..." link, types the names into the boxes of the options
    ''' window it opens and presses OK. Where the user could not, the window is closed, so that it
    ''' holds no later test's form, and the call fails.
    ''' </summary>
    Public Sub Advanced(link As LinkLabel, ParamArray names As (box As String, text As String)())
        Dim clicked = Tasks.Task.Run(Sub() Click(link))
        WaitFor(Function() Global.MileTra.My.MyProject.Forms.OptionsWindow.Modal)
        Dim w = Run(Function() Global.MileTra.My.MyProject.Forms.OptionsWindow)
        Try
            For Each n In names
                Type(w.Controls.Find(n.box, True)(0), n.text)
            Next
            Click(w.Button1)
        Catch
            Run(Sub() w.DialogResult = DialogResult.Cancel)
            Throw
        End Try
        clicked.Wait()
    End Sub

    ''' <summary>Waits up to seconds for a file or folder to appear.</summary>
    Public Shared Sub WaitForPath(path As String, Optional seconds As Integer = 60)
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until File.Exists(path) OrElse Directory.Exists(path)
            If Date.Now > deadline Then Throw New TimeoutException(path & " did not appear")
            Thread.Sleep(50)
        Loop
        Thread.Sleep(300)
    End Sub

    ''' <summary>
    ''' Sets a control's text, raising its TextChanged as typing would, once the tabs that hold it
    ''' are selected; fails when the user could not type into it.
    ''' </summary>
    Public Sub Type(box As Control, text As String)
        Run(Sub()
                If Not Reach(box) Then Throw New InvalidOperationException(box.Name & " is not visible and enabled")
                box.Text = text
            End Sub)
    End Sub

    ''' <summary>Selects the tabs that hold the control and tells whether it is visible and enabled.</summary>
    Private Shared Function Reach(control As Control) As Boolean
        Dim p = control.Parent
        Do Until p Is Nothing
            If TypeOf p Is TabPage Then CType(p.Parent, TabControl).SelectedTab = CType(p, TabPage)
            p = p.Parent
        Loop
        Return control.Visible AndAlso control.Enabled
    End Function

    ''' <summary>
    ''' Selects the tabs that hold the control, clicks it and waits until its handler, the dialogs it
    ''' opened and any job it started are over and the form is enabled again. Fails when the user
    ''' could not click it.
    ''' </summary>
    Public Sub Click(control As Control, Optional seconds As Integer = 120)
        Dim done As New ManualResetEventSlim()
        Dim reached As Boolean
        Form.BeginInvoke(Sub()
                             Try
                                 reached = Reach(control)
                                 If Not reached Then Return
                                 If TypeOf control Is LinkLabel Then
                                     ' A link answers a click on its link, not on the label.
                                     GetType(LinkLabel).GetMethod("OnLinkClicked", Hidden).Invoke(control, New Object() {New LinkLabelLinkClickedEventArgs(CType(control, LinkLabel).Links(0))})
                                 Else
                                     control.GetType().GetMethod("OnClick", Hidden).Invoke(control, New Object() {EventArgs.Empty})
                                 End If
                             Finally
                                 done.Set()
                             End Try
                         End Sub)
        If Not done.Wait(seconds * 1000) Then Throw New TimeoutException("click did not return; shown: " & String.Join(" | ", Shown))
        If Not reached Then Throw New InvalidOperationException(control.Name & " is not visible and enabled")
        WaitIdle(seconds)
    End Sub

    ''' <summary>Waits until the form is enabled and no dialog is open, twice in a row.</summary>
    Public Sub WaitIdle(Optional seconds As Integer = 120)
        Dim deadline = Date.Now.AddSeconds(seconds)
        Dim calm = 0
        Do While calm < 2
            Thread.Sleep(150)
            Dim busy As Boolean
            SyncLock open
                busy = open.Count > 0
            End SyncLock
            calm = If(Not busy AndAlso Run(Function() Form.Enabled), calm + 1, 0)
            If Date.Now > deadline Then Throw New TimeoutException("form stayed busy; shown: " & String.Join(" | ", Shown))
        Loop
    End Sub

    ''' <summary>The text of the log window that the user sees.</summary>
    Public ReadOnly Property Log As String
        Get
            Return Run(Function() Global.MileTra.My.MyProject.Forms.LogWindow.TextBox1.Text)
        End Get
    End Property

    ''' <summary>Closes MileTra as the user would and waits until its window is gone.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Form Is Nothing Then
                ' A start that stopped in Load leaves its window, never shown, among the open forms.
                FindForm(Of Global.MileTra.MileTra)()?.Dispose()
            ElseIf Form.IsHandleCreated Then
                Form.BeginInvoke(Sub() Form.Close())
            End If
            Dim deadline = Date.Now.AddSeconds(20)
            Do While FindForm(Of Global.MileTra.MileTra)() IsNot Nothing AndAlso Date.Now < deadline
                Thread.Sleep(50)
            Loop
        Finally
            stopping = True
        End Try
    End Sub
End Class
