Imports Microsoft.Win32

''' <summary>
''' On makes two DWORD writes under HKCU, 1 and then 2; off deletes the values instead of writing
''' zeros.
''' </summary>
Public Class UserDwordTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2276)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("", 2277)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' After off the value is gone, so ReadFlag falls back to 0 and returns off; a stored 1
            ' or 2 both read as on.
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, "", "", 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 1, RegistryValueKind.DWord)
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 2, RegistryValueKind.DWord)
                Return
            End If
            ' DeleteValue skips a missing key or value, so turning off twice does not throw.
            RegistryHelper.DeleteValue(Registry.CurrentUser, "", "")
            RegistryHelper.DeleteValue(Registry.CurrentUser, "", "")
        End Set
    End Property

End Class
