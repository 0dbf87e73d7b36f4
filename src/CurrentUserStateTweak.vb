' Exposes one per-user registry number as an on/off setting through IBooleanTweaker, with a
' localized name and no description. The getter maps the stored number to a Boolean, and the
' setter writes one of the two numbers the getter recognizes.
Imports Microsoft.Win32

Public Class CurrentUserStateTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2348, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' The trailing 0 is handed to GetValue as its default, and Convert.ToInt32 turns the
            ' returned object into a number for the Select.
            Dim state As Integer = Convert.ToInt32(RegistryHelper.GetValue(Registry.CurrentUser, "", "", 0))
            Select Case state
                Case 4 : Return True
                Case 0 : Return False
                ' Any number other than 4, such as 1 or 2, reads as False, so only 4 reports True.
                Case Else : Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            ' True stores 4 and False stores 0 as a DWORD, so a set followed by a get returns the
            ' same Boolean.
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 4, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property
End Class
