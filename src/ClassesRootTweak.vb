''' <summary>
''' Exposes a boolean switch that only writes: setting it stores default values under two
''' HKEY_CLASSES_ROOT keys through RegistryHelper.SetDefaultValue, with the True or False branch
''' choosing which strings go in, while Localizator.SG.Tr supplies the name and description.
''' </summary>
Public Class ClassesRootTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 3), 2346)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 14), 2347)
        End Get
    End Property


    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' Nothing is read back, so the getter returns False whatever the setter last wrote.
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Each branch makes two SetDefaultValue calls against ClassesRoot, one after the
            ' other.
            If value Then
                RegistryHelper.SetDefaultValue(Microsoft.Win32.Registry.ClassesRoot, Module1.DecryptString("", 2), Module1.DecryptString("", 2))
                RegistryHelper.SetDefaultValue(Microsoft.Win32.Registry.ClassesRoot, Module1.DecryptString("", 2), Module1.DecryptString("", 2))
            Else
                RegistryHelper.SetDefaultValue(Microsoft.Win32.Registry.ClassesRoot, Module1.DecryptString("", 2), Module1.DecryptString("", 2))
                RegistryHelper.SetDefaultValue(Microsoft.Win32.Registry.ClassesRoot, Module1.DecryptString("", 2), Module1.DecryptString("", 2))
            End If
        End Set
    End Property

End Class
