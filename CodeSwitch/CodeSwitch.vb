''' <summary>
''' Lets the user switch listed code blocks in the host's loaded file between &amp;H90 filler and
''' the bytes of an unchanged reference file, with one checkbox per block. Initialize must run
''' first, because it stores the host that every other handler uses to reach the file. Each time the
''' form becomes visible, it rereads the reference file and the resource list of blocks and rebuilds
''' the checkboxes. A checkbox's table row doubles as its index into codes. Clicking a checkbox
''' rewrites that block's byte range, and closing the form only hides it.
''' </summary>
Public Class CodeSwitch : Implements PluginSystem.IPlugin

    Private Structure Code
        Public address As UInteger
        Public length As Byte
        Public description As String

        ''' <summary>
        ''' Parses "address|length|description". Address and length rely on implicit
        ''' string-to-number conversion, so a line with fewer than three fields or with non-numeric
        ''' parts throws here.
        ''' </summary>
        Public Sub New(ByVal str As String)
            Me.address = str.Split("|"c)(0)
            Me.length = str.Split("|"c)(1)
            Me.description = str.Split("|"c)(2)
        End Sub

    End Structure

    Dim cleanfile As Byte()
    Dim codes As New ObjectModel.Collection(Of Code)
    Dim ObjHost As PluginSystem.IHost

    Private Sub CodeSwitch_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ObjHost.UncheckMenuItem(Me)
        ' Cancelling the close keeps the instance alive so the menu item can show it again, and
        ' the menu check is cleared to match the hidden state.
        e.Cancel = True
        Me.Hide()
    End Sub

    Public Sub Initialize(ByVal host As PluginSystem.IHost) Implements PluginSystem.IPlugin.Initialize
        Me.ObjHost = host
        ObjHost.AddMenuItem("Co&de Switch", Me)
    End Sub

    Private Sub CodeSwitch_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            If String.IsNullOrEmpty(ObjHost.CleanFile) Then
                MsgBox("To use this feature, you must select an unchanged sonic.exe to use for restoring code." & vbCrLf & _
                       "This file must be the same version as the file you are editing.")
                Me.Hide()
                Exit Sub
            End If

            Me.SuspendLayout()
            TableLayoutPanel1.SuspendLayout()
            ' Disposing the first control also removes it from the collection, so the loop ends
            ' once the panel is empty.
            Do While TableLayoutPanel1.Controls.Count > 0
                TableLayoutPanel1.Controls(0).Dispose()
            Loop
            TableLayoutPanel1.Controls.Clear()
            codes = New ObjectModel.Collection(Of Code)

            ' This is indexed with the same adjusted offsets as ObjHost.file, so both files must
            ' have the same layout.
            cleanfile = My.Computer.FileSystem.ReadAllBytes(ObjHost.CleanFile)

            ' Splitting on carriage returns leaves each line feed at the start of the next entry,
            ' and Trim removes it. A blank line would throw in Code.New.
            For Each s As String In My.Resources.CodeAddresses.Split(CChar(vbCr))
                codes.Add(New Code(s.Trim))
            Next

            Dim i As Integer
            Dim newcheckbox As CheckBox

            For i = 0 To codes.Count - 1
                newcheckbox = New CheckBox()

                newcheckbox.Text = codes(i).description
                ' A block counts as switched off when its first byte is already &H90.
                newcheckbox.Checked = (ObjHost.file(ObjHost.AdjustEU(codes(i).address, &H50)) = &H90)
                newcheckbox.AutoEllipsis = True
                newcheckbox.Dock = DockStyle.Fill

                ' Row i matches codes(i), and CheckBox_Clicked depends on this through GetRow.
                TableLayoutPanel1.Controls.Add(newcheckbox, 0, i)

                AddHandler newcheckbox.Click, AddressOf CheckBox_Clicked

            Next

            TableLayoutPanel1.ResumeLayout()
            Me.ResumeLayout()
        End If
    End Sub

    Private Sub CheckBox_Clicked(ByVal sender As CheckBox, ByVal e As System.EventArgs)
        ' Click is raised after Checked has toggled, so this tests the new state. Unchecking
        ' restores the reference bytes.
        If Not sender.Checked Then
            Dim i As Integer
            ' The range is inclusive from the adjusted first byte to the adjusted last byte. For
            ' example, address &H1000 with length 3 covers &H1000 to &H1002 before adjustment.
            For i = ObjHost.AdjustEU(codes(TableLayoutPanel1.GetRow(sender)).address, &H50) To ObjHost.AdjustEU(codes(TableLayoutPanel1.GetRow(sender)).address + codes(TableLayoutPanel1.GetRow(sender)).length - 1, &H50)
                ObjHost.file(i) = cleanfile(i)
            Next
        Else
            Dim i As Integer
            For i = ObjHost.AdjustEU(codes(TableLayoutPanel1.GetRow(sender)).address, &H50) To ObjHost.AdjustEU(codes(TableLayoutPanel1.GetRow(sender)).address + codes(TableLayoutPanel1.GetRow(sender)).length - 1, &H50)
                ObjHost.file(i) = &H90
            Next
        End If
    End Sub
End Class
