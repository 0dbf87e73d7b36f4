' Exposes one on/off setting in the HKEY_CLASSES_ROOT hive through IBooleanTweaker, with a
' localized name and description. Reading compares the stored value's text with a fixed string;
' turning it on writes a String value and turning it off removes the whole key.
Imports Microsoft.Win32


Public Class ClassesRootKeyTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2294, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("", 2295, New Object() {})
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return "" = Convert.ToString(RegistryHelper.GetValue(Registry.ClassesRoot, "", "", 0))
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.ClassesRoot, "", "", "", RegistryValueKind.String)
            Else
                ' Off deletes the key itself rather than writing a value, so on and off do not
                ' touch the registry the same way.
                RegistryHelper.DeleteKey(Registry.ClassesRoot, "")
            End If
        End Set
    End Property

End Class
