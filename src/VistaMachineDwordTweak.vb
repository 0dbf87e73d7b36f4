' Exposes an on/off tweak marked VistaOnly, stored as a DWORD under the local-machine hive; it
' reads through RegistryHelper.ReadFlag and writes 1 for on, 0 for off.
Imports Microsoft.Win32
Imports Interfaces

<VistaOnly>
Public Class VistaMachineDwordTweak
    Implements IBooleanTweaker

#Region "IBooleanTweaks interface implementation"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2367, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            ' ReadFlag gets the same 0 and True arguments as MachineDwordTweak2.
            Return RegistryHelper.ReadFlag(Registry.LocalMachine, "", "", 0, True)
        End Get
        Set(ByVal newValue As Boolean)
            ' Both branches write an explicit DWORD, so off stores 0 rather than deleting the
            ' value.
            If newValue Then
                RegistryHelper.SetValue(Registry.LocalMachine, "", "", 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.LocalMachine, "", "", 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property

#End Region
End Class
