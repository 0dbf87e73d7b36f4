' Exposes an on/off switch for the AllowAutoComplete DWORD under the local-machine Regedit applet
' key, with a localized name and description; it reads through RegistryHelper.ReadFlag and writes
' 1 for on, 0 for off.
Imports Microsoft.Win32
Imports Interfaces

Public Class MachineDwordTweak2
    Implements IBooleanTweaker

#Region "IBooleanTweaks interface implementation"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2297, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("", 2298, New Object() {})
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            ' The getter and setter both work under HKEY_LOCAL_MACHINE, so writing needs rights to
            ' that hive.
            Return RegistryHelper.ReadFlag(Registry.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "AllowAutoComplete", 0, True)
        End Get
        Set(ByVal newValue As Boolean)
            If newValue Then

                ' The key path and value name are spelled out again in the getter and in both
                ' branches, so a change to one must be made in all three.
                RegistryHelper.SetValue _
                    (Registry.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "AllowAutoComplete", 1, RegistryValueKind.DWord)

            Else

                RegistryHelper.SetValue _
                    (Registry.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "AllowAutoComplete", 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property

#End Region

End Class
