' Holds the selector's registry plumbing. Shared helpers read and write one binary value under the
' current-user hive, get and set seven numbered flags through Flags, and get and set a legacy
' string setting. The selector exposes a localized name and a fixed array of five choices. Each
' choice derives from BinaryFlagTweakBase, whose Value getter compares the live flags with the
' choice's answers and whose setter writes the choice's blob and then every flag. Each flag
' accessor first assigns the shared Hive to the current-user hive and only then calls Flags.
Imports Microsoft.Win32

Partial Public Class RegistryTweakSelector
    Inherits RegistryTweakBase
    Implements Interfaces.ISelectTweaker

    ''' <summary>
    ''' Values hands out this array in this order, from no flags set to all flags set. The instances
    ''' are created once per selector, and Values returns this same array rather than a new one.
    ''' </summary>
    Private _values As Interfaces.IBooleanTweaker() = { _
        New DisabledOption(), _
        New EnabledOption(), _
        New EnabledWithExtraOption(), _
        New FlagFourTweak(), _
        New AllOption()}

    ''' <summary>
    ''' Opens the subkey read-only and casts the stored value to a byte array. A missing value
    ''' yields Nothing and a non-binary value makes CType throw; if the subkey is absent, OpenSubKey
    ''' returns Nothing and the GetValue call on it throws.
    ''' </summary>
    Public Shared Function ReadBinaryState() As Byte()
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("")
            Return CType(key.GetValue(""), Byte())
        End Using
    End Function

    ''' <summary>
    ''' Opens the subkey with write access and stores the bytes as REG_BINARY, replacing any earlier
    ''' value.
    ''' </summary>
    Public Shared Sub WriteBinaryState(ByVal data As Byte())
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("", True)
            key.SetValue("", data, RegistryValueKind.Binary)
        End Using
    End Sub

    ''' <summary>
    ''' Hive is shared state, so it is set to the current user right before each Flags call. The
    ''' two-argument and three-argument Read calls pick different Flags overloads.
    ''' </summary>
    Public Shared Function IsCurrentUserFlagOne() As Boolean
        Hive = Registry.CurrentUser
        Return Flags.Read("", "")
    End Function

    Public Shared Sub SetCurrentUserFlagOne(ByVal enabled As Boolean)
        Hive = Registry.CurrentUser
        Flags.Write("", "", enabled)
    End Sub

    Public Shared Function IsCurrentUserFlagTwo() As Boolean
        Hive = Registry.CurrentUser
        Return Flags.Read("", "", "")
    End Function

    Public Shared Sub SetCurrentUserFlagTwo(ByVal enabled As Boolean)
        Hive = Registry.CurrentUser
        Flags.Write("", "", "", enabled)
    End Sub

    Public Shared Function IsCurrentUserFlagThree() As Boolean
        Hive = Registry.CurrentUser
        Return Flags.Read("", "", "")
    End Function

    Public Shared Sub SetCurrentUserFlagThree(ByVal enabled As Boolean)
        Hive = Registry.CurrentUser
        Flags.Write("", "", "", enabled)
    End Sub

    Public Shared Function IsCurrentUserFlagFour() As Boolean
        Hive = Registry.CurrentUser
        Return Flags.Read("", "")
    End Function

    Public Shared Sub SetCurrentUserFlagFour(ByVal enabled As Boolean)
        Hive = Registry.CurrentUser
        Flags.Write("", "", enabled)
    End Sub

    Public Shared Function IsCurrentUserFlagFive() As Boolean
        Hive = Registry.CurrentUser
        Return Flags.Read("", "")
    End Function

    Public Shared Sub SetCurrentUserFlagFive(ByVal enabled As Boolean)
        Hive = Registry.CurrentUser
        Flags.Write("", "", enabled)
    End Sub

    Public Shared Function IsCurrentUserFlagSix() As Boolean
        Hive = Registry.CurrentUser
        Return Flags.Read("", "", "")
    End Function

    Public Shared Sub SetCurrentUserFlagSix(ByVal enabled As Boolean)
        Hive = Registry.CurrentUser
        Flags.Write("", "", "", enabled)
    End Sub

    Public Shared Function IsCurrentUserFlagSeven() As Boolean
        Hive = Registry.CurrentUser
        Return Flags.Read("", "")
    End Function

    Public Shared Sub SetCurrentUserFlagSeven(ByVal enabled As Boolean)
        Hive = Registry.CurrentUser
        Flags.Write("", "", enabled)
    End Sub

    ''' <summary>
    ''' Returns False only when the stored string equals the literal tested here; any other content
    ''' counts as set.
    ''' </summary>
    Public Shared Function IsLegacyFlagSet() As Boolean
        Dim setting As LegacyStringValue
        setting = New LegacyStringValue("")
        If setting.Read() = "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes one of two literals, and the early Return keeps the enabled branch from falling
    ''' through to the disabled write.
    ''' </summary>
    Public Shared Sub SetLegacyFlag(ByVal enabled As Boolean)
        Dim setting As LegacyStringValue
        setting = New LegacyStringValue("")
        If enabled Then
            setting.Write("")
            Return
        End If
        setting.Write("")
    End Sub

    ''' <summary>
    ''' Because the member is Private, the name is reachable only through ISelectTweaker.
    ''' </summary>
    Private ReadOnly Property Name() As String Implements Interfaces.ISelectTweaker.Name
        Get
            Return Localizator.SG.Tr("", 2575)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.ISelectTweaker.Description
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Values() As Interfaces.IBooleanTweaker() Implements Interfaces.ISelectTweaker.Values
        Get
            Return _values
        End Get
    End Property

    ''' <summary>
    ''' Subclasses supply only answers, and this class turns those answers into registry reads and
    ''' writes.
    ''' </summary>
    Private MustInherit Class BinaryFlagTweakBase
        Implements Interfaces.IBooleanTweaker

        Protected MustOverride Function GetBinaryState() As Byte()
        Protected MustOverride Function IsFlagOne() As Boolean
        Protected MustOverride Function IsFlagTwo() As Boolean
        Protected MustOverride Function IsFlagThree() As Boolean
        Protected MustOverride Function IsFlagFour() As Boolean
        Protected MustOverride Function IsFlagFive() As Boolean
        Protected MustOverride Function IsFlagSix() As Boolean
        Protected MustOverride Function IsFlagSeven() As Boolean
        Protected MustOverride Function IsLegacyFlag() As Boolean

        Public MustOverride ReadOnly Property Name() As String Implements Interfaces.IBooleanTweaker.Name

        Public MustOverride ReadOnly Property Description() As String Implements Interfaces.IBooleanTweaker.Description

        Private Property Value() As Boolean Implements Interfaces.IBooleanTweaker.Value
            Get
                ' AndAlso stops at the first mismatch, so later flags are not read, and the blob
                ' from GetBinaryState takes no part in the comparison. For EnabledOption, for
                ' example, the live state must have flags one to three on, flags four to seven off
                ' and the legacy flag off.
                Return IsCurrentUserFlagOne() = IsFlagOne() _
                    AndAlso IsCurrentUserFlagTwo() = IsFlagTwo() _
                    AndAlso IsCurrentUserFlagThree() = IsFlagThree() _
                    AndAlso IsCurrentUserFlagFour() = IsFlagFour() _
                    AndAlso IsCurrentUserFlagFive() = IsFlagFive() _
                    AndAlso IsCurrentUserFlagSix() = IsFlagSix() _
                    AndAlso IsCurrentUserFlagSeven() = IsFlagSeven() _
                    AndAlso IsLegacyFlagSet() = IsLegacyFlag()
            End Get
            Set(ByVal value As Boolean)
                ' Setting False writes nothing. On True the blob is written before the flags, in a
                ' fixed order, and if any write throws, the later writes are skipped and the
                ' settings are left part-way.
                If value Then
                    WriteBinaryState(GetBinaryState())
                    SetCurrentUserFlagOne(IsFlagOne())
                    SetCurrentUserFlagTwo(IsFlagTwo())
                    SetCurrentUserFlagThree(IsFlagThree())
                    SetCurrentUserFlagFour(IsFlagFour())
                    SetCurrentUserFlagFive(IsFlagFive())
                    SetCurrentUserFlagSix(IsFlagSix())
                    SetCurrentUserFlagSeven(IsFlagSeven())
                    SetLegacyFlag(IsLegacyFlag())
                End If
            End Set
        End Property
    End Class

End Class
