' Toggles a per-user entry under the Shell Extensions\Blocked key, writing 1 for on and 0 for off
' as a DWORD. Reading goes through RegistryHelper.ReadFlag with the same key and entry name, so
' the state round-trips through that one value.
Imports Microsoft.Win32


Public Class CurrentUserFlagTweakC
    Implements Interfaces.IBooleanTweaker

    ''' <summary>
    ''' This class ID string serves as the value name inside the key, not as a subkey.
    ''' </summary>
    Private Const ON_CONTEXT_MENU_SHOW As String = "{EE059246-9AD2-4275-996D-C33FE7E4114F}"

    Private Const APPROVED_KEY As String = _
     "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Extensions\Approved"

    Private Const BLOCKED_KEY As String = _
     "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Extensions\Blocked"

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("ON_CONTEXT_MENU_SHOW", 2352, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, BLOCKED_KEY, ON_CONTEXT_MENU_SHOW, 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Off writes 0 rather than removing the entry, so the entry stays present under
                ' Blocked in both states.
                RegistryHelper.SetValue(Registry.CurrentUser, BLOCKED_KEY, ON_CONTEXT_MENU_SHOW, 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, BLOCKED_KEY, ON_CONTEXT_MENU_SHOW, 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property

End Class
