' Presents the VerboseStatus entry under the machine-wide Policies\System key as an integer
' interval through IIntervalSelecter, ranging from 2000 to 20000 in steps of 2000. It uses the
' same key path and value name as CurrentUserIntervalTweak but the local-machine hive. Both
' classes go through RegistryTweakBase.Strings, so each accessor assigns Hive immediately before
' its read or write.
Imports Microsoft.Win32


Public Class LocalMachineIntervalTweak
    Inherits RegistryTweakBase
    Implements Interfaces.IIntervalSelecter

    Private Const MAX_VAL  =  20000
    Private Const MIN_VAL  =  2000
    Private Const STEP_VAL =  2000

    Private Const BOOT_VERBOSE_STATUSMESSAGES  = "VerboseStatus"

    Private Const BOOT_VERBOSE_KEY As String = "Software\Microsoft\Windows\CurrentVersion\Policies\System"

    Private ReadOnly Property Name As String Implements Interfaces.IIntervalSelecter.Name
        Get
            Return Localizator.SG.Tr("BOOT_VERBOSE_STATUSMESSAGES", 2399, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IIntervalSelecter.Description
        Get
            Return Nothing
        End Get
    End Property

    Private Property Value As Integer Implements Interfaces.IIntervalSelecter.Value
        Get
            RegistryTweakBase.Hive = Registry.LocalMachine
            ' No empty-string check comes first here: the read result goes straight to
            ' Convert.ToInt32, which throws FormatException on non-numeric text.
            Return Convert.ToInt32(RegistryTweakBase.Strings.ReadValue(BOOT_VERBOSE_KEY, BOOT_VERBOSE_STATUSMESSAGES))
        End Get
        Set(ByVal value As Integer)
            RegistryTweakBase.Hive = Registry.LocalMachine
            ' The Integer is written as its decimal text; for example, 6000 becomes "6000".
            RegistryTweakBase.Strings.Write(BOOT_VERBOSE_KEY, BOOT_VERBOSE_STATUSMESSAGES, value.ToString)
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
