Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Public Class CurrentUserDwordToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2368)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, "", "", 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 1, RegistryValueKind.DWord)
                Return
            End If
            RegistryHelper.SetValue(Registry.CurrentUser, "", "", 0, RegistryValueKind.DWord)
        End Set
    End Property

End Class

Public Class UserAndMachineDwordToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr("", 1803)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, "", "", 0, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.SetValue(Registry.CurrentUser, "", "", 1, RegistryValueKind.DWord)
                RegistryHelper.DeleteValue(Registry.LocalMachine, "", "")
                Return
            End If
            RegistryHelper.SetValue(Registry.CurrentUser, "", "", 0, RegistryValueKind.DWord)
            RegistryHelper.SetValue(Registry.LocalMachine, "", "", "", RegistryValueKind.ExpandString)
        End Set
    End Property

End Class


Friend Class ShellNotifier
    <DllImport("shell32.dll", EntryPoint:="SHChangeNotify", CharSet:=CharSet.Auto)> _
    Public Shared Sub SHChangeNotify(ByVal eventId As UInt32, ByVal flags As UInt32, ByVal item1 As IntPtr, ByVal item2 As IntPtr)
    End Sub

    Public Shared Sub RefreshShellAssociations()
        SHChangeNotify(&H8000000UI, 0, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Enum ShellFolderFlags As UInt32
        Mode3 = 3
        Mode4096 = 4096
        Mode8192 = 8192
        None = 0
        Mode1 = 1
        Mode5 = 5
        Mode2 = 2
        Mode6 = 6
        ModeAll = 255
    End Enum

    Public Enum ShellChangeEvent As UInt32
        AllEvents = 2147483647
        AssociationChanged = 134217728
        Event2048 = 2048
        Event2 = 2
        Event4 = 4
        Event145439 = 145439
        Event256 = 256
        Event65536 = 65536
        Event128 = 128
        Event67108864 = 67108864
        Event262144 = 262144
        Event201687520 = 201687520
        Event2147483648 = 2147483648UI
        Event32 = 32
        Event64 = 64
        Event8 = 8
        Event512 = 512
        Event1024 = 1024
        Event131072 = 131072
        Event1 = 1
        Event16 = 16
        Event16384 = 16384
        Event4096 = 4096
        Event32768 = 32768
        Event8192 = 8192
    End Enum

End Class

<Interfaces.VistaOnly()> _
Public Class MachineDwordToggle
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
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
