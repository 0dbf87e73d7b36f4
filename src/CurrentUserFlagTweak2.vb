' Switches the SmoothScroll value under the current user's Control Panel\Desktop key on or off
' through IBooleanTweaker, storing 1 or 0 as a DWORD. It has no description, and the getter for
' Description returns Nothing.
Imports Microsoft.Win32


Public Class CurrentUserFlagTweak2
    Implements Interfaces.IBooleanTweaker

    Private Const DESKTOP_KEY As String = "Control Panel\Desktop"
    Private Const SMOOTH_SCROLL = "SmoothScroll"

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("SMOOTH_SCROLL", 2373, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Because these members are Private, callers can reach them only through an IBooleanTweaker
    ''' reference, and the same holds for every class here.
    ''' </summary>
    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, DESKTOP_KEY, SMOOTH_SCROLL, 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, DESKTOP_KEY, SMOOTH_SCROLL, 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, DESKTOP_KEY, SMOOTH_SCROLL, 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property

End Class
