' Offers a choice among eight fixed integers for the NoDriveTypeAutoRun value in the local-machine
' hive, each integer wrapped in a RegistryValueOption. An option reports selected when the stored
' value equals its integer. Selecting an option writes its integer as a DWORD through the shared
' Strings helper of RegistryTweakBase.
Imports Microsoft.Win32

Public Class RegistryValueSelector
    Implements Interfaces.ISelectTweaker

    ''' <summary>
    ''' The integers are all distinct, so at most one option matches at a time; for example, a
    ''' stored 3072 selects only the sixth option. A stored number outside the list selects none.
    ''' Every option has an empty name and a Nothing description.
    ''' </summary>
    Private _values As Interfaces.IBooleanTweaker() =
        {New RegistryValueOption(128, "", Nothing), New RegistryValueOption(256, "", Nothing), New RegistryValueOption(512, "", Nothing), New RegistryValueOption(1024, "", Nothing), New RegistryValueOption(2048, "", Nothing), New RegistryValueOption(3072, "", Nothing), New RegistryValueOption(4096, "", Nothing), New RegistryValueOption(8192, "", Nothing)}

    Private ReadOnly Property Name As String Implements Interfaces.ISelectTweaker.Name
        Get
            Return Localizator.SG.Tr("Autorun", 2390)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.ISelectTweaker.Description
        Get
            Return Localizator.SG.Tr("", 2391)
        End Get
    End Property

    Private ReadOnly Property Values As Interfaces.IBooleanTweaker() Implements Interfaces.ISelectTweaker.Values
        Get
            Return _values
        End Get
    End Property

    Private Class RegistryValueOption
        Inherits RegistryTweakBase
        Implements Interfaces.IBooleanTweaker

        ''' <summary>
        ''' _value is the integer this option stands for, fixed at construction and used both for
        ''' matching and for writing.
        ''' </summary>
        Private _description As String, _name As String, _value As Integer

        Public Sub New(value As Integer, name As String, description As String)
            _value = value
            _name = name
            _description = description
        End Sub

        Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
            Get
                ' The shared Hive is set immediately before each Strings call because other tweaks
                ' change it.
                RegistryTweakBase.Hive = Registry.LocalMachine
                ' Convert.ToInt32 of Nothing is 0, which matches no option, so an absent value
                ' leaves every option unselected.
                Return Convert.ToInt32(RegistryTweakBase.Strings.ReadValue("NoDriveTypeAutoRun", "")) = _value
            End Get
            Set(ByVal turnOn As Boolean)
                ' Deselecting writes nothing; the value changes only when another option's setter
                ' is given True.
                If turnOn Then
                    RegistryTweakBase.Hive = Registry.LocalMachine
                    RegistryTweakBase.Strings.WriteDword("NoDriveTypeAutoRun", "", _value)
                End If
            End Set
        End Property

        Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
            Get
                Return _name
            End Get
        End Property

        Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
            Get
                Return _description
            End Get
        End Property
    End Class
End Class
