Imports Microsoft.Win32

''' <summary>
''' Saves the plug-in's preferences as text values under HKCU\Software\ and the plug-in assembly's name.
''' </summary>
Public Class ActivityLog

    Public Shared ReadOnly PreferencesKey As String = "Software\" & GetType(ActivityLog).Assembly.GetName().Name

    Public Shared Sub SavePreferencesValue(Of T)(ByVal name As String, ByVal value As T)
        RegistryHelper.SetValue(Registry.CurrentUser, PreferencesKey, name, value, RegistryValueKind.String)
    End Sub

End Class
