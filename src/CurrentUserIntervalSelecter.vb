' Offers the current user's HungAppTimeout value under Control Panel\Desktop as an integer
' interval through IIntervalSelecter, ranging from 2000 to 20000 in steps of 2000. The getter
' converts the stored value to an Integer, and the setter hands the chosen Integer to
' RegistryHelper as a String-kind value.
Imports Microsoft.Win32

Public Class CurrentUserIntervalSelecter
    Implements Interfaces.IIntervalSelecter

    ''' <summary>
    ''' A range of 2000 to 20000 with a step of 2000 gives ten positions: 2000, 4000, and so on up
    ''' to 20000.
    ''' </summary>
    Private Const MAX_VAL  =  20000
    Private Const MIN_VAL  =  2000
    Private Const STEP_VAL =  2000

    Private Const HUNG_APP_TIMEOUT  = "HungAppTimeout"
    Private Const DESKTOP_KEY As String = "Control Panel\Desktop"

    Private ReadOnly Property Name As String Implements Interfaces.IIntervalSelecter.Name
        Get
            Return Localizator.SG.Tr("HUNG_APP_TIMEOUT", 2327, New Object() {})
        End Get
    End Property

    Private ReadOnly Property Description As String Implements Interfaces.IIntervalSelecter.Description
        Get
            Return Localizator.SG.Tr("HUNG_APP_TIMEOUT_DESCRIPTION", 2328, New Object() {})
        End Get
    End Property

    Private Property Value As Integer Implements Interfaces.IIntervalSelecter.Value
        Get
            ' MIN_VAL + 3000 is 5000, the fallback handed to the helper. Convert.ToInt32 then
            ' turns a number or numeric text into an Integer and throws FormatException on
            ' non-numeric text.
            Return Convert.ToInt32(RegistryHelper.GetValue(Registry.CurrentUser, DESKTOP_KEY, HUNG_APP_TIMEOUT, MIN_VAL + 3000))
        End Get
        Set(ByVal value As Integer)
            RegistryHelper.SetValue(Registry.CurrentUser, DESKTOP_KEY, HUNG_APP_TIMEOUT, value, RegistryValueKind.String)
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
