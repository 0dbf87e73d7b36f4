Imports Microsoft.Win32

''' <summary>
''' Base of the tweaks that read and write through a Shared root key and its accessors.
''' </summary>
Public Class RegistryTweakBase

    ''' <summary>The root key that the accessors work on.</summary>
    Public Shared Property Hive As RegistryKey

    Public Shared ReadOnly Flags As New FlagAccessor()

    Public Shared ReadOnly Strings As New ValueAccessor()

    ''' <summary>Flags under Hive: a DWORD that is 1 or 0, or a value whose text is the "on" text.</summary>
    Public Class FlagAccessor

        ''' <summary>A DWORD flag, on when nonzero (when zero where inverted); a missing value reads off.</summary>
        Public Function Read(ByVal inverted As Boolean, ByVal key As String, ByVal name As String) As Boolean
            Return RegistryHelper.ReadFlag(Hive, key, name, If(inverted, 1, 0), Not inverted)
        End Function

        Public Sub Write(ByVal inverted As Boolean, ByVal key As String, ByVal name As String, ByVal [on] As Boolean)
            RegistryHelper.SetValue(Hive, key, name, If([on] Xor inverted, 1, 0), RegistryValueKind.DWord)
        End Sub

        Public Function Read(ByVal key As String, ByVal name As String) As Boolean
            Return Read(False, key, name)
        End Function

        Public Sub Write(ByVal key As String, ByVal name As String, ByVal [on] As Boolean)
            Write(False, key, name, [on])
        End Sub

        ''' <summary>On when the value's text equals onText.</summary>
        Public Function Read(ByVal key As String, ByVal name As String, ByVal onText As String) As Boolean
            Dim value As Object = RegistryHelper.GetValue(Hive, key, name, Nothing)
            Return value IsNot Nothing AndAlso Convert.ToString(value) = onText
        End Function

        ''' <summary>Writes onText when on, deletes the value when off.</summary>
        Public Sub Write(ByVal key As String, ByVal name As String, ByVal onText As String, ByVal [on] As Boolean)
            If [on] Then
                RegistryHelper.SetValue(Hive, key, name, onText, RegistryValueKind.String)
            Else
                RegistryHelper.DeleteValue(Hive, key, name)
            End If
        End Sub

    End Class

    ''' <summary>Text and number values under Hive.</summary>
    Public Class ValueAccessor

        ''' <summary>The value, or Nothing where it is missing.</summary>
        Public Function ReadValue(ByVal key As String, ByVal name As String) As Object
            Return RegistryHelper.GetValue(Hive, key, name, Nothing)
        End Function

        ''' <summary>The value's text, or String.Empty where it is missing.</summary>
        Public Function Read(ByVal key As String, ByVal name As String) As String
            Return Convert.ToString(ReadValue(key, name))
        End Function

        Public Sub Write(ByVal key As String, ByVal name As String, ByVal text As String)
            RegistryHelper.SetValue(Hive, key, name, text, RegistryValueKind.String)
        End Sub

        Public Sub WriteDword(ByVal key As String, ByVal name As String, ByVal value As Integer)
            RegistryHelper.SetValue(Hive, key, name, value, RegistryValueKind.DWord)
        End Sub

    End Class

    ''' <summary>A text value of the given name at the top of Hive.</summary>
    Public Class LegacyStringValue

        Private ReadOnly _name As String

        Public Sub New(ByVal name As String)
            _name = name
        End Sub

        Public Function Read() As String
            Return Strings.Read("", _name)
        End Function

        Public Sub Write(ByVal text As String)
            Strings.Write("", _name, text)
        End Sub

    End Class

End Class
