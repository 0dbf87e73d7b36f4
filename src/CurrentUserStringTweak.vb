' Exposes an on/off tweak kept as a string value under the current-user hive: on means the value
' holds the expected text, off means the value is removed.
Imports Microsoft.Win32
Imports Interfaces

Public Class CurrentUserStringTweak
    Implements IBooleanTweaker

#Region "IBooleanTweaks interface implementation"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2321, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get

            Return Localizator.SG.Tr("", 2322, New Object() {})
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            ' TryCast yields Nothing for a missing or non-string value, and Nothing never equals
            ' the compared literal, so those cases read as off.
            Dim current As String = TryCast(RegistryHelper.GetValue(Registry.CurrentUser, "", "", Nothing), String)
            Return String.Equals(current, "")
        End Get
        Set(ByVal newValue As Boolean)
            If newValue Then
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", "", RegistryValueKind.String)
            Else
                ' Turning off deletes the value, so the getter's absent case is the off state.
                RegistryHelper.DeleteValue(Registry.CurrentUser, "", "")
            End If
        End Set
    End Property
#End Region
End Class
