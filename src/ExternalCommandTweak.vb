''' <summary>
''' Check box whose setter runs a command line hidden and waits for it to end, for both on and off;
''' the getter returns False whatever was last set, so it always reads as off.
''' </summary>
Public Class ExternalCommandTweak
    Implements Interfaces.IBooleanTweaker

    Private ReadOnly Property Name As String Implements Interfaces.IBooleanTweaker.Name
        Get
            Return Localizator.SG.Tr(a(247), 2323)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IBooleanTweaker.Description
        Get
            ' Description skips the translator, unlike Name.
            Return a(244)
        End Get
    End Property

    Private Property Value As Boolean Implements Interfaces.IBooleanTweaker.Value
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RegistryHelper.RunCommand("")
                Return
            End If
            RegistryHelper.RunCommand("")
        End Set
    End Property

End Class
