''' <summary>
''' Backs an interval slider with a decimal string in the current user's hive. Value points Hive at
''' HKEY_CURRENT_USER, reads the string through RegistryTweakBase.Strings and writes it back as
''' text. MinVal, MaxVal and Step limit the choices to 2000 through 20000 in steps of 2000, which
''' gives ten positions.
''' </summary>
Public Class IntervalSelectorTweak
    Inherits RegistryTweakBase
    Implements [Interfaces].IIntervalSelecter

    Private ReadOnly Property Name() As String Implements [Interfaces].IIntervalSelecter.Name
        Get
            Return Localizator.SG.Tr(Module1.DecryptString("", 12), 2397)
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Interfaces.IIntervalSelecter.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value() As Integer Implements Interfaces.IIntervalSelecter.Value
        Get
            RegistryTweakBase.Hive = Microsoft.Win32.Registry.CurrentUser
            Dim stored As String = RegistryTweakBase.Strings.Read(Module1.DecryptString("", 15), Module1.DecryptString("", 15))

            ' An empty stored string is reported as 20000, the same number as MaxVal.
            If String.Equals(stored, String.Empty) Then
                Return 20000

            End If

            ' Text such as "6000" becomes 6000, while non-numeric text makes Convert.ToInt32 throw
            ' a FormatException.
            Return Convert.ToInt32(stored)
        End Get
        Set(ByVal value As Integer)
            RegistryTweakBase.Hive = Microsoft.Win32.Registry.CurrentUser
            ' Stored through Integer.ToString, so 8000 becomes "8000", which the getter parses
            ' back to 8000.
            RegistryTweakBase.Strings.Write(Module1.DecryptString("", 11), Module1.DecryptString("", 11), value.ToString())
        End Set
    End Property


    Private ReadOnly Property MaxVal() As Integer Implements [Interfaces].IIntervalSelecter.MaxVal
        Get
            Return 20000
        End Get
    End Property

    Private ReadOnly Property MinVal() As Integer Implements [Interfaces].IIntervalSelecter.MinVal
        Get
            Return 2000
        End Get
    End Property

    Private ReadOnly Property [Step]() As Integer Implements [Interfaces].IIntervalSelecter.Step
        Get
            Return 2000
        End Get
    End Property
End Class
