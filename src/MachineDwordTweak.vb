Imports Microsoft.Win32

''' <summary>
''' Check box for one DWORD under HKLM: nonzero reads on, and a missing key or value reads off
''' through ReadFlag's default 0.
''' </summary>
Public Class MachineDwordTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2274)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("", 2275)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.LocalMachine, "", "", 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.LocalMachine, "", "", 1, RegistryValueKind.DWord)
                Return
            End If
            ' Off writes 0 instead of deleting the value; both branches go through CreateSubKey,
            ' which throws where HKLM is not writable for this process.
            RegistryHelper.SetValue(Registry.LocalMachine, "", "", 0, RegistryValueKind.DWord)
        End Set
    End Property

End Class
