''' <summary>
''' Ties one boolean switch to two DWord values under HKEY_LOCAL_MACHINE. The getter reads both
''' through RegistryHelper.ReadFlag and reports True only when both are set. The setter uses
''' RegistryHelper.SetValue to write 1 to both or 0 to both, so the pair always lands in the state
''' the getter treats as on or off.
''' </summary>
Public Class LocalMachineFlagTweak2
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 2), 2272)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 17), 2273)
        End Get
    End Property

    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Dim first As Boolean = RegistryHelper.ReadFlag(Microsoft.Win32.Registry.LocalMachine, Module1.DecryptString("", 16), Module1.DecryptString("", 16), 0, True)
            Dim second As Boolean = RegistryHelper.ReadFlag(Microsoft.Win32.Registry.LocalMachine, Module1.DecryptString("", 16), Module1.DecryptString("", 16), 0, True)
            ' AndAlso combines the two reads, so first True and second False gives False, as does
            ' any mix other than both True.
            If first AndAlso second Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.DecryptString("", 3), Module1.DecryptString("", 3), 1, Microsoft.Win32.RegistryValueKind.DWord)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.DecryptString("", 3), Module1.DecryptString("", 3), 1, Microsoft.Win32.RegistryValueKind.DWord)
            Else
                ' Off writes DWord 0 to the same two places that the on branch writes 1 to.
                RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.DecryptString("", 3), Module1.DecryptString("", 3), 0, Microsoft.Win32.RegistryValueKind.DWord)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.DecryptString("", 3), Module1.DecryptString("", 3), 0, Microsoft.Win32.RegistryValueKind.DWord)
            End If
        End Set
    End Property

End Class
