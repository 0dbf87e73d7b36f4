' Boolean tweak over the current user's HideFileExt value under REG_ExplorerAdvancedPath, marked
' VistaOnly and routed through the Flags helper inherited from RegistryTweakBase.
Imports Microsoft.Win32
Imports Interfaces
Imports PluginTools
Imports INT.Registry
Imports Localizator

<VistaOnly> _
Public Class VistaUserFlagTweak : Inherits RegistryTweakBase : Implements IBooleanTweaker

#Region "Localizable"
    Private ReadOnly Property IBooleanTweaker_Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return SG.Tr("ExplorerExtensions", 2385)
        End Get
    End Property

    Private ReadOnly Property IBooleanTweaker_Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            ' No description text; this property returns Nothing.
            Return Nothing
        End Get
    End Property
#End Region

    Private Property IBooleanTweaker_Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' Both accessors point the inherited Hive at HKEY_CURRENT_USER right before using
            ' Flags, so neither relies on earlier state.
            Hive = Registry.CurrentUser
            Return Flags.Read(REG_ExplorerAdvancedPath, "HideFileExt")
        End Get
        Set(value As Boolean)
            Hive = Registry.CurrentUser
            Flags.Write(REG_ExplorerAdvancedPath, "HideFileExt", value)
        End Set
    End Property

End Class
