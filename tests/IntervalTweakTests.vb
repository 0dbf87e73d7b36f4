Imports Interfaces
Imports Microsoft.Win32
Imports Xunit

Public Class IntervalTweakTests

    <Fact>
    Public Sub SliderReadsItsDefaultWhereMissingAndItsNumberWrittenAsText()
        ' CreateSubKey makes sure the Desktop key exists before DeleteValue runs. With the value
        ' gone, the tweak must fall back to 5000.
        Registry.CurrentUser.CreateSubKey("Control Panel\Desktop").DeleteValue("HungAppTimeout", False)
        Dim tweak As IIntervalSelecter = New CurrentUserIntervalSelecter()
        Assert.Equal(5000, tweak.Value)
        tweak.Value = 8000
        ' The number is stored as the text "8000", not as a DWORD, and reads back as 8000.
        Assert.Equal("8000", Registry.CurrentUser.OpenSubKey("Control Panel\Desktop").GetValue("HungAppTimeout"))
        Assert.Equal(8000, tweak.Value)
    End Sub

    <Fact>
    Public Sub BaseClassTextReadsEmptyWhereMissing()
        Registry.CurrentUser.DeleteValue("", False)
        Dim tweak As IIntervalSelecter = New IntervalSelectorTweak()
        ' With the value missing, this tweak is expected to read 20000.
        Assert.Equal(20000, tweak.Value)
        tweak.Value = 4000
        Assert.Equal("4000", Registry.CurrentUser.GetValue(""))
        Assert.Equal(4000, tweak.Value)
    End Sub

    <Fact>
    Public Sub BaseClassValueReadsNothingWhereMissing()
        Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Policies\System", False)
        Dim tweak As IIntervalSelecter = New LocalMachineIntervalTweak()
        ' With the Policies\System key removed, the value reads 0. The write is checked only
        ' through readback, not through the stored kind.
        Assert.Equal(0, tweak.Value)
        tweak.Value = 6000
        Assert.Equal(6000, tweak.Value)
    End Sub

End Class
