' Stand-in for the editor program that loads these plug-ins: a plain window that does the host's
' part and no more. Start: PluginHost.exe <file> <unchanged copy or ""> <US|EU> <plug-in DLL>...

Namespace PluginSystem

    Public Class Host
        Inherits Form
        Implements IHost

        Private ReadOnly path As String
        Private ReadOnly clean As String
        Private ReadOnly eu As Boolean
        Private ReadOnly items As New Dictionary(Of IPlugin, ToolStripMenuItem)

        Public Property file As Byte() Implements IHost.file

        Public Shared Sub Main(ByVal args As String())
            Application.Run(New Host(args))
        End Sub

        Public Sub New(ByVal args As String())
            path = args(0)
            clean = args(1)
            eu = args(2).ToUpperInvariant() = "EU"
            file = IO.File.ReadAllBytes(path)
            Text = "Plug-in host - " & path
            Width = 500
            Dim fileMenu As New ToolStripMenuItem("&File")
            fileMenu.DropDownItems.Add("&Save", Nothing, Sub() IO.File.WriteAllBytes(path, file))
            MainMenuStrip = New MenuStrip()
            MainMenuStrip.Items.Add(fileMenu)
            Controls.Add(MainMenuStrip)
            For i As Integer = 3 To args.Length - 1
                For Each t As Type In Reflection.Assembly.LoadFrom(args(i)).GetExportedTypes()
                    If GetType(IPlugin).IsAssignableFrom(t) AndAlso Not t.IsAbstract Then
                        CType(Activator.CreateInstance(t), IPlugin).Initialize(Me)
                    End If
                Next
            Next
        End Sub

        Public ReadOnly Property CleanFile As String Implements IHost.CleanFile
            Get
                Return clean
            End Get
        End Property

        Public Function AdjustEU(ByVal address As UInteger, ByVal offset As Integer) As UInteger Implements IHost.AdjustEU
            Return If(eu, CUInt(address + offset), address)
        End Function

        Public Sub AddMenuItem(ByVal text As String, ByVal plugin As IPlugin) Implements IHost.AddMenuItem
            Dim item As New ToolStripMenuItem(text) With {.CheckOnClick = True}
            AddHandler item.Click, Sub() CType(plugin, Form).Visible = item.Checked
            items(plugin) = item
            MainMenuStrip.Items.Add(item)
        End Sub

        Public Sub UncheckMenuItem(ByVal plugin As IPlugin) Implements IHost.UncheckMenuItem
            items(plugin).Checked = False
        End Sub
    End Class

End Namespace
