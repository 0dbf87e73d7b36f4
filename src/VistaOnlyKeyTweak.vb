' Stores a boolean as one value under HKEY_LOCAL_MACHINE with plain Microsoft.Win32 registry
' calls. Each accessor opens the key with CreateSubKey, which also creates the key when it is
' absent. A Finally block disposes the key even when the access throws.
Imports System.Management
Imports Microsoft.Win32

<Interfaces.VistaOnlyAttribute()> _
Public Class VistaOnlyKeyTweak
    Implements [Interfaces].IBooleanTweaker


    Private ReadOnly Property Name() As String Implements [Interfaces].IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 10), 2420)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements [Interfaces].IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value() As Boolean Implements [Interfaces].IBooleanTweaker.Value
        Get
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey(Module1.DecryptString("", 13))
            Try
                Dim raw As Object
                raw = key.GetValue(Module1.DecryptString("", 13))
                ' A missing value comes back as Nothing, which Convert.ToInt32 turns into 0 and
                ' then False, while stored text "1" becomes 1 and then True.
                Return Convert.ToBoolean(Convert.ToInt32(raw))

            Finally
                If key IsNot Nothing Then
                    key.Dispose()
                End If
            End Try
        End Get
        Set(ByVal value As Boolean)
            Dim rk As RegistryKey = Registry.LocalMachine.CreateSubKey(Module1.DecryptString("", 19))
            Try
                ' Convert.ToInt32(True) is 1, so the value is saved as the string "1" or "0"
                ' rather than as a DWord.
                rk.SetValue(Module1.DecryptString("", 19), Convert.ToInt32(value).ToString())
            Finally
                If rk IsNot Nothing Then
                    rk.Dispose()
                End If
            End Try

        End Set
    End Property
End Class
