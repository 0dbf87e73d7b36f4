' Exposes an on/off setting stored as a four-byte binary value under the current user's Control
' Panel\Desktop key. The getter delegates to RegistryHelper.ReadFlag, while the setter writes
' fixed byte arrays and makes two registry calls in a set order in each branch.
Imports Microsoft.Win32


Public Class CurrentUserBinaryTweak
    Implements Interfaces.IBooleanTweaker

    Private Const MONITOR_OFF_KEY As String = "Control Panel\Desktop"

    Private Const MONITOR_OFF_VALUE = "DragFullWindows"

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("MONITOR_POWER_SAVE", 2309, New Object() {})
        End Get
    End Property


    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("MONITOR_POWER_SAVE_DESCRIPTION", 2310, New Object() {})
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, MONITOR_OFF_KEY, MONITOR_OFF_VALUE, 0, True)
        End Get
        Set(ByVal value As Boolean)
            Dim enable As Byte() = New Byte() {25, 0, 0, 0}
            ' New Byte(3) {} declares an upper bound of 3, so disable is four zero bytes, the same
            ' length as enable.
            Dim disable As Byte() = New Byte(3) {}

            If value Then
                ' On: the zeroed array is written first and then overwritten by enable, so the
                ' value ends up holding the enable bytes.
                RegistryHelper.SetValue(Registry.CurrentUser, MONITOR_OFF_KEY, MONITOR_OFF_VALUE, disable, RegistryValueKind.Binary)
                RegistryHelper.SetValue(Registry.CurrentUser, MONITOR_OFF_KEY, MONITOR_OFF_VALUE, enable, RegistryValueKind.Binary)
            Else
                ' Off: enable is written and the value is then deleted, so the value ends up
                ' absent.
                RegistryHelper.SetValue(Registry.CurrentUser, MONITOR_OFF_KEY, MONITOR_OFF_VALUE, enable, RegistryValueKind.Binary)
                RegistryHelper.DeleteValue(Registry.CurrentUser, MONITOR_OFF_KEY, MONITOR_OFF_VALUE)
            End If
        End Set
    End Property

End Class
