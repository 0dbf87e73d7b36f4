Imports Microsoft.Win32
Imports Interfaces


''' <summary>
''' Exposes an on/off tweak marked VistaOnly, kept under the current-user hive and read and written
''' through the Flags helper of RegistryTweakBase, with a localized name and no description.
''' </summary>
<VistaOnly>
Public Class VistaCurrentUserToggleTweak
    Inherits RegistryTweakBase
    Implements IBooleanTweaker

#Region "IBooleanTweaks interface implementation"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2384, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            RegistryTweakBase.Hive = Registry.CurrentUser
            Return RegistryTweakBase.Flags.Read("", "")
        End Get
        Set(ByVal newValue As Boolean)
            ' The setter reassigns Hive instead of trusting a prior get, because the write must
            ' land in the current-user hive.
            RegistryTweakBase.Hive = Registry.CurrentUser
            RegistryTweakBase.Flags.Write("", "", newValue)
        End Set
    End Property

#End Region

End Class
