Imports Interfaces
Imports Microsoft.Win32
Imports Xunit

Public Class BooleanTweakTests

    <Fact>
    Public Sub CheckBoxSwitchedOnAndOffReadsBack()
        ' Each tweak is used only through IBooleanTweaker, so each test checks that contract: a
        ' Value that is set must read back the same.
        Dim tweak As IBooleanTweaker = New CurrentUserFlagToggle()
        tweak.Value = True
        Assert.True(tweak.Value)
        tweak.Value = False
        Assert.False(tweak.Value)
        ' After switching off, the test expects 0 in CrashDumpEnabled under the CrashControl key.
        ' OpenSubKey returns Nothing for a missing key, so in that case this line throws instead
        ' of failing the assertion.
        Assert.Equal(0, Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\CrashControl").GetValue("CrashDumpEnabled"))
    End Sub

    <Fact>
    Public Sub InvertedFlagReadsOffWhereMissingAndOnAfterWritingZero()
        ' Passing False lets DeleteValue succeed on a value that is already gone, which gives
        ' every run the same missing start.
        Registry.LocalMachine.DeleteValue("", False)
        Dim tweak As IBooleanTweaker = New InvertedMachineDwordTweak()
        Assert.False(tweak.Value)
        tweak.Value = True
        ' The mapping is inverted: on is stored as 0, and a missing value reads off.
        Assert.Equal(0, Registry.LocalMachine.GetValue(""))
        Assert.True(tweak.Value)
        tweak.Value = False
        Assert.False(tweak.Value)
    End Sub

    <Fact>
    Public Sub BinaryValueCountsAsOnWhenAnyByteIsNonzero()
        Dim tweak As IBooleanTweaker = New CurrentUserBinaryTweak()
        tweak.Value = True
        ' Switching on must store exactly these four bytes. Assert.Equal compares the arrays
        ' element by element.
        Assert.Equal(New Byte() {25, 0, 0, 0}, Registry.CurrentUser.OpenSubKey("Control Panel\Desktop").GetValue("DragFullWindows"))
        Assert.True(tweak.Value)
        tweak.Value = False
        ' Switching off removes the value instead of writing zero bytes, so GetValue returns
        ' Nothing.
        Assert.Null(Registry.CurrentUser.OpenSubKey("Control Panel\Desktop").GetValue("DragFullWindows"))
        Assert.False(tweak.Value)
        ' A second switch-off on a value that is already gone must not throw. The test passes only
        ' if this line completes.
        tweak.Value = False
    End Sub

    <Fact>
    Public Sub SwitchingOffDeletesTheKeyAndDeletingAMissingKeyIsNoError()
        Dim tweak As IBooleanTweaker = New ClassesRootAssociationToggle()
        tweak.Value = True
        Assert.True(tweak.Value)
        tweak.Value = False
        ' Switching off removes the whole .reg key, not just a value inside it.
        Assert.Null(Registry.ClassesRoot.OpenSubKey(".reg"))
        Assert.False(tweak.Value)
        tweak.Value = False
    End Sub

    <Fact>
    Public Sub BaseClassDwordFlagWritesOneOrZero()
        ' Passing False tolerates a missing key, so the tweak starts from an absent key and must
        ' read off.
        Registry.CurrentUser.DeleteSubKeyTree("DisableThumbnailCache", False)
        Dim tweak As IBooleanTweaker = New CurrentUserBoolToggle()
        Assert.False(tweak.Value)
        tweak.Value = True
        Assert.Equal(1, Registry.CurrentUser.OpenSubKey("DisableThumbnailCache").GetValue(""))
        Assert.True(tweak.Value)
        tweak.Value = False
        ' Off is written as 0 rather than deleted, unlike the binary and association tweaks.
        Assert.Equal(0, Registry.CurrentUser.OpenSubKey("DisableThumbnailCache").GetValue(""))
        Assert.False(tweak.Value)
    End Sub

    <Fact>
    Public Sub BaseClassInvertedFlagWritesZeroForOnAndReadsOffWhereMissing()
        Registry.CurrentUser.DeleteValue("", False)
        Dim tweak As IBooleanTweaker = New RootedValueToggle()
        Assert.False(tweak.Value)
        tweak.Value = True
        ' The inverted mapping stores 0 for on and 1 for off.
        Assert.Equal(0, Registry.CurrentUser.GetValue(""))
        Assert.True(tweak.Value)
        tweak.Value = False
        Assert.Equal(1, Registry.CurrentUser.GetValue(""))
        Assert.False(tweak.Value)
    End Sub

    <Fact>
    Public Sub TextFlagIsOnOnlyWhileTheValueHoldsItsText()
        Registry.LocalMachine.DeleteValue("", False)
        Dim tweak As IBooleanTweaker = New LocalMachineStringTweaker()
        Assert.False(tweak.Value)
        tweak.Value = True
        ' On writes the tweak's text, here the empty string. Off deletes the value, and a second
        ' off must not throw.
        Assert.Equal("", Registry.LocalMachine.GetValue(""))
        Assert.True(tweak.Value)
        tweak.Value = False
        Assert.Null(Registry.LocalMachine.GetValue(""))
        Assert.False(tweak.Value)
        tweak.Value = False
    End Sub

End Class
