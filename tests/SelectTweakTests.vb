Imports Interfaces
Imports Microsoft.Win32
Imports Xunit

Public Class SelectTweakTests

    <Fact>
    Public Sub ChosenOptionIsTheOnlyOneThatReadsTrue()
        Dim tweak As ISelectTweaker = New RegistryValueSelector()
        ' At first no option reads true. Choosing index 3 of the eight must leave it the only true
        ' option and store a DWORD under the NoDriveTypeAutoRun key.
        Assert.DoesNotContain(tweak.Values, Function(o) o.Value)
        tweak.Values(3).Value = True
        Assert.Equal(New Boolean() {False, False, False, True, False, False, False, False}, tweak.Values.Select(Function(o) o.Value))
        Assert.Equal(RegistryValueKind.DWord, Registry.LocalMachine.OpenSubKey("NoDriveTypeAutoRun").GetValueKind(""))
    End Sub

End Class
