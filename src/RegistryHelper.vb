Imports Microsoft.Win32

''' <summary>
''' Reads and writes registry values for the tweaks.
''' </summary>
Public Class RegistryHelper

#Region "Flag read"
    ''' <summary>True when (value &lt;&gt; 0) = nonZeroIsOn; defaultValue stands in for a missing key or value. A binary value is nonzero when any byte is.</summary>
    Public Shared Function ReadFlag(ByVal root As RegistryKey, ByVal key As String, ByVal name As String, ByVal defaultValue As Integer, ByVal nonZeroIsOn As Boolean) As Boolean
        Dim value As Object = GetValue(root, key, name, defaultValue)
        Dim bytes As Byte() = TryCast(value, Byte())
        Dim nonZero As Boolean
        If bytes IsNot Nothing Then
            nonZero = Array.Exists(bytes, Function(b As Byte) b <> 0)
        Else
            nonZero = Convert.ToInt64(value) <> 0
        End If
        Return nonZero = nonZeroIsOn
    End Function
#End Region

#Region "Value read"
    ''' <summary>The value, or defaultValue where the key or the value is missing.</summary>
    Public Shared Function GetValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String, ByVal defaultValue As Object) As Object
        Using subKey As RegistryKey = root.OpenSubKey(key)
            If subKey Is Nothing Then
                Return defaultValue
            End If
            Return subKey.GetValue(name, defaultValue)
        End Using
    End Function
#End Region

#Region "Write"
    ''' <summary>Creates the key and sets the value; a String or ExpandString value is written as its text.</summary>
    Public Shared Sub SetValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String, ByVal value As Object, ByVal kind As RegistryValueKind)
        If kind = RegistryValueKind.String OrElse kind = RegistryValueKind.ExpandString Then
            value = Convert.ToString(value)
        End If
        Using subKey As RegistryKey = root.CreateSubKey(key)
            subKey.SetValue(name, value, kind)
        End Using
    End Sub

    Public Shared Sub SetDefaultValue(ByVal root As RegistryKey, ByVal key As String, ByVal text As String)
        SetValue(root, key, "", text, RegistryValueKind.String)
    End Sub
#End Region

#Region "Delete"
    ''' <summary>Deletes a value; nothing happens where the key or the value is missing.</summary>
    Public Shared Sub DeleteValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String)
        Using subKey As RegistryKey = root.OpenSubKey(key, True)
            If subKey IsNot Nothing Then
                subKey.DeleteValue(name, False)
            End If
        End Using
    End Sub

    ''' <summary>Deletes a key with its subkeys; nothing happens where it is missing.</summary>
    Public Shared Sub DeleteKey(ByVal root As RegistryKey, ByVal key As String)
        root.DeleteSubKeyTree(key, False)
    End Sub
#End Region

    ''' <summary>Runs a command line and waits for it to end.</summary>
    Public Shared Sub RunCommand(ByVal commandLine As String)
        Shell(commandLine, AppWinStyle.Hide, True)
    End Sub

End Class
