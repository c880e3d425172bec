Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>Reads the resources of My/Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CodeSwitch.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>One line per code block: address|length|description.</summary>
        Friend ReadOnly Property CodeAddresses() As String
            Get
                Return ResourceManager.GetString("CodeAddresses")
            End Get
        End Property
    End Module
End Namespace
