''' <summary>
''' Exposes an on/off setting in HKEY_LOCAL_MACHINE as an IBooleanTweaker. Set stores DWORD 1 for
''' True and 3 for False, while Get compares the stored value's text form with a string from
''' Module1.a. Name and Description both come from Localizator.SG.Tr.
''' </summary>
Public Class LocalMachineFlagTweaker
    Implements Interfaces.IBooleanTweaker

#Region "Interface Impl"
    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Dim stringKey As Integer = 6
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2281)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Dim stringKey As Integer = 11
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2282)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Dim stringKey As Integer = 4
            ' Convert.ToString gives a DWORD's decimal text, so 1 becomes "1" and 3 becomes "3",
            ' and it gives an empty string for Nothing. Any result that differs from the Module1.a
            ' text reads as False.
            Return Convert.ToString(RegistryHelper.GetValue(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), Nothing)) = Module1.a("", stringKey)
        End Get
        Set(ByVal Val As Boolean)
            Dim stringKey As Integer = 4
            If Val Then
                RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), 1, Microsoft.Win32.RegistryValueKind.DWord)
                Return
            End If
            RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), 3, Microsoft.Win32.RegistryValueKind.DWord)
        End Set
    End Property
#End Region

End Class
