' Exposes a single on/off setting stored under HKEY_LOCAL_MACHINE as a boolean tweak, reading and
' writing it through the Flags helper inherited from RegistryTweakBase.
Imports Interfaces
Imports Localizator
Imports Microsoft.Win32

Public Class LocalMachineFlagTweak4 : Inherits RegistryTweakBase : Implements IBooleanTweaker

#Region "Localizable"
    Private ReadOnly Property IBooleanTweaker_Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return SG.Tr("", 2412)
        End Get
    End Property

    Private ReadOnly Property IBooleanTweaker_Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return SG.Tr("", 2413)
        End Get
    End Property
#End Region

    Private Property IBooleanTweaker_Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' Hive is assigned in both accessors just before Flags is used, so neither accessor
            ' depends on an earlier call having set it.
            Hive = Registry.LocalMachine
            Return Flags.Read("", "")
        End Get
        Set(value As Boolean)
            Hive = Registry.LocalMachine
            Flags.Write("", "", value)
        End Set
    End Property

End Class
