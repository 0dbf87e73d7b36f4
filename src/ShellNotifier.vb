Imports System.Runtime.InteropServices

Friend Class ShellNotifier
    ''' <summary>
    ''' The empty body never runs: DllImport sends each call to shell32's native SHChangeNotify,
    ''' with the enum values passed as UInt32.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHChangeNotify", CharSet:=CharSet.Auto)> _
    Public Shared Sub SHChangeNotify(ByVal eventId As UInt32, ByVal flags As UInt32, ByVal item1 As IntPtr, ByVal item2 As IntPtr)
    End Sub

    Public Shared Sub RefreshShellAssociations()
        ' Posts the association-changed event with no flags and two null item pointers, telling
        ' the shell to refresh its file associations.
        SHChangeNotify(ShellChangeEvent.AssociationChanged, ShellFolderFlags.None, IntPtr.Zero, IntPtr.Zero)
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
        ''' <summary>
        ''' The UI suffix types the literal as UInteger, since 2147483648 is past Integer's range.
        ''' </summary>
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
