Partial Class MileTra
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.threedstabs = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.logoutpute3ds = New System.Windows.Forms.CheckBox()
        Me.part1 = New System.Windows.Forms.CheckedListBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Cfa3ds = New System.Windows.Forms.ListBox()
        Me.logoutputr3ds = New System.Windows.Forms.CheckBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.logoutputncche = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.decompcbe = New System.Windows.Forms.CheckBox()
        Me.plaine = New System.Windows.Forms.CheckBox()
        Me.logoe = New System.Windows.Forms.CheckBox()
        Me.romfse = New System.Windows.Forms.CheckBox()
        Me.exefse = New System.Windows.Forms.CheckBox()
        Me.exheadere = New System.Windows.Forms.CheckBox()
        Me.ncchhe = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ncchinvaild = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.donturh = New System.Windows.Forms.CheckBox()
        Me.dontueh = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.plainr = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.logor = New System.Windows.Forms.CheckBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.romfsr = New System.Windows.Forms.CheckBox()
        Me.exefsr = New System.Windows.Forms.CheckBox()
        Me.logoutputncchr = New System.Windows.Forms.CheckBox()
        Me.exheaderr = New System.Windows.Forms.CheckBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.ncchhr = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.ExtractC = New System.Windows.Forms.Panel()
        Me.adavanced1 = New System.Windows.Forms.Panel()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.meta = New System.Windows.Forms.CheckBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TMD = New System.Windows.Forms.CheckBox()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.ticket = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.certchain = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.logoutputciae = New System.Windows.Forms.CheckBox()
        Me.ExtractCB = New System.Windows.Forms.CheckBox()
        Me.RebuildCB = New System.Windows.Forms.CheckBox()
        Me.RebuildC = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.versionctextbox = New System.Windows.Forms.TextBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.CiaR = New System.Windows.Forms.ListBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.logoutputmore = New System.Windows.Forms.CheckBox()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Delay = New System.Windows.Forms.Timer(Me.components)
        Me.Main = New System.Windows.Forms.TabControl()
        Me.threedsmode = New System.Windows.Forms.TabPage()
        Me.switchmode = New System.Windows.Forms.TabPage()
        Me.switchtabs = New System.Windows.Forms.TabControl()
        Me.ensp = New System.Windows.Forms.TabPage()
        Me.autoncaafter = New System.Windows.Forms.CheckBox()
        Me.attempttk = New System.Windows.Forms.CheckBox()
        Me.logoutputnsp = New System.Windows.Forms.CheckBox()
        Me.nspextract = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.enca = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.part4fileb = New System.Windows.Forms.RadioButton()
        Me.part4folderb = New System.Windows.Forms.RadioButton()
        Me.part4c = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.logofileb = New System.Windows.Forms.RadioButton()
        Me.logofolderb = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.romfsfolderb = New System.Windows.Forms.RadioButton()
        Me.romfsfileb = New System.Windows.Forms.RadioButton()
        Me.logoc = New System.Windows.Forms.CheckBox()
        Me.romfsc = New System.Windows.Forms.CheckBox()
        Me.exefsfolderb = New System.Windows.Forms.RadioButton()
        Me.exefsfileb = New System.Windows.Forms.RadioButton()
        Me.exefsc = New System.Windows.Forms.CheckBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.logoutputnca = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Ncaextract = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.exci = New System.Windows.Forms.TabPage()
        Me.logoutputxci = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Xciextract = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.moretabswitch = New System.Windows.Forms.TabPage()
        Me.Logoutputmswitch = New System.Windows.Forms.CheckBox()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.gainfoswitch = New System.Windows.Forms.Button()
        Me.ImportKeys = New System.Windows.Forms.Button()
        Me.DebugPaste = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.threedstabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.ExtractC.SuspendLayout()
        Me.adavanced1.SuspendLayout()
        Me.RebuildC.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Main.SuspendLayout()
        Me.threedsmode.SuspendLayout()
        Me.switchmode.SuspendLayout()
        Me.switchtabs.SuspendLayout()
        Me.ensp.SuspendLayout()
        Me.enca.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.exci.SuspendLayout()
        Me.moretabswitch.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "MileTra"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(320, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Howto"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'threedstabs
        '
        Me.threedstabs.Controls.Add(Me.TabPage1)
        Me.threedstabs.Controls.Add(Me.TabPage2)
        Me.threedstabs.Controls.Add(Me.TabPage3)
        Me.threedstabs.Controls.Add(Me.TabPage4)
        Me.threedstabs.Controls.Add(Me.TabPage5)
        Me.threedstabs.Controls.Add(Me.TabPage6)
        Me.threedstabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.threedstabs.Location = New System.Drawing.Point(3, 3)
        Me.threedstabs.Name = "threedstabs"
        Me.threedstabs.SelectedIndex = 0
        Me.threedstabs.Size = New System.Drawing.Size(390, 488)
        Me.threedstabs.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.logoutpute3ds)
        Me.TabPage1.Controls.Add(Me.part1)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.TextBox19)
        Me.TabPage1.Controls.Add(Me.Button37)
        Me.TabPage1.Controls.Add(Me.Button36)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.LinkLabel2)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.TextBox18)
        Me.TabPage1.Controls.Add(Me.Button35)
        Me.TabPage1.Controls.Add(Me.Button34)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(382, 462)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Extract 3ds"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'logoutpute3ds
        '
        Me.logoutpute3ds.AutoSize = True
        Me.logoutpute3ds.Location = New System.Drawing.Point(5, 413)
        Me.logoutpute3ds.Name = "logoutpute3ds"
        Me.logoutpute3ds.Size = New System.Drawing.Size(103, 17)
        Me.logoutpute3ds.TabIndex = 13
        Me.logoutpute3ds.Text = "Show log output"
        Me.logoutpute3ds.UseVisualStyleBackColor = True
        '
        'part1
        '
        Me.part1.CheckOnClick = True
        Me.part1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.part1.FormattingEnabled = True
        Me.part1.Location = New System.Drawing.Point(6, 135)
        Me.part1.Name = "part1"
        Me.part1.Size = New System.Drawing.Size(368, 270)
        Me.part1.TabIndex = 12
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(4, 48)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(219, 13)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Path to extract to (blank to use source folder)"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(7, 65)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(286, 20)
        Me.TextBox19.TabIndex = 7
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(299, 63)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(75, 23)
        Me.Button37.TabIndex = 8
        Me.Button37.Text = "Browse..."
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(63, 109)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(19, 20)
        Me.Button36.TabIndex = 11
        Me.Button36.Text = "?"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(4, 112)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 13)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "Partitions:"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(4, 90)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(131, 13)
        Me.LinkLabel2.TabIndex = 9
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Show advanced options..."
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(4, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(93, 13)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "3DS File (3ds, cci)"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(7, 24)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(286, 20)
        Me.TextBox18.TabIndex = 4
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(299, 22)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(75, 23)
        Me.Button35.TabIndex = 5
        Me.Button35.Text = "Browse..."
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button34.Location = New System.Drawing.Point(1, 437)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(380, 23)
        Me.Button34.TabIndex = 14
        Me.Button34.Text = "Extract!"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LinkLabel3)
        Me.TabPage2.Controls.Add(Me.Cfa3ds)
        Me.TabPage2.Controls.Add(Me.logoutputr3ds)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.Button45)
        Me.TabPage2.Controls.Add(Me.Button39)
        Me.TabPage2.Controls.Add(Me.TextBox20)
        Me.TabPage2.Controls.Add(Me.Button44)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.TextBox21)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Button42)
        Me.TabPage2.Controls.Add(Me.Button43)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(382, 462)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Rebuild 3ds"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(3, 70)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(131, 13)
        Me.LinkLabel3.TabIndex = 8
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Show advanced options..."
        '
        'Cfa3ds
        '
        Me.Cfa3ds.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cfa3ds.FormattingEnabled = True
        Me.Cfa3ds.ItemHeight = 16
        Me.Cfa3ds.Location = New System.Drawing.Point(5, 114)
        Me.Cfa3ds.Name = "Cfa3ds"
        Me.Cfa3ds.Size = New System.Drawing.Size(286, 260)
        Me.Cfa3ds.TabIndex = 11
        '
        'logoutputr3ds
        '
        Me.logoutputr3ds.AutoSize = True
        Me.logoutputr3ds.Location = New System.Drawing.Point(7, 415)
        Me.logoutputr3ds.Name = "logoutputr3ds"
        Me.logoutputr3ds.Size = New System.Drawing.Size(103, 17)
        Me.logoutputr3ds.TabIndex = 15
        Me.logoutputr3ds.Text = "Show log output"
        Me.logoutputr3ds.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(3, 388)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(287, 13)
        Me.Label30.TabIndex = 14
        Me.Label30.Text = "3ds will be built in the folder that contains your CXIs/CFAs..."
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(4, 49)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(91, 13)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "Output 3ds name:"
        '
        'Button45
        '
        Me.Button45.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button45.Location = New System.Drawing.Point(3, 436)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(375, 23)
        Me.Button45.TabIndex = 16
        Me.Button45.Text = "Rebuild!"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(53, 91)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(19, 20)
        Me.Button39.TabIndex = 10
        Me.Button39.Text = "?"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(98, 46)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(273, 20)
        Me.TextBox20.TabIndex = 7
        Me.TextBox20.Text = "example.3ds"
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(299, 8)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(75, 23)
        Me.Button44.TabIndex = 5
        Me.Button44.Text = "Browse..."
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(4, 9)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(123, 26)
        Me.Label29.TabIndex = 3
        Me.Label29.Text = "Folder that contains your" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CXIs/CFAs:"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(133, 10)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(162, 20)
        Me.TextBox21.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(4, 95)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(47, 13)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Content:"
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(296, 352)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(75, 23)
        Me.Button42.TabIndex = 13
        Me.Button42.Text = "Remove"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(296, 114)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(75, 23)
        Me.Button43.TabIndex = 12
        Me.Button43.Text = "Add"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.LinkLabel4)
        Me.TabPage3.Controls.Add(Me.ProgressBar1)
        Me.TabPage3.Controls.Add(Me.Button25)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.ComboBox1)
        Me.TabPage3.Controls.Add(Me.logoutputncche)
        Me.TabPage3.Controls.Add(Me.Button5)
        Me.TabPage3.Controls.Add(Me.Button4)
        Me.TabPage3.Controls.Add(Me.decompcbe)
        Me.TabPage3.Controls.Add(Me.plaine)
        Me.TabPage3.Controls.Add(Me.logoe)
        Me.TabPage3.Controls.Add(Me.romfse)
        Me.TabPage3.Controls.Add(Me.exefse)
        Me.TabPage3.Controls.Add(Me.exheadere)
        Me.TabPage3.Controls.Add(Me.ncchhe)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.TextBox2)
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Controls.Add(Me.Button2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(382, 462)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Extract NCCH"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(9, 290)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(131, 13)
        Me.LinkLabel4.TabIndex = 15
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Show advanced options..."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 409)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(359, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 22
        Me.ProgressBar1.Visible = False
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(182, 314)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(19, 20)
        Me.Button25.TabIndex = 18
        Me.Button25.Text = "?"
        Me.Button25.UseVisualStyleBackColor = True
        Me.Button25.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 317)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Encryption:"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"None"})
        Me.ComboBox1.Location = New System.Drawing.Point(76, 314)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox1.TabIndex = 17
        '
        'logoutputncche
        '
        Me.logoutputncche.AutoSize = True
        Me.logoutputncche.Location = New System.Drawing.Point(13, 383)
        Me.logoutputncche.Name = "logoutputncche"
        Me.logoutputncche.Size = New System.Drawing.Size(103, 17)
        Me.logoutputncche.TabIndex = 21
        Me.logoutputncche.Text = "Show log output"
        Me.logoutputncche.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(151, 348)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(19, 20)
        Me.Button5.TabIndex = 20
        Me.Button5.Text = "?"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(3, 436)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(376, 23)
        Me.Button4.TabIndex = 23
        Me.Button4.Text = "Extract!"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'decompcbe
        '
        Me.decompcbe.AutoSize = True
        Me.decompcbe.Location = New System.Drawing.Point(13, 350)
        Me.decompcbe.Name = "decompcbe"
        Me.decompcbe.Size = New System.Drawing.Size(129, 17)
        Me.decompcbe.TabIndex = 19
        Me.decompcbe.Text = "Decompress code.bin"
        Me.decompcbe.UseVisualStyleBackColor = True
        '
        'plaine
        '
        Me.plaine.AutoSize = True
        Me.plaine.Checked = True
        Me.plaine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.plaine.Location = New System.Drawing.Point(289, 246)
        Me.plaine.Name = "plaine"
        Me.plaine.Size = New System.Drawing.Size(81, 17)
        Me.plaine.TabIndex = 14
        Me.plaine.Text = "Plain region"
        Me.plaine.UseVisualStyleBackColor = True
        '
        'logoe
        '
        Me.logoe.AutoSize = True
        Me.logoe.Checked = True
        Me.logoe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.logoe.Location = New System.Drawing.Point(289, 223)
        Me.logoe.Name = "logoe"
        Me.logoe.Size = New System.Drawing.Size(50, 17)
        Me.logoe.TabIndex = 13
        Me.logoe.Text = "Logo"
        Me.logoe.UseVisualStyleBackColor = True
        '
        'romfse
        '
        Me.romfse.AutoSize = True
        Me.romfse.Checked = True
        Me.romfse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.romfse.Location = New System.Drawing.Point(289, 200)
        Me.romfse.Name = "romfse"
        Me.romfse.Size = New System.Drawing.Size(56, 17)
        Me.romfse.TabIndex = 12
        Me.romfse.Text = "Romfs"
        Me.romfse.UseVisualStyleBackColor = True
        '
        'exefse
        '
        Me.exefse.AutoSize = True
        Me.exefse.Checked = True
        Me.exefse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.exefse.Location = New System.Drawing.Point(289, 177)
        Me.exefse.Name = "exefse"
        Me.exefse.Size = New System.Drawing.Size(52, 17)
        Me.exefse.TabIndex = 11
        Me.exefse.Text = "Exefs"
        Me.exefse.UseVisualStyleBackColor = True
        '
        'exheadere
        '
        Me.exheadere.AutoSize = True
        Me.exheadere.Checked = True
        Me.exheadere.CheckState = System.Windows.Forms.CheckState.Checked
        Me.exheadere.Location = New System.Drawing.Point(289, 154)
        Me.exheadere.Name = "exheadere"
        Me.exheadere.Size = New System.Drawing.Size(71, 17)
        Me.exheadere.TabIndex = 10
        Me.exheadere.Text = "Exheader"
        Me.exheadere.UseVisualStyleBackColor = True
        '
        'ncchhe
        '
        Me.ncchhe.AutoSize = True
        Me.ncchhe.Checked = True
        Me.ncchhe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ncchhe.Location = New System.Drawing.Point(289, 131)
        Me.ncchhe.Name = "ncchhe"
        Me.ncchhe.Size = New System.Drawing.Size(85, 17)
        Me.ncchhe.TabIndex = 9
        Me.ncchhe.Text = "Ncchheader"
        Me.ncchhe.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(172, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(206, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data to extract (Best to leave all checked)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(219, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Path to extract to (blank to use source folder)"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(7, 65)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(286, 20)
        Me.TextBox2.TabIndex = 6
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(299, 63)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Browse..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "NCCH File (cxi, app, cfa)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(7, 24)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(288, 20)
        Me.TextBox1.TabIndex = 3
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(299, 22)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Browse..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label32)
        Me.TabPage4.Controls.Add(Me.LinkLabel5)
        Me.TabPage4.Controls.Add(Me.ComboBox2)
        Me.TabPage4.Controls.Add(Me.ncchinvaild)
        Me.TabPage4.Controls.Add(Me.ProgressBar2)
        Me.TabPage4.Controls.Add(Me.Button24)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Controls.Add(Me.donturh)
        Me.TabPage4.Controls.Add(Me.dontueh)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.plainr)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.logor)
        Me.TabPage4.Controls.Add(Me.TextBox6)
        Me.TabPage4.Controls.Add(Me.romfsr)
        Me.TabPage4.Controls.Add(Me.exefsr)
        Me.TabPage4.Controls.Add(Me.logoutputncchr)
        Me.TabPage4.Controls.Add(Me.exheaderr)
        Me.TabPage4.Controls.Add(Me.Button9)
        Me.TabPage4.Controls.Add(Me.ncchhr)
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Controls.Add(Me.TextBox5)
        Me.TabPage4.Controls.Add(Me.Button8)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.TextBox3)
        Me.TabPage4.Controls.Add(Me.Button7)
        Me.TabPage4.Controls.Add(Me.Button6)
        Me.TabPage4.Controls.Add(Me.TextBox4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(382, 462)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Rebuild NCCH"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 233)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(60, 13)
        Me.Label32.TabIndex = 21
        Me.Label32.Text = "Encryption:"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(6, 354)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(131, 13)
        Me.LinkLabel5.TabIndex = 27
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "Show advanced options..."
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"None", "Basic"})
        Me.ComboBox2.Location = New System.Drawing.Point(72, 230)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox2.TabIndex = 22
        '
        'ncchinvaild
        '
        Me.ncchinvaild.AutoSize = True
        Me.ncchinvaild.Location = New System.Drawing.Point(3, 415)
        Me.ncchinvaild.Name = "ncchinvaild"
        Me.ncchinvaild.Size = New System.Drawing.Size(108, 13)
        Me.ncchinvaild.TabIndex = 205
        Me.ncchinvaild.Text = "Ncch folder is invaild."
        Me.ncchinvaild.Visible = False
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(11, 407)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(359, 23)
        Me.ProgressBar2.Step = 1
        Me.ProgressBar2.TabIndex = 29
        Me.ProgressBar2.Visible = False
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(82, 277)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(19, 20)
        Me.Button24.TabIndex = 24
        Me.Button24.Text = "?"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 280)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Other options:"
        '
        'donturh
        '
        Me.donturh.AutoSize = True
        Me.donturh.Checked = True
        Me.donturh.CheckState = System.Windows.Forms.CheckState.Checked
        Me.donturh.Location = New System.Drawing.Point(9, 326)
        Me.donturh.Name = "donturh"
        Me.donturh.Size = New System.Drawing.Size(139, 17)
        Me.donturh.TabIndex = 26
        Me.donturh.Text = "Dont update romfs hash"
        Me.donturh.UseVisualStyleBackColor = True
        '
        'dontueh
        '
        Me.dontueh.AutoSize = True
        Me.dontueh.Checked = True
        Me.dontueh.CheckState = System.Windows.Forms.CheckState.Checked
        Me.dontueh.Location = New System.Drawing.Point(9, 303)
        Me.dontueh.Name = "dontueh"
        Me.dontueh.Size = New System.Drawing.Size(139, 17)
        Me.dontueh.TabIndex = 25
        Me.dontueh.Text = "Dont update exefs hash"
        Me.dontueh.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(55, 186)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(205, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Data to rebuild (Best to leave all checked)"
        '
        'plainr
        '
        Me.plainr.AutoSize = True
        Me.plainr.Checked = True
        Me.plainr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.plainr.Location = New System.Drawing.Point(242, 326)
        Me.plainr.Name = "plainr"
        Me.plainr.Size = New System.Drawing.Size(81, 17)
        Me.plainr.TabIndex = 20
        Me.plainr.Text = "Plain region"
        Me.plainr.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 135)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(331, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Output filename (example edited.cxi) (will be saved in above location)"
        '
        'logor
        '
        Me.logor.AutoSize = True
        Me.logor.Checked = True
        Me.logor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.logor.Location = New System.Drawing.Point(242, 303)
        Me.logor.Name = "logor"
        Me.logor.Size = New System.Drawing.Size(50, 17)
        Me.logor.TabIndex = 19
        Me.logor.Text = "Logo"
        Me.logor.UseVisualStyleBackColor = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(9, 155)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(369, 20)
        Me.TextBox6.TabIndex = 13
        Me.TextBox6.Text = "edited.cxi"
        '
        'romfsr
        '
        Me.romfsr.AutoSize = True
        Me.romfsr.Checked = True
        Me.romfsr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.romfsr.Location = New System.Drawing.Point(242, 280)
        Me.romfsr.Name = "romfsr"
        Me.romfsr.Size = New System.Drawing.Size(56, 17)
        Me.romfsr.TabIndex = 18
        Me.romfsr.Text = "Romfs"
        Me.romfsr.UseVisualStyleBackColor = True
        '
        'exefsr
        '
        Me.exefsr.AutoSize = True
        Me.exefsr.Checked = True
        Me.exefsr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.exefsr.Location = New System.Drawing.Point(242, 257)
        Me.exefsr.Name = "exefsr"
        Me.exefsr.Size = New System.Drawing.Size(52, 17)
        Me.exefsr.TabIndex = 17
        Me.exefsr.Text = "Exefs"
        Me.exefsr.UseVisualStyleBackColor = True
        '
        'logoutputncchr
        '
        Me.logoutputncchr.AutoSize = True
        Me.logoutputncchr.Location = New System.Drawing.Point(9, 385)
        Me.logoutputncchr.Name = "logoutputncchr"
        Me.logoutputncchr.Size = New System.Drawing.Size(103, 17)
        Me.logoutputncchr.TabIndex = 28
        Me.logoutputncchr.Text = "Show log output"
        Me.logoutputncchr.UseVisualStyleBackColor = True
        '
        'exheaderr
        '
        Me.exheaderr.AutoSize = True
        Me.exheaderr.Checked = True
        Me.exheaderr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.exheaderr.Location = New System.Drawing.Point(242, 234)
        Me.exheaderr.Name = "exheaderr"
        Me.exheaderr.Size = New System.Drawing.Size(71, 17)
        Me.exheaderr.TabIndex = 16
        Me.exheaderr.Text = "Exheader"
        Me.exheaderr.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.Location = New System.Drawing.Point(3, 435)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(376, 23)
        Me.Button9.TabIndex = 30
        Me.Button9.Text = "Rebuild"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'ncchhr
        '
        Me.ncchhr.AutoSize = True
        Me.ncchhr.Checked = True
        Me.ncchhr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ncchhr.Location = New System.Drawing.Point(242, 211)
        Me.ncchhr.Name = "ncchhr"
        Me.ncchhr.Size = New System.Drawing.Size(85, 17)
        Me.ncchhr.TabIndex = 15
        Me.ncchhr.Text = "Ncchheader"
        Me.ncchhr.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(298, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Folder containing ncchheader.bin, exheader.bin, plain.bin, etc"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(9, 111)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(289, 20)
        Me.TextBox5.TabIndex = 10
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(304, 110)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 11
        Me.Button8.Text = "Browse..."
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "ExeFs Folder"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "RomFs Folder"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(6, 22)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(292, 20)
        Me.TextBox3.TabIndex = 4
        Me.TextBox3.Text = "romfs"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(304, 21)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "Browse..."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(304, 66)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "Browse..."
        Me.Button6.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(6, 67)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(292, 20)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = "exefs"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.ExtractC)
        Me.TabPage5.Controls.Add(Me.ExtractCB)
        Me.TabPage5.Controls.Add(Me.RebuildCB)
        Me.TabPage5.Controls.Add(Me.RebuildC)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(382, 462)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Cia tools"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'ExtractC
        '
        Me.ExtractC.Controls.Add(Me.adavanced1)
        Me.ExtractC.Controls.Add(Me.Label23)
        Me.ExtractC.Controls.Add(Me.TextBox13)
        Me.ExtractC.Controls.Add(Me.LinkLabel1)
        Me.ExtractC.Controls.Add(Me.Button19)
        Me.ExtractC.Controls.Add(Me.Label13)
        Me.ExtractC.Controls.Add(Me.TextBox12)
        Me.ExtractC.Controls.Add(Me.Button17)
        Me.ExtractC.Controls.Add(Me.Button18)
        Me.ExtractC.Controls.Add(Me.logoutputciae)
        Me.ExtractC.Location = New System.Drawing.Point(-2, 33)
        Me.ExtractC.Name = "ExtractC"
        Me.ExtractC.Size = New System.Drawing.Size(383, 428)
        Me.ExtractC.TabIndex = 5
        '
        'adavanced1
        '
        Me.adavanced1.Controls.Add(Me.TextBox22)
        Me.adavanced1.Controls.Add(Me.Label31)
        Me.adavanced1.Controls.Add(Me.Button23)
        Me.adavanced1.Controls.Add(Me.TextBox17)
        Me.adavanced1.Controls.Add(Me.meta)
        Me.adavanced1.Controls.Add(Me.Button22)
        Me.adavanced1.Controls.Add(Me.TextBox16)
        Me.adavanced1.Controls.Add(Me.TMD)
        Me.adavanced1.Controls.Add(Me.Button21)
        Me.adavanced1.Controls.Add(Me.TextBox15)
        Me.adavanced1.Controls.Add(Me.ticket)
        Me.adavanced1.Controls.Add(Me.Label24)
        Me.adavanced1.Controls.Add(Me.Button20)
        Me.adavanced1.Controls.Add(Me.TextBox14)
        Me.adavanced1.Controls.Add(Me.certchain)
        Me.adavanced1.Location = New System.Drawing.Point(8, 117)
        Me.adavanced1.Name = "adavanced1"
        Me.adavanced1.Size = New System.Drawing.Size(368, 252)
        Me.adavanced1.TabIndex = 13
        Me.adavanced1.Visible = False
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(90, 225)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(274, 20)
        Me.TextBox22.TabIndex = 28
        Me.TextBox22.Text = "contents"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(3, 228)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(81, 13)
        Me.Label31.TabIndex = 27
        Me.Label31.Text = "Contents name:"
        '
        'Button23
        '
        Me.Button23.Enabled = False
        Me.Button23.Location = New System.Drawing.Point(289, 197)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(75, 23)
        Me.Button23.TabIndex = 26
        Me.Button23.Text = "Browse..."
        Me.Button23.UseVisualStyleBackColor = True
        '
        'TextBox17
        '
        Me.TextBox17.Enabled = False
        Me.TextBox17.Location = New System.Drawing.Point(4, 198)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(284, 20)
        Me.TextBox17.TabIndex = 25
        Me.TextBox17.Text = "meta"
        '
        'meta
        '
        Me.meta.AutoSize = True
        Me.meta.Location = New System.Drawing.Point(4, 175)
        Me.meta.Name = "meta"
        Me.meta.Size = New System.Drawing.Size(49, 17)
        Me.meta.TabIndex = 24
        Me.meta.Text = "meta"
        Me.meta.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Enabled = False
        Me.Button22.Location = New System.Drawing.Point(289, 149)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(75, 23)
        Me.Button22.TabIndex = 23
        Me.Button22.Text = "Browse..."
        Me.Button22.UseVisualStyleBackColor = True
        '
        'TextBox16
        '
        Me.TextBox16.Enabled = False
        Me.TextBox16.Location = New System.Drawing.Point(4, 150)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(284, 20)
        Me.TextBox16.TabIndex = 22
        Me.TextBox16.Text = "tmd.bin"
        '
        'TMD
        '
        Me.TMD.AutoSize = True
        Me.TMD.Location = New System.Drawing.Point(4, 127)
        Me.TMD.Name = "TMD"
        Me.TMD.Size = New System.Drawing.Size(50, 17)
        Me.TMD.TabIndex = 21
        Me.TMD.Text = "TMD"
        Me.TMD.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Enabled = False
        Me.Button21.Location = New System.Drawing.Point(289, 99)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(75, 23)
        Me.Button21.TabIndex = 20
        Me.Button21.Text = "Browse..."
        Me.Button21.UseVisualStyleBackColor = True
        '
        'TextBox15
        '
        Me.TextBox15.Enabled = False
        Me.TextBox15.Location = New System.Drawing.Point(4, 100)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(284, 20)
        Me.TextBox15.TabIndex = 19
        Me.TextBox15.Text = "ticket.bin"
        '
        'ticket
        '
        Me.ticket.AutoSize = True
        Me.ticket.Location = New System.Drawing.Point(4, 77)
        Me.ticket.Name = "ticket"
        Me.ticket.Size = New System.Drawing.Size(56, 17)
        Me.ticket.TabIndex = 18
        Me.ticket.Text = "Ticket"
        Me.ticket.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(3, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(320, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Tag = ""
        Me.Label24.Text = "Files will be saved in source/path folder if you specify a name only."
        '
        'Button20
        '
        Me.Button20.Enabled = False
        Me.Button20.Location = New System.Drawing.Point(289, 50)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(75, 23)
        Me.Button20.TabIndex = 17
        Me.Button20.Text = "Browse..."
        Me.Button20.UseVisualStyleBackColor = True
        '
        'TextBox14
        '
        Me.TextBox14.Enabled = False
        Me.TextBox14.Location = New System.Drawing.Point(4, 51)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(284, 20)
        Me.TextBox14.TabIndex = 16
        Me.TextBox14.Text = "cert"
        '
        'certchain
        '
        Me.certchain.AutoSize = True
        Me.certchain.Location = New System.Drawing.Point(4, 27)
        Me.certchain.Name = "certchain"
        Me.certchain.Size = New System.Drawing.Size(102, 17)
        Me.certchain.TabIndex = 15
        Me.certchain.Text = "Certificate chain"
        Me.certchain.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(7, 46)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(219, 13)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "Path to extract to (blank to use source folder)"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(9, 65)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(290, 20)
        Me.TextBox13.TabIndex = 10
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(7, 95)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(131, 13)
        Me.LinkLabel1.TabIndex = 12
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Show advanced options..."
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(305, 63)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(75, 23)
        Me.Button19.TabIndex = 11
        Me.Button19.Text = "Browse..."
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Cia File"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(9, 22)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(289, 20)
        Me.TextBox12.TabIndex = 7
        '
        'Button17
        '
        Me.Button17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button17.Location = New System.Drawing.Point(6, 403)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(374, 23)
        Me.Button17.TabIndex = 28
        Me.Button17.Text = "Extract"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(304, 20)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(75, 23)
        Me.Button18.TabIndex = 8
        Me.Button18.Text = "Browse..."
        Me.Button18.UseVisualStyleBackColor = True
        '
        'logoutputciae
        '
        Me.logoutputciae.AutoSize = True
        Me.logoutputciae.Location = New System.Drawing.Point(11, 378)
        Me.logoutputciae.Name = "logoutputciae"
        Me.logoutputciae.Size = New System.Drawing.Size(103, 17)
        Me.logoutputciae.TabIndex = 27
        Me.logoutputciae.Text = "Show log output"
        Me.logoutputciae.UseVisualStyleBackColor = True
        '
        'ExtractCB
        '
        Me.ExtractCB.Appearance = System.Windows.Forms.Appearance.Button
        Me.ExtractCB.Location = New System.Drawing.Point(300, 4)
        Me.ExtractCB.Name = "ExtractCB"
        Me.ExtractCB.Size = New System.Drawing.Size(75, 23)
        Me.ExtractCB.TabIndex = 4
        Me.ExtractCB.Text = "Extract Cia"
        Me.ExtractCB.UseVisualStyleBackColor = True
        '
        'RebuildCB
        '
        Me.RebuildCB.Appearance = System.Windows.Forms.Appearance.Button
        Me.RebuildCB.AutoSize = True
        Me.RebuildCB.Checked = True
        Me.RebuildCB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RebuildCB.Location = New System.Drawing.Point(5, 5)
        Me.RebuildCB.Name = "RebuildCB"
        Me.RebuildCB.Size = New System.Drawing.Size(71, 23)
        Me.RebuildCB.TabIndex = 3
        Me.RebuildCB.Text = "Rebuild Cia"
        Me.RebuildCB.UseVisualStyleBackColor = True
        '
        'RebuildC
        '
        Me.RebuildC.Controls.Add(Me.Label21)
        Me.RebuildC.Controls.Add(Me.TextBox11)
        Me.RebuildC.Controls.Add(Me.Label20)
        Me.RebuildC.Controls.Add(Me.TextBox10)
        Me.RebuildC.Controls.Add(Me.Label19)
        Me.RebuildC.Controls.Add(Me.TextBox9)
        Me.RebuildC.Controls.Add(Me.Label18)
        Me.RebuildC.Controls.Add(Me.versionctextbox)
        Me.RebuildC.Controls.Add(Me.Button16)
        Me.RebuildC.Controls.Add(Me.Button15)
        Me.RebuildC.Controls.Add(Me.Button14)
        Me.RebuildC.Controls.Add(Me.Label17)
        Me.RebuildC.Controls.Add(Me.TextBox8)
        Me.RebuildC.Controls.Add(Me.Label16)
        Me.RebuildC.Controls.Add(Me.Button13)
        Me.RebuildC.Controls.Add(Me.CiaR)
        Me.RebuildC.Controls.Add(Me.Button12)
        Me.RebuildC.Controls.Add(Me.Label15)
        Me.RebuildC.Controls.Add(Me.TextBox7)
        Me.RebuildC.Controls.Add(Me.Label14)
        Me.RebuildC.Controls.Add(Me.Button11)
        Me.RebuildC.Controls.Add(Me.Button10)
        Me.RebuildC.Location = New System.Drawing.Point(4, 34)
        Me.RebuildC.Name = "RebuildC"
        Me.RebuildC.Size = New System.Drawing.Size(376, 430)
        Me.RebuildC.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 377)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(116, 13)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "Micro version (optional)"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(122, 374)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(250, 20)
        Me.TextBox11.TabIndex = 26
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 350)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(116, 13)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "Minor version (optional)"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(122, 347)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(250, 20)
        Me.TextBox10.TabIndex = 24
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 325)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(116, 13)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Major version (optional)"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(122, 322)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(250, 20)
        Me.TextBox9.TabIndex = 22
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(3, 301)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "Title Version  (optional)"
        '
        'versionctextbox
        '
        Me.versionctextbox.Location = New System.Drawing.Point(122, 298)
        Me.versionctextbox.Name = "versionctextbox"
        Me.versionctextbox.Size = New System.Drawing.Size(250, 20)
        Me.versionctextbox.TabIndex = 20
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(53, 54)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(19, 20)
        Me.Button16.TabIndex = 12
        Me.Button16.Text = "?"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(296, 174)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 16
        Me.Button15.Text = "Move down"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(296, 122)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 23)
        Me.Button14.TabIndex = 15
        Me.Button14.Text = "Move up"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(4, 30)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 13)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Output cia name:"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(98, 27)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(273, 20)
        Me.TextBox8.TabIndex = 10
        Me.TextBox8.Text = "example.cia"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 264)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(255, 13)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Cia will be built in the folder that contains your CXIs..."
        '
        'Button13
        '
        Me.Button13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button13.Location = New System.Drawing.Point(0, 402)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(374, 23)
        Me.Button13.TabIndex = 27
        Me.Button13.Text = "Rebuild!"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'CiaR
        '
        Me.CiaR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CiaR.FormattingEnabled = True
        Me.CiaR.ItemHeight = 16
        Me.CiaR.Location = New System.Drawing.Point(5, 79)
        Me.CiaR.Name = "CiaR"
        Me.CiaR.Size = New System.Drawing.Size(286, 164)
        Me.CiaR.TabIndex = 13
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(297, -1)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 23)
        Me.Button12.TabIndex = 8
        Me.Button12.Text = "Browse..."
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(2, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(151, 13)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Folder that contains your CXIs:"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(153, 1)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(138, 20)
        Me.TextBox7.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(4, 58)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 13)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Content:"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(297, 220)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(75, 23)
        Me.Button11.TabIndex = 17
        Me.Button11.Text = "Remove"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(297, 78)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(75, 23)
        Me.Button10.TabIndex = 14
        Me.Button10.Text = "Add"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Button46)
        Me.TabPage6.Controls.Add(Me.Button47)
        Me.TabPage6.Controls.Add(Me.Button41)
        Me.TabPage6.Controls.Add(Me.Button40)
        Me.TabPage6.Controls.Add(Me.Button38)
        Me.TabPage6.Controls.Add(Me.Button33)
        Me.TabPage6.Controls.Add(Me.Button32)
        Me.TabPage6.Controls.Add(Me.Button31)
        Me.TabPage6.Controls.Add(Me.Button29)
        Me.TabPage6.Controls.Add(Me.Button30)
        Me.TabPage6.Controls.Add(Me.Button28)
        Me.TabPage6.Controls.Add(Me.logoutputmore)
        Me.TabPage6.Controls.Add(Me.Button27)
        Me.TabPage6.Controls.Add(Me.Button26)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(382, 462)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "More"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(6, 266)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(369, 23)
        Me.Button46.TabIndex = 13
        Me.Button46.Text = "Recompress logo.bmca"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(6, 240)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(369, 23)
        Me.Button47.TabIndex = 12
        Me.Button47.Text = "Decompress logo.bmca.lz"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(6, 214)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(369, 23)
        Me.Button41.TabIndex = 11
        Me.Button41.Text = "Recompress code.bin"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(6, 292)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(369, 23)
        Me.Button40.TabIndex = 14
        Me.Button40.Text = "Apply patch file"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(6, 188)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(369, 23)
        Me.Button38.TabIndex = 10
        Me.Button38.Text = "Decompress code.bin"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(6, 162)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(369, 23)
        Me.Button33.TabIndex = 9
        Me.Button33.Text = "Extract FIRM"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(6, 136)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(369, 23)
        Me.Button32.TabIndex = 8
        Me.Button32.Text = "Rebuild banner"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(6, 110)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(369, 23)
        Me.Button31.TabIndex = 7
        Me.Button31.Text = "Extract banner"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(6, 84)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(369, 23)
        Me.Button29.TabIndex = 6
        Me.Button29.Text = "Rebuild ExeFs"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(6, 58)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(369, 23)
        Me.Button30.TabIndex = 5
        Me.Button30.Text = "Rebuild RomFs"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(6, 318)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(369, 23)
        Me.Button28.TabIndex = 15
        Me.Button28.Text = "Get advanced file info"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'logoutputmore
        '
        Me.logoutputmore.AutoSize = True
        Me.logoutputmore.Location = New System.Drawing.Point(9, 437)
        Me.logoutputmore.Name = "logoutputmore"
        Me.logoutputmore.Size = New System.Drawing.Size(103, 17)
        Me.logoutputmore.TabIndex = 16
        Me.logoutputmore.Text = "Show log output"
        Me.logoutputmore.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(6, 32)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(369, 23)
        Me.Button27.TabIndex = 4
        Me.Button27.Text = "Extract ExeFs"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(6, 6)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(369, 23)
        Me.Button26.TabIndex = 3
        Me.Button26.Text = "Extract RomFs"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(-3, 545)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 13)
        Me.Label8.TabIndex = 200
        Me.Label8.Text = "R1"
        '
        'SaveDialog
        '
        Me.SaveDialog.Filter = "All files|*.*"
        '
        'Delay
        '
        Me.Delay.Interval = 1000
        '
        'Main
        '
        Me.Main.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Main.Controls.Add(Me.threedsmode)
        Me.Main.Controls.Add(Me.switchmode)
        Me.Main.Location = New System.Drawing.Point(1, 26)
        Me.Main.Name = "Main"
        Me.Main.SelectedIndex = 0
        Me.Main.Size = New System.Drawing.Size(404, 520)
        Me.Main.TabIndex = 201
        '
        'threedsmode
        '
        Me.threedsmode.Controls.Add(Me.threedstabs)
        Me.threedsmode.Location = New System.Drawing.Point(4, 22)
        Me.threedsmode.Name = "threedsmode"
        Me.threedsmode.Padding = New System.Windows.Forms.Padding(3)
        Me.threedsmode.Size = New System.Drawing.Size(396, 494)
        Me.threedsmode.TabIndex = 0
        Me.threedsmode.Text = "3ds Mode"
        Me.threedsmode.UseVisualStyleBackColor = True
        '
        'switchmode
        '
        Me.switchmode.Controls.Add(Me.switchtabs)
        Me.switchmode.Location = New System.Drawing.Point(4, 22)
        Me.switchmode.Name = "switchmode"
        Me.switchmode.Padding = New System.Windows.Forms.Padding(3)
        Me.switchmode.Size = New System.Drawing.Size(396, 494)
        Me.switchmode.TabIndex = 1
        Me.switchmode.Text = "Switch Mode"
        Me.switchmode.UseVisualStyleBackColor = True
        '
        'switchtabs
        '
        Me.switchtabs.Controls.Add(Me.ensp)
        Me.switchtabs.Controls.Add(Me.enca)
        Me.switchtabs.Controls.Add(Me.exci)
        Me.switchtabs.Controls.Add(Me.moretabswitch)
        Me.switchtabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.switchtabs.Location = New System.Drawing.Point(3, 3)
        Me.switchtabs.Name = "switchtabs"
        Me.switchtabs.SelectedIndex = 0
        Me.switchtabs.Size = New System.Drawing.Size(390, 488)
        Me.switchtabs.TabIndex = 0
        '
        'ensp
        '
        Me.ensp.Controls.Add(Me.autoncaafter)
        Me.ensp.Controls.Add(Me.attempttk)
        Me.ensp.Controls.Add(Me.logoutputnsp)
        Me.ensp.Controls.Add(Me.nspextract)
        Me.ensp.Controls.Add(Me.Label34)
        Me.ensp.Controls.Add(Me.Label35)
        Me.ensp.Controls.Add(Me.TextBox23)
        Me.ensp.Controls.Add(Me.Button49)
        Me.ensp.Controls.Add(Me.Button48)
        Me.ensp.Controls.Add(Me.TextBox24)
        Me.ensp.Location = New System.Drawing.Point(4, 22)
        Me.ensp.Name = "ensp"
        Me.ensp.Padding = New System.Windows.Forms.Padding(3)
        Me.ensp.Size = New System.Drawing.Size(382, 462)
        Me.ensp.TabIndex = 0
        Me.ensp.Text = "Extract NSP (PFS0)"
        Me.ensp.UseVisualStyleBackColor = True
        '
        'autoncaafter
        '
        Me.autoncaafter.AutoSize = True
        Me.autoncaafter.Location = New System.Drawing.Point(6, 390)
        Me.autoncaafter.Name = "autoncaafter"
        Me.autoncaafter.Size = New System.Drawing.Size(210, 17)
        Me.autoncaafter.TabIndex = 211
        Me.autoncaafter.Text = "Auto Extract NCA after extracting NSP."
        Me.autoncaafter.UseVisualStyleBackColor = True
        '
        'attempttk
        '
        Me.attempttk.AutoSize = True
        Me.attempttk.Checked = True
        Me.attempttk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.attempttk.Location = New System.Drawing.Point(6, 368)
        Me.attempttk.Name = "attempttk"
        Me.attempttk.Size = New System.Drawing.Size(195, 17)
        Me.attempttk.TabIndex = 210
        Me.attempttk.Text = "Auto retrive title key for Extract NCA"
        Me.attempttk.UseVisualStyleBackColor = True
        '
        'logoutputnsp
        '
        Me.logoutputnsp.AutoSize = True
        Me.logoutputnsp.Location = New System.Drawing.Point(6, 413)
        Me.logoutputnsp.Name = "logoutputnsp"
        Me.logoutputnsp.Size = New System.Drawing.Size(103, 17)
        Me.logoutputnsp.TabIndex = 202
        Me.logoutputnsp.Text = "Show log output"
        Me.logoutputnsp.UseVisualStyleBackColor = True
        '
        'nspextract
        '
        Me.nspextract.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nspextract.Location = New System.Drawing.Point(3, 436)
        Me.nspextract.Name = "nspextract"
        Me.nspextract.Size = New System.Drawing.Size(376, 23)
        Me.nspextract.TabIndex = 202
        Me.nspextract.Text = "Extract!"
        Me.nspextract.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(3, 49)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(219, 13)
        Me.Label34.TabIndex = 205
        Me.Label34.Text = "Path to extract to (blank to use source folder)"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(3, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(103, 13)
        Me.Label35.TabIndex = 202
        Me.Label35.Text = "NSP-PFS0 File (nsp)"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(6, 69)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(286, 20)
        Me.TextBox23.TabIndex = 206
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(298, 21)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(75, 23)
        Me.Button49.TabIndex = 204
        Me.Button49.Text = "Browse..."
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(298, 67)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(75, 23)
        Me.Button48.TabIndex = 207
        Me.Button48.Text = "Browse..."
        Me.Button48.UseVisualStyleBackColor = True
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(6, 23)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(286, 20)
        Me.TextBox24.TabIndex = 203
        '
        'enca
        '
        Me.enca.Controls.Add(Me.GroupBox1)
        Me.enca.Controls.Add(Me.TextBox29)
        Me.enca.Controls.Add(Me.Label40)
        Me.enca.Controls.Add(Me.logoutputnca)
        Me.enca.Controls.Add(Me.Label36)
        Me.enca.Controls.Add(Me.Ncaextract)
        Me.enca.Controls.Add(Me.Label37)
        Me.enca.Controls.Add(Me.TextBox26)
        Me.enca.Controls.Add(Me.TextBox25)
        Me.enca.Controls.Add(Me.Button51)
        Me.enca.Controls.Add(Me.Button50)
        Me.enca.Location = New System.Drawing.Point(4, 22)
        Me.enca.Name = "enca"
        Me.enca.Padding = New System.Windows.Forms.Padding(3)
        Me.enca.Size = New System.Drawing.Size(382, 462)
        Me.enca.TabIndex = 1
        Me.enca.Text = "Extract NCA"
        Me.enca.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ProgressBar3)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.part4c)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.logoc)
        Me.GroupBox1.Controls.Add(Me.romfsc)
        Me.GroupBox1.Controls.Add(Me.exefsfolderb)
        Me.GroupBox1.Controls.Add(Me.exefsfileb)
        Me.GroupBox1.Controls.Add(Me.exefsc)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 142)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 265)
        Me.GroupBox1.TabIndex = 216
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Extraction types:"
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(6, 236)
        Me.ProgressBar3.Maximum = 10000
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(354, 23)
        Me.ProgressBar3.Step = 1
        Me.ProgressBar3.TabIndex = 13
        Me.ProgressBar3.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.part4fileb)
        Me.Panel3.Controls.Add(Me.part4folderb)
        Me.Panel3.Location = New System.Drawing.Point(251, 93)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(104, 22)
        Me.Panel3.TabIndex = 12
        '
        'part4fileb
        '
        Me.part4fileb.AutoSize = True
        Me.part4fileb.Location = New System.Drawing.Point(2, 3)
        Me.part4fileb.Name = "part4fileb"
        Me.part4fileb.Size = New System.Drawing.Size(41, 17)
        Me.part4fileb.TabIndex = 7
        Me.part4fileb.Text = "File"
        Me.part4fileb.UseVisualStyleBackColor = True
        '
        'part4folderb
        '
        Me.part4folderb.AutoSize = True
        Me.part4folderb.Checked = True
        Me.part4folderb.Location = New System.Drawing.Point(49, 3)
        Me.part4folderb.Name = "part4folderb"
        Me.part4folderb.Size = New System.Drawing.Size(54, 17)
        Me.part4folderb.TabIndex = 8
        Me.part4folderb.TabStop = True
        Me.part4folderb.Text = "Folder"
        Me.part4folderb.UseVisualStyleBackColor = True
        '
        'part4c
        '
        Me.part4c.AutoSize = True
        Me.part4c.Location = New System.Drawing.Point(6, 93)
        Me.part4c.Name = "part4c"
        Me.part4c.Size = New System.Drawing.Size(125, 17)
        Me.part4c.TabIndex = 11
        Me.part4c.Text = "Partition4 (Unknown)"
        Me.part4c.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.logofileb)
        Me.Panel2.Controls.Add(Me.logofolderb)
        Me.Panel2.Location = New System.Drawing.Point(251, 68)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(104, 22)
        Me.Panel2.TabIndex = 10
        '
        'logofileb
        '
        Me.logofileb.AutoSize = True
        Me.logofileb.Location = New System.Drawing.Point(2, 3)
        Me.logofileb.Name = "logofileb"
        Me.logofileb.Size = New System.Drawing.Size(41, 17)
        Me.logofileb.TabIndex = 7
        Me.logofileb.Text = "File"
        Me.logofileb.UseVisualStyleBackColor = True
        '
        'logofolderb
        '
        Me.logofolderb.AutoSize = True
        Me.logofolderb.Checked = True
        Me.logofolderb.Location = New System.Drawing.Point(49, 3)
        Me.logofolderb.Name = "logofolderb"
        Me.logofolderb.Size = New System.Drawing.Size(54, 17)
        Me.logofolderb.TabIndex = 8
        Me.logofolderb.TabStop = True
        Me.logofolderb.Text = "Folder"
        Me.logofolderb.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.romfsfolderb)
        Me.Panel1.Controls.Add(Me.romfsfileb)
        Me.Panel1.Location = New System.Drawing.Point(251, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(104, 22)
        Me.Panel1.TabIndex = 9
        '
        'romfsfolderb
        '
        Me.romfsfolderb.AutoSize = True
        Me.romfsfolderb.Location = New System.Drawing.Point(49, 3)
        Me.romfsfolderb.Name = "romfsfolderb"
        Me.romfsfolderb.Size = New System.Drawing.Size(54, 17)
        Me.romfsfolderb.TabIndex = 5
        Me.romfsfolderb.Text = "Folder"
        Me.romfsfolderb.UseVisualStyleBackColor = True
        '
        'romfsfileb
        '
        Me.romfsfileb.AutoSize = True
        Me.romfsfileb.Checked = True
        Me.romfsfileb.Location = New System.Drawing.Point(2, 3)
        Me.romfsfileb.Name = "romfsfileb"
        Me.romfsfileb.Size = New System.Drawing.Size(41, 17)
        Me.romfsfileb.TabIndex = 4
        Me.romfsfileb.TabStop = True
        Me.romfsfileb.Text = "File"
        Me.romfsfileb.UseVisualStyleBackColor = True
        '
        'logoc
        '
        Me.logoc.AutoSize = True
        Me.logoc.Checked = True
        Me.logoc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.logoc.Location = New System.Drawing.Point(6, 68)
        Me.logoc.Name = "logoc"
        Me.logoc.Size = New System.Drawing.Size(50, 17)
        Me.logoc.TabIndex = 6
        Me.logoc.Text = "Logo"
        Me.logoc.UseVisualStyleBackColor = True
        '
        'romfsc
        '
        Me.romfsc.AutoSize = True
        Me.romfsc.Checked = True
        Me.romfsc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.romfsc.Location = New System.Drawing.Point(6, 44)
        Me.romfsc.Name = "romfsc"
        Me.romfsc.Size = New System.Drawing.Size(132, 17)
        Me.romfsc.TabIndex = 3
        Me.romfsc.Text = "RomFS/Patch RomFS"
        Me.romfsc.UseVisualStyleBackColor = True
        '
        'exefsfolderb
        '
        Me.exefsfolderb.AutoSize = True
        Me.exefsfolderb.Checked = True
        Me.exefsfolderb.Location = New System.Drawing.Point(300, 19)
        Me.exefsfolderb.Name = "exefsfolderb"
        Me.exefsfolderb.Size = New System.Drawing.Size(54, 17)
        Me.exefsfolderb.TabIndex = 2
        Me.exefsfolderb.TabStop = True
        Me.exefsfolderb.Text = "Folder"
        Me.exefsfolderb.UseVisualStyleBackColor = True
        '
        'exefsfileb
        '
        Me.exefsfileb.AutoSize = True
        Me.exefsfileb.Location = New System.Drawing.Point(253, 19)
        Me.exefsfileb.Name = "exefsfileb"
        Me.exefsfileb.Size = New System.Drawing.Size(41, 17)
        Me.exefsfileb.TabIndex = 1
        Me.exefsfileb.Text = "File"
        Me.exefsfileb.UseVisualStyleBackColor = True
        '
        'exefsc
        '
        Me.exefsc.AutoSize = True
        Me.exefsc.Checked = True
        Me.exefsc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.exefsc.Location = New System.Drawing.Point(6, 20)
        Me.exefsc.Name = "exefsc"
        Me.exefsc.Size = New System.Drawing.Size(88, 17)
        Me.exefsc.TabIndex = 0
        Me.exefsc.Text = "ExeFS/PFS0"
        Me.exefsc.UseVisualStyleBackColor = True
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(6, 115)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(367, 20)
        Me.TextBox29.TabIndex = 215
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(3, 95)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(177, 13)
        Me.Label40.TabIndex = 214
        Me.Label40.Text = "Title key (not required for all games):"
        '
        'logoutputnca
        '
        Me.logoutputnca.AutoSize = True
        Me.logoutputnca.Location = New System.Drawing.Point(6, 413)
        Me.logoutputnca.Name = "logoutputnca"
        Me.logoutputnca.Size = New System.Drawing.Size(103, 17)
        Me.logoutputnca.TabIndex = 203
        Me.logoutputnca.Text = "Show log output"
        Me.logoutputnca.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(3, 49)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(219, 13)
        Me.Label36.TabIndex = 211
        Me.Label36.Text = "Path to extract to (blank to use source folder)"
        '
        'Ncaextract
        '
        Me.Ncaextract.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ncaextract.Location = New System.Drawing.Point(3, 436)
        Me.Ncaextract.Name = "Ncaextract"
        Me.Ncaextract.Size = New System.Drawing.Size(376, 23)
        Me.Ncaextract.TabIndex = 204
        Me.Ncaextract.Text = "Extract!"
        Me.Ncaextract.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(3, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(75, 13)
        Me.Label37.TabIndex = 208
        Me.Label37.Text = "NCA File (nca)"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(6, 23)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(286, 20)
        Me.TextBox26.TabIndex = 209
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(6, 69)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(286, 20)
        Me.TextBox25.TabIndex = 212
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(298, 67)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(75, 23)
        Me.Button51.TabIndex = 213
        Me.Button51.Text = "Browse..."
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(298, 21)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(75, 23)
        Me.Button50.TabIndex = 210
        Me.Button50.Text = "Browse..."
        Me.Button50.UseVisualStyleBackColor = True
        '
        'exci
        '
        Me.exci.Controls.Add(Me.logoutputxci)
        Me.exci.Controls.Add(Me.Label39)
        Me.exci.Controls.Add(Me.Label38)
        Me.exci.Controls.Add(Me.Button54)
        Me.exci.Controls.Add(Me.Xciextract)
        Me.exci.Controls.Add(Me.Button53)
        Me.exci.Controls.Add(Me.TextBox28)
        Me.exci.Controls.Add(Me.TextBox27)
        Me.exci.Location = New System.Drawing.Point(4, 22)
        Me.exci.Name = "exci"
        Me.exci.Size = New System.Drawing.Size(382, 462)
        Me.exci.TabIndex = 4
        Me.exci.Text = "Extract XCI"
        Me.exci.UseVisualStyleBackColor = True
        '
        'logoutputxci
        '
        Me.logoutputxci.AutoSize = True
        Me.logoutputxci.Location = New System.Drawing.Point(6, 413)
        Me.logoutputxci.Name = "logoutputxci"
        Me.logoutputxci.Size = New System.Drawing.Size(103, 17)
        Me.logoutputxci.TabIndex = 214
        Me.logoutputxci.Text = "Show log output"
        Me.logoutputxci.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 6)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(65, 13)
        Me.Label39.TabIndex = 216
        Me.Label39.Text = "XCI File (xci)"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(3, 49)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(219, 13)
        Me.Label38.TabIndex = 219
        Me.Label38.Text = "Path to extract to (blank to use source folder)"
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(298, 21)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(75, 23)
        Me.Button54.TabIndex = 218
        Me.Button54.Text = "Browse..."
        Me.Button54.UseVisualStyleBackColor = True
        '
        'Xciextract
        '
        Me.Xciextract.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Xciextract.Location = New System.Drawing.Point(3, 436)
        Me.Xciextract.Name = "Xciextract"
        Me.Xciextract.Size = New System.Drawing.Size(376, 23)
        Me.Xciextract.TabIndex = 215
        Me.Xciextract.Text = "Extract!"
        Me.Xciextract.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(298, 67)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(75, 23)
        Me.Button53.TabIndex = 221
        Me.Button53.Text = "Browse..."
        Me.Button53.UseVisualStyleBackColor = True
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(6, 69)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(286, 20)
        Me.TextBox28.TabIndex = 220
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(6, 23)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(286, 20)
        Me.TextBox27.TabIndex = 217
        '
        'moretabswitch
        '
        Me.moretabswitch.Controls.Add(Me.Button55)
        Me.moretabswitch.Controls.Add(Me.Logoutputmswitch)
        Me.moretabswitch.Controls.Add(Me.Button52)
        Me.moretabswitch.Controls.Add(Me.gainfoswitch)
        Me.moretabswitch.Location = New System.Drawing.Point(4, 22)
        Me.moretabswitch.Name = "moretabswitch"
        Me.moretabswitch.Size = New System.Drawing.Size(382, 462)
        Me.moretabswitch.TabIndex = 3
        Me.moretabswitch.Text = "More"
        Me.moretabswitch.UseVisualStyleBackColor = True
        '
        'Logoutputmswitch
        '
        Me.Logoutputmswitch.AutoSize = True
        Me.Logoutputmswitch.Location = New System.Drawing.Point(9, 437)
        Me.Logoutputmswitch.Name = "Logoutputmswitch"
        Me.Logoutputmswitch.Size = New System.Drawing.Size(103, 17)
        Me.Logoutputmswitch.TabIndex = 203
        Me.Logoutputmswitch.Text = "Show log output"
        Me.Logoutputmswitch.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(5, 34)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(369, 23)
        Me.Button52.TabIndex = 204
        Me.Button52.Text = "Extract other switch format files not shown above"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'gainfoswitch
        '
        Me.gainfoswitch.Location = New System.Drawing.Point(5, 5)
        Me.gainfoswitch.Name = "gainfoswitch"
        Me.gainfoswitch.Size = New System.Drawing.Size(369, 23)
        Me.gainfoswitch.TabIndex = 203
        Me.gainfoswitch.Text = "Get advanced file info"
        Me.gainfoswitch.UseVisualStyleBackColor = True
        '
        'ImportKeys
        '
        Me.ImportKeys.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImportKeys.Location = New System.Drawing.Point(239, 25)
        Me.ImportKeys.Name = "ImportKeys"
        Me.ImportKeys.Size = New System.Drawing.Size(75, 23)
        Me.ImportKeys.TabIndex = 202
        Me.ImportKeys.Text = "Import Keys"
        Me.ImportKeys.UseVisualStyleBackColor = True
        Me.ImportKeys.Visible = False
        '
        'DebugPaste
        '
        Me.DebugPaste.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DebugPaste.Location = New System.Drawing.Point(239, 2)
        Me.DebugPaste.Name = "DebugPaste"
        Me.DebugPaste.Size = New System.Drawing.Size(75, 23)
        Me.DebugPaste.TabIndex = 203
        Me.DebugPaste.Text = "DebugPaste"
        Me.DebugPaste.UseVisualStyleBackColor = True
        '
        'Button55
        '
        Me.Button55.Location = New System.Drawing.Point(5, 63)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(369, 23)
        Me.Button55.TabIndex = 205
        Me.Button55.Text = "Convert NSP To XCI"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'MileTra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 558)
        Me.Controls.Add(Me.DebugPaste)
        Me.Controls.Add(Me.ImportKeys)
        Me.Controls.Add(Me.Main)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "MileTra"
        Me.ShowIcon = False
        Me.Text = "MileTra"
        Me.threedstabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ExtractC.ResumeLayout(False)
        Me.ExtractC.PerformLayout()
        Me.adavanced1.ResumeLayout(False)
        Me.adavanced1.PerformLayout()
        Me.RebuildC.ResumeLayout(False)
        Me.RebuildC.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.Main.ResumeLayout(False)
        Me.threedsmode.ResumeLayout(False)
        Me.switchmode.ResumeLayout(False)
        Me.switchtabs.ResumeLayout(False)
        Me.ensp.ResumeLayout(False)
        Me.ensp.PerformLayout()
        Me.enca.ResumeLayout(False)
        Me.enca.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.exci.ResumeLayout(False)
        Me.exci.PerformLayout()
        Me.moretabswitch.ResumeLayout(False)
        Me.moretabswitch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
