Imports PluginSystem

''' <summary>
''' xUnit builds a new instance for each test and calls Dispose after it, so every test must call
''' StartHost first to set h and path.
''' </summary>
Public Class Tests
    Implements IDisposable

    Private path As String
    Private h As Host

    ' A file that holds the trial record table and two lists, with an unchanged copy beside it.
    Private Sub StartHost(ByVal version As String)
        ' The EU file keeps its list table 16 bytes earlier: the table starts at &H3EF5EC for US
        ' and &H3EF5DC for EU.
        Dim shift As Integer = If(version = "EU", -16, 0)
        Dim bytes(&H3F0000 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            ' Values i Mod 131 run from 0 to 130, so no byte starts as &H90; a &H90 that the tests
            ' read was written by a test.
            bytes(i) = CByte(i Mod 131)
        Next
        ' List 0: 3 entries at &H2000; list 1: 5 entries at &H2100. Entry i is (stage i + 1, act i Mod 4).
        For l As Integer = 0 To 1
            ' Each 8-byte table record is a pointer followed by a count, in the machine's byte
            ' order. The pointers &H402000 and &H402100 are &H400000 above the file offsets where
            ' the entries are written.
            BitConverter.GetBytes(&H402000UI + CUInt(l * &H100)).CopyTo(bytes, &H3EF5EC + shift + l * 8)
            BitConverter.GetBytes(3UI + CUInt(l * 2)).CopyTo(bytes, &H3EF5F0 + shift + l * 8)
            ' Both lists get 5 entries although list 0 counts only 3, so list 0 has two entries
            ' beyond its count.
            For i As Integer = 0 To 4
                ' For example, entry 2 of list 1 sits at &H2104 and holds stage 3, act 2.
                bytes(&H2000 + l * &H100 + i * 2) = CByte(i + 1)
                bytes(&H2001 + l * &H100 + i * 2) = CByte(i Mod 4)
            Next
        Next
        path = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(path, bytes)
        ' Both files hold the same bytes, so any difference from the copy is a change made by a
        ' plug-in.
        IO.File.WriteAllBytes(path & ".clean", bytes)
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' The argument order follows the stub Host: file, unchanged copy, region, then the plug-in
        ' DLLs from the test folder.
        h = New Host({path, path & ".clean", version, IO.Path.Combine(dir, "CodeSwitch.dll"), IO.Path.Combine(dir, "TrialListEdit.dll")})
        ' The window must be visible because Open tells forms apart by Visible.
        h.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        h.Dispose()
        IO.File.Delete(path)
        IO.File.Delete(path & ".clean")
    End Sub

    Private Function Item(ByVal text As String) As ToolStripMenuItem
        ' The text includes the & mnemonic, and Single throws unless exactly one top-level item
        ' matches.
        Return h.MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = text)
    End Function

    ' Clicks the menu item and returns the plug-in window that it shows.
    Private Function Open(ByVal text As String) As Form
        ' Forms already visible are noted first, so the one new visible form after the click is
        ' the plug-in window; Single fails if the click shows none or several.
        Dim shown As List(Of Form) = Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Visible).ToList()
        Item(text).PerformClick()
        Return Application.OpenForms.OfType(Of Form)().Single(Function(f) f.Visible AndAlso Not shown.Contains(f))
    End Function

    ' The code blocks as the Code Switch resource lists them: (address, length).
    Private Shared Function Blocks() As List(Of Tuple(Of Integer, Integer))
        Dim rm As New Resources.ResourceManager("CodeSwitch.Resources", Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CodeSwitch.dll")))
        ' Each CR-ended line is trimmed of its LF and parsed as "address|length" by CInt; for
        ' example "4096|6" gives (4096, 6).
        Return rm.GetString("CodeAddresses").Split(CChar(vbCr)).Select(Function(l) Tuple.Create(CInt(l.Trim.Split("|"c)(0)), CInt(l.Trim.Split("|"c)(1)))).ToList()
    End Function

    Private Shared Function Boxes(ByVal f As Form) As List(Of CheckBox)
        ' The boxes are taken in control order, and the tests index them in the same order as
        ' Blocks.
        Return f.Controls("TableLayoutPanel1").Controls.OfType(Of CheckBox)().ToList()
    End Function

    ' A control of the plug-in's window, late bound.
    Private Shared Function Ctl(ByVal f As Form, ByVal name As String) As Object
        ' Returning Object lets the tests reach SelectedIndex, Text and Value through late
        ' binding.
        Return f.Controls(name)
    End Function

    Private Shared Sub ClickBox(ByVal c As CheckBox)
        ' OnClick is protected; invoking it runs the box's click handling as a user click would,
        ' which setting Checked alone would not raise.
        GetType(CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub J1_HostShowsBothPluginsAndSaves()
        StartHost("US")
        Dim code As ToolStripMenuItem = Item("Co&de Switch")
        Dim trial As ToolStripMenuItem = Item("&Trial level list editor")
        Dim f As Form = Open("&Trial level list editor")
        Assert.True(trial.Checked)
        Assert.Equal("Form1", f.Name)
        ' A second click unchecks the item and its handler hides the form, while the other
        ' plug-in's item stays unchecked.
        trial.PerformClick()
        Assert.False(trial.Checked)
        Assert.False(f.Visible)
        Assert.False(code.Checked)
        ' Byte 5 starts as 5 Mod 131 = 5, so reading 77 back proves Save wrote h.file.
        h.file(5) = 77
        CType(h.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems(0).PerformClick()
        Assert.Equal(77, IO.File.ReadAllBytes(path)(5))
    End Sub

    <Theory, InlineData("US", 0), InlineData("EU", &H50)>
    Public Sub J2_CodeSwitchTicksSwitchedOffBlocks(ByVal version As String, ByVal shift As Integer)
        StartHost(version)
        Dim b As List(Of Tuple(Of Integer, Integer)) = Blocks()
        ' Only block 1 starts with &H90, so only box 1 should be ticked; EU code addresses sit
        ' &H50 further into the file.
        h.file(b(1).Item1 + shift) = &H90
        Dim checks As List(Of CheckBox) = Boxes(Open("Co&de Switch"))
        Assert.Equal(b.Count, checks.Count)
        Assert.Equal(Enumerable.Range(0, b.Count).Select(Function(i) i = 1), checks.Select(Function(c) c.Checked))
    End Sub

    <Fact>
    Public Sub J3_J4_CodeSwitchFillsAndRestoresBlock()
        StartHost("EU")
        Dim b As Tuple(Of Integer, Integer) = Blocks()(1)
        ' For a block at A of length 4, first is A+&H50 and last is A+&H53 in the EU file.
        Dim first As Integer = b.Item1 + &H50, last As Integer = first + b.Item2 - 1
        Dim clean As Byte() = IO.File.ReadAllBytes(path & ".clean")
        Dim box As CheckBox = Boxes(Open("Co&de Switch"))(1)
        ClickBox(box)
        Assert.True(box.Checked)
        Assert.All(h.file.Skip(first).Take(b.Item2), Sub(x) Assert.Equal(&H90, x))
        Assert.Equal(clean(first - 1), h.file(first - 1))
        Assert.Equal(clean(last + 1), h.file(last + 1))
        ClickBox(box)
        Assert.False(box.Checked)
        ' Unticking must leave the whole file byte-for-byte equal to the unchanged copy, not just
        ' the block.
        Assert.Equal(clean, h.file)
    End Sub

    <Fact>
    Public Sub J7_CodeSwitchClosesAndReopensAfresh()
        StartHost("US")
        Dim b As List(Of Tuple(Of Integer, Integer)) = Blocks()
        Dim f As Form = Open("Co&de Switch")
        f.Close()
        Assert.False(f.Visible)
        Assert.False(Item("Co&de Switch").Checked)
        ' The file is changed while the window is closed; reopening returns the same form, which
        ' must read the file again and tick box 0.
        h.file(b(0).Item1) = &H90
        Assert.Same(f, Open("Co&de Switch"))
        Assert.Equal({True, False}, Boxes(f).Take(2).Select(Function(c) c.Checked))
        Assert.Equal(b.Count, Boxes(f).Count)
    End Sub

    <Theory, InlineData("US"), InlineData("EU")>
    Public Sub J5_TrialListShowsEntries(ByVal version As String)
        StartHost(version)
        Dim f As Form = Open("&Trial level list editor")
        Assert.Equal(0, Ctl(f, "ComboBox1").SelectedIndex)
        ' Label1 shows the count minus one: count 3 gives "/2" and count 5 gives "/4". Entry 0 of
        ' list 0 is stage 1, act 0.
        Assert.Equal("/2", Ctl(f, "Label1").Text)
        Assert.Equal(1, Ctl(f, "ComboBox2").SelectedIndex)
        Ctl(f, "ComboBox1").SelectedIndex = 1
        Ctl(f, "NumericUpDown1").Value = 3
        Assert.Equal("/4", Ctl(f, "Label1").Text)
        ' Entry 3 of list 1 is stage 4, act 3.
        Assert.Equal(4, Ctl(f, "ComboBox2").SelectedIndex)
        Assert.Equal(3D, Ctl(f, "NumericUpDown2").Value)
    End Sub

    <Fact>
    Public Sub J6_TrialListWritesStageAndAct()
        StartHost("US")
        Dim f As Form = Open("&Trial level list editor")
        Ctl(f, "ComboBox1").SelectedIndex = 1
        Ctl(f, "NumericUpDown1").Value = 2
        Ctl(f, "ComboBox2").SelectedIndex = 10
        Ctl(f, "NumericUpDown2").Value = 6
        ' Entry 2 of list 1 at &H2104 becomes stage 10, act 6, while entries 1 (2,1) and 3 (4,3)
        ' beside it stay as they were.
        Assert.Equal({2, 1, 10, 6, 4, 3}, h.file.Skip(&H2102).Take(6).Select(Function(x) CInt(x)))
    End Sub

    <Fact>
    Public Sub J7_TrialListClosesAndReopensAfresh()
        StartHost("US")
        Dim f As Form = Open("&Trial level list editor")
        Ctl(f, "ComboBox1").SelectedIndex = 1
        f.Close()
        Assert.False(f.Visible)
        Assert.False(Item("&Trial level list editor").Checked)
        ' This is the low byte of list 0's count in the US file, so the count becomes 8 and the
        ' label "/7". Reopening must also reset the list choice to 0.
        h.file(&H3EF5F0) = 8
        Assert.Same(f, Open("&Trial level list editor"))
        Assert.Equal(0, Ctl(f, "ComboBox1").SelectedIndex)
        Assert.Equal("/7", Ctl(f, "Label1").Text)
    End Sub

End Class
