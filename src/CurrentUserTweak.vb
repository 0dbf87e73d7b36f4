' Maps a boolean switch onto one flag in the current user's hive through the inherited
' RegistryTweakBase accessors. Both the getter and the setter assign Hive before touching Flags,
' so that assignment must come before every Read or Write.
Imports Microsoft.Win32

Public Class CurrentUserTweak
    Inherits RegistryTweakBase
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 3), 2411)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            RegistryTweakBase.Hive = Registry.CurrentUser
            Return RegistryTweakBase.Flags.Read(Module1.DecryptString("", 16), Module1.DecryptString("", 16), Module1.DecryptString("", 16))
        End Get
        Set(ByVal value As Boolean)
            RegistryTweakBase.Hive = Registry.CurrentUser
            ' The boolean goes straight to Flags.Write, so this class passes True or False to the
            ' registry unchanged.
            RegistryTweakBase.Flags.Write(Module1.DecryptString("", 1), Module1.DecryptString("", 1), Module1.DecryptString("", 1), value)
        End Set
    End Property
End Class
