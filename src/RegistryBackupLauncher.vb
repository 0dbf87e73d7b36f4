' Launches a full registry export: Launch picks an unused file name, runs regedit into it, checks
' the result, selects it in Explorer and records the time in ActivityLog under BackupValueName.
Imports System.IO
Imports Interfaces

<WaitFormUser>
Public Class RegistryBackupLauncher
    Implements IProgramsLauncher

    Public Const BackupValueName As String = "LastRegBackup"

    Private ReadOnly _bakName As String
    Private ReadOnly _dirName As String

    ''' <summary>
    ''' DirName is joined to the file name by plain concatenation, so it must already end with a
    ''' path separator.
    ''' </summary>
    Public Sub New(ByVal DirName As String, ByVal BakName As String)
        _dirName = DirName
        _bakName = BakName
    End Sub

#Region "IProgramsLauncher interface"
    Private ReadOnly Property Name() As String Implements IProgramsLauncher.Name
        Get
            Return Localizator.SG.Tr("", 1876, New Object() {})
        End Get
    End Property

    Public Sub Launch() Implements IProgramsLauncher.Launch
        Dim i As Integer = 0
        ' Names take the form Year.Month.Day.i.BakName, with unpadded parts; i starts at 0 and the
        ' loop raises it until no such file exists.
        Dim backupPath As String = _dirName & Date.Now.Year & "." & Date.Now.Month & "." & Date.Now.Day & "." & i & "." & _bakName

        While File.Exists(backupPath)
            i += 1
            backupPath = _dirName & Date.Now.Year & "." & Date.Now.Month & "." & Date.Now.Day & "." & i & "." & _bakName
        End While
        ' Passing True makes Shell wait for regedit to exit before the file is checked.
        Shell("regedit.exe /e """ & backupPath & """", AppWinStyle.NormalFocus, True)
        System.Threading.Thread.Sleep(1000)
        Dim fi As New FileInfo(backupPath)
        ' Integer division drops the fraction, so a 20.9 MB export counts as 20 and throws; a
        ' missing file also throws, and then no timestamp is saved.
        If Not fi.Exists OrElse fi.Length \ 1024 \ 1024 <= 20 Then
            Throw New Exception(
                Localizator.SG.Tr("", 2244, New Object() {})
                )
        End If
        Process.Start("explorer.exe", "/select,""" & backupPath & """")
        ActivityLog.SavePreferencesValue(Of DateTime)(BackupValueName, DateTime.Now)
    End Sub

    Private ReadOnly Property Description() As String Implements IProgramsLauncher.Description
        Get
            Return String.Format(Localizator.SG.Tr("", 2245, New Object() {}))
        End Get
    End Property

#End Region

End Class
