' Supplies the five choices behind the selector. Each is a subclass of BinaryFlagTweakBase that
' only declares a target state: an eight-byte blob and eight on/off answers, one for each of the
' seven numbered flags and one for the legacy flag. The base class does all of the registry work.
' Setting a choice's Value to True writes its blob and then its eight flags, and reading Value
' reports whether the live flags equal its answers. The choices form a ladder in which each later
' class keeps every flag of the one before and turns more on.
Imports [Interfaces]

Partial Public Class RegistryTweakSelector
    Inherits RegistryTweakBase
    Implements ISelectTweaker

    ''' <summary>
    ''' All eight answers are False, so this choice reads as selected only when every numbered flag
    ''' and the legacy flag are off.
    ''' </summary>
    Private Class DisabledOption
        Inherits BinaryFlagTweakBase

        ''' <summary>
        ''' Returns the same bytes as EnabledOption, so switching between these two choices rewrites
        ''' an identical blob and changes only the flags.
        ''' </summary>
        Protected Overrides Function GetBinaryState() As Byte()
            Return New Byte() {&H90, &H12, &H1, &H80, &H10, &H0, &H0, &H0}
        End Function

        Protected Overrides Function IsFlagOne() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagTwo() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagThree() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagFour() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagFive() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagSix() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagSeven() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' A False legacy answer means that selecting this choice writes the legacy setting's off
        ''' literal through SetLegacyFlag.
        ''' </summary>
        Protected Overrides Function IsLegacyFlag() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The display name comes from the localizer by numeric id, and Description is Nothing for
        ''' all five choices, so none shows extra text.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return Localizator.SG.Tr(Engine.G, 1792)
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Turns on flags one to three and leaves flags four to seven and the legacy flag off.
    ''' </summary>
    Private Class EnabledOption
        Inherits BinaryFlagTweakBase

        Protected Overrides Function GetBinaryState() As Byte()
            Return New Byte() {&H90, &H12, &H1, &H80, &H10, &H0, &H0, &H0}
        End Function

        Protected Overrides Function IsFlagOne() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagTwo() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagThree() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagFour() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagFive() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagSix() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagSeven() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' This False is the only answer that separates this choice from EnabledWithExtraOption,
        ''' whose other flag answers are identical; the two also write different blobs.
        ''' </summary>
        Protected Overrides Function IsLegacyFlag() As Boolean
            Return False
        End Function

        Public Overrides ReadOnly Property Name() As String
            Get
                Return Localizator.SG.Tr(Engine.G, 2386)
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Has the same numbered flags as EnabledOption plus the legacy flag, and writes a blob that
    ''' differs from EnabledOption's.
    ''' </summary>
    Private Class EnabledWithExtraOption
        Inherits BinaryFlagTweakBase

        Protected Overrides Function GetBinaryState() As Byte()
            Return New Byte() {&H90, &H12, &H3, &H80, &H10, &H0, &H0, &H0}
        End Function

        Protected Overrides Function IsFlagOne() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagTwo() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagThree() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagFour() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagFive() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagSix() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagSeven() As Boolean
            Return False
        End Function

        Protected Overrides Function IsLegacyFlag() As Boolean
            Return True
        End Function

        Public Overrides ReadOnly Property Name() As String
            Get
                Return Localizator.SG.Tr(Engine.G, 2387)
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Turns on flags one through five and the legacy flag, so only flags six and seven stay off.
    ''' </summary>
    Private Class FlagFourTweak
        Inherits BinaryFlagTweakBase

        Protected Overrides Function GetBinaryState() As Byte()
            Return New Byte() {&H90, &H32, &H7, &H80, &H10, &H0, &H0, &H0}
        End Function

        Protected Overrides Function IsFlagOne() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagTwo() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagThree() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagFour() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagFive() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagSix() As Boolean
            Return False
        End Function

        Protected Overrides Function IsFlagSeven() As Boolean
            Return False
        End Function

        Protected Overrides Function IsLegacyFlag() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Each choice has its own localizer id, which keeps the five entries distinguishable in
        ''' the list.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return Localizator.SG.Tr(Engine.G, 2388)
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Every answer is True, so any single flag found off makes Value read False for this choice.
    ''' For example, with the live state that EnabledOption leaves, the base getter fails at flag
    ''' four and stops there.
    ''' </summary>
    Private Class AllOption
        Inherits BinaryFlagTweakBase

        ''' <summary>
        ''' A new array is built on each call, so a caller that alters the returned bytes cannot
        ''' affect later writes.
        ''' </summary>
        Protected Overrides Function GetBinaryState() As Byte()
            Return New Byte() {&H90, &H3E, &H7, &H80, &H10, &H0, &H0, &H0}
        End Function

        Protected Overrides Function IsFlagOne() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagTwo() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagThree() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagFour() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagFive() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagSix() As Boolean
            Return True
        End Function

        Protected Overrides Function IsFlagSeven() As Boolean
            Return True
        End Function

        Protected Overrides Function IsLegacyFlag() As Boolean
            Return True
        End Function

        Public Overrides ReadOnly Property Name() As String
            Get
                Return Localizator.SG.Tr(Engine.G, 2389)
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Class
