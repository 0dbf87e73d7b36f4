Imports System.IO
Imports Interfaces
Imports Microsoft.Win32
Imports Xunit

Public Class RegistryBackupLauncherTests

    Private Shared Function NewFolder() As String
        ' A random name gives each call its own folder. The trailing separator lets callers append
        ' file names by plain concatenation.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "Registry backups " & Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub BackupHoldsTheRegistryAndSavesItsTimeButFailsOnASmallRegistry()
        ' Before the bulk value exists, the launch must throw exactly System.Exception, because
        ' Assert.Throws does not accept derived types.
        Assert.Throws(Of Exception)(Sub() DirectCast(New RegistryBackupLauncher(NewFolder(), "small.reg"), IProgramsLauncher).Launch())

        Dim folder As String = NewFolder()
        Dim launcher As IProgramsLauncher = New RegistryBackupLauncher(folder, "test.reg")
        Try
            Using bulk As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\BackupTestBulk")
                ' The VB array bound is the last index, so this is 22*1024*1024+1 = 23,068,673
                ' bytes. That is enough for the later launch to succeed.
                bulk.SetValue("BackupTestMarker", New Byte(22 * 1024 * 1024) {}, RegistryValueKind.Binary)
                bulk.Flush()
            End Using
            ' Starting one second early tolerates a saved time text that keeps only whole seconds.
            Dim started As DateTime = DateTime.Now.AddSeconds(-1)
            launcher.Launch()

            ' The expected name is year.month.day.0.test.reg with no zero padding, so month 3
            ' appears as "3".
            Dim backup As String = folder & Now.Year & "." & Now.Month & "." & Now.Day & ".0.test.reg"
            Assert.Contains("BackupTestMarker", File.ReadAllText(backup))
            Dim saved As String = CStr(Registry.CurrentUser.OpenSubKey(ActivityLog.PreferencesKey).GetValue(RegistryBackupLauncher.BackupValueName))
            Assert.InRange(DateTime.Parse(saved), started, DateTime.Now)
        Finally
            ' Finally removes the bulk key even when an assertion fails, so later runs start
            ' small.
            Registry.CurrentUser.DeleteSubKeyTree("Software\BackupTestBulk", False)
        End Try
    End Sub

End Class
