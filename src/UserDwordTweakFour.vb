' Boolean tweak for the current user's TaskbarAnimations value under REG_ExplorerAdvancedPath: the
' getter reads it through RegistryHelper.ReadFlag and the setter writes it back as a DWORD.
Imports Interfaces
Imports PluginTools
Imports INT.Registry
Imports Localizator
Imports Microsoft.Win32

Public Class UserDwordTweakFour : Implements IBooleanTweaker

#Region "Localizable"
    Private ReadOnly Property IBooleanTweaker_Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return SG.Tr("CUS_AnimationsTaskbar", 2362)
        End Get
    End Property

    Private ReadOnly Property IBooleanTweaker_Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            ' No description is supplied, so callers receive Nothing and must cope with missing
            ' text.
            Return Nothing
        End Get
    End Property
#End Region

    Private Property IBooleanTweaker_Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, REG_ExplorerAdvancedPath, "TaskbarAnimations", 0, True)
        End Get
        Set(value As Boolean)
            ' True is stored as DWORD 1 and False as DWORD 0, always with RegistryValueKind.DWord
            ' so the value keeps its numeric type.
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, REG_ExplorerAdvancedPath, "TaskbarAnimations", 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, REG_ExplorerAdvancedPath, "TaskbarAnimations", 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property
End Class
