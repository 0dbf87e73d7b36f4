''' <summary>
''' Exposes an on/off setting in HKEY_LOCAL_MACHINE as an IBooleanTweaker whose stored DWORD is the
''' inverse of Value: True is stored as 0 and False as 1. Description is Nothing.
''' </summary>
Public Class InvertedLocalMachineTweaker
    Implements Interfaces.IBooleanTweaker

#Region "Interface Impl"
    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Dim stringKey As Integer = 13
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2364)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Dim stringKey As Integer = 3
            ' The read goes through RegistryHelper.ReadFlag with 0 and False as its last two
            ' arguments. Because the setter writes 0 for True, these arguments and the setter's
            ' encoding have to be changed together.
            Return RegistryHelper.ReadFlag(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), 0, False)
        End Get
        Set(ByVal Val As Boolean)
            Dim stringKey As Integer = 3
            If Val Then
                RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), 0, Microsoft.Win32.RegistryValueKind.DWord)
                Return
            End If
            RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), 1, Microsoft.Win32.RegistryValueKind.DWord)
        End Set
    End Property
#End Region

End Class
