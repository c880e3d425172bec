' Stand-in for the plug-in interfaces of the editor program that loads these plug-ins; only the
' members that the plug-ins call.
Namespace PluginSystem

    Public Interface IPlugin
        Sub Initialize(ByVal host As IHost)
    End Interface

    Public Interface IHost
        ''' <summary>The opened file's bytes; plug-ins write into it and the host saves it.</summary>
        Property file As Byte()
        ''' <summary>Path of an unchanged copy of the opened file; may be empty.</summary>
        ReadOnly Property CleanFile As String
        ''' <summary>address + offset when the opened file is the EU version, else address.</summary>
        Function AdjustEU(ByVal address As UInteger, ByVal offset As Integer) As UInteger
        Sub AddMenuItem(ByVal text As String, ByVal plugin As IPlugin)
        Sub UncheckMenuItem(ByVal plugin As IPlugin)
    End Interface

End Namespace
