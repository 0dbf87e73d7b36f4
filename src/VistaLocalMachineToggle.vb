' Exposes an on/off setting for the AutoRun DWORD of the cdrom service key in the local-machine
' hive. Only a stored 4 reads as on, and writing stores 4 for on and 2 for off.
Imports Microsoft.Win32

<Interfaces.VistaOnly()>
Public Class VistaLocalMachineToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("Optical drive autoplay", 2338)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("Allows autorun commands to start automatically", 2339)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' A missing value falls back to 0 and lands in Case Else, as does any number other
            ' than 2 or 4, so the setting then reads as off. Case 2 returns the same result as
            ' Case Else.
            Select Case Convert.ToInt32(RegistryHelper.GetValue(Registry.LocalMachine, "System\CurrentControlSet\Services\cdrom", "AutoRun", 0))
                Case 2
                    Return False
                Case 4
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Written explicitly as a DWORD so that the getter's integer conversion sees a
                ' number.
                RegistryHelper.SetValue(Registry.LocalMachine, "System\CurrentControlSet\Services\cdrom", "AutoRun", 4, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.LocalMachine, "System\CurrentControlSet\Services\cdrom", "AutoRun", 2, RegistryValueKind.DWord)
            End If
        End Set

    End Property

End Class
