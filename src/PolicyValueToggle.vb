' Toggles one boolean registry value for the current user, routing the getter and setter through
' RegistryTweakBase.Flags after pinning the shared Hive.
Imports Microsoft.Win32

Public Class PolicyValueToggle
    Inherits RegistryTweakBase
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(a(251), 2267)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            ' No description text is supplied; consumers must cope with Nothing here.
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            RegistryTweakBase.Hive = Registry.CurrentUser
            Return RegistryTweakBase.Flags.Read(a(46), a(69))
        End Get
        Set(ByVal value As Boolean)
            ' Set the shared Hive before writing, so the value lands under the current user
            ' regardless of earlier tweaks.
            RegistryTweakBase.Hive = Registry.CurrentUser
            RegistryTweakBase.Flags.Write(a(46), a(69), value)
        End Set
    End Property

End Class
