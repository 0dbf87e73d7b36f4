Imports Microsoft.Win32

''' <summary>
''' Check box that is on only when the same flag is nonzero in both HKCU and HKLM, and that sets
''' both hives together.
''' </summary>
Public Class CombinedRegistryToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(a(206), 2280)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Dim userEnabled As Boolean = RegistryHelper.ReadFlag(Registry.CurrentUser, "", "", 0, True)
            ' Missing keys or values fall back to 0 and read as off, so a machine with neither
            ' value shows this unchecked.
            Dim machineEnabled As Boolean = RegistryHelper.ReadFlag(Registry.LocalMachine, "", "", 0, True)
            ' Either hive alone is not enough: HKCU 1 with HKLM 0, or with no HKLM value, returns
            ' False.
            If userEnabled AndAlso machineEnabled Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' HKCU is written first, so if the HKLM write throws, HKCU has already changed and
                ' the getter reads the pair as off.
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 1, RegistryValueKind.DWord)
                RegistryHelper.SetValue(Registry.LocalMachine, "", "", 1, RegistryValueKind.DWord)
                Return
            End If
            RegistryHelper.SetValue(Registry.CurrentUser, "", "", 0, RegistryValueKind.DWord)
            RegistryHelper.SetValue(Registry.LocalMachine, "", "", 0, RegistryValueKind.DWord)
        End Set
    End Property

End Class
