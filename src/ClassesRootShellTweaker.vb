''' <summary>
''' Exposes an on/off setting stored under HKEY_CLASSES_ROOT as an IBooleanTweaker, with Name and
''' Description both taken from Localizator.SG.Tr. Value reads two string values and reports True
''' only when both equal expected strings. Setting True writes eight string values, and setting
''' False deletes keys instead. Every path, value name and expected string comes from Module1.a,
''' called with an empty string and the stringKey number local to that accessor.
''' </summary>
Public Class ClassesRootShellTweaker
    Implements Interfaces.IBooleanTweaker

#Region "Interface Impl"
    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Dim stringKey As Integer = 7
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2313)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Dim stringKey As Integer = 5
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2314)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Dim firstValue, secondValue As String
            Dim stringKey As Integer = 6
            ' If GetValue returns Nothing, Convert.ToString yields an empty string, so the
            ' comparisons below always work on a String and never on Nothing.
            firstValue = Convert.ToString(RegistryHelper.GetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), "", Nothing))
            secondValue = Convert.ToString(RegistryHelper.GetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), "", Nothing))
            ' The second comparison is reached only when the first one matches, so Value is True
            ' only when both reads equal their expected strings, and any mismatch falls through to
            ' False.
            If firstValue = Module1.a("", stringKey) Then
                Return secondValue = Module1.a("", stringKey)
            End If
            Return False
        End Get
        Set(ByVal Val As Boolean)
            Dim stringKey As Integer = 3
            ' Setting True writes eight values in order, each as RegistryValueKind.String, and
            ' then returns before the delete branch. The writes alternate between an empty value
            ' name and a Module1.a value name, and some of them store empty data.
            If Val Then
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), "", Module1.a("", stringKey), Microsoft.Win32.RegistryValueKind.String)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), Module1.a("", stringKey), "", Microsoft.Win32.RegistryValueKind.String)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), "", Module1.a("", stringKey), Microsoft.Win32.RegistryValueKind.String)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), Module1.a("", stringKey), Module1.a("", stringKey), Microsoft.Win32.RegistryValueKind.String)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), "", Module1.a("", stringKey), Microsoft.Win32.RegistryValueKind.String)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), Module1.a("", stringKey), "", Microsoft.Win32.RegistryValueKind.String)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), "", Module1.a("", stringKey), Microsoft.Win32.RegistryValueKind.String)
                RegistryHelper.SetValue(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey), Module1.a("", stringKey), Module1.a("", stringKey), Microsoft.Win32.RegistryValueKind.String)
                Return
            End If
            ' Setting False writes nothing and calls RegistryHelper.DeleteKey twice on
            ' HKEY_CLASSES_ROOT.
            RegistryHelper.DeleteKey(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey))
            RegistryHelper.DeleteKey(Microsoft.Win32.Registry.ClassesRoot, Module1.a("", stringKey))
        End Set
    End Property
#End Region

End Class
