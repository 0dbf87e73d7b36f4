' Exposes an on/off setting backed by the DisableThumbnailCache flag, read and written through the
' shared Flags helper of RegistryTweakBase against the current-user hive. The boolean passes
' through unchanged in both directions, with no inversion.
Imports Microsoft.Win32

Public Class CurrentUserBoolToggle
    Inherits RegistryTweakBase
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("Thumbnails cache", 2265)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' Hive is shared state of RegistryTweakBase that other tweaks point at other hives, so
            ' it is set before every access rather than once.
            RegistryTweakBase.Hive = Registry.CurrentUser
            Return RegistryTweakBase.Flags.Read("DisableThumbnailCache", "")
        End Get
        Set(ByVal turnOn As Boolean)
            RegistryTweakBase.Hive = Registry.CurrentUser
            RegistryTweakBase.Flags.Write("DisableThumbnailCache", "", turnOn)
        End Set
    End Property
End Class
