' Marks itself with the VistaOnly attribute and exposes a machine-wide registry value as a Boolean
' setting with a localized name and description. Both accessors open the subkey with CreateSubKey,
' which creates it when absent, and dispose it through Using.
Imports Microsoft.Win32

<Interfaces.VistaOnly()>
Public Class VistaOnlyRegistrySubkeyTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2418, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("", 2419, New Object() {})
        End Get
    End Property

    Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("")
                ' The stored value is turned into text and compared with a fixed string, and a
                ' missing value yields the supplied default before the comparison.
                Return key.GetValue("", "").ToString() = ""
            End Using
        End Get
        Set(ByVal value As Boolean)
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("")
                ' Convert.ToInt32 stores True as 1 and False as 0.
                key.SetValue("", Convert.ToInt32(value))
            End Using
        End Set
    End Property
End Class
