''' <summary>
''' Exposes an on/off setting in the local-machine hive as an IBooleanTweaker and leaves its storage
''' to RegistryTweakBase.Flags. Each Flags call receives three Module1.a strings, where
''' CurrentUserFlagTweaker passes two.
''' </summary>
Public Class LocalMachineStringTweaker
    Inherits RegistryTweakBase
    Implements Interfaces.IBooleanTweaker

#Region "Interface Impl"
    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Dim stringKey As Integer = 16
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2405)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Dim stringKey As Integer = 9
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2406)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Dim stringKey As Integer = 3
            ' Hive is assigned before each Flags call, so the call runs with Hive pointing at
            ' LocalMachine whatever was assigned to it before, for instance by
            ' CurrentUserFlagTweaker.
            RegistryTweakBase.Hive = Microsoft.Win32.Registry.LocalMachine
            Return RegistryTweakBase.Flags.Read(Module1.a("", stringKey), Module1.a("", stringKey), Module1.a("", stringKey))
        End Get
        Set(ByVal Val As Boolean)
            Dim stringKey As Integer = 4
            RegistryTweakBase.Hive = Microsoft.Win32.Registry.LocalMachine
            RegistryTweakBase.Flags.Write(Module1.a("", stringKey), Module1.a("", stringKey), Module1.a("", stringKey), Val)
        End Set
    End Property
#End Region

End Class
