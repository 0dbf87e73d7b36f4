Imports Microsoft.Win32

Public Module MachineStrings

    ''' <summary>
    ''' Both texts are written as REG_SZ under HKLM, the primary first; SetValue turns a Nothing
    ''' argument into empty text through Convert.ToString.
    ''' </summary>
    Public Sub SetMachineStrings(ByVal primary As String, ByVal secondary As String)
        RegistryHelper.SetValue(Registry.LocalMachine, "", "", primary, RegistryValueKind.String)
        RegistryHelper.SetValue(Registry.LocalMachine, "", "", secondary, RegistryValueKind.String)
    End Sub

    Public Function ReadMachinePrimary() As String
        ' A number stored there comes back as its decimal text.
        Return Convert.ToString(RegistryHelper.GetValue(Registry.LocalMachine, "", "", ""))
    End Function

    Public Function ReadMachineSecondary() As String
        Return Convert.ToString(RegistryHelper.GetValue(Registry.LocalMachine, "", "", ""))
    End Function

End Module
