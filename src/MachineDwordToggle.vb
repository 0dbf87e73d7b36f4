Imports Microsoft.Win32

''' <summary>
''' Maps on to DWORD 4 and off to DWORD 2 under HKLM; reading turns 4 into on and every other
''' number, a missing value included, into off.
''' </summary>
<Interfaces.VistaOnly()> _
Public Class MachineDwordToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            ' Name and Description each pass through the translator twice with id 2333.
            Return Localizator.SG.Tr(Localizator.SG.Tr(a(127), 2333), 2333)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr(Localizator.SG.Tr(a(15), 2333), 2333)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' A missing key or value gives the default 0, which reads as off; a stored value that
            ' is not a number makes Convert.ToInt32 throw.
            Dim startValue As Integer = Convert.ToInt32(RegistryHelper.GetValue(Registry.LocalMachine, "", "", 0))
            If startValue = 4 Then
                Return True
            ElseIf startValue = 2 Then
                Return False
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.LocalMachine, "", "", 4, RegistryValueKind.DWord)
                Return
            End If
            RegistryHelper.SetValue(Registry.LocalMachine, "", "", 2, RegistryValueKind.DWord)
        End Set
    End Property

End Class
