' Maps the DisableThumbnails DWORD under the local-machine FileSystem control key to an on/off
' setting. On corresponds to the stored code 4 and off to 2, and the setter writes exactly one of
' these two codes.
Imports Microsoft.Win32

Public Class LocalMachineFlagTweak3
    Implements Interfaces.IBooleanTweaker

    Private Const EXPLORER_THUMBNAILS_KEY As String = "SYSTEM\CurrentControlSet\Control\FileSystem"

    Private Const EXPLORER_THUMBNAILS_VALUE = "DisableThumbnails"

    Private Const EXPLORER_THUMBNAILS_DISABLE As Integer = 4

    Private Const EXPLORER_THUMBNAILS_ENABLE As Integer = 2

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("EXPLORER_THUMBNAILS", 2340, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Localizator.SG.Tr("EXPLORER_THUMBNAILS_DESCRIPTION", 2341, New Object() {})
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            ' The 0 passed here is the fallback given to the helper for this read.
            Dim access As Integer = Convert.ToInt32(RegistryHelper.GetValue(Registry.LocalMachine, EXPLORER_THUMBNAILS_KEY, EXPLORER_THUMBNAILS_VALUE, 0))

            ' Only 4 reads as True, while 2, 0 and every other number fall through to False; for
            ' example, a stored 3 reports off.
            Select Case access
                Case EXPLORER_THUMBNAILS_DISABLE
                    Return True
                Case EXPLORER_THUMBNAILS_ENABLE
                    Return False
            End Select

            Return False
        End Get
        Set(ByVal value As Boolean)
            ' True writes 4, the DISABLE constant, and False writes 2, so on here matches the
            ' constant named for disabling.
            If value Then
                RegistryHelper.SetValue(Registry.LocalMachine, EXPLORER_THUMBNAILS_KEY, EXPLORER_THUMBNAILS_VALUE, EXPLORER_THUMBNAILS_DISABLE, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.LocalMachine, EXPLORER_THUMBNAILS_KEY, EXPLORER_THUMBNAILS_VALUE, EXPLORER_THUMBNAILS_ENABLE, RegistryValueKind.DWord)
            End If
        End Set
    End Property

End Class
