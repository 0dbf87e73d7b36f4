' Exposes a machine-wide registry number as an on/off setting through IBooleanTweaker, with a
' localized name and description. The getter maps the stored number to a Boolean, and the setter
' writes one of two fixed numbers.
Imports Microsoft.Win32

Public Class LocalMachineStateTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2344, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("", 2345, New Object() {})
        End Get
    End Property

    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' GetValue receives 0 as its default, and Convert.ToInt32 turns the result into a
            ' number for the Select.
            Dim state As Integer = Convert.ToInt32(RegistryHelper.GetValue(Registry.LocalMachine, "", "", 0))
            Select Case state
                Case 4 : Return True
                Case 2 : Return False
                ' Any number other than 4, including 2 or 0, reads as False, so only 4 reports
                ' True.
                Case Else : Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            ' True stores 4 and False stores 2 as a DWORD, and both round-trip through the getter.
            If value Then
                RegistryHelper.SetValue(Registry.LocalMachine, "", "", 4, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.LocalMachine, "", "", 2, RegistryValueKind.DWord)
            End If
        End Set
    End Property
End Class
