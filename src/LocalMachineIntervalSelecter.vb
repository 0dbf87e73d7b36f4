''' <summary>
''' Exposes a local-machine integer setting as an IIntervalSelecter ranging from 2000 to 20000 in
''' steps of 2000, which gives ten positions. Value is read through RegistryHelper.GetValue and
''' written through SetValue, and Name and Description come from Localizator.SG.Tr.
''' </summary>
Public Class LocalMachineIntervalSelecter
    Implements Interfaces.IIntervalSelecter

#Region "Interface Impl"
    Private ReadOnly Property Name As String Implements Interfaces.IIntervalSelecter.Name
        Get
            Dim stringKey As Integer = 7
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2336)
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IIntervalSelecter.Description
        Get
            Dim stringKey As Integer = 17
            Return Localizator.SG.Tr(Module1.a("", stringKey), 2337)
        End Get
    End Property

    Private Property Value As Integer Implements Interfaces.IIntervalSelecter.Value
        Get
            Dim stringKey As Integer = 10
            ' The 20000 passed to GetValue equals MaxVal. Convert.ToInt32 turns the result into an
            ' Integer, and Nothing becomes 0, which lies below MinVal.
            Return Convert.ToInt32(RegistryHelper.GetValue(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), 20000))
        End Get
        Set(ByVal Val As Integer)
            Dim stringKey As Integer = 8
            ' Val is stored as RegistryValueKind.String without being checked against the 2000 to
            ' 20000 range. The setter passes stringKey 8 to Module1.a, where the getter passes 10.
            RegistryHelper.SetValue(Microsoft.Win32.Registry.LocalMachine, Module1.a("", stringKey), Module1.a("", stringKey), Val, Microsoft.Win32.RegistryValueKind.String)
        End Set
    End Property

    Private ReadOnly Property MaxVal As Integer Implements Interfaces.IIntervalSelecter.MaxVal
        Get
            Return 20000
        End Get
    End Property

    Private ReadOnly Property MinVal As Integer Implements Interfaces.IIntervalSelecter.MinVal
        Get
            Return 2000
        End Get
    End Property

    Private ReadOnly Property [Step] As Integer Implements Interfaces.IIntervalSelecter.Step
        Get
            Return 2000
        End Get
    End Property
#End Region

End Class
