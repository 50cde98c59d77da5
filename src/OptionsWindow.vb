''' <summary>
''' Lets the user edit a set of output file or folder names, prefilled from MileTra, on one of two
''' panels. Callers size the form with resizew, pick a panel with modechange ("e3ds" or "ncch") and,
''' for ncch, the label wording and ComboBox4/5 values with ncchmode, then show it. On OK the
''' visible panel's box texts are copied into act1 onward and the form hides, leaving them readable.
''' The Load handler compacts the e3ds panel only when the form is exactly 464 by 160, so resizew
''' must come before showing.
''' </summary>
Public Class OptionsWindow
    ''' <summary>
    ''' In ncch mode only act1 to act7 are written, so act8 and act9 keep whatever they held before.
    ''' </summary>
    Public act1, act2, act3, act4, act5, act6, act7, act8, act9
    Public Sub resizew(ByVal x, ByVal y)
        Me.Size = New Size(x, y)
    End Sub
    Public Sub modechange(ByVal mode)
        ' A mode other than these two strings changes neither panel nor any text.
        If mode = "e3ds" Then
            extract3ds.Visible = True
            Ncch.Visible = False
            ComboBox1.Text = MileTra.ncsdheaderfile
            ComboBox9.Text = MileTra.partition0
            ComboBox11.Text = MileTra.partition1
            ComboBox10.Text = MileTra.partition2
            ComboBox12.Text = MileTra.partition3
            ComboBox13.Text = MileTra.partition4
            ComboBox14.Text = MileTra.partition5
            ComboBox15.Text = MileTra.partition6
            ComboBox16.Text = MileTra.partition7
        End If
        If mode = "ncch" Then
            extract3ds.Visible = False
            Ncch.Visible = True
            ComboBox2.Text = MileTra.ncchheaderfile
            ComboBox3.Text = MileTra.exheaderfile
            ComboBox7.Text = MileTra.logofile
            ComboBox6.Text = MileTra.plainfile
            ComboBox8.Text = MileTra.exefsheaderfile
        End If
    End Sub
    ''' <summary>
    ''' Any value other than "folder" gets the file wording and file names.
    ''' </summary>
    Public Sub ncchmode(ByVal type)
        If type = "folder" Then
            Label4.Text = "ExeFs folder name:"
            Label5.Text = "RomFs folder name:"
            ComboBox4.Text = MileTra.exefsfolder
            ComboBox5.Text = MileTra.romfsfolder
        Else
            Label4.Text = "ExeFs file name:"
            Label5.Text = "RomFs file name:"
            ComboBox4.Text = MileTra.exefsfile
            ComboBox5.Text = MileTra.romfsfile
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        If extract3ds.Visible = True Then
            act1 = ComboBox1.Text
            act2 = ComboBox9.Text
            act3 = ComboBox11.Text
            act4 = ComboBox10.Text
            act5 = ComboBox12.Text
            act6 = ComboBox13.Text
            act7 = ComboBox14.Text
            act8 = ComboBox15.Text
            act9 = ComboBox16.Text
            Me.Hide()
        End If
        ' If neither panel is visible, OK sets the result but fills no act field and does not hide
        ' the form.
        If Ncch.Visible = True Then
            act1 = ComboBox2.Text
            act2 = ComboBox3.Text
            act3 = ComboBox4.Text
            act4 = ComboBox5.Text
            act5 = ComboBox7.Text
            act6 = ComboBox6.Text
            act7 = ComboBox8.Text
            Me.Hide()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Cancel closes instead of hiding, and leaves the act fields as they were.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OptionsWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Ncch.Location = New Point(12, 8)
        Label1.Location = New Point(6, 23)
        ComboBox1.Location = New Point(102, 20)
        ' The positions set just above are fixed, so the 20-pixel shift below starts from them on
        ' every load and never accumulates.
        If Me.Size = New Size(464, 160) Then
            Label9.Visible = False
            ComboBox9.Visible = False
            Label11.Visible = False
            ComboBox11.Visible = False
            Label10.Visible = False
            ComboBox10.Visible = False
            ' Label1 ends at (6, 43) and ComboBox1 at (102, 40).
            Label1.Location = Label1.Location + New Size(0, 20)
            ComboBox1.Location = ComboBox1.Location + New Size(0, 20)
            extract3ds.Size = New Size(424, 70)
        Else
            Label9.Visible = True
            ComboBox9.Visible = True
            Label11.Visible = True
            ComboBox11.Visible = True
            Label10.Visible = True
            ComboBox10.Visible = True
            extract3ds.Size = New Size(424, 256)
        End If
    End Sub
End Class
