' Declares the state and controls of a Windows Forms window as one part of a partial class, which
' the compiler merges with its other parts into a single type. The plain Dim fields are private
' strings, integers and an Object that start as Nothing or zero and are shared by whichever
' methods of the class read or write them. The Friend WithEvents fields hold the labels, buttons,
' check boxes, radio buttons, text boxes, list boxes, tab controls, panels, dialogs, a timer and a
' progress bar. Methods declared with Handles on these names receive their events. No member here
' runs code; behaviour comes from the methods that use these fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MileTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes this Private, and it is Nothing, not an empty string, until
    ''' assigned, so calling an instance method such as Length on it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Dim command As String
    ''' <summary>
    ''' The progress bars' maximums before a job adjusts them, and the tool paths that the NCCH
    ''' jobs run; the jobs' tasks read them once they start.
    ''' </summary>
    Dim progressmax, progress2max As Integer
    ''' <summary>
    ''' One As clause types every name in the list, so both fields are String and both start as
    ''' Nothing.
    ''' </summary>
    Dim ThreeDscommand, command2 As String
    ''' <summary>
    ''' Typed as Object, so it can hold any value, including a boxed value type; comparisons or
    ''' member access on it are resolved at run time, which needs Option Strict Off, and it starts
    ''' as Nothing.
    ''' </summary>
    Dim firstload As Object

    ''' <summary>
    ''' Container for non-visual components such as timers; anything placed in it is disposed when
    ''' the container itself is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly, and WithEvents lets
    ''' Handles clauses bind to it; assigning a new object to one of these fields detaches its
    ''' handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents threedstabs As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    ''' <summary>
    ''' A CheckBox reports Checked as a Boolean, so code reading these options sees only True or
    ''' False unless ThreeState is enabled, when CheckState can also be Indeterminate.
    ''' </summary>
    Friend WithEvents decompcbe As System.Windows.Forms.CheckBox
    Friend WithEvents plaine As System.Windows.Forms.CheckBox
    Friend WithEvents logoe As System.Windows.Forms.CheckBox
    Friend WithEvents romfse As System.Windows.Forms.CheckBox
    Friend WithEvents exefse As System.Windows.Forms.CheckBox
    Friend WithEvents exheadere As System.Windows.Forms.CheckBox
    Friend WithEvents ncchhe As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Dialogs are components, not controls: they show only while ShowDialog runs and return a
    ''' DialogResult, so their chosen path is meaningful only when that result is OK.
    ''' </summary>
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents logoutputncche As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' A blank TextBox returns an empty string from Text, never Nothing, so a check for a missing
    ''' path must test for empty text rather than for Nothing.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents logoutputncchr As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents plainr As System.Windows.Forms.CheckBox
    Friend WithEvents logor As System.Windows.Forms.CheckBox
    Friend WithEvents romfsr As System.Windows.Forms.CheckBox
    Friend WithEvents exefsr As System.Windows.Forms.CheckBox
    Friend WithEvents exheaderr As System.Windows.Forms.CheckBox
    Friend WithEvents ncchhr As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents donturh As System.Windows.Forms.CheckBox
    Friend WithEvents dontueh As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedIndex is -1 when nothing is chosen, and SelectedItem is then Nothing, so code
    ''' reading the choice must handle that case.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RebuildCB As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Disabling or hiding a Panel also disables or hides every control inside it, so toggling this
    ''' one affects all its children at once.
    ''' </summary>
    Friend WithEvents RebuildC As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents versionctextbox As System.Windows.Forms.TextBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Button37 As System.Windows.Forms.Button
    ''' <summary>
    ''' Checked items of a CheckedListBox are read through CheckedItems or GetItemChecked by index,
    ''' so code that walks them depends on the order of the items.
    ''' </summary>
    Friend WithEvents part1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents logoutpute3ds As System.Windows.Forms.CheckBox
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Button43 As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents logoutputr3ds As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Items are stored as Objects and each is shown by its ToString result, so what the list
    ''' displays depends on the type of what is added.
    ''' </summary>
    Friend WithEvents Cfa3ds As System.Windows.Forms.ListBox
    ''' <summary>
    ''' A LinkLabel opens nothing by itself; it raises LinkClicked, and what a click does depends
    ''' wholly on its handler.
    ''' </summary>
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, so its handler
    ''' may touch controls directly; it does nothing until Enabled is set or Start is called, and a
    ''' long Tick handler stalls the window.
    ''' </summary>
    Friend WithEvents Delay As System.Windows.Forms.Timer
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents Button47 As System.Windows.Forms.Button
    ''' <summary>
    ''' SelectedIndex or SelectedTab tells which page is showing; controls on hidden pages still
    ''' exist and keep their values.
    ''' </summary>
    Friend WithEvents Main As System.Windows.Forms.TabControl
    Friend WithEvents threedsmode As System.Windows.Forms.TabPage
    Friend WithEvents switchmode As System.Windows.Forms.TabPage
    Friend WithEvents switchtabs As System.Windows.Forms.TabControl
    Friend WithEvents ensp As System.Windows.Forms.TabPage
    Friend WithEvents enca As System.Windows.Forms.TabPage
    Friend WithEvents moretabswitch As System.Windows.Forms.TabPage
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Button49 As System.Windows.Forms.Button
    Friend WithEvents Button48 As System.Windows.Forms.Button
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents nspextract As System.Windows.Forms.Button
    Friend WithEvents logoutputnsp As System.Windows.Forms.CheckBox
    Friend WithEvents logoutputnca As System.Windows.Forms.CheckBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Ncaextract As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents Button50 As System.Windows.Forms.Button
    Friend WithEvents exci As System.Windows.Forms.TabPage
    Friend WithEvents logoutputxci As System.Windows.Forms.CheckBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Button54 As System.Windows.Forms.Button
    Friend WithEvents Xciextract As System.Windows.Forms.Button
    Friend WithEvents Button53 As System.Windows.Forms.Button
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents ImportKeys As System.Windows.Forms.Button
    Friend WithEvents gainfoswitch As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons exclude each other only among siblings in one container, so each pair declared
    ''' here must share a parent, such as a Panel or GroupBox, for checking one to clear the other.
    ''' </summary>
    Friend WithEvents logofolderb As System.Windows.Forms.RadioButton
    Friend WithEvents logofileb As System.Windows.Forms.RadioButton
    Friend WithEvents logoc As System.Windows.Forms.CheckBox
    Friend WithEvents romfsfolderb As System.Windows.Forms.RadioButton
    Friend WithEvents romfsfileb As System.Windows.Forms.RadioButton
    Friend WithEvents romfsc As System.Windows.Forms.CheckBox
    Friend WithEvents exefsfolderb As System.Windows.Forms.RadioButton
    Friend WithEvents exefsfileb As System.Windows.Forms.RadioButton
    Friend WithEvents exefsc As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents part4fileb As System.Windows.Forms.RadioButton
    Friend WithEvents part4folderb As System.Windows.Forms.RadioButton
    Friend WithEvents part4c As System.Windows.Forms.CheckBox
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents Logoutputmswitch As System.Windows.Forms.CheckBox
    Friend WithEvents autoncaafter As System.Windows.Forms.CheckBox
    Friend WithEvents attempttk As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Setting Value outside Minimum to Maximum throws ArgumentOutOfRangeException, for example
    ''' Value 101 with Maximum 100, so Maximum must be raised first; a task off the UI thread must
    ''' update the bar through Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents ProgressBar3 As System.Windows.Forms.ProgressBar
    Friend WithEvents DebugPaste As System.Windows.Forms.Button
    Friend WithEvents Button55 As System.Windows.Forms.Button
End Class
