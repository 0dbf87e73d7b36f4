' Spreads one boolean switch across two DWord flags, one in HKEY_CURRENT_USER and one in
' HKEY_LOCAL_MACHINE. It reads as on only when both flags read as set. Setting it writes 1 or 0 to
' both, current user first.
Imports Microsoft.Win32

Public Class UserAndMachineTweak
    Implements Interfaces.IBooleanTweaker
    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 10), 2283)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property


    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' The machine flag is read only when the user flag is set, so a user flag reading
            ' False returns False without touching HKEY_LOCAL_MACHINE.
            If RegistryHelper.ReadFlag(Registry.CurrentUser, Module1.DecryptString("", 15), Module1.DecryptString("", 15), 0, True) Then
                Return RegistryHelper.ReadFlag(Registry.LocalMachine, Module1.DecryptString("", 15), Module1.DecryptString("", 15), 0, True)
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' The user hive is written before the machine hive, the same order in which the
                ' getter reads them.
                RegistryHelper.SetValue(Registry.CurrentUser, Module1.DecryptString("", 2), Module1.DecryptString("", 2), 1, RegistryValueKind.DWord)
                RegistryHelper.SetValue(Registry.LocalMachine, Module1.DecryptString("", 2), Module1.DecryptString("", 2), 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, Module1.DecryptString("", 2), Module1.DecryptString("", 2), 0, RegistryValueKind.DWord)
                RegistryHelper.SetValue(Registry.LocalMachine, Module1.DecryptString("", 2), Module1.DecryptString("", 2), 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property

End Class
