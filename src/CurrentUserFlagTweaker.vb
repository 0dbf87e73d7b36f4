''' <summary>
''' Exposes an on/off setting in the current-user hive as an IBooleanTweaker and leaves its storage
''' to the Flags member of RegistryTweakBase; Description is Nothing.
''' </summary>
Public Class CurrentUserFlagTweaker
    Inherits RegistryTweakBase
    Implements Interfaces.IBooleanTweaker

#Region "Interface Impl"
    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Dim stringKey As Integer = 19
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2055)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Dim stringKey As Integer = 14
            ' Hive is assigned on every access, just before the Flags call, so the read runs with
            ' Hive already pointing at CurrentUser, whatever was assigned to it before.
            RegistryTweakBase.Hive = Microsoft.Win32.Registry.CurrentUser
            Return RegistryTweakBase.Flags.Read(Module1.a("", stringKey), Module1.a("", stringKey))
        End Get
        Set(ByVal Val As Boolean)
            Dim stringKey As Integer = 0
            ' Uses the same order as the getter: Hive is set first, then Flags.Write receives Val.
            RegistryTweakBase.Hive = Microsoft.Win32.Registry.CurrentUser
            RegistryTweakBase.Flags.Write(Module1.a("", stringKey), Module1.a("", stringKey), Val)
        End Set
    End Property
#End Region

End Class
