Imports Microsoft.Win32

''' <summary>
''' State is read from the HKCU DWORD alone; the HKLM value is only written or deleted, so a change
''' made to it elsewhere does not show here.
''' </summary>
Public Class UserAndMachineDwordToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 1803)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, "", "", 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 1, RegistryValueKind.DWord)
                ' DeleteValue does nothing when the HKLM key or value is missing, so turning on
                ' again does not throw.
                RegistryHelper.DeleteValue(Registry.LocalMachine, "", "")
                Return
            End If
            RegistryHelper.SetValue(Registry.CurrentUser, "", "", 0, RegistryValueKind.DWord)
            ' Stored as REG_EXPAND_SZ; SetValue converts the value to text first.
            RegistryHelper.SetValue(Registry.LocalMachine, "", "", "", RegistryValueKind.ExpandString)
        End Set
    End Property

End Class
