' Exposes an on/off setting for the Beep value under Control Panel\Sound in the current-user hive,
' stored as the text "Yes" or "No".
Imports Microsoft.Win32

Public Class CurrentUserOptionToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("Play sounds when showing error messages", 2353)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' The comparison is ordinal and ignores case, so "yes" or "YES" also read as on. A
            ' missing value defaults to "No", and any other text reads as off.
            Return String.Equals(Convert.ToString(RegistryHelper.GetValue(Registry.CurrentUser, "Control Panel\Sound", "Beep", "No")), "Yes", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' This is written as a string, not a number, because the getter only recognises
                ' the text "Yes".
                RegistryHelper.SetValue(Registry.CurrentUser, "Control Panel\Sound", "Beep", "Yes", RegistryValueKind.String)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, "Control Panel\Sound", "Beep", "No", RegistryValueKind.String)
            End If
        End Set
    End Property
End Class
