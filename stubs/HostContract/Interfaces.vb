' Stand-in for the host program's plug-in contract: the types that the host hands to its plug-ins.
Namespace Interfaces

    Public Interface IBooleanTweaker
        ReadOnly Property Name() As String
        ReadOnly Property Description() As String
        Property Value() As Boolean
    End Interface

    Public Interface ISelectTweaker
        ReadOnly Property Name() As String
        ReadOnly Property Description() As String
        ReadOnly Property Values() As IBooleanTweaker()
    End Interface

    Public Interface IIntervalSelecter
        ReadOnly Property Name() As String
        ReadOnly Property Description() As String
        Property Value() As Integer
        ReadOnly Property MaxVal() As Integer
        ReadOnly Property MinVal() As Integer
        ReadOnly Property [Step]() As Integer
    End Interface

    Public Interface IProgramsLauncher
        ReadOnly Property Name() As String
        ReadOnly Property Description() As String
        Sub Launch()
    End Interface

    Public Interface IProgramsLauncherIcon
        ReadOnly Property Name() As String
        ReadOnly Property Description() As String
        ReadOnly Property Icon() As System.Drawing.Icon
        Sub Launch()
    End Interface

    ''' <summary>Marks a tweak that the host shows on Windows Vista and later only.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public Class VistaOnlyAttribute
        Inherits Attribute
    End Class

    ''' <summary>Marks a launcher that the host runs behind a wait form.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public Class WaitFormUserAttribute
        Inherits Attribute
    End Class

End Namespace
