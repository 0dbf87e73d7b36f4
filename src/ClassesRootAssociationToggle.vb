' Exposes an on/off setting for what double-clicking a .reg file does, kept as the default value
' of the HKEY_CLASSES_ROOT\.reg key. Reading compares that value with "regeditfile"; turning on
' writes that text back, and turning off deletes the whole key.
Imports Microsoft.Win32

Public Class ClassesRootAssociationToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("Registry file double click", 2286)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("Allows to enable/disable double click action on .reg files", 2287)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' The comparison is exact and case-sensitive, and a missing value falls back to 0,
            ' which converts to "0" and so reads as off.
            Return "regeditfile" = Convert.ToString(RegistryHelper.GetValue(Registry.ClassesRoot, ".reg", "", 0))
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.ClassesRoot, ".reg", "", "regeditfile", RegistryValueKind.String)
            Else
                ' Removes the key and everything under it rather than only clearing the value, so
                ' the next read hits the fallback and reports off.
                RegistryHelper.DeleteKey(Registry.ClassesRoot, ".reg")
            End If
        End Set
    End Property
End Class
