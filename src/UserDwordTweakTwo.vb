' Boolean tweak for the current user's NoTaskGrouping value under REG_ExplorerAdvancedPath,
' reading it with RegistryHelper.ReadFlag and writing it as a DWORD.
Imports Microsoft.Win32
Imports Interfaces
Imports PluginTools
Imports INT.Registry
Imports Localizator

Public Class UserDwordTweakTwo : Implements IBooleanTweaker

#Region "Localizable"
    Private ReadOnly Property IBooleanTweaker_Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            ' The display name comes from SG.Tr, called with a key string and a number.
            Return SG.Tr("CUS_NoSticksOnTaskBar", 2354)
        End Get
    End Property

    Private ReadOnly Property IBooleanTweaker_Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property
#End Region

    Private Property IBooleanTweaker_Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, REG_ExplorerAdvancedPath, "NoTaskGrouping", 0, True)
        End Get
        Set(value As Boolean)
            ' True maps to DWORD 1 and False to DWORD 0; whatever the value held before is
            ' overwritten with one of these two numbers.
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, REG_ExplorerAdvancedPath, "NoTaskGrouping", 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, REG_ExplorerAdvancedPath, "NoTaskGrouping", 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property
End Class
