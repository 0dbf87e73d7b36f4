' Defines five independent on/off settings, each implementing IBooleanTweaker with localized text
' and a Value property that maps directly onto registry data. Three of them store a DWORD 1 or 0
' through RegistryHelper and read it back with RegistryHelper.ReadFlag: one under the local
' machine and two under the current user. MachineFlagTweak works on the local machine through
' RegistryKey directly. ClassesRootAssociationTweak writes two string values under the classes
' root when turned on and deletes two keys when turned off. Members are implemented privately, so
' callers reach them only through the interface.
Imports Microsoft.Win32
Imports Localizator
Imports [Interfaces]
Imports Utils

''' <summary>
''' Marked VistaOnly; keeps its value as an integer under the local machine.
''' </summary>
<VistaOnly()> Public Class MachineFlagTweak
    Implements IBooleanTweaker

#Region "Implementation of IBooleanTweaker"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return SG.Tr(Engine.G, 2425)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return SG.Tr(Engine.G, 2426)
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            ' CreateSubKey opens the key, or creates it if it is absent, and needs write access
            ' even for this read. A missing value comes back as Nothing, which Convert.ToInt32
            ' turns into 0, so the getter reports False; any nonzero number reports True.
            Using DISPLAY_SUPPORT As RegistryKey = Registry.LocalMachine.CreateSubKey(Engine.G)
                Return Convert.ToBoolean(Convert.ToInt32(DISPLAY_SUPPORT.GetValue(Engine.G)))
            End Using
        End Get
        Set(ByVal Value As Boolean)
            Using DISPLAY_SUPPORT As RegistryKey = Registry.LocalMachine.CreateSubKey(Engine.G)
                ' Convert.ToInt32 maps True to 1 and False to 0, and SetValue stores an Integer
                ' passed without a kind as a DWORD.
                DISPLAY_SUPPORT.SetValue(Engine.G, Convert.ToInt32(Value))
            End Using
        End Set
    End Property
#End Region
End Class

Public Class CurrentUserFlagTweak3
    Implements IBooleanTweaker

#Region "Implementation of IBooleanTweaker"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return SG.Tr(Engine.G, 2360)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, Engine.G, Engine.G, 0, True)
        End Get
        Set(ByVal Value As Boolean)
            ' On and off are stored as DWORD 1 and 0, and turning the setting off keeps the value
            ' in place rather than removing it.
            If Value Then
                RegistryHelper.SetValue(Registry.CurrentUser, Engine.G, Engine.G, 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, Engine.G, Engine.G, 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property
#End Region
End Class

Public Class LocalMachineFlagTweak
    Implements IBooleanTweaker

#Region "Implementation of IBooleanTweaker"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return SG.Tr(Engine.G, 2324)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return SG.Tr(Engine.G, 2325)
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            ' Uses the same DWORD 1 or 0 scheme as the current-user settings, but under the local
            ' machine hive.
            Return RegistryHelper.ReadFlag(Registry.LocalMachine, Engine.G, Engine.G, 0, True)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                RegistryHelper.SetValue(Registry.LocalMachine, Engine.G, Engine.G, 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.LocalMachine, Engine.G, Engine.G, 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property
#End Region
End Class

Public Class ClassesRootAssociationTweak
    Implements IBooleanTweaker

#Region "Implementation of IBooleanTweaker"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return SG.Tr(Engine.G, 2304)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return SG.Tr(Engine.G, 2305)
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            ' Reports True only when both string comparisons match. The outer If tests the first
            ' value and its Return gives the result of the second test, so a mismatch on the first
            ' returns False without reading the second.
            If Engine.G = Convert.ToString(RegistryHelper.GetValue(Registry.ClassesRoot, Engine.G, "", 0)) Then
                Return Engine.G = Convert.ToString(RegistryHelper.GetValue(Registry.ClassesRoot, Engine.G, "", 0))
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Turning on writes two string values, while turning off deletes both keys instead of
            ' clearing the values, so nothing remains for the getter to match.
            If Value Then
                RegistryHelper.SetValue(Registry.ClassesRoot, Engine.G, "", Engine.G, RegistryValueKind.String)
                RegistryHelper.SetValue(Registry.ClassesRoot, Engine.G, "", Engine.G, RegistryValueKind.String)
            Else
                RegistryHelper.DeleteKey(Registry.ClassesRoot, Engine.G)
                RegistryHelper.DeleteKey(Registry.ClassesRoot, Engine.G)
            End If
        End Set
    End Property
#End Region
End Class

Public Class CurrentUserOptionTweak
    Implements IBooleanTweaker

#Region "Implementation of IBooleanTweaker"
    Private ReadOnly Property Name() As String Implements IBooleanTweaker.Name
        Get
            Return SG.Tr(Engine.G, 2292)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IBooleanTweaker.Description
        Get
            Return SG.Tr(Engine.G, 2293)
        End Get
    End Property

    Private Property Value() As Boolean Implements IBooleanTweaker.Value
        Get
            ' Follows the same DWORD 1 or 0 scheme as CurrentUserFlagTweak3, and also has a
            ' localized description.
            Return RegistryHelper.ReadFlag(Registry.CurrentUser, Engine.G, Engine.G, 0, True)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                RegistryHelper.SetValue(Registry.CurrentUser, Engine.G, Engine.G, 1, RegistryValueKind.DWord)
            Else
                RegistryHelper.SetValue(Registry.CurrentUser, Engine.G, Engine.G, 0, RegistryValueKind.DWord)
            End If
        End Set
    End Property
#End Region
End Class
