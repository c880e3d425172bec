' Edits a list of two-byte entries inside the host's file buffer. Choosing a list in ComboBox1
' reads its entry count and start offset from a table of eight-byte records. NumericUpDown1 then
' picks an entry, and the two value controls read and write its bytes straight into ObjHost.file.
Imports PluginSystem

Public Class Form1
    Implements IPlugin

    Dim ObjHost As IHost
    Dim listaddress As UInteger

    Public Sub Initialize(ByVal host As IHost) Implements IPlugin.Initialize
        ObjHost = host

        ObjHost.AddMenuItem("&Trial level list editor", Me)

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ObjHost.UncheckMenuItem(Me)
        ' Cancelling the close and hiding keeps this instance alive for reuse from the host menu.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub Form1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ComboBox1.SelectedIndex = 0
            LoadData()
        End If
    End Sub

    Private Sub LoadData() Handles ComboBox1.SelectedIndexChanged
        ' Each list's record is eight bytes, so index 2 reads at offset +16; the count becomes a
        ' zero-based maximum.
        NumericUpDown1.Maximum = BitConverter.ToUInt32(ObjHost.file, ObjHost.AdjustEU(&H3EF5F0UI, -16) + ComboBox1.SelectedIndex * 8) - 1

        Label1.Text = "/" + CStr(NumericUpDown1.Maximum)

        listaddress = BitConverter.ToUInt32(ObjHost.file, ObjHost.AdjustEU(&H3EF5ECUI, -16) + ComboBox1.SelectedIndex * 8) - &H400000

        NumericUpDown1.Value = 0

        LoadEntry()
    End Sub

    Private Sub LoadEntry() Handles NumericUpDown1.ValueChanged

        ' Entry n occupies bytes 2n and 2n+1 from listaddress; setting these controls fires their
        ' handlers, which write the same values back.
        ComboBox2.SelectedIndex = ObjHost.file(listaddress + NumericUpDown1.Value * 2)

        NumericUpDown2.Value = ObjHost.file(listaddress + 1 + NumericUpDown1.Value * 2)
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ObjHost.file(listaddress + NumericUpDown1.Value * 2) = ComboBox2.SelectedIndex
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        ObjHost.file(listaddress + 1 + NumericUpDown1.Value * 2) = NumericUpDown2.Value
    End Sub
End Class
