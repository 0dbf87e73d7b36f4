' Exposes an on/off setting stored as the CrashDumpEnabled DWORD under the CrashControl key of the
' local-machine hive. Reading goes through RegistryHelper.ReadFlag with a default of 0, and
' writing stores 1 for on and 0 for off.
Imports Microsoft.Win32

Public Class CurrentUserFlagToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("BSoD creates memory dump", 2361)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Control\CrashControl", "CrashDumpEnabled", 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Both branches write a DWORD, so the stored kind stays the same whichever way the
                ' setting is changed.
                RegistryHelper.SetValue(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Control\CrashControl", "CrashDumpEnabled", 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Control\CrashControl", "CrashDumpEnabled", 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property
End Class
