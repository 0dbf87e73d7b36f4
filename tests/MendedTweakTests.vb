Imports Interfaces
Imports Microsoft.Win32
Imports Xunit

''' <summary>The tweaks whose faults were mended: each reads back what was set, in the form that Windows keeps, and a missing value reads off.</summary>
Public Class MendedTweakTests

    <Fact>
    Public Sub ContextMenuFlagSwitchedOnReadsOnUnderTheCurrentUser()
        ' Switching on must store 1 under the current user's Blocked key, in the value named by
        ' that braced identifier. Switching off must then read off.
        Dim tweak As IBooleanTweaker = New CurrentUserFlagTweakC()
        tweak.Value = True
        Assert.True(tweak.Value)
        Assert.Equal(1, Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Extensions\Blocked").GetValue("{EE059246-9AD2-4275-996D-C33FE7E4114F}"))
        tweak.Value = False
        Assert.False(tweak.Value)
    End Sub

    <Fact>
    Public Sub LogonChoiceReadsMissingValuesAsZeroAndReadsBackTheChoice()
        ' With Policies\Explorer removed, both values are missing, and the choice must then read
        ' as the first option on and the second off.
        Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", False)
        Dim tweak As ISelectTweaker = New LocalMachineKeyChoice()
        Assert.Equal(New Boolean() {True, False}, tweak.Values.Select(Function(o) o.Value))
        ' Choosing the second option must make it read true even though the key started out
        ' absent.
        tweak.Values(1).Value = True
        Assert.True(tweak.Values(1).Value)
    End Sub

    <Fact>
    Public Sub ErrorBeepReadsAndWritesTheYesOrNoTextOfWindows()
        ' The value is seeded in lowercase, so reading must accept "yes", while switching off must
        ' write the capitalised "No".
        Registry.CurrentUser.CreateSubKey("Control Panel\Sound").SetValue("Beep", "yes")
        Dim tweak As IBooleanTweaker = New CurrentUserOptionToggle()
        Assert.True(tweak.Value)
        tweak.Value = False
        Assert.Equal("No", Registry.CurrentUser.OpenSubKey("Control Panel\Sound").GetValue("Beep"))
        Assert.False(tweak.Value)
    End Sub

    <Fact>
    Public Sub VideoFlagReadsOffWhereMissingAndOnAfterSwitchingOn()
        ' With the value missing the flag reads off, and switching on then off must read back each
        ' state.
        Registry.LocalMachine.DeleteValue("", False)
        Dim tweak As IBooleanTweaker = New MachineFlagTweak()
        Assert.False(tweak.Value)
        tweak.Value = True
        Assert.True(tweak.Value)
        tweak.Value = False
        Assert.False(tweak.Value)
    End Sub

End Class
