' Presents the VerboseStatus entry under the current user's Policies\System key as an integer
' interval through IIntervalSelecter, ranging from 1000 to 21000 in steps of 2000. Reads and
' writes go through RegistryTweakBase.Strings, so the value is kept as text. Each accessor assigns
' RegistryTweakBase.Hive first, because that Hive is reached through the type name and must point
' at the current-user hive before the following call.
Imports Microsoft.Win32

Public Class CurrentUserIntervalTweak
    Inherits RegistryTweakBase
    Implements Interfaces.IIntervalSelecter

    ''' <summary>
    ''' A range of 1000 to 21000 with a step of 2000 gives eleven positions: 1000, 3000, and so on
    ''' up to 21000.
    ''' </summary>
    Private Const MAX_VAL  =  21000
    Private Const MIN_VAL  =  1000
    Private Const STEP_VAL =  2000

    Private Const LONGSHUTDOWN_KEY As String = "Software\Microsoft\Windows\CurrentVersion\Policies\System"
    Private Const LONGSHUTDOWN_VAL  = "VerboseStatus"

    Private ReadOnly Property Name As String Implements Interfaces.IIntervalSelecter.Name
        Get
            Return Localizator.SG.Tr("LONGSHUTDOWN_ENABLE", 2398, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IIntervalSelecter.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Integer Implements Interfaces.IIntervalSelecter.Value
        Get
            Dim v as String = Nothing

            RegistryTweakBase.Hive = Registry.CurrentUser
            v = RegistryTweakBase.Strings.ReadValue(LONGSHUTDOWN_KEY, LONGSHUTDOWN_VAL)

            ' In VB an empty string or Nothing compares equal to "", so a missing entry yields
            ' MIN_VAL + 4000 = 5000 and never reaches Convert.ToInt32.
            If v = "" Then Return MIN_VAL + 4000

            ' Non-numeric text makes Convert.ToInt32 throw FormatException.
            Return Convert.ToInt32(v)
        End Get
        Set(ByVal value As Integer)
            RegistryTweakBase.Hive = Registry.CurrentUser
            ' The Integer is stored as its decimal text; for example, 7000 becomes "7000".
            RegistryTweakBase.Strings.Write(LONGSHUTDOWN_KEY, LONGSHUTDOWN_VAL, value.ToString)
        End Set
    End Property

    Private ReadOnly Property MaxVal As Integer Implements Interfaces.IIntervalSelecter.MaxVal
        Get
            Return MAX_VAL
        End Get
    End Property

    Private ReadOnly Property MinVal As Integer Implements Interfaces.IIntervalSelecter.MinVal
        Get
            Return MIN_VAL
        End Get
    End Property

    Private ReadOnly Property [Step] As Integer Implements Interfaces.IIntervalSelecter.[Step]
        Get
            Return STEP_VAL
        End Get
    End Property

End Class
