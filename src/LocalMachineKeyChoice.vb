' Offers a two-way choice whose options are separate boolean tweaks over the Explorer policies key
' in the local-machine hive. The caller gets the option objects through Values. Each option reads
' and writes its own value name, RestoreFolders or RestoreShellSize, so which options report
' selected depends on two independent registry values. Both options write only when turned on and
' leave the registry unchanged when turned off.
Imports Microsoft.Win32

<Interfaces.VistaOnly()>
Public Class LocalMachineKeyChoice
    Implements Interfaces.ISelectTweaker

    ''' <summary>
    ''' Created once per instance and returned as-is by Values, so the array order is the option
    ''' order and every call hands out the same objects.
    ''' </summary>
    Private _values As Interfaces.IBooleanTweaker() = { _
        New ZeroValueKeyTweak, _
        New OneValueKeyTweak _
    }

    Private ReadOnly Property Name As String Implements Interfaces.ISelectTweaker.Name
        Get
            Return Localizator.SG.Tr("tray icon + Thumbs.db", 2427)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.ISelectTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Values As Interfaces.IBooleanTweaker() Implements Interfaces.ISelectTweaker.Values
        Get
            Return _values
        End Get
    End Property

    Private Class ZeroValueKeyTweak
        Implements Interfaces.IBooleanTweaker

        Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
            Get
                Return Localizator.SG.Tr("Restore previous folders when logon", 2423)
            End Get
        End Property

        Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
            Get
                Return Nothing
            End Get
        End Property

        Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
            Get
                ' CreateSubKey opens the key, or creates it when missing, so the read never gets a
                ' null key. It does, however, need write access to the local-machine hive.
                Using reg As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
                    ' GetValue yields Nothing for an absent value, and Convert.ToInt32 turns that
                    ' into 0. This option therefore reports on until RestoreFolders holds
                    ' something other than 0.
                    Return Convert.ToInt32(reg.GetValue("RestoreFolders")) = 0
                End Using
            End Get
            Set(ByVal value As Boolean)
                ' Assigning False is ignored, and nothing is written or deleted.
                If value Then
                    Using reg As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
                        reg.SetValue("RestoreFolders", 0)
                    End Using
                End If
            End Set
        End Property
    End Class

    Private Class OneValueKeyTweak
        Implements Interfaces.IBooleanTweaker

        Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
            Get
                Return Localizator.SG.Tr("Restore shell size when logon", 2428)
            End Get
        End Property

        Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
            Get
                Return Nothing
            End Get
        End Property

        Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
            Get
                Using reg As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
                    ' An absent value converts to 0 here, so unlike the first option this one
                    ' reports off until RestoreShellSize is 1.
                    Return Convert.ToInt32(reg.GetValue("RestoreShellSize")) = 1
                End Using
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    ' SetValue with an Integer stores a DWORD, the same kind the getter converts
                    ' back.
                    Using reg As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
                        reg.SetValue("RestoreShellSize", 1)
                    End Using
                End If
            End Set
        End Property
    End Class
End Class
